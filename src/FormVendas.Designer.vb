<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVendas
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
        Me.MenuVendas1 = New MenuVendas()
        Me.SuspendLayout()
        '
        'MenuVendas1
        '
        Me.MenuVendas1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.MenuVendas1.Location = New System.Drawing.Point(9, 9)
        Me.MenuVendas1.Name = "MenuVendas1"
        Me.MenuVendas1.Size = New System.Drawing.Size(902, 607)
        Me.MenuVendas1.TabIndex = 0
        '
        'FormVendas
        '
        Me.Controls.Add(Me.MenuVendas1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Sizable
        Me.Size = New System.Drawing.Size(924, 628)
        Me.Text = "FormVendas"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MenuVendas1 As Web.MenuVendas
End Class
