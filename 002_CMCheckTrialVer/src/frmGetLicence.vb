''' <summary>
''' Shows a trial-version prompt whose label and button texts come from the language object that
''' General.GetLanguage loads. The Load event calls CambioLenguaje, so that object must already
''' exist. Buy opens a pricing page chosen by wgSelectedLanguage, and Cancel closes the form.
''' </summary>
Public Class frmGetLicence

    Private Sub frmGetLicence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call Me.CambioLenguaje()

    End Sub
    Private Sub CambioLenguaje()

        Me.Text = "JalteRel Exam Writer 2010 Trial Version"
        ' Each text comes from a late-bound call that takes the language code and 38, plus a
        ' distinct number for each control.
        Me.lblMessage.Text = General.wgLenguajeNew.LanguageObvavan(General.wgSelectedLanguage, 38, 50555)
        Me.cmdBuy.Text = General.wgLenguajeNew.LanguageObvavan(General.wgSelectedLanguage, 38, 50556)
        Me.cmdCancel.Text = General.wgLenguajeNew.LanguageObvavan(General.wgSelectedLanguage, 38, 50557)


    End Sub


    Private Sub cmdBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuy.Click
        Call Me.JalteRelWebSite()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Function JalteRelWebSite() As Boolean

        Try


            ' Only codes 1 and 2 open a page. Any other code does nothing but still returns True.
            Select Case wgSelectedLanguage
                Case 1 : Shell("explorer http://www.examwriter.example/spanish/pricing.html", vbMinimizedFocus, False, -1)
                Case 2 : Shell("explorer http://www.examwriter.example/english/pricing.html", vbMinimizedFocus, False, -1)

            End Select

            Return True
        Catch ex As Exception

            ' The Click handler ignores this result, so a failed Shell call goes unnoticed.
            Return False
        End Try

    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
