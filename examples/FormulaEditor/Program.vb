' Example: FormulaEditor <MathML file> <image path>
' Puts the formula editor control on a form, loads the MathML file into it, exports the formula's
' picture to the image path and shows the form.
Module Program

    Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.WriteLine("Usage: FormulaEditor.exe <MathML file> <image path>")
            Return
        End If
        Dim editor As New FormulatorMathControlLibrary.UserControlFormulatorMath()
        editor.Dock = DockStyle.Fill
        Dim form As New Form()
        form.Text = "FormulaEditor"
        form.ClientSize = New System.Drawing.Size(615, 152)
        form.Controls.Add(editor)
        editor.FormulaMatematica = IO.File.ReadAllText(args(0))
        editor.FormulaEnImagen = args(1)
        editor.FormulaExportaLaImagen()
        Console.WriteLine("Image written to " & args(1))
        Application.Run(form)
    End Sub

End Module
