<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEditarResponsaveis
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
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.btMandatos = New Gizmox.WebGUI.Forms.Button()
        Me.chkInativo = New Gizmox.WebGUI.Forms.CheckBox()
        Me.TxtNIFCodigo = New Gizmox.WebGUI.Forms.TextBox()
        Me.btProcurarCliente = New Gizmox.WebGUI.Forms.Button()
        Me.chkRecebeEmailDocumentos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btProdutos = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtNome = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.lblNIF = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtEmail = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtPercentagem = New Gizmox.WebGUI.Forms.TextBox()
        Me.ChkCliente = New Gizmox.WebGUI.Forms.CheckBox()
        Me.TxtLocalidade = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtMorada = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTelefone = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.MTxtCodPostal = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.CmbParentesco = New Gizmox.WebGUI.Forms.ComboBox()
        Me.TxtDescOutro = New Gizmox.WebGUI.Forms.TextBox()
        Me.CmbMoeda = New Gizmox.WebGUI.Forms.ComboBox()
        Me.CmbCodigoPais = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.Label13 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNumMandato = New Gizmox.WebGUI.Forms.TextBox()
        Me.PnlNIF = New Gizmox.WebGUI.Forms.Panel()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNIFfaturacao = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkPagamentoPorDD = New Gizmox.WebGUI.Forms.CheckBox()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
        GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.PnlNIF.SuspendLayout()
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
        'BtGravar
        '
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(519, 382)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 12
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
        '
        'btMandatos
        '
        Me.btMandatos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btMandatos.BackColor = System.Drawing.Color.White
        Me.btMandatos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btMandatos.ForeColor = System.Drawing.Color.Blue
        Me.btMandatos.Location = New System.Drawing.Point(519, 283)
        Me.btMandatos.Name = "btMandatos"
        Me.btMandatos.Size = New System.Drawing.Size(26, 25)
        Me.btMandatos.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btMandatos, "Mandatos")
        '
        'chkInativo
        '
        Me.chkInativo.AutoSize = True
        Me.chkInativo.CustomTemplate = "TemporarioCheckBox"
        Me.chkInativo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInativo.ForeColor = System.Drawing.Color.Blue
        Me.chkInativo.Location = New System.Drawing.Point(390, 186)
        Me.chkInativo.Name = "chkInativo"
        Me.chkInativo.Size = New System.Drawing.Size(107, 17)
        Me.chkInativo.TabIndex = 9
        Me.chkInativo.Text = "Cliente inativo"
        Me.ToolTip1.SetToolTip(Me.chkInativo, "Ativa ou desativa o cliente para não ser considerado na agenda de pagamento")
        '
        'TxtNIFCodigo
        '
        Me.TxtNIFCodigo.AllowDrag = False
        Me.TxtNIFCodigo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtNIFCodigo.CustomTemplate = "TemporarioTextBox"
        Me.TxtNIFCodigo.Location = New System.Drawing.Point(420, 12)
        Me.TxtNIFCodigo.MaxLength = 12
        Me.TxtNIFCodigo.Name = "TxtNIFCodigo"
        Me.TxtNIFCodigo.Size = New System.Drawing.Size(92, 20)
        Me.TxtNIFCodigo.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TxtNIFCodigo, "Identificação única do cliente")
        '
        'btProcurarCliente
        '
        Me.btProcurarCliente.BackColor = System.Drawing.Color.White
        Me.btProcurarCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcurarCliente.ForeColor = System.Drawing.Color.Blue
        Me.btProcurarCliente.Location = New System.Drawing.Point(519, 9)
        Me.btProcurarCliente.Name = "btProcurarCliente"
        Me.btProcurarCliente.Size = New System.Drawing.Size(26, 25)
        Me.btProcurarCliente.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btProcurarCliente, "Procurar cliente")
        Me.btProcurarCliente.Visible = False
        '
        'chkRecebeEmailDocumentos
        '
        Me.chkRecebeEmailDocumentos.AutoSize = True
        Me.chkRecebeEmailDocumentos.CustomTemplate = "TemporarioCheckBox"
        Me.chkRecebeEmailDocumentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRecebeEmailDocumentos.ForeColor = System.Drawing.Color.Blue
        Me.chkRecebeEmailDocumentos.Location = New System.Drawing.Point(333, 353)
        Me.chkRecebeEmailDocumentos.Name = "chkRecebeEmailDocumentos"
        Me.chkRecebeEmailDocumentos.Size = New System.Drawing.Size(107, 17)
        Me.chkRecebeEmailDocumentos.TabIndex = 9
        Me.chkRecebeEmailDocumentos.Text = "Recebe e-mail"
        Me.ToolTip1.SetToolTip(Me.chkRecebeEmailDocumentos, "O envio de documentos por email é feito para este responsável, mesmo que não tenh" & _
                "a documentos associados")
        Me.chkRecebeEmailDocumentos.Visible = False
        '
        'btProdutos
        '
        Me.btProdutos.BackColor = System.Drawing.Color.White
        Me.btProdutos.CustomTemplate = "BtSoTexto"
        Me.btProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProdutos.ForeColor = System.Drawing.Color.Blue
        Me.btProdutos.Location = New System.Drawing.Point(9, 382)
        Me.btProdutos.Name = "btProdutos"
        Me.btProdutos.Size = New System.Drawing.Size(99, 25)
        Me.btProdutos.TabIndex = 12
        Me.btProdutos.Text = "Produtos"
        Me.ToolTip1.SetToolTip(Me.btProdutos, "Associar produtos do qual será responsável pelo pagamento do produto no valor tota" & _
                "l")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(83, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nome"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtNome
        '
        Me.TxtNome.AllowDrag = False
        Me.TxtNome.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtNome.CustomTemplate = "TemporarioTextBox"
        Me.TxtNome.Location = New System.Drawing.Point(130, 44)
        Me.TxtNome.MaxLength = 50
        Me.TxtNome.Name = "TxtNome"
        Me.TxtNome.Size = New System.Drawing.Size(415, 20)
        Me.TxtNome.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(51, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Parentesco"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNIF
        '
        Me.lblNIF.CustomTemplate = "TemporarioLegendas"
        Me.lblNIF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNIF.ForeColor = System.Drawing.Color.Blue
        Me.lblNIF.Location = New System.Drawing.Point(319, 15)
        Me.lblNIF.Name = "lblNIF"
        Me.lblNIF.Size = New System.Drawing.Size(96, 13)
        Me.lblNIF.TabIndex = 0
        Me.lblNIF.Text = "Nº Contribuinte"
        Me.lblNIF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(39, 220)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Percentagem"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(81, 254)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "E-mail"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtEmail
        '
        Me.TxtEmail.AllowDrag = False
        Me.TxtEmail.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtEmail.CustomTemplate = "TemporarioTextBox"
        Me.TxtEmail.Location = New System.Drawing.Point(130, 251)
        Me.TxtEmail.MaxLength = 60
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(415, 20)
        Me.TxtEmail.TabIndex = 10
        '
        'TxtPercentagem
        '
        Me.TxtPercentagem.AllowDrag = False
        Me.TxtPercentagem.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtPercentagem.CustomTemplate = "TemporarioTextBox"
        Me.TxtPercentagem.Location = New System.Drawing.Point(130, 217)
        Me.TxtPercentagem.MaxLength = 5
        Me.TxtPercentagem.Name = "TxtPercentagem"
        Me.TxtPercentagem.Size = New System.Drawing.Size(126, 20)
        Me.TxtPercentagem.TabIndex = 8
        '
        'ChkCliente
        '
        Me.ChkCliente.AutoSize = True
        Me.ChkCliente.CustomTemplate = "TemporarioCheckBox"
        Me.ChkCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCliente.ForeColor = System.Drawing.Color.Blue
        Me.ChkCliente.Location = New System.Drawing.Point(390, 219)
        Me.ChkCliente.Name = "ChkCliente"
        Me.ChkCliente.Size = New System.Drawing.Size(65, 17)
        Me.ChkCliente.TabIndex = 9
        Me.ChkCliente.Text = "Cliente"
        '
        'TxtLocalidade
        '
        Me.TxtLocalidade.AllowDrag = False
        Me.TxtLocalidade.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtLocalidade.CustomTemplate = "TemporarioTextBox"
        Me.TxtLocalidade.Location = New System.Drawing.Point(130, 149)
        Me.TxtLocalidade.MaxLength = 50
        Me.TxtLocalidade.Name = "TxtLocalidade"
        Me.TxtLocalidade.Size = New System.Drawing.Size(415, 20)
        Me.TxtLocalidade.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(72, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Morada"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMorada
        '
        Me.TxtMorada.AllowDrag = False
        Me.TxtMorada.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtMorada.CustomTemplate = "TemporarioTextBox"
        Me.TxtMorada.Location = New System.Drawing.Point(130, 79)
        Me.TxtMorada.MaxLength = 50
        Me.TxtMorada.Name = "TxtMorada"
        Me.TxtMorada.Size = New System.Drawing.Size(415, 20)
        Me.TxtMorada.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(67, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "C. Postal"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(55, 152)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Localidade"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTelefone
        '
        Me.TxtTelefone.AllowDrag = False
        Me.TxtTelefone.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTelefone.CustomTemplate = "TemporarioTextBox"
        Me.TxtTelefone.Location = New System.Drawing.Point(130, 286)
        Me.TxtTelefone.MaxLength = 20
        Me.TxtTelefone.Name = "TxtTelefone"
        Me.TxtTelefone.Size = New System.Drawing.Size(126, 20)
        Me.TxtTelefone.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(66, 289)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Telefone"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MTxtCodPostal
        '
        Me.MTxtCodPostal.AllowDrag = False
        Me.MTxtCodPostal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.MTxtCodPostal.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.[Single]
        Me.MTxtCodPostal.CustomStyle = "Masked"
        Me.MTxtCodPostal.CustomTemplate = "TemporarioMaskedTextBox"
        Me.MTxtCodPostal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.MTxtCodPostal.Location = New System.Drawing.Point(130, 114)
        Me.MTxtCodPostal.Mask = "9999-999"
        Me.MTxtCodPostal.MaxLength = 8
        Me.MTxtCodPostal.Name = "MTxtCodPostal"
        Me.MTxtCodPostal.Size = New System.Drawing.Size(59, 20)
        Me.MTxtCodPostal.TabIndex = 5
        '
        'CmbParentesco
        '
        Me.CmbParentesco.AllowDrag = False
        Me.CmbParentesco.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.CmbParentesco.CustomTemplate = "TemporarioComboBox"
        Me.CmbParentesco.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbParentesco.DropDownWidth = 189
        Me.CmbParentesco.FormattingEnabled = True
        Me.CmbParentesco.Location = New System.Drawing.Point(130, 11)
        Me.CmbParentesco.Name = "CmbParentesco"
        Me.CmbParentesco.Size = New System.Drawing.Size(89, 21)
        Me.CmbParentesco.TabIndex = 1
        '
        'TxtDescOutro
        '
        Me.TxtDescOutro.AllowDrag = False
        Me.TxtDescOutro.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtDescOutro.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescOutro.Location = New System.Drawing.Point(222, 12)
        Me.TxtDescOutro.MaxLength = 50
        Me.TxtDescOutro.Name = "TxtDescOutro"
        Me.TxtDescOutro.Size = New System.Drawing.Size(82, 20)
        Me.TxtDescOutro.TabIndex = 2
        Me.TxtDescOutro.Visible = False
        '
        'CmbMoeda
        '
        Me.CmbMoeda.AllowDrag = False
        Me.CmbMoeda.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.CmbMoeda.CustomTemplate = "TemporarioComboBox"
        Me.CmbMoeda.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbMoeda.FormattingEnabled = True
        Me.CmbMoeda.Location = New System.Drawing.Point(130, 351)
        Me.CmbMoeda.Name = "CmbMoeda"
        Me.CmbMoeda.Size = New System.Drawing.Size(126, 21)
        Me.CmbMoeda.TabIndex = 1
        Me.CmbMoeda.Visible = False
        '
        'CmbCodigoPais
        '
        Me.CmbCodigoPais.AllowDrag = False
        Me.CmbCodigoPais.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.CmbCodigoPais.CustomTemplate = "TemporarioComboBox"
        Me.CmbCodigoPais.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigoPais.FormattingEnabled = True
        Me.CmbCodigoPais.Location = New System.Drawing.Point(419, 114)
        Me.CmbCodigoPais.Name = "CmbCodigoPais"
        Me.CmbCodigoPais.Size = New System.Drawing.Size(126, 21)
        Me.CmbCodigoPais.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(77, 354)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Moeda"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(382, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "País"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.CustomTemplate = "TemporarioLegendas"
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(265, 220)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "%"
        '
        'Label13
        '
        Me.Label13.CustomTemplate = "TemporarioLegendas"
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(265, 289)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(140, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Nº Autorização Débito"
        '
        'txtNumMandato
        '
        Me.txtNumMandato.AllowDrag = False
        Me.txtNumMandato.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtNumMandato.CustomTemplate = "TemporarioTextBox"
        Me.txtNumMandato.Location = New System.Drawing.Point(408, 286)
        Me.txtNumMandato.MaxLength = 20
        Me.txtNumMandato.Name = "txtNumMandato"
        Me.txtNumMandato.ReadOnly = True
        Me.txtNumMandato.Size = New System.Drawing.Size(104, 20)
        Me.txtNumMandato.TabIndex = 11
        '
        'PnlNIF
        '
        Me.PnlNIF.Controls.Add(Me.Label3)
        Me.PnlNIF.Controls.Add(Me.txtNIFfaturacao)
        Me.PnlNIF.Location = New System.Drawing.Point(1, 313)
        Me.PnlNIF.Name = "PnlNIF"
        Me.PnlNIF.Size = New System.Drawing.Size(257, 32)
        Me.PnlNIF.TabIndex = 13
        Me.PnlNIF.Visible = False
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(28, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Nº Contribuinte"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNIFfaturacao
        '
        Me.txtNIFfaturacao.AllowDrag = False
        Me.txtNIFfaturacao.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtNIFfaturacao.CustomTemplate = "TemporarioTextBox"
        Me.txtNIFfaturacao.Location = New System.Drawing.Point(129, 6)
        Me.txtNIFfaturacao.MaxLength = 20
        Me.txtNIFfaturacao.Name = "txtNIFfaturacao"
        Me.txtNIFfaturacao.Size = New System.Drawing.Size(126, 20)
        Me.txtNIFfaturacao.TabIndex = 7
        '
        'chkPagamentoPorDD
        '
        Me.chkPagamentoPorDD.AutoSize = True
        Me.chkPagamentoPorDD.CustomTemplate = "TemporarioCheckBox"
        Me.chkPagamentoPorDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPagamentoPorDD.ForeColor = System.Drawing.Color.Blue
        Me.chkPagamentoPorDD.Location = New System.Drawing.Point(333, 322)
        Me.chkPagamentoPorDD.Name = "chkPagamentoPorDD"
        Me.chkPagamentoPorDD.Size = New System.Drawing.Size(189, 17)
        Me.chkPagamentoPorDD.TabIndex = 9
        Me.chkPagamentoPorDD.Text = "Pagamento por débito direto"
        Me.chkPagamentoPorDD.Visible = False
        '
        'JEditarResponsaveis
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.[Single]
        Me.Controls.Add(Me.chkPagamentoPorDD)
        Me.Controls.Add(Me.btProdutos)
        Me.Controls.Add(Me.chkRecebeEmailDocumentos)
        Me.Controls.Add(Me.btProcurarCliente)
        Me.Controls.Add(Me.PnlNIF)
        Me.Controls.Add(Me.chkInativo)
        Me.Controls.Add(Me.btMandatos)
        Me.Controls.Add(Me.txtNumMandato)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.CmbCodigoPais)
        Me.Controls.Add(Me.CmbMoeda)
        Me.Controls.Add(Me.TxtDescOutro)
        Me.Controls.Add(Me.CmbParentesco)
        Me.Controls.Add(Me.MTxtCodPostal)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtTelefone)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtMorada)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtLocalidade)
        Me.Controls.Add(Me.ChkCliente)
        Me.Controls.Add(Me.TxtPercentagem)
        Me.Controls.Add(Me.TxtNIFCodigo)
        Me.Controls.Add(Me.TxtEmail)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblNIF)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtNome)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(566, 416)
        Me.Text = "INSERIR / EDITAR RESPONSÁVEL"
        Me.PnlNIF.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtNome As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblNIF As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtEmail As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtNIFCodigo As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtPercentagem As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents ChkCliente As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents TxtLocalidade As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtMorada As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtTelefone As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents MTxtCodPostal As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents CmbParentesco As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents TxtDescOutro As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents CmbMoeda As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbCodigoPais As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNumMandato As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btMandatos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkInativo As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents PnlNIF As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNIFfaturacao As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btProcurarCliente As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkRecebeEmailDocumentos As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btProdutos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkPagamentoPorDD As Gizmox.WebGUI.Forms.CheckBox
End Class
