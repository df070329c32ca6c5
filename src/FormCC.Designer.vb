<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCC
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
        Me.MenuContasCorrentes1 = New Faturacao.Web.MenuContasCorrentes()
        Me.SuspendLayout()
        '
        'MenuContasCorrentes1
        '
        Me.MenuContasCorrentes1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.MenuContasCorrentes1.Location = New System.Drawing.Point(3, 4)
        Me.MenuContasCorrentes1.Name = "MenuContasCorrentes1"
        Me.MenuContasCorrentes1.Size = New System.Drawing.Size(903, 524)
        Me.MenuContasCorrentes1.TabIndex = 0
        Me.MenuContasCorrentes1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        '
        'FormCC
        '
        Me.Controls.Add(Me.MenuContasCorrentes1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Sizable
        Me.Size = New System.Drawing.Size(913, 548)
        Me.Text = "FormCC"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MenuContasCorrentes1 As Web.MenuContasCorrentes
End Class
