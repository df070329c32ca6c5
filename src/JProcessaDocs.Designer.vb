Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JProcessaDocs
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
        Me.ProcessarDocumentos1 = New Faturacao.Web.ProcessarDocumentos()
        Me.SuspendLayout()
        '
        'ProcessarDocumentos1
        '
        Me.ProcessarDocumentos1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ProcessarDocumentos1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.ProcessarDocumentos1.DockPadding.All = 5
        Me.ProcessarDocumentos1.Location = New System.Drawing.Point(5, 5)
        Me.ProcessarDocumentos1.Name = "ProcessarDocumentos1"
        Me.ProcessarDocumentos1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ProcessarDocumentos1.Size = New System.Drawing.Size(793, 395)
        Me.ProcessarDocumentos1.TabIndex = 0
        '
        'JProcessaDocs
        '
        Me.Controls.Add(Me.ProcessarDocumentos1)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(803, 405)
        Me.Text = "PROCESSAMENTO DE DOCUMENTOS"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents ProcessarDocumentos1 As Faturacao.Web.ProcessarDocumentos
End Class
