' STAND-IN for the file classes of the Xceed ZIP library (Xceed.FileSystem), which no registry serves
' here. Only what ExamGenerar calls, doing the work through System.IO and System.IO.Compression.
Imports System.IO

Namespace FileSystem

    ''' <summary>
    ''' A file named by its full path.
    ''' </summary>
    Public MustInherit Class AbstractFile

        Friend ReadOnly FullName As String

        Protected Sub New(ByVal fullName As String)
            Me.FullName = fullName
        End Sub

        Public ReadOnly Property Exists() As Boolean
            Get
                Return File.Exists(FullName)
            End Get
        End Property

        Public Sub Delete()
            File.Delete(FullName)
        End Sub

        ''' <summary>
        ''' Copies this file into the archive as an entry named by the part of its path after the
        ''' last "\" or "/". With replaceExisting, an entry of the same name is replaced.
        ''' </summary>
        Public Sub CopyTo(ByVal destination As Zip.ZipArchive, ByVal replaceExisting As Boolean)
            destination.Add(FullName, FullName.Substring(FullName.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1), replaceExisting)
        End Sub

    End Class

    Public Class DiskFile
        Inherits AbstractFile

        Public Sub New(ByVal fullName As String)
            MyBase.New(fullName)
        End Sub

    End Class

    Public Class DiskFolder

        Private ReadOnly FullName As String

        Public Sub New(ByVal fullName As String)
            Me.FullName = fullName
        End Sub

        Public Function GetFile(ByVal name As String) As AbstractFile
            Return New DiskFile(System.IO.Path.Combine(FullName, name))
        End Function

    End Class

End Namespace
