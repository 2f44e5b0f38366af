Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports FormulatorMathControlLibrary
Imports Xunit

' Needs a display (Xvfb): the control is shown on a form.
Public Class UserControlFormulatorMathTests

    ''' <summary>
    ''' The caller owns the form, and disposing the form also disposes the control added to it.
    ''' </summary>
    Private Shared Function ShowOnForm(ByVal form As Form) As UserControlFormulatorMath
        Dim control As New UserControlFormulatorMath()
        form.Controls.Add(control)
        form.Show()
        Return control
    End Function

    <Fact>
    Public Sub AnEditLeavesTheCompactedMathML()
        Using form As New Form()
            Dim control = ShowOnForm(form)
            ' Single fails the test unless the control's first child holds exactly one TextBox.
            Dim editor As Control = control.Controls(0).Controls.OfType(Of TextBox)().Single()

            ' Setting the text stands for an edit. CRLF, LF and CR are removed, as are the runs of
            ' 2 and 24 spaces, while the run of 25 spaces stays in FormulaMatematica.
            editor.Text = "<math>" & vbCrLf & "  <mi>x</mi>" & vbLf & Space(24) & "<mo>+</mo>" & Space(25) & "<mn>1</mn>" & vbCr & "</math>"

            Assert.Equal("<math><mi>x</mi><mo>+</mo>" & Space(25) & "<mn>1</mn></math>", control.FormulaMatematica)
        End Using
    End Sub

    <Fact>
    Public Sub FormulaExportaLaImagenWritesThePicture()
        ' A unique file name keeps runs apart, and the Finally block deletes the file even when
        ' the assertion fails.
        Dim imagePath As String = Path.Combine(Path.GetTempPath(), "formula-" & Guid.NewGuid().ToString("N") & ".png")
        Using form As New Form()
            Dim control = ShowOnForm(form)
            control.FormulaMatematica = "<math><mi>x</mi></math>"
            control.FormulaEnImagen = imagePath

            control.FormulaExportaLaImagen()
        End Using
        Try
            ' The picture is opened only after the form is disposed, so the export must have
            ' finished writing it.
            Using picture As Image = Image.FromFile(imagePath)
                Assert.True(picture.Width > 1 AndAlso picture.Height > 1)
            End Using
        Finally
            File.Delete(imagePath)
        End Try
    End Sub

End Class
