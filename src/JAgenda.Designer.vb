<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAgenda
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.LAgenda1 = New Faturacao.Web.LAgenda()
        Me.SuspendLayout()
        '
        'LAgenda1
        '
        Me.LAgenda1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.LAgenda1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.LAgenda1.DockPadding.All = 5
        Me.LAgenda1.Location = New System.Drawing.Point(5, 5)
        Me.LAgenda1.Name = "LAgenda1"
        Me.LAgenda1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.LAgenda1.Size = New System.Drawing.Size(832, 395)
        Me.LAgenda1.TabIndex = 7
        Me.Controls.Add(Me.LAgenda1)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(803, 405)
        Me.Text = "AGENDA DE PAGAMENTOS"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents LAgenda1 As Faturacao.Web.LAgenda
End Class
