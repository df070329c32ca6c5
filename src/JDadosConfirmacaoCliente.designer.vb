<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JDadosConfirmacaoCliente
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
    Private components as System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtUsarDadoscliente = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDadosCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.btCriarNovo = New Gizmox.WebGUI.Forms.Button()
        Dim GroupBox1 As New Gizmox.WebGUI.Forms.GroupBox()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        GroupBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        GroupBox1.ForeColor = System.Drawing.Color.Blue
        GroupBox1.Location = New System.Drawing.Point(3, 3)
        GroupBox1.Name = "gbDisciplinasTurma"
        GroupBox1.Size = New System.Drawing.Size(616, 151)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Disciplinas da Turma"
        '
        'BtUsarDadoscliente
        '
        Me.BtUsarDadoscliente.BackColor = System.Drawing.Color.White
        Me.BtUsarDadoscliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtUsarDadoscliente.ForeColor = System.Drawing.Color.Blue
        Me.BtUsarDadoscliente.Location = New System.Drawing.Point(9, 367)
        Me.BtUsarDadoscliente.Name = "BtUsarDadoscliente"
        Me.BtUsarDadoscliente.Size = New System.Drawing.Size(167, 25)
        Me.BtUsarDadoscliente.TabIndex = 12
        Me.BtUsarDadoscliente.Text = "Utilizar este cliente"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "LegendasFonteECor"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(308, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "O cliente já existe com os seguintes dados:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtDadosCliente
        '
        Me.TxtDadosCliente.AllowDrag = False
        Me.TxtDadosCliente.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtDadosCliente.CustomTemplate = "TemporarioTextBox"
        Me.TxtDadosCliente.Location = New System.Drawing.Point(12, 39)
        Me.TxtDadosCliente.MaxLength = 50
        Me.TxtDadosCliente.Multiline = True
        Me.TxtDadosCliente.Name = "TxtDadosCliente"
        Me.TxtDadosCliente.ReadOnly = True
        Me.TxtDadosCliente.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Both
        Me.TxtDadosCliente.Size = New System.Drawing.Size(542, 265)
        Me.TxtDadosCliente.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "LegendasFonteECor"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(9, 321)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(208, 27)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "O que pretende fazer?"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btCriarNovo
        '
        Me.btCriarNovo.BackColor = System.Drawing.Color.White
        Me.btCriarNovo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCriarNovo.ForeColor = System.Drawing.Color.Blue
        Me.btCriarNovo.Location = New System.Drawing.Point(240, 367)
        Me.btCriarNovo.Name = "btCriarNovo"
        Me.btCriarNovo.Size = New System.Drawing.Size(167, 25)
        Me.btCriarNovo.TabIndex = 12
        Me.btCriarNovo.Text = "Criar novo"
        '
        'JDadosConfirmacaoCliente
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.btCriarNovo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtUsarDadoscliente)
        Me.Controls.Add(Me.TxtDadosCliente)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(566, 416)
        Me.Text = "DADOS DO CLIENTE"
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDadosCliente As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtUsarDadoscliente As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btCriarNovo As Gizmox.WebGUI.Forms.Button
End Class
