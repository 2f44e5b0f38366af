''' <summary>
''' Message texts of the programs, by language, form and message number. Languages are numbered as
''' clsIdiomasObvavanCol.CargaIdiomas numbers them: 1 Spanish, 2 English. A message that is not held
''' here gives an empty text.
''' </summary>
Public Class clsLenguaje

    Public Function LanguageObvavan(ByVal prmIdioma As UInteger, ByVal prmForma As Integer, ByVal prmMensaje As Integer) As String

        Select Case prmForma
            Case 38
                ' Licence dialog of the trial version.
                Select Case prmMensaje
                    Case 50555
                        Select Case prmIdioma
                            Case 1 : Return "Su versión de prueba de JalteRel Exam Writer 2010 ha vencido." & vbCrLf & "¿Desea adquirir la versión completa?"
                            Case 2 : Return "Your JalteRel Exam Writer 2010 trial version has expired" & vbCrLf & "Do you like to buy the complete version?"
                        End Select
                    Case 50556
                        Select Case prmIdioma
                            Case 1 : Return "Comprar"
                            Case 2 : Return "Buy"
                        End Select
                    Case 50557
                        Select Case prmIdioma
                            Case 1 : Return "Cancelar"
                            Case 2 : Return "Cancel"
                        End Select
                End Select
        End Select

        Return ""

    End Function

End Class
