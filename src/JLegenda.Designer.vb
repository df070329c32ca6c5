<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JLegenda
    Inherits MilaLia.Core.Web.FormBase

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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.lblLegenda = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'lblLegenda
        '
        Me.lblLegenda.BackColor = System.Drawing.Color.White
        Me.lblLegenda.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.lblLegenda.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblLegenda.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblLegenda.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegenda.Location = New System.Drawing.Point(0, 0)
        Me.lblLegenda.Name = "lblLegenda"
        Me.lblLegenda.Size = New System.Drawing.Size(400, 100)
        Me.lblLegenda.TabIndex = 1
        Me.lblLegenda.Text = "..."
        Me.lblLegenda.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblLegenda, "Clique para fechar")
        Me.Controls.Add(Me.lblLegenda)
        Me.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(400, 100)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.Text = "JLegendaEventoHorario"
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents lblLegenda As Gizmox.WebGUI.Forms.Label
End Class
