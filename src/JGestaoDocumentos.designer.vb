Partial Class JGestaoDocumentos
    Inherits MilaLia.Core.Web.FormBase

    Friend WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents chkDD As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtContribuinte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtDebitoDireto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtAnulado As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgtEnviadoEmail As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtReferenciaMB As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgChkSelDoc As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgImgImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents colObsInt As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabDocVenda As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents chkNaoEnviadosPorEmail As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkIncluirNC_NP As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkSelTodosVendas As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents CmbTipoVenda As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TabLiquidacoes As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ConsultaLiquidacoes1 As ConsultaLiquidacoes
    Friend WithEvents TabNotasCred As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ConsultaNotasCredito1 As ConsultaNotasCredito
    Friend WithEvents TabNotasDebito As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ConsultaNotasDebito1 As ConsultaNotasDebito
    Friend WithEvents TabNotasLan As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ConsultaNotasLancamento1 As ConsultaNotasLancamento
    Friend WithEvents TabEmails As Gizmox.WebGUI.Forms.TabPage
    Private WithEvents dgtEmailProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtEmailNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtEmailsNIF As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtEmail_endereco As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgImgEditarEmail As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents TabNotasPagamento As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ConsultaNotasPagamento1 As ConsultaNotasPagamento
    Friend WithEvents btnFiltar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblAte As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents lblDataDoc As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label

    Private WithEvents DGDocumentos As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents BtRefrescar As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtEnviarEmail As Gizmox.WebGUI.Forms.Button
    Private WithEvents DGEmails As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents BtImprimirTodasVendas As Gizmox.WebGUI.Forms.Button
    Private WithEvents btnAnularDocumento As Gizmox.WebGUI.Forms.Button
    Private WithEvents btGerarRefe As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAnularSelecionados As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtExportarDados As Gizmox.WebGUI.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtRefrescar = New Gizmox.WebGUI.Forms.Button()
        Me.BtEnviarEmail = New Gizmox.WebGUI.Forms.Button()
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkDD = New Gizmox.WebGUI.Forms.CheckBox()
        Me.BtImprimirTodasVendas = New Gizmox.WebGUI.Forms.Button()
        Me.btnAnularDocumento = New Gizmox.WebGUI.Forms.Button()
        Me.btGerarRefe = New Gizmox.WebGUI.Forms.Button()
        Me.btAnularSelecionados = New Gizmox.WebGUI.Forms.Button()
        Me.BtExportarDados = New Gizmox.WebGUI.Forms.Button()
        Me.DGDocumentos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtContribuinte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDebitoDireto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAnulado = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtEnviadoEmail = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtReferenciaMB = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkSelDoc = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgImgImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.colObsInt = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabDocVenda = New Gizmox.WebGUI.Forms.TabPage()
        Me.chkNaoEnviadosPorEmail = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkIncluirNC_NP = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Label13 = New Gizmox.WebGUI.Forms.Label()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.chkSelTodosVendas = New Gizmox.WebGUI.Forms.CheckBox()
        Me.CmbTipoVenda = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.TabLiquidacoes = New Gizmox.WebGUI.Forms.TabPage()
        Me.ConsultaLiquidacoes1 = New ConsultaLiquidacoes()
        Me.TabNotasCred = New Gizmox.WebGUI.Forms.TabPage()
        Me.ConsultaNotasCredito1 = New ConsultaNotasCredito()
        Me.TabNotasDebito = New Gizmox.WebGUI.Forms.TabPage()
        Me.ConsultaNotasDebito1 = New ConsultaNotasDebito()
        Me.TabNotasLan = New Gizmox.WebGUI.Forms.TabPage()
        Me.ConsultaNotasLancamento1 = New ConsultaNotasLancamento()
        Me.TabEmails = New Gizmox.WebGUI.Forms.TabPage()
        Me.DGEmails = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtEmailProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEmailNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEmailsNIF = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEmail_endereco = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditarEmail = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.TabNotasPagamento = New Gizmox.WebGUI.Forms.TabPage()
        Me.ConsultaNotasPagamento1 = New ConsultaNotasPagamento()
        Me.btnFiltar = New Gizmox.WebGUI.Forms.Button()
        Me.lblAte = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.lblDataDoc = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabDocVenda.SuspendLayout()
        Me.TabLiquidacoes.SuspendLayout()
        Me.TabNotasCred.SuspendLayout()
        Me.TabNotasDebito.SuspendLayout()
        Me.TabNotasLan.SuspendLayout()
        Me.TabEmails.SuspendLayout()
        CType(Me.DGEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabNotasPagamento.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.MinimumWidth = 80
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        Me.dgtDocumento.Width = 80
        '
        'BtRefrescar
        '
        Me.BtRefrescar.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.BtRefrescar.BackColor = System.Drawing.Color.White
        Me.BtRefrescar.CustomTemplate = "BtGravar_Style"
        Me.BtRefrescar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRefrescar.ForeColor = System.Drawing.Color.Blue
        Me.BtRefrescar.Location = New System.Drawing.Point(789, 434)
        Me.BtRefrescar.Name = "BtRefrescar"
        Me.BtRefrescar.Size = New System.Drawing.Size(26, 25)
        Me.BtRefrescar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtRefrescar, "Atualizar")
        '
        'BtEnviarEmail
        '
        Me.BtEnviarEmail.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.BtEnviarEmail.BackColor = System.Drawing.Color.White
        Me.BtEnviarEmail.CustomTemplate = "BtSoTexto"
        Me.BtEnviarEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtEnviarEmail.ForeColor = System.Drawing.Color.Blue
        Me.BtEnviarEmail.Location = New System.Drawing.Point(769, 342)
        Me.BtEnviarEmail.Name = "BtEnviarEmail"
        Me.BtEnviarEmail.Size = New System.Drawing.Size(26, 25)
        Me.BtEnviarEmail.TabIndex = 12
        Me.BtEnviarEmail.Text = "E"
        Me.ToolTip1.SetToolTip(Me.BtEnviarEmail, "Enviar Documentos de venda para Email")
        '
        'txtCliente
        '
        Me.txtCliente.AllowDrag = False
        Me.txtCliente.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(192, 192, 255))
        Me.txtCliente.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtCliente.Location = New System.Drawing.Point(68, 6)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(177, 20)
        Me.txtCliente.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCliente, "Procure por NIF ou Nome")
        '
        'chkDD
        '
        Me.chkDD.CustomTemplate = "TemporarioCheckBox"
        Me.chkDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDD.ForeColor = System.Drawing.Color.Blue
        Me.chkDD.Location = New System.Drawing.Point(258, 9)
        Me.chkDD.Name = "chkDD"
        Me.chkDD.Size = New System.Drawing.Size(181, 17)
        Me.chkDD.TabIndex = 9
        Me.chkDD.Text = "Apenas Débito Direto"
        Me.ToolTip1.SetToolTip(Me.chkDD, "Mostrar Débitos Diretos")
        '
        'BtImprimirTodasVendas
        '
        Me.BtImprimirTodasVendas.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.BtImprimirTodasVendas.BackColor = System.Drawing.Color.White
        Me.BtImprimirTodasVendas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImprimirTodasVendas.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimirTodasVendas.Location = New System.Drawing.Point(743, 342)
        Me.BtImprimirTodasVendas.Name = "BtImprimirTodasVendas"
        Me.BtImprimirTodasVendas.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimirTodasVendas.TabIndex = 12
        Me.BtImprimirTodasVendas.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimirTodasVendas, "Imprimir  Documentos de venda selecionados")
        '
        'btnAnularDocumento
        '
        Me.btnAnularDocumento.BackColor = System.Drawing.Color.White
        Me.btnAnularDocumento.CustomTemplate = "BtSoTexto"
        Me.btnAnularDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnularDocumento.ForeColor = System.Drawing.Color.Blue
        Me.btnAnularDocumento.Location = New System.Drawing.Point(6, 305)
        Me.btnAnularDocumento.Name = "btnAnularDocumento"
        Me.btnAnularDocumento.Size = New System.Drawing.Size(26, 25)
        Me.btnAnularDocumento.TabIndex = 12
        Me.btnAnularDocumento.Text = "A"
        Me.ToolTip1.SetToolTip(Me.btnAnularDocumento, "Anular documento")
        '
        'btGerarRefe
        '
        Me.btGerarRefe.BackColor = System.Drawing.Color.White
        Me.btGerarRefe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGerarRefe.ForeColor = System.Drawing.Color.Blue
        Me.btGerarRefe.Location = New System.Drawing.Point(607, 5)
        Me.btGerarRefe.Name = "btGerarRefe"
        Me.btGerarRefe.Size = New System.Drawing.Size(172, 25)
        Me.btGerarRefe.TabIndex = 12
        Me.btGerarRefe.Text = "Referências"
        Me.ToolTip1.SetToolTip(Me.btGerarRefe, "Visualizar e gerar referências para pagamento")
        Me.btGerarRefe.Visible = False
        '
        'btAnularSelecionados
        '
        Me.btAnularSelecionados.BackColor = System.Drawing.Color.White
        Me.btAnularSelecionados.CustomTemplate = "BtSoTexto"
        Me.btAnularSelecionados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAnularSelecionados.ForeColor = System.Drawing.Color.Blue
        Me.btAnularSelecionados.Location = New System.Drawing.Point(307, 304)
        Me.btAnularSelecionados.Name = "btAnularSelecionados"
        Me.btAnularSelecionados.Size = New System.Drawing.Size(183, 25)
        Me.btAnularSelecionados.TabIndex = 12
        Me.btAnularSelecionados.Text = "Anular selecionados"
        Me.ToolTip1.SetToolTip(Me.btAnularSelecionados, "Anular documentos selecionados")
        Me.btAnularSelecionados.Visible = False
        '
        'BtExportarDados
        '
        Me.BtExportarDados.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.BtExportarDados.BackColor = System.Drawing.Color.White
        Me.BtExportarDados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtExportarDados.ForeColor = System.Drawing.Color.Blue
        Me.BtExportarDados.Location = New System.Drawing.Point(763, 278)
        Me.BtExportarDados.Name = "BtExportarDados"
        Me.BtExportarDados.Size = New System.Drawing.Size(26, 25)
        Me.BtExportarDados.TabIndex = 12
        Me.BtExportarDados.Text = "E"
        Me.ToolTip1.SetToolTip(Me.BtExportarDados, "Exportar para Excel")
        '
        'DGDocumentos
        '
        Me.DGDocumentos.AllowDrag = False
        Me.DGDocumentos.AllowUserToAddRows = False
        Me.DGDocumentos.AllowUserToDeleteRows = False
        Me.DGDocumentos.AllowUserToResizeColumns = False
        Me.DGDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(240, 240, 240)
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DGDocumentos.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.DGDocumentos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGDocumentos.BackgroundColor = System.Drawing.Color.White
        Me.DGDocumentos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDocumentos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGDocumentos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGDocumentos.ColumnHeadersHeight = 26
        Me.DGDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDocumento, Me.dgtDataDoc, Me.dgtNome, Me.dgtContribuinte, Me.dgtDebitoDireto, Me.dgtAnulado, Me.dgtEnviadoEmail, Me.dgtTotal, Me.dgtReferenciaMB, Me.dgChkSelDoc, Me.dgImgImprimir, Me.colObsInt, Me.DataGridViewTextBoxColumn1})
        Me.DGDocumentos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDocumentos.ItemsPerPage = 30
        Me.DGDocumentos.Location = New System.Drawing.Point(5, 61)
        Me.DGDocumentos.Name = "DGDocumentos"
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(241, 181, 181)
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGDocumentos.RowHeadersVisible = False
        Me.DGDocumentos.RowHeadersWidth = 50
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(192, 192, 255)
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDocumentos.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DGDocumentos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGDocumentos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGDocumentos.Size = New System.Drawing.Size(788, 240)
        Me.DGDocumentos.TabIndex = 0
        '
        'dgtDataDoc
        '
        Me.dgtDataDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDataDoc.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtDataDoc.HeaderText = "Data Doc."
        Me.dgtDataDoc.MinimumWidth = 75
        Me.dgtDataDoc.Name = "dgtDataDoc"
        Me.dgtDataDoc.ReadOnly = True
        Me.dgtDataDoc.Width = 75
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtNome.Width = 164
        '
        'dgtContribuinte
        '
        Me.dgtContribuinte.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtContribuinte.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtContribuinte.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtContribuinte.HeaderText = "Contribuinte"
        Me.dgtContribuinte.MinimumWidth = 90
        Me.dgtContribuinte.Name = "dgtContribuinte"
        Me.dgtContribuinte.ReadOnly = True
        Me.dgtContribuinte.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtContribuinte.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtContribuinte.Width = 90
        '
        'dgtDebitoDireto
        '
        Me.dgtDebitoDireto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDebitoDireto.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtDebitoDireto.HeaderText = "D. Direto"
        Me.dgtDebitoDireto.MinimumWidth = 65
        Me.dgtDebitoDireto.Name = "dgtDebitoDireto"
        Me.dgtDebitoDireto.ReadOnly = True
        Me.dgtDebitoDireto.Width = 65
        '
        'dgtAnulado
        '
        Me.dgtAnulado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.NullValue = False
        Me.dgtAnulado.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtAnulado.HeaderText = "A"
        Me.dgtAnulado.Name = "dgtAnulado"
        Me.dgtAnulado.ReadOnly = True
        Me.dgtAnulado.ToolTipText = "Documento anulado"
        Me.dgtAnulado.Width = 25
        '
        'dgtEnviadoEmail
        '
        Me.dgtEnviadoEmail.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtEnviadoEmail.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtEnviadoEmail.HeaderText = "Enviado"
        Me.dgtEnviadoEmail.MinimumWidth = 60
        Me.dgtEnviadoEmail.Name = "dgtEnviadoEmail"
        Me.dgtEnviadoEmail.ReadOnly = True
        Me.dgtEnviadoEmail.ToolTipText = "Documento enviado por E-Mail"
        Me.dgtEnviadoEmail.Width = 60
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle12.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtTotal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 70
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtTotal.Width = 70
        '
        'dgtReferenciaMB
        '
        Me.dgtReferenciaMB.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtReferenciaMB.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtReferenciaMB.HeaderText = "Ref. MB"
        Me.dgtReferenciaMB.MinimumWidth = 70
        Me.dgtReferenciaMB.Name = "dgtReferenciaMB"
        Me.dgtReferenciaMB.ToolTipText = "Referências para paramento"
        Me.dgtReferenciaMB.Visible = False
        Me.dgtReferenciaMB.Width = 70
        '
        'dgChkSelDoc
        '
        Me.dgChkSelDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.NullValue = False
        Me.dgChkSelDoc.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgChkSelDoc.HeaderText = " "
        Me.dgChkSelDoc.MinimumWidth = 25
        Me.dgChkSelDoc.Name = "dgChkSelDoc"
        Me.dgChkSelDoc.Width = 25
        '
        'dgImgImprimir
        '
        Me.dgImgImprimir.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.NullValue = Nothing
        Me.dgImgImprimir.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgImgImprimir.HeaderText = " "
        Me.dgImgImprimir.MinimumWidth = 25
        Me.dgImgImprimir.Name = "dgImgImprimir"
        Me.dgImgImprimir.Width = 25
        '
        'colObsInt
        '
        Me.colObsInt.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.NullValue = Nothing
        Me.colObsInt.DefaultCellStyle = DataGridViewCellStyle16
        Me.colObsInt.HeaderText = " "
        Me.colObsInt.MinimumWidth = 25
        Me.colObsInt.Name = "colObsInt"
        Me.colObsInt.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.TxtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(192, 192, 255))
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(688, 304)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(107, 20)
        Me.TxtTotal.TabIndex = 1
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabDocVenda)
        Me.TabControl1.Controls.Add(Me.TabLiquidacoes)
        Me.TabControl1.Controls.Add(Me.TabNotasCred)
        Me.TabControl1.Controls.Add(Me.TabNotasDebito)
        Me.TabControl1.Controls.Add(Me.TabNotasLan)
        Me.TabControl1.Controls.Add(Me.TabEmails)
        Me.TabControl1.Controls.Add(Me.TabNotasPagamento)
        Me.TabControl1.Location = New System.Drawing.Point(9, 37)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(806, 393)
        Me.TabControl1.TabIndex = 13
        '
        'TabDocVenda
        '
        Me.TabDocVenda.Controls.Add(Me.chkNaoEnviadosPorEmail)
        Me.TabDocVenda.Controls.Add(Me.btAnularSelecionados)
        Me.TabDocVenda.Controls.Add(Me.btGerarRefe)
        Me.TabDocVenda.Controls.Add(Me.chkIncluirNC_NP)
        Me.TabDocVenda.Controls.Add(Me.Label9)
        Me.TabDocVenda.Controls.Add(Me.Label13)
        Me.TabDocVenda.Controls.Add(Me.Label12)
        Me.TabDocVenda.Controls.Add(Me.Label11)
        Me.TabDocVenda.Controls.Add(Me.Label10)
        Me.TabDocVenda.Controls.Add(Me.btnAnularDocumento)
        Me.TabDocVenda.Controls.Add(Me.BtImprimirTodasVendas)
        Me.TabDocVenda.Controls.Add(Me.chkDD)
        Me.TabDocVenda.Controls.Add(Me.chkSelTodosVendas)
        Me.TabDocVenda.Controls.Add(Me.CmbTipoVenda)
        Me.TabDocVenda.Controls.Add(Me.Label7)
        Me.TabDocVenda.Controls.Add(Me.BtEnviarEmail)
        Me.TabDocVenda.Controls.Add(Me.TxtTotal)
        Me.TabDocVenda.Controls.Add(Me.DGDocumentos)
        Me.TabDocVenda.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabDocVenda.Location = New System.Drawing.Point(4, 22)
        Me.TabDocVenda.Name = "TabDocVenda"
        Me.TabDocVenda.Size = New System.Drawing.Size(798, 367)
        Me.TabDocVenda.TabIndex = 0
        Me.TabDocVenda.Text = "Documentos de Venda"
        '
        'chkNaoEnviadosPorEmail
        '
        Me.chkNaoEnviadosPorEmail.CustomTemplate = "TemporarioCheckBox"
        Me.chkNaoEnviadosPorEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNaoEnviadosPorEmail.ForeColor = System.Drawing.Color.Blue
        Me.chkNaoEnviadosPorEmail.Location = New System.Drawing.Point(258, 35)
        Me.chkNaoEnviadosPorEmail.Name = "chkNaoEnviadosPorEmail"
        Me.chkNaoEnviadosPorEmail.Size = New System.Drawing.Size(232, 17)
        Me.chkNaoEnviadosPorEmail.TabIndex = 9
        Me.chkNaoEnviadosPorEmail.Text = "Apenas não enviados por e-mail"
        '
        'chkIncluirNC_NP
        '
        Me.chkIncluirNC_NP.CustomTemplate = "TemporarioCheckBox"
        Me.chkIncluirNC_NP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncluirNC_NP.ForeColor = System.Drawing.Color.Blue
        Me.chkIncluirNC_NP.Location = New System.Drawing.Point(307, 341)
        Me.chkIncluirNC_NP.Name = "chkIncluirNC_NP"
        Me.chkIncluirNC_NP.Size = New System.Drawing.Size(405, 17)
        Me.chkIncluirNC_NP.TabIndex = 9
        Me.chkIncluirNC_NP.Text = "Incluir notas de crédito e notas de pagamento no envio de email"
        Me.chkIncluirNC_NP.Visible = False
        '
        'Label9
        '
        Me.Label9.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.Label9.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(643, 304)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 20)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Total"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(255, 230, 179)
        Me.Label13.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(255, 230, 179))
        Me.Label13.Location = New System.Drawing.Point(50, 337)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(26, 22)
        Me.Label13.TabIndex = 13
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(84, 342)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Documento parcialmente pago"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(84, 313)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Documento pago"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(51, 204, 51)
        Me.Label10.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(51, 204, 51))
        Me.Label10.Location = New System.Drawing.Point(50, 308)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 22)
        Me.Label10.TabIndex = 13
        '
        'chkSelTodosVendas
        '
        Me.chkSelTodosVendas.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelTodosVendas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTodosVendas.ForeColor = System.Drawing.Color.Blue
        Me.chkSelTodosVendas.Location = New System.Drawing.Point(451, 9)
        Me.chkSelTodosVendas.Name = "chkSelTodosVendas"
        Me.chkSelTodosVendas.Size = New System.Drawing.Size(128, 17)
        Me.chkSelTodosVendas.TabIndex = 9
        Me.chkSelTodosVendas.Text = "Seleccionar Todos"
        '
        'CmbTipoVenda
        '
        Me.CmbTipoVenda.AllowDrag = False
        Me.CmbTipoVenda.CustomTemplate = "TemporarioComboBox"
        Me.CmbTipoVenda.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoVenda.FormattingEnabled = True
        Me.CmbTipoVenda.Location = New System.Drawing.Point(128, 8)
        Me.CmbTipoVenda.Name = "CmbTipoVenda"
        Me.CmbTipoVenda.Size = New System.Drawing.Size(118, 21)
        Me.CmbTipoVenda.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(3, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(125, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Tipo de Documento"
        '
        'TabLiquidacoes
        '
        Me.TabLiquidacoes.Controls.Add(Me.ConsultaLiquidacoes1)
        Me.TabLiquidacoes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabLiquidacoes.Location = New System.Drawing.Point(0, 0)
        Me.TabLiquidacoes.Name = "TabLiquidacoes"
        Me.TabLiquidacoes.Size = New System.Drawing.Size(798, 367)
        Me.TabLiquidacoes.TabIndex = 1
        Me.TabLiquidacoes.Text = "Liquidações"
        '
        'ConsultaLiquidacoes1
        '
        Me.ConsultaLiquidacoes1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ConsultaLiquidacoes1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ConsultaLiquidacoes1.Location = New System.Drawing.Point(0, 0)
        Me.ConsultaLiquidacoes1.Name = "ConsultaLiquidacoes1"
        Me.ConsultaLiquidacoes1.Size = New System.Drawing.Size(724, 367)
        Me.ConsultaLiquidacoes1.TabIndex = 0
        '
        'TabNotasCred
        '
        Me.TabNotasCred.Controls.Add(Me.ConsultaNotasCredito1)
        Me.TabNotasCred.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabNotasCred.Location = New System.Drawing.Point(0, 0)
        Me.TabNotasCred.Name = "TabNotasCred"
        Me.TabNotasCred.Size = New System.Drawing.Size(798, 367)
        Me.TabNotasCred.TabIndex = 2
        Me.TabNotasCred.Text = "Notas de Crédito"
        '
        'ConsultaNotasCredito1
        '
        Me.ConsultaNotasCredito1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ConsultaNotasCredito1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ConsultaNotasCredito1.Location = New System.Drawing.Point(0, 0)
        Me.ConsultaNotasCredito1.Name = "ConsultaNotasCredito1"
        Me.ConsultaNotasCredito1.Size = New System.Drawing.Size(724, 367)
        Me.ConsultaNotasCredito1.TabIndex = 0
        '
        'TabNotasDebito
        '
        Me.TabNotasDebito.Controls.Add(Me.ConsultaNotasDebito1)
        Me.TabNotasDebito.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabNotasDebito.Location = New System.Drawing.Point(0, 0)
        Me.TabNotasDebito.Name = "TabNotasDebito"
        Me.TabNotasDebito.Size = New System.Drawing.Size(798, 367)
        Me.TabNotasDebito.TabIndex = 3
        Me.TabNotasDebito.Text = "Notas de Débito"
        '
        'ConsultaNotasDebito1
        '
        Me.ConsultaNotasDebito1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ConsultaNotasDebito1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ConsultaNotasDebito1.Location = New System.Drawing.Point(0, 0)
        Me.ConsultaNotasDebito1.Name = "ConsultaNotasDebito1"
        Me.ConsultaNotasDebito1.Size = New System.Drawing.Size(724, 367)
        Me.ConsultaNotasDebito1.TabIndex = 0
        '
        'TabNotasLan
        '
        Me.TabNotasLan.Controls.Add(Me.ConsultaNotasLancamento1)
        Me.TabNotasLan.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabNotasLan.Location = New System.Drawing.Point(0, 0)
        Me.TabNotasLan.Name = "TabNotasLan"
        Me.TabNotasLan.Size = New System.Drawing.Size(798, 367)
        Me.TabNotasLan.TabIndex = 4
        Me.TabNotasLan.Text = "Notas lançamento"
        '
        'ConsultaNotasLancamento1
        '
        Me.ConsultaNotasLancamento1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ConsultaNotasLancamento1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ConsultaNotasLancamento1.Location = New System.Drawing.Point(0, 0)
        Me.ConsultaNotasLancamento1.Name = "ConsultaNotasLancamento1"
        Me.ConsultaNotasLancamento1.Size = New System.Drawing.Size(724, 367)
        Me.ConsultaNotasLancamento1.TabIndex = 0
        '
        'TabEmails
        '
        Me.TabEmails.Controls.Add(Me.BtExportarDados)
        Me.TabEmails.Controls.Add(Me.DGEmails)
        Me.TabEmails.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabEmails.Location = New System.Drawing.Point(0, 0)
        Me.TabEmails.Name = "TabEmails"
        Me.TabEmails.Size = New System.Drawing.Size(798, 367)
        Me.TabEmails.TabIndex = 5
        Me.TabEmails.Text = "E-mails"
        '
        'DGEmails
        '
        Me.DGEmails.AllowDrag = False
        Me.DGEmails.AllowUserToAddRows = False
        Me.DGEmails.AllowUserToDeleteRows = False
        Me.DGEmails.AllowUserToResizeColumns = False
        Me.DGEmails.AllowUserToResizeRows = False
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.FromArgb(240, 240, 240)
        DataGridViewCellStyle18.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGEmails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle18
        Me.DGEmails.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.DGEmails.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGEmails.BackgroundColor = System.Drawing.Color.White
        Me.DGEmails.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGEmails.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGEmails.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle19.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle19.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGEmails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.DGEmails.ColumnHeadersHeight = 26
        Me.DGEmails.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtEmailProcesso, Me.dgtEmailNome, Me.dgtEmailsNIF, Me.dgtEmail_endereco, Me.dgImgEditarEmail})
        Me.DGEmails.CustomTemplate = "TemporarioNovoStyle"
        Me.DGEmails.ItemsPerPage = 30
        Me.DGEmails.Location = New System.Drawing.Point(5, 16)
        Me.DGEmails.Name = "DGEmails"
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle20.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle20.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.FromArgb(241, 181, 181)
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGEmails.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.DGEmails.RowHeadersVisible = False
        Me.DGEmails.RowHeadersWidth = 50
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle21.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.FromArgb(192, 192, 255)
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGEmails.RowsDefaultCellStyle = DataGridViewCellStyle21
        Me.DGEmails.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGEmails.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGEmails.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGEmails.Size = New System.Drawing.Size(784, 251)
        Me.DGEmails.TabIndex = 0
        '
        'dgtEmailProcesso
        '
        Me.dgtEmailProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEmailProcesso.DefaultCellStyle = DataGridViewCellStyle22
        Me.dgtEmailProcesso.HeaderText = "Processo"
        Me.dgtEmailProcesso.MinimumWidth = 50
        Me.dgtEmailProcesso.Name = "dgtEmailProcesso"
        Me.dgtEmailProcesso.ReadOnly = True
        Me.dgtEmailProcesso.Width = 60
        '
        'dgtEmailNome
        '
        Me.dgtEmailNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle23.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtEmailNome.DefaultCellStyle = DataGridViewCellStyle23
        Me.dgtEmailNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtEmailNome.HeaderText = "Nome"
        Me.dgtEmailNome.MinimumWidth = 100
        Me.dgtEmailNome.Name = "dgtEmailNome"
        Me.dgtEmailNome.ReadOnly = True
        Me.dgtEmailNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtEmailNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtEmailsNIF
        '
        Me.dgtEmailsNIF.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle24.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtEmailsNIF.DefaultCellStyle = DataGridViewCellStyle24
        Me.dgtEmailsNIF.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtEmailsNIF.HeaderText = "Contribuinte"
        Me.dgtEmailsNIF.MinimumWidth = 80
        Me.dgtEmailsNIF.Name = "dgtEmailsNIF"
        Me.dgtEmailsNIF.ReadOnly = True
        Me.dgtEmailsNIF.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtEmailsNIF.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtEmailsNIF.Width = 80
        '
        'dgtEmail_endereco
        '
        Me.dgtEmail_endereco.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle25.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle25.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtEmail_endereco.DefaultCellStyle = DataGridViewCellStyle25
        Me.dgtEmail_endereco.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtEmail_endereco.HeaderText = "E-Mail"
        Me.dgtEmail_endereco.MinimumWidth = 230
        Me.dgtEmail_endereco.Name = "dgtEmail_endereco"
        Me.dgtEmail_endereco.ReadOnly = True
        Me.dgtEmail_endereco.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtEmail_endereco.Width = 230
        '
        'dgImgEditarEmail
        '
        Me.dgImgEditarEmail.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle26.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.NullValue = Nothing
        Me.dgImgEditarEmail.DefaultCellStyle = DataGridViewCellStyle26
        Me.dgImgEditarEmail.HeaderText = " "
        Me.dgImgEditarEmail.MinimumWidth = 25
        Me.dgImgEditarEmail.Name = "dgImgEditarEmail"
        Me.dgImgEditarEmail.Visible = False
        Me.dgImgEditarEmail.Width = 25
        '
        'TabNotasPagamento
        '
        Me.TabNotasPagamento.Controls.Add(Me.ConsultaNotasPagamento1)
        Me.TabNotasPagamento.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabNotasPagamento.Location = New System.Drawing.Point(0, 0)
        Me.TabNotasPagamento.Name = "TabNotasPagamento"
        Me.TabNotasPagamento.Size = New System.Drawing.Size(798, 367)
        Me.TabNotasPagamento.TabIndex = 6
        Me.TabNotasPagamento.Text = "Notas Pagamento"
        '
        'ConsultaNotasPagamento1
        '
        Me.ConsultaNotasPagamento1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ConsultaNotasPagamento1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ConsultaNotasPagamento1.Location = New System.Drawing.Point(0, 0)
        Me.ConsultaNotasPagamento1.Name = "ConsultaNotasPagamento1"
        Me.ConsultaNotasPagamento1.Size = New System.Drawing.Size(784, 367)
        Me.ConsultaNotasPagamento1.TabIndex = 0
        '
        'btnFiltar
        '
        Me.btnFiltar.CustomTemplate = "BtSoTexto"
        Me.btnFiltar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFiltar.ForeColor = System.Drawing.Color.Blue
        Me.btnFiltar.Location = New System.Drawing.Point(645, 6)
        Me.btnFiltar.Name = "btnFiltar"
        Me.btnFiltar.Size = New System.Drawing.Size(102, 23)
        Me.btnFiltar.TabIndex = 15
        Me.btnFiltar.Text = "Filtrar"
        '
        'lblAte
        '
        Me.lblAte.CustomTemplate = "TemporarioLegendas"
        Me.lblAte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAte.ForeColor = System.Drawing.Color.Blue
        Me.lblAte.Location = New System.Drawing.Point(486, 6)
        Me.lblAte.Name = "lblAte"
        Me.lblAte.Size = New System.Drawing.Size(41, 20)
        Me.lblAte.TabIndex = 0
        Me.lblAte.Text = "até"
        Me.lblAte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DpDataFim
        '
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataFim.Location = New System.Drawing.Point(527, 7)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(100, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataInicio.Location = New System.Drawing.Point(375, 6)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(100, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'lblDataDoc
        '
        Me.lblDataDoc.CustomTemplate = "TemporarioLegendas"
        Me.lblDataDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataDoc.ForeColor = System.Drawing.Color.Blue
        Me.lblDataDoc.Location = New System.Drawing.Point(268, 7)
        Me.lblDataDoc.Name = "lblDataDoc"
        Me.lblDataDoc.Size = New System.Drawing.Size(107, 19)
        Me.lblDataDoc.TabIndex = 0
        Me.lblDataDoc.Text = "Documentos  de"
        Me.lblDataDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(10, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(22, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Cliente"
        '
        'JGestaoDocumentos
        '
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.btnFiltar)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblAte)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.DpDataFim)
        Me.Controls.Add(Me.BtRefrescar)
        Me.Controls.Add(Me.DpDataInicio)
        Me.Controls.Add(Me.lblDataDoc)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(824, 464)
        Me.Text = "DOCUMENTOS EMITIDOS"
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabDocVenda.ResumeLayout(False)
        Me.TabLiquidacoes.ResumeLayout(False)
        Me.TabNotasCred.ResumeLayout(False)
        Me.TabNotasDebito.ResumeLayout(False)
        Me.TabNotasLan.ResumeLayout(False)
        Me.TabEmails.ResumeLayout(False)
        CType(Me.DGEmails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabNotasPagamento.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
