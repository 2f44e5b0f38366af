' Reads a language code from an XML config file in the startup folder and loads a language
' assembly whose object supplies localized strings. Both results go into module-level variables
' that forms read later. GetLanguage must run and succeed first, or later late-bound calls on
' wgLenguajeNew fail on Nothing.
Imports System.IO
Imports System.Text
Imports System.Math
Imports System.Security.Cryptography
Imports System.Xml
Imports System.Reflection

Module General

    Public wgApplicationDirectory As String = Application.StartupPath


    ''' <summary>
    ''' Holds the assembly loaded at runtime. It is typed Object, so calls on it are late-bound.
    ''' </summary>
    Public wgReferenciaDinamica As Object
    Public wgLenguajeNew As Object
    ''' <summary>
    ''' Language code from the config; frmGetLicence opens a different pricing page for 1 and 2.
    ''' </summary>
    Public wgSelectedLanguage As UInteger

    Public Const wgWin_StarterActivity = "Win_we8090_Lnk"

    Public Const wgTrialDais As Integer = 21

    ''' <summary>
    ''' Returns True only when the config exists and parsing and loading all succeed. Any exception
    ''' returns False and may leave the globals partly set.
    ''' </summary>
    Public Function GetLanguage() As Boolean

        Dim ArchivoConfig As String = ""
        Dim RutaMasValor As String = ""
        Dim LineaParticular As String = ""
        Dim MyXmlDocument As New XmlDocument

        '-----------------------------------------------------------------------
        'Se declara el codificador.
        '-----------------------------------------------------------------------
        Dim UTF8 As New System.Text.UTF8Encoding
        Dim ArchivoRconfg As StreamReader
        Dim miArray As New ArrayList
        Dim Linea As String
        Dim FraseFinalDelXml As String = ""

        Dim NodeListFromXMLFile As XmlNodeList = Nothing

        Dim NodesFromXml As XmlNodeList = Nothing

        Try

            ArchivoConfig = Application.StartupPath & "\configCM.xml"

            If File.Exists(ArchivoConfig) = True Then

                ArchivoRconfg = New StreamReader(ArchivoConfig, UTF8)

                ' The loop ends through the Nothing check once ReadLine passes the end of the
                ' file.
                While IsDBNull(LineaParticular) = False
                    LineaParticular = ArchivoRconfg.ReadLine()
                    If LineaParticular Is Nothing Then
                        Exit While
                    End If
                    miArray.Add(LineaParticular)
                End While

                ArchivoRconfg.Close()

                For Each Linea In miArray

                    ' Lines are joined with no separator, so line breaks vanish but indentation
                    ' spaces stay between tags.
                    FraseFinalDelXml += Linea

                Next
                ' Removes one or two spaces between tags, so "<a>  <b>" becomes "<a><b>". Three
                ' spaces or a tab are left as they are.
                FraseFinalDelXml = Replace(FraseFinalDelXml, "> <", "><")
                FraseFinalDelXml = Replace(FraseFinalDelXml, ">  <", "><")

                '-----------------------------------------------------------------------
                'Se crea un Documeto XML. 
                '-----------------------------------------------------------------------

                MyXmlDocument.XmlResolver = Nothing
                MyXmlDocument.LoadXml(FraseFinalDelXml)
                ' Takes the second top-level node, then its third child, then that child's first
                ' child. The text is converted to UInteger, and non-numeric text throws and
                ' returns False.
                wgSelectedLanguage = MyXmlDocument.ChildNodes.Item(1).ChildNodes.Item(2).ChildNodes.Item(0).InnerText
                wgReferenciaDinamica = Assembly.LoadFrom(Application.StartupPath & "\LenguajeObvavan.dll")
                ' Assembly.CreateInstance returns Nothing when the type name is not found.
                wgLenguajeNew = wgReferenciaDinamica.CreateInstance("LenguajeObvavan.clsLenguaje")
                wgSelectedLanguage = MyXmlDocument.ChildNodes.Item(1).ChildNodes.Item(2).ChildNodes.Item(0).InnerText
                Return True
            Else

                Return False

            End If


        Catch ex As Exception
            Return False
        End Try

    End Function


End Module
