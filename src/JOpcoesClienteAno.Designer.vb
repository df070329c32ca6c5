<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesClienteAno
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

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.btProcurar = New Gizmox.WebGUI.Forms.Button()
        Me.lbCliente = New Gizmox.WebGUI.Forms.Label()
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtAno = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        GroupBox1.ForeColor = Color.Blue
        GroupBox1.Location = New Point(3, 3)
        GroupBox1.Name = "gbDisciplinasTurma"
        GroupBox1.Size = New Size(616, 151)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Disciplinas da Turma"
        ' 
        ' BtImprimir
        ' 
        Me.BtImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImprimir.BackColor = Color.White
        Me.BtImprimir.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.BtImprimir.ForeColor = Color.Blue
        Me.BtImprimir.Location = New Point(416, 138)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New Size(26, 25)
        Me.BtImprimir.TabIndex = 12
        Me.BtImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimir, "Imprimir")
        ' 
        ' btProcurar
        ' 
        Me.btProcurar.BackColor = Color.White
        Me.btProcurar.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.btProcurar.ForeColor = Color.Blue
        Me.btProcurar.Location = New Point(403, 10)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New Size(26, 25)
        Me.btProcurar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btProcurar, "Procurar")
        ' 
        ' lbCliente
        ' 
        Me.lbCliente.CustomTemplate = "TemporarioLegendas"
        Me.lbCliente.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.lbCliente.ForeColor = Color.Blue
        Me.lbCliente.Location = New Point(28, 16)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New Size(64, 13)
        Me.lbCliente.TabIndex = 0
        Me.lbCliente.Text = "Cliente"
        Me.lbCliente.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtCliente
        ' 
        Me.txtCliente.AllowDrag = False
        Me.txtCliente.CustomTemplate = "TemporarioTextBox"
        Me.txtCliente.Location = New Point(97, 12)
        Me.txtCliente.MaxLength = 4
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New Size(303, 20)
        Me.txtCliente.TabIndex = 2
        ' 
        ' txtAno
        ' 
        Me.txtAno.AllowDrag = False
        Me.txtAno.CustomTemplate = "TemporarioTextBox"
        Me.txtAno.Location = New Point(97, 38)
        Me.txtAno.MaxLength = 4
        Me.txtAno.Name = "txtAno"
        Me.txtAno.Size = New Size(76, 20)
        Me.txtAno.TabIndex = 2
        ' 
        ' Label2
        ' 
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.Label2.ForeColor = Color.Blue
        Me.Label2.Location = New Point(28, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New Size(64, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ano"
        Me.Label2.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' JOpcoesClienteAno
        ' 
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAno)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.BtImprimir)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.lbCliente)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New Size(451, 172)
        Me.Text = "PROCURE O CLIENTE"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lbCliente As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtImprimir As Gizmox.WebGUI.Forms.Button
    Private WithEvents btProcurar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtAno As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
End Class
