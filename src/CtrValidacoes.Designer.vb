<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrValidacoes
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.PnlValidacao = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.FlowLayoutPanel1 = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.BtValidar = New Gizmox.WebGUI.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlValidacao
        '
        Me.PnlValidacao.AutoScroll = True
        Me.PnlValidacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PnlValidacao.Location = New System.Drawing.Point(301, 32)
        Me.PnlValidacao.Name = "PnlValidacao"
        Me.PnlValidacao.Size = New System.Drawing.Size(503, 363)
        Me.PnlValidacao.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(301, 363)
        Me.Panel1.TabIndex = 9
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = Gizmox.WebGUI.Forms.FlowDirection.BottomUp
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(301, 363)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.BtValidar)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(804, 32)
        Me.Panel2.TabIndex = 10
        '
        'BtValidar
        '
        Me.BtValidar.BackColor = System.Drawing.Color.White
        Me.BtValidar.CustomTemplate = "BtSoTexto"
        Me.BtValidar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtValidar.ForeColor = System.Drawing.Color.Blue
        Me.BtValidar.Location = New System.Drawing.Point(7, 4)
        Me.BtValidar.Name = "BtValidar"
        Me.BtValidar.Size = New System.Drawing.Size(63, 25)
        Me.BtValidar.TabIndex = 12
        Me.BtValidar.Text = "Validar"
        '
        'CtrValidacoes
        '
        Me.Controls.Add(Me.PnlValidacao)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Size = New System.Drawing.Size(804, 395)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents PnlValidacao As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents BtValidar As Gizmox.WebGUI.Forms.Button

End Class
