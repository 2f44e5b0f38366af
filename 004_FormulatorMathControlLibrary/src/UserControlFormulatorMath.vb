' A Windows Forms user control that wraps the AxFmlaxc ActiveX formula editor and passes MathML in
' and out of it. FormulaMatematica and the control's OnChange event share one field. The setter
' writes MathML into the editor, and each edit rewrites the field with compacted MathML read back
' from the editor. FormulaEnImagen must be set before FormulaExportaLaImagen is called, because
' the export passes that stored string to ExportImage.
Option Explicit On
Option Strict On
Option Infer On


Public Class UserControlFormulatorMath

    Private wpFormulaMatematica As String
    Private wpFormulaEnImagen As String

    Public Sub New()

        InitializeComponent()

        ' InitializeComponent runs first, so this check only creates an editor instance when the
        ' designer did not assign one.
        If ControlFormulas1 Is Nothing Then
            ControlFormulas1 = New AxFMLAXCLib.AxFmlaxc
        End If

    End Sub

    ''' <summary>
    ''' The getter returns the most recent value, whether it came from this setter or from an
    ''' OnChange capture.
    ''' </summary>
    Public Property FormulaMatematica() As String

        Get

            Return Me.wpFormulaMatematica

        End Get

        Set(ByVal value As String)

            Me.wpFormulaMatematica = value
            Me.ControlFormulas1.SetMathML(value)


        End Set

    End Property

    Public WriteOnly Property controlWidth() As Integer


        Set(ByVal value As Integer)

            Me.ControlFormulas1.Width = value

        End Set

    End Property

    Public WriteOnly Property FormulaEnImagen() As Object

        Set(ByVal value As Object)

            ' CStr throws InvalidCastException for values it cannot convert.
            Me.wpFormulaEnImagen = CStr(value)

        End Set

    End Property

    Public WriteOnly Property controlHeight() As Integer

        Set(ByVal value As Integer)

            Me.ControlFormulas1.Height = value

        End Set

    End Property


    Private Sub UserControlFormulatorMath_OnChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ControlFormulas1.OnChange

        Dim cadena1 As String = ""

        Try

            cadena1 = ControlFormulas1.GetMathMLStr()
            ' Line breaks are removed first, so indentation left after a newline becomes a plain
            ' run of spaces between tags.
            cadena1 = Replace(cadena1, ControlChars.Cr, "")
            cadena1 = Replace(cadena1, ControlChars.Lf, "")
            ' The replacements run from one space up to 24. Each pattern collapses only a run of
            ' exactly that length, so ">   <" becomes "><", while a run of 25 or more spaces, or
            ' any tab, stays.
            cadena1 = Replace(cadena1, "> <", "><")
            cadena1 = Replace(cadena1, ">  <", "><")
            cadena1 = Replace(cadena1, ">   <", "><")
            cadena1 = Replace(cadena1, ">    <", "><")
            cadena1 = Replace(cadena1, ">     <", "><")
            cadena1 = Replace(cadena1, ">      <", "><")
            cadena1 = Replace(cadena1, ">       <", "><")
            cadena1 = Replace(cadena1, ">        <", "><")
            cadena1 = Replace(cadena1, ">         <", "><")
            cadena1 = Replace(cadena1, ">          <", "><")
            cadena1 = Replace(cadena1, ">           <", "><")
            cadena1 = Replace(cadena1, ">            <", "><")
            cadena1 = Replace(cadena1, ">             <", "><")
            cadena1 = Replace(cadena1, ">              <", "><")
            cadena1 = Replace(cadena1, ">               <", "><")
            cadena1 = Replace(cadena1, ">                <", "><")
            cadena1 = Replace(cadena1, ">                 <", "><")
            cadena1 = Replace(cadena1, ">                  <", "><")
            cadena1 = Replace(cadena1, ">                   <", "><")
            cadena1 = Replace(cadena1, ">                    <", "><")
            cadena1 = Replace(cadena1, ">                     <", "><")
            cadena1 = Replace(cadena1, ">                      <", "><")
            cadena1 = Replace(cadena1, ">                       <", "><")
            cadena1 = Replace(cadena1, ">                        <", "><")

            Me.wpFormulaMatematica = cadena1

        Catch ex As Exception

            ' Any failure is rethrown with a fixed message, and the original exception is dropped.
            Throw New Exception("Error Al depurar la Ecuacion")

        End Try

    End Sub

    Public Sub FormulaExportaLaImagen()
        Try
            'Codigo para Convertir una Formula matematica Escrita en MAthML en una imagen.
            '---------------------------------------------------------------------------------


            ControlFormulas1.ExportImage(Me.wpFormulaEnImagen)

        Catch ex As Exception


            ' Only the message is kept; the original exception type and stack trace are lost.
            Throw New Exception(ex.Message)

        End Try

    End Sub

End Class
