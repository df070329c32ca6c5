<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConf
    Inherits Gizmox.WebGUI.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuConfiguracao1 = New MenuConfiguracao()
        Me.SuspendLayout()
        '
        'MenuConfiguracao1
        '
        Me.MenuConfiguracao1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.MenuConfiguracao1.Location = New System.Drawing.Point(9, 9)
        Me.MenuConfiguracao1.Name = "MenuConfiguracao1"
        Me.MenuConfiguracao1.Size = New System.Drawing.Size(982, 538)
        Me.MenuConfiguracao1.TabIndex = 0
        '
        'FormConf
        '
        Me.Controls.Add(Me.MenuConfiguracao1)
        Me.Size = New System.Drawing.Size(1000, 560)
        Me.Text = "FormConf"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MenuConfiguracao1 As Web.MenuConfiguracao
End Class
