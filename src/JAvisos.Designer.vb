Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAvisos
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.TxtAvisos = New Gizmox.WebGUI.Forms.TextBox
        Me.SuspendLayout()
        '
        'TxtAvisos
        '
        Me.TxtAvisos.AllowDrag = False
        Me.TxtAvisos.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtAvisos.Location = New System.Drawing.Point(8, 22)
        Me.TxtAvisos.Multiline = True
        Me.TxtAvisos.Name = "TxtAvisos"
        Me.TxtAvisos.ReadOnly = True
        Me.TxtAvisos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.TxtAvisos.Size = New System.Drawing.Size(424, 272)
        Me.TxtAvisos.TabIndex = 1
        '
        'JAvisos
        '
        Me.Controls.Add(Me.TxtAvisos)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(443, 314)
        Me.Text = "AVISOS"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents TxtAvisos As Gizmox.WebGUI.Forms.TextBox

End Class
