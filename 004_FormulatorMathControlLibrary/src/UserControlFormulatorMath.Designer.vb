<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlFormulatorMath
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlFormulatorMath))
        Me.ControlFormulas1 = New AxFMLAXCLib.AxFmlaxc
        CType(Me.ControlFormulas1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlFormulas1
        '
        Me.ControlFormulas1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlFormulas1.Enabled = True
        Me.ControlFormulas1.Location = New System.Drawing.Point(0, 0)
        Me.ControlFormulas1.Margin = New System.Windows.Forms.Padding(4)
        Me.ControlFormulas1.Name = "ControlFormulas1"
        Me.ControlFormulas1.OcxState = CType(resources.GetObject("ControlFormulas1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ControlFormulas1.Size = New System.Drawing.Size(823, 152)
        Me.ControlFormulas1.TabIndex = 0
        '
        'UserControlFormulatorMath
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ControlFormulas1)
        Me.Name = "UserControlFormulatorMath"
        Me.Size = New System.Drawing.Size(615, 152)
        CType(Me.ControlFormulas1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ControlFormulas1 As AxFMLAXCLib.AxFmlaxc

End Class
