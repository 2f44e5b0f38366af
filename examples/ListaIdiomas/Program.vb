' Example: ListaIdiomas <language number>
' Prints the languages that CargaIdiomas loads for that language (1 Spanish, 2 English).
Module Program

    Sub Main(ByVal args As String())
        If args.Length < 1 Then
            Console.WriteLine("Usage: ListaIdiomas.exe <language number>")
            Return
        End If
        Dim idiomas As New LenguajeObvavan.clsIdiomasObvavanCol()
        Try
            idiomas.CargaIdiomas(CUInt(args(0)))
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return
        End Try
        For Each idioma As LenguajeObvavan.clsIdiomasObvavan In idiomas
            Console.WriteLine(idioma.IdIdioma & " " & idioma.NombreIdioma)
        Next
    End Sub

End Module
