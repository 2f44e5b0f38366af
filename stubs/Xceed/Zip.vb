' STAND-IN for the ZIP classes of the Xceed ZIP library (Xceed.Zip), which no registry serves here.
' Only what ExamGenerar calls, doing the work through System.IO.Compression. It has no licence logic.
Imports System.IO.Compression

Namespace Zip

    Public NotInheritable Class Licenser

        Private Shared wpLicenseKey As String = ""

        ''' <summary>
        ''' Kept as it is given.
        ''' </summary>
        Public Shared Property LicenseKey() As String
            Get
                Return wpLicenseKey
            End Get
            Set(ByVal value As String)
                wpLicenseKey = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A ZIP archive stored in a file. Each file copied into it is written to the archive at once, so
    ''' the archive needs no closing.
    ''' </summary>
    Public Class ZipArchive

        Private ReadOnly ArchiveFile As FileSystem.AbstractFile

        Public Sub New(ByVal zipFile As FileSystem.AbstractFile)
            ArchiveFile = zipFile
        End Sub

        Friend Sub Add(ByVal sourcePath As String, ByVal entryName As String, ByVal replaceExisting As Boolean)
            Using archive As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.Open(ArchiveFile.FullName, ZipArchiveMode.Update)
                Dim existing As ZipArchiveEntry = archive.GetEntry(entryName)
                If existing IsNot Nothing Then
                    If Not replaceExisting Then
                        Throw New System.IO.IOException("The archive already holds " & entryName & ".")
                    End If
                    existing.Delete()
                End If
                archive.CreateEntryFromFile(sourcePath, entryName)
            End Using
        End Sub

    End Class

End Namespace
