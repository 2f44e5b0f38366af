Imports System.Collections
Imports LenguajeObvavan
Imports Xunit

Public Class LenguajeObvavanTests

    <Theory>
    <InlineData(1UI, "Español", "Inglés")>
    <InlineData(2UI, "Spanish", "English")>
    Public Sub CargaIdiomasLoadsBothLanguagesNamedInTheChosenLanguage(idioma As UInteger, espanol As String, ingles As String)
        Dim idiomas As New clsIdiomasObvavanCol()
        ' The collection holds the two languages in id order. Each is named in the language passed
        ' in: Spanish names for 1, English names for 2.
        idiomas.CargaIdiomas(idioma)
        Assert.Equal(2, idiomas.Count)
        Assert.Equal(1UI, idiomas(0).IdIdioma)
        Assert.Equal(espanol, idiomas(0).NombreIdioma)
        Assert.Equal(2UI, idiomas(1).IdIdioma)
        Assert.Equal(ingles, idiomas(1).NombreIdioma)
    End Sub

    <Fact>
    Public Sub CargaIdiomasRefusesLanguageZero()
        ' Zero is refused with this exact message. Assert.Throws needs the thrown type to be
        ' Exception itself, not a subclass.
        Dim ex = Assert.Throws(Of Exception)(Sub() Call New clsIdiomasObvavanCol().CargaIdiomas(0))
        Assert.Equal("Error: se espera un número entero mayor a cero", ex.Message)
    End Sub

    <Fact>
    Public Sub CollectionRefusesAnItemOfAnotherType()
        ' Through the non-generic IList, adding a string throws ArgumentException and adds
        ' nothing.
        Dim lista As IList = New clsIdiomasObvavanCol()
        Assert.Throws(Of ArgumentException)(Function() lista.Add("Español"))
        Assert.Equal(0, lista.Count)
    End Sub

    <Theory>
    <InlineData(1UI, "Su versión de prueba de JalteRel Exam Writer 2010 ha vencido." & vbCrLf & "¿Desea adquirir la versión completa?", "Comprar", "Cancelar")>
    <InlineData(2UI, "Your JalteRel Exam Writer 2010 trial version has expired" & vbCrLf & "Do you like to buy the complete version?", "Buy", "Cancel")>
    Public Sub LanguageObvavanGivesTheLicenceDialogTexts(idioma As UInteger, mensaje As String, comprar As String, cancelar As String)
        Dim lenguaje As New clsLenguaje()
        ' Form 38 messages 50555, 50556 and 50557 give the expiry text and the two button captions
        ' for each language.
        Assert.Equal(mensaje, lenguaje.LanguageObvavan(idioma, 38, 50555))
        Assert.Equal(comprar, lenguaje.LanguageObvavan(idioma, 38, 50556))
        Assert.Equal(cancelar, lenguaje.LanguageObvavan(idioma, 38, 50557))
    End Sub

End Class
