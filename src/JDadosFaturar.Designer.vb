Partial Class JDadosFaturar
    Inherits MilaLia.Core.Web.FormBase

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtFaturar = New Gizmox.WebGUI.Forms.Button()
        Me.ChkAgrupar = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkGerarCobrancaDD = New Gizmox.WebGUI.Forms.CheckBox()
        Me.lbErrosSeries = New Gizmox.WebGUI.Forms.Label()
        Me.DGResultados = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtEntidade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNif = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDD = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSerie = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgStatus = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataVencimento = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDias = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbTipoDoc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.PanelModoPag = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlConta = New Gizmox.WebGUI.Forms.Panel()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbConta = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbModoPag = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblModoPag = New Gizmox.WebGUI.Forms.Label()
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabFaturasVendas = New Gizmox.WebGUI.Forms.TabPage()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.cmbSerie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label13 = New Gizmox.WebGUI.Forms.Label()
        Me.lblObs = New Gizmox.WebGUI.Forms.Label()
        Me.txtObs = New Gizmox.WebGUI.Forms.TextBox()
        Me.cmbCAE = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblCae = New Gizmox.WebGUI.Forms.Label()
        Me.lblDataUltimoDoc = New Gizmox.WebGUI.Forms.Label()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.TabNotasCredito = New Gizmox.WebGUI.Forms.TabPage()
        Me.DGNotasCredito = New Gizmox.WebGUI.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtFatura = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkEmitirNC = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewImageColumn1 = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblCAENC = New Gizmox.WebGUI.Forms.Label()
        Me.cmbCAENC = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.lblDataDoUltimaNC = New Gizmox.WebGUI.Forms.Label()
        Me.chkSelNC = New Gizmox.WebGUI.Forms.CheckBox()
        Me.DpDataNotaCredito = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.txtTotalNC = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.btConfigurarSeries = New Gizmox.WebGUI.Forms.Button()
        Me.pnlSeriesInvalidas = New Gizmox.WebGUI.Forms.Panel()
        Me.mskHora = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.chkDefinirHora = New Gizmox.WebGUI.Forms.CheckBox()
        CType(Me.DGResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelModoPag.SuspendLayout()
        Me.pnlConta.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabFaturasVendas.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabNotasCredito.SuspendLayout()
        CType(Me.DGNotasCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlSeriesInvalidas.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'BtFaturar
        '
        Me.BtFaturar.BackColor = System.Drawing.Color.White
        Me.BtFaturar.CustomTemplate = "BtGravar_Style"
        Me.BtFaturar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtFaturar.ForeColor = System.Drawing.Color.Blue
        Me.BtFaturar.Location = New System.Drawing.Point(745, 396)
        Me.BtFaturar.Name = "BtFaturar"
        Me.BtFaturar.Size = New System.Drawing.Size(26, 25)
        Me.BtFaturar.TabIndex = 12
        Me.BtFaturar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtFaturar, "Criar documento(s)")
        '
        'ChkAgrupar
        '
        Me.ChkAgrupar.Checked = True
        Me.ChkAgrupar.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.ChkAgrupar.CustomTemplate = "TemporarioCheckBox"
        Me.ChkAgrupar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAgrupar.ForeColor = System.Drawing.Color.Blue
        Me.ChkAgrupar.Location = New System.Drawing.Point(14, 6)
        Me.ChkAgrupar.Name = "ChkAgrupar"
        Me.ChkAgrupar.Size = New System.Drawing.Size(356, 17)
        Me.ChkAgrupar.TabIndex = 9
        Me.ChkAgrupar.Text = "Agrupar Produtos em um Documento por Cliente e Agenda"
        Me.ToolTip1.SetToolTip(Me.ChkAgrupar, "Vários produtos serão emitidos em apenas um documento por cliente" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e Agenda." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Desactive esta opção se pretende criar um Documento por Produto" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e por Cliente")
        '
        'chkGerarCobrancaDD
        '
        Me.chkGerarCobrancaDD.CustomTemplate = "TemporarioCheckBox"
        Me.chkGerarCobrancaDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGerarCobrancaDD.ForeColor = System.Drawing.Color.Blue
        Me.chkGerarCobrancaDD.Location = New System.Drawing.Point(518, 401)
        Me.chkGerarCobrancaDD.Name = "chkGerarCobrancaDD"
        Me.chkGerarCobrancaDD.Size = New System.Drawing.Size(216, 17)
        Me.chkGerarCobrancaDD.TabIndex = 9
        Me.chkGerarCobrancaDD.Text = "Pagamento por débito direto?"
        Me.ToolTip1.SetToolTip(Me.chkGerarCobrancaDD, "Gera cobrança para débito direto para todos os clientes da fatura que tenham mandat" & _
        "os ativos")
        Me.chkGerarCobrancaDD.Visible = False
        '
        'lbErrosSeries
        '
        Me.lbErrosSeries.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbErrosSeries.ForeColor = System.Drawing.Color.DarkOrange
        Me.lbErrosSeries.Location = New System.Drawing.Point(13, 1)
        Me.lbErrosSeries.Name = "lbErrosSeries"
        Me.lbErrosSeries.Size = New System.Drawing.Size(328, 53)
        Me.lbErrosSeries.TabIndex = 3
        Me.lbErrosSeries.Text = "Existem séries inválidas para a data do documento"
        Me.lbErrosSeries.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGResultados
        '
        Me.DGResultados.AllowDrag = False
        Me.DGResultados.AllowUserToAddRows = False
        Me.DGResultados.AllowUserToDeleteRows = False
        Me.DGResultados.AllowUserToResizeColumns = False
        Me.DGResultados.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        Me.DGResultados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGResultados.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGResultados.BackgroundColor = System.Drawing.Color.White
        Me.DGResultados.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGResultados.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGResultados.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGResultados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGResultados.ColumnHeadersHeight = 26
        Me.DGResultados.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtEntidade, Me.dgtNif, Me.dgtDD, Me.dgtSerie, Me.dgtTotal, Me.dgImgStatus})
        Me.DGResultados.CustomTemplate = "TemporarioNovoStyle"
        Me.DGResultados.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.DGResultados.ItemsPerPage = 50
        Me.DGResultados.Location = New System.Drawing.Point(0, 147)
        Me.DGResultados.Name = "DGResultados"
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGResultados.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DGResultados.RowHeadersVisible = False
        Me.DGResultados.RowHeadersWidth = 50
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGResultados.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DGResultados.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        Me.DGResultados.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGResultados.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGResultados.Size = New System.Drawing.Size(753, 126)
        Me.DGResultados.TabIndex = 0
        '
        'dgtEntidade
        '
        Me.dgtEntidade.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle13.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtEntidade.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtEntidade.HeaderText = "Nome"
        Me.dgtEntidade.MinimumWidth = 100
        Me.dgtEntidade.Name = "dgtEntidade"
        '
        'dgtNif
        '
        Me.dgtNif.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle14.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtNif.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtNif.HeaderText = "NIF"
        Me.dgtNif.MinimumWidth = 80
        Me.dgtNif.Name = "dgtNif"
        Me.dgtNif.Width = 80
        '
        'dgtDD
        '
        Me.dgtDD.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle19.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        Me.dgtDD.DefaultCellStyle = DataGridViewCellStyle19
        Me.dgtDD.HeaderText = "DD"
        Me.dgtDD.MinimumWidth = 40
        Me.dgtDD.Name = "dgtDD"
        Me.dgtDD.ToolTipText = "Débito Direto"
        Me.dgtDD.Width = 40
        '
        'dgtSerie
        '
        Me.dgtSerie.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtSerie.DefaultCellStyle = DataGridViewCellStyle20
        Me.dgtSerie.HeaderText = "Série"
        Me.dgtSerie.MinimumWidth = 70
        Me.dgtSerie.Name = "dgtSerie"
        Me.dgtSerie.ToolTipText = "Série do documento"
        Me.dgtSerie.Width = 70
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle21.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle21.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle21
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 80
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.Width = 80
        '
        'dgImgStatus
        '
        Me.dgImgStatus.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle22.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.NullValue = Nothing
        Me.dgImgStatus.DefaultCellStyle = DataGridViewCellStyle22
        Me.dgImgStatus.HeaderText = " "
        Me.dgImgStatus.MinimumWidth = 25
        Me.dgImgStatus.Name = "dgImgStatus"
        Me.dgImgStatus.Width = 25
        '
        'Label1
        '
        Me.Label1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label1.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(598, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Total"
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(639, 8)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(107, 20)
        Me.TxtTotal.TabIndex = 1
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(426, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Data de vencimento/Cobrança"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DpDataVencimento
        '
        Me.DpDataVencimento.CustomFormat = "dd-MM-yyyy"
        Me.DpDataVencimento.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataVencimento.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataVencimento.Location = New System.Drawing.Point(625, 34)
        Me.DpDataVencimento.Name = "DpDataVencimento"
        Me.DpDataVencimento.Size = New System.Drawing.Size(116, 21)
        Me.DpDataVencimento.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "LegendasFonteECor"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(226, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 18)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "dias"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(45, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 20)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Vencimento"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtDias
        '
        Me.TxtDias.AllowDrag = False
        Me.TxtDias.CustomTemplate = "TemporarioTextBox"
        Me.TxtDias.Location = New System.Drawing.Point(131, 35)
        Me.TxtDias.MaxLength = 4
        Me.TxtDias.Name = "TxtDias"
        Me.TxtDias.Size = New System.Drawing.Size(89, 20)
        Me.TxtDias.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(315, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 20)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Tipo de documento"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbTipoDoc
        '
        Me.CmbTipoDoc.AllowDrag = False
        Me.CmbTipoDoc.CustomTemplate = "TemporarioComboBox"
        Me.CmbTipoDoc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoDoc.DropDownWidth = 165
        Me.CmbTipoDoc.FormattingEnabled = True
        Me.CmbTipoDoc.Location = New System.Drawing.Point(448, 10)
        Me.CmbTipoDoc.Name = "CmbTipoDoc"
        Me.CmbTipoDoc.Size = New System.Drawing.Size(105, 21)
        Me.CmbTipoDoc.TabIndex = 16
        '
        'DpDataDoc
        '
        Me.DpDataDoc.CustomFormat = "dd-MM-yyyy"
        Me.DpDataDoc.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataDoc.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataDoc.Location = New System.Drawing.Point(131, 10)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(89, 21)
        Me.DpDataDoc.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(8, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 17)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Data do documento"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelModoPag
        '
        Me.PanelModoPag.Controls.Add(Me.pnlConta)
        Me.PanelModoPag.Controls.Add(Me.cmbModoPag)
        Me.PanelModoPag.Controls.Add(Me.lblModoPag)
        Me.PanelModoPag.Location = New System.Drawing.Point(479, 56)
        Me.PanelModoPag.Name = "PanelModoPag"
        Me.PanelModoPag.Size = New System.Drawing.Size(268, 60)
        Me.PanelModoPag.TabIndex = 17
        Me.PanelModoPag.Visible = False
        '
        'pnlConta
        '
        Me.pnlConta.Controls.Add(Me.Label11)
        Me.pnlConta.Controls.Add(Me.CmbConta)
        Me.pnlConta.Location = New System.Drawing.Point(60, 29)
        Me.pnlConta.Name = "pnlConta"
        Me.pnlConta.Size = New System.Drawing.Size(208, 27)
        Me.pnlConta.TabIndex = 14
        Me.pnlConta.Visible = False
        '
        'Label11
        '
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(18, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 21)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Conta"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbConta
        '
        Me.CmbConta.AllowDrag = False
        Me.CmbConta.CustomTemplate = "TemporarioComboBox"
        Me.CmbConta.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbConta.DropDownWidth = 300
        Me.CmbConta.FormattingEnabled = True
        Me.CmbConta.Location = New System.Drawing.Point(86, 3)
        Me.CmbConta.Name = "CmbConta"
        Me.CmbConta.Size = New System.Drawing.Size(117, 21)
        Me.CmbConta.TabIndex = 13
        '
        'cmbModoPag
        '
        Me.cmbModoPag.AllowDrag = False
        Me.cmbModoPag.CustomTemplate = "TemporarioComboBox"
        Me.cmbModoPag.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbModoPag.FormattingEnabled = True
        Me.cmbModoPag.Location = New System.Drawing.Point(146, 5)
        Me.cmbModoPag.Name = "cmbModoPag"
        Me.cmbModoPag.Size = New System.Drawing.Size(117, 21)
        Me.cmbModoPag.TabIndex = 16
        '
        'lblModoPag
        '
        Me.lblModoPag.CustomTemplate = "TemporarioLegendas"
        Me.lblModoPag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModoPag.ForeColor = System.Drawing.Color.Blue
        Me.lblModoPag.Location = New System.Drawing.Point(22, 5)
        Me.lblModoPag.Name = "lblModoPag"
        Me.lblModoPag.Size = New System.Drawing.Size(116, 21)
        Me.lblModoPag.TabIndex = 13
        Me.lblModoPag.Text = "Modo Pagamento"
        Me.lblModoPag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabFaturasVendas)
        Me.TabControl1.Controls.Add(Me.TabNotasCredito)
        Me.TabControl1.Location = New System.Drawing.Point(10, 47)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(761, 338)
        Me.TabControl1.TabIndex = 18
        '
        'TabFaturasVendas
        '
        Me.TabFaturasVendas.Controls.Add(Me.DGResultados)
        Me.TabFaturasVendas.Controls.Add(Me.Panel3)
        Me.TabFaturasVendas.Controls.Add(Me.Panel1)
        Me.TabFaturasVendas.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.TabFaturasVendas.Location = New System.Drawing.Point(4, 22)
        Me.TabFaturasVendas.Name = "TabFaturasVendas"
        Me.TabFaturasVendas.Size = New System.Drawing.Size(753, 312)
        Me.TabFaturasVendas.TabIndex = 0
        Me.TabFaturasVendas.Text = "Vendas"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cmbSerie)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.lblObs)
        Me.Panel3.Controls.Add(Me.txtObs)
        Me.Panel3.Controls.Add(Me.cmbCAE)
        Me.Panel3.Controls.Add(Me.lblCae)
        Me.Panel3.Controls.Add(Me.lblDataUltimoDoc)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.CmbTipoDoc)
        Me.Panel3.Controls.Add(Me.PanelModoPag)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.DpDataDoc)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.DpDataVencimento)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.TxtDias)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(753, 147)
        Me.Panel3.TabIndex = 2
        '
        'cmbSerie
        '
        Me.cmbSerie.AllowDrag = False
        Me.cmbSerie.CustomTemplate = "TemporarioComboBox"
        Me.cmbSerie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSerie.FormattingEnabled = True
        Me.cmbSerie.Location = New System.Drawing.Point(625, 9)
        Me.cmbSerie.Name = "cmbSerie"
        Me.cmbSerie.Size = New System.Drawing.Size(116, 21)
        Me.cmbSerie.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.CustomTemplate = "TemporarioLegendas"
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(565, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 21)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Serie"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblObs
        '
        Me.lblObs.CustomTemplate = "TemporarioLegendas"
        Me.lblObs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObs.ForeColor = System.Drawing.Color.Blue
        Me.lblObs.Location = New System.Drawing.Point(41, 119)
        Me.lblObs.Name = "lblObs"
        Me.lblObs.Size = New System.Drawing.Size(86, 20)
        Me.lblObs.TabIndex = 3
        Me.lblObs.Text = "Observações"
        Me.lblObs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtObs
        '
        Me.txtObs.AllowDrag = False
        Me.txtObs.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtObs.Location = New System.Drawing.Point(131, 119)
        Me.txtObs.MaxLength = 255
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(515, 20)
        Me.txtObs.TabIndex = 13
        '
        'cmbCAE
        '
        Me.cmbCAE.AllowDrag = False
        Me.cmbCAE.CustomTemplate = "TemporarioComboBox"
        Me.cmbCAE.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbCAE.FormattingEnabled = True
        Me.cmbCAE.Location = New System.Drawing.Point(131, 58)
        Me.cmbCAE.Name = "cmbCAE"
        Me.cmbCAE.Size = New System.Drawing.Size(89, 21)
        Me.cmbCAE.TabIndex = 16
        Me.cmbCAE.Visible = False
        '
        'lblCae
        '
        Me.lblCae.CustomTemplate = "TemporarioLegendas"
        Me.lblCae.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCae.ForeColor = System.Drawing.Color.Blue
        Me.lblCae.Location = New System.Drawing.Point(45, 57)
        Me.lblCae.Name = "lblCae"
        Me.lblCae.Size = New System.Drawing.Size(82, 20)
        Me.lblCae.TabIndex = 13
        Me.lblCae.Text = "CAE"
        Me.lblCae.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCae.Visible = False
        '
        'lblDataUltimoDoc
        '
        Me.lblDataUltimoDoc.CustomTemplate = "LegendasFonteECor"
        Me.lblDataUltimoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataUltimoDoc.ForeColor = System.Drawing.Color.Blue
        Me.lblDataUltimoDoc.Location = New System.Drawing.Point(133, 78)
        Me.lblDataUltimoDoc.Name = "lblDataUltimoDoc"
        Me.lblDataUltimoDoc.Size = New System.Drawing.Size(276, 20)
        Me.lblDataUltimoDoc.TabIndex = 13
        Me.lblDataUltimoDoc.Text = "..."
        Me.lblDataUltimoDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(11, 78)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(116, 20)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Data do último doc."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TxtTotal)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(0, 273)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(753, 39)
        Me.Panel1.TabIndex = 1
        '
        'TabNotasCredito
        '
        Me.TabNotasCredito.Controls.Add(Me.DGNotasCredito)
        Me.TabNotasCredito.Controls.Add(Me.Panel4)
        Me.TabNotasCredito.Controls.Add(Me.Panel2)
        Me.TabNotasCredito.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.TabNotasCredito.Location = New System.Drawing.Point(4, 22)
        Me.TabNotasCredito.Name = "TabNotasCredito"
        Me.TabNotasCredito.Size = New System.Drawing.Size(753, 312)
        Me.TabNotasCredito.TabIndex = 1
        Me.TabNotasCredito.Text = "Notas de Crédito"
        '
        'DGNotasCredito
        '
        Me.DGNotasCredito.AllowDrag = False
        Me.DGNotasCredito.AllowUserToAddRows = False
        Me.DGNotasCredito.AllowUserToDeleteRows = False
        Me.DGNotasCredito.AllowUserToResizeColumns = False
        Me.DGNotasCredito.AllowUserToResizeRows = False
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle26.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        Me.DGNotasCredito.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle26
        Me.DGNotasCredito.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGNotasCredito.BackgroundColor = System.Drawing.Color.White
        Me.DGNotasCredito.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGNotasCredito.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGNotasCredito.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle27.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle27.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGNotasCredito.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.DGNotasCredito.ColumnHeadersHeight = 26
        Me.DGNotasCredito.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn4, Me.dgtFatura, Me.DataGridViewTextBoxColumn5, Me.dgChkEmitirNC, Me.DataGridViewImageColumn1})
        Me.DGNotasCredito.CustomTemplate = "TemporarioNovoStyle"
        Me.DGNotasCredito.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.DGNotasCredito.ItemsPerPage = 30
        Me.DGNotasCredito.Location = New System.Drawing.Point(3, 77)
        Me.DGNotasCredito.Name = "DGNotasCredito"
        DataGridViewCellStyle30.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle30.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle30.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGNotasCredito.RowHeadersDefaultCellStyle = DataGridViewCellStyle30
        Me.DGNotasCredito.RowHeadersVisible = False
        Me.DGNotasCredito.RowHeadersWidth = 50
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle31.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGNotasCredito.RowsDefaultCellStyle = DataGridViewCellStyle31
        Me.DGNotasCredito.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        Me.DGNotasCredito.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGNotasCredito.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGNotasCredito.Size = New System.Drawing.Size(744, 199)
        Me.DGNotasCredito.TabIndex = 0
        Me.DGNotasCredito.UseInternalPaging = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle32.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle32.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn1.HeaderText = "Nome"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle33.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle33.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle33.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle33
        Me.DataGridViewTextBoxColumn2.HeaderText = "NIF"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 80
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 80
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridViewTextBoxColumn4.HeaderText = "Série"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 70
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ToolTipText = "Série do documento"
        Me.DataGridViewTextBoxColumn4.Width = 70
        '
        'dgtFatura
        '
        Me.dgtFatura.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtFatura.DefaultCellStyle = DataGridViewCellStyle35
        Me.dgtFatura.HeaderText = "Fatura"
        Me.dgtFatura.MinimumWidth = 70
        Me.dgtFatura.Name = "dgtFatura"
        Me.dgtFatura.Width = 70
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle36.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle36.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle36.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle36
        Me.DataGridViewTextBoxColumn5.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 80
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 80
        '
        'dgChkEmitirNC
        '
        Me.dgChkEmitirNC.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Dim DataGridViewCellStyle37 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle37.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle37.NullValue = False
        Me.dgChkEmitirNC.DefaultCellStyle = DataGridViewCellStyle37
        Me.dgChkEmitirNC.HeaderText = " "
        Me.dgChkEmitirNC.MinimumWidth = 25
        Me.dgChkEmitirNC.Name = "dgChkEmitirNC"
        Me.dgChkEmitirNC.Width = 25
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Dim DataGridViewCellStyle38 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle38.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle38.NullValue = Nothing
        Me.DataGridViewImageColumn1.DefaultCellStyle = DataGridViewCellStyle38
        Me.DataGridViewImageColumn1.HeaderText = " "
        Me.DataGridViewImageColumn1.MinimumWidth = 25
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Width = 25
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblCAENC)
        Me.Panel4.Controls.Add(Me.cmbCAENC)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.lblDataDoUltimaNC)
        Me.Panel4.Controls.Add(Me.chkSelNC)
        Me.Panel4.Controls.Add(Me.DpDataNotaCredito)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(744, 74)
        Me.Panel4.TabIndex = 2
        '
        'lblCAENC
        '
        Me.lblCAENC.CustomTemplate = "TemporarioLegendas"
        Me.lblCAENC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCAENC.ForeColor = System.Drawing.Color.Blue
        Me.lblCAENC.Location = New System.Drawing.Point(280, 11)
        Me.lblCAENC.Name = "lblCAENC"
        Me.lblCAENC.Size = New System.Drawing.Size(37, 20)
        Me.lblCAENC.TabIndex = 13
        Me.lblCAENC.Text = "CAE"
        Me.lblCAENC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCAENC.Visible = False
        '
        'cmbCAENC
        '
        Me.cmbCAENC.AllowDrag = False
        Me.cmbCAENC.CustomTemplate = "TemporarioComboBox"
        Me.cmbCAENC.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbCAENC.FormattingEnabled = True
        Me.cmbCAENC.Location = New System.Drawing.Point(321, 12)
        Me.cmbCAENC.Name = "cmbCAENC"
        Me.cmbCAENC.Size = New System.Drawing.Size(89, 21)
        Me.cmbCAENC.TabIndex = 16
        Me.cmbCAENC.Visible = False
        '
        'Label12
        '
        Me.Label12.CustomTemplate = "TemporarioLegendas"
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(11, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(116, 20)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Data do último doc."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDataDoUltimaNC
        '
        Me.lblDataDoUltimaNC.CustomTemplate = "TemporarioLegendas"
        Me.lblDataDoUltimaNC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataDoUltimaNC.ForeColor = System.Drawing.Color.Blue
        Me.lblDataDoUltimaNC.Location = New System.Drawing.Point(128, 45)
        Me.lblDataDoUltimaNC.Name = "lblDataDoUltimaNC"
        Me.lblDataDoUltimaNC.Size = New System.Drawing.Size(271, 20)
        Me.lblDataDoUltimaNC.TabIndex = 13
        Me.lblDataDoUltimaNC.Text = "..."
        Me.lblDataDoUltimaNC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSelNC
        '
        Me.chkSelNC.AutoSize = True
        Me.chkSelNC.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelNC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelNC.ForeColor = System.Drawing.Color.Blue
        Me.chkSelNC.Location = New System.Drawing.Point(418, 48)
        Me.chkSelNC.Name = "chkSelNC"
        Me.chkSelNC.Size = New System.Drawing.Size(226, 17)
        Me.chkSelNC.TabIndex = 9
        Me.chkSelNC.Text = "Seleciona todas as notas de crédito"
        '
        'DpDataNotaCredito
        '
        Me.DpDataNotaCredito.CustomFormat = "dd-MM-yyyy HH:mm:ss"
        Me.DpDataNotaCredito.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataNotaCredito.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataNotaCredito.Location = New System.Drawing.Point(131, 10)
        Me.DpDataNotaCredito.Name = "DpDataNotaCredito"
        Me.DpDataNotaCredito.Size = New System.Drawing.Size(89, 21)
        Me.DpDataNotaCredito.TabIndex = 13
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(8, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 17)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Data do documento"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtTotalNC)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(0, 273)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(744, 39)
        Me.Panel2.TabIndex = 1
        '
        'txtTotalNC
        '
        Me.txtTotalNC.AllowDrag = False
        Me.txtTotalNC.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtTotalNC.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtTotalNC.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtTotalNC.Location = New System.Drawing.Point(630, 8)
        Me.txtTotalNC.Name = "txtTotalNC"
        Me.txtTotalNC.ReadOnly = True
        Me.txtTotalNC.Size = New System.Drawing.Size(107, 20)
        Me.txtTotalNC.TabIndex = 1
        Me.txtTotalNC.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label8.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(589, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Total"
        '
        'btConfigurarSeries
        '
        Me.btConfigurarSeries.BackColor = System.Drawing.Color.White
        Me.btConfigurarSeries.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btConfigurarSeries.ForeColor = System.Drawing.Color.Blue
        Me.btConfigurarSeries.Location = New System.Drawing.Point(341, 15)
        Me.btConfigurarSeries.Name = "btConfigurarSeries"
        Me.btConfigurarSeries.Size = New System.Drawing.Size(142, 25)
        Me.btConfigurarSeries.TabIndex = 12
        Me.btConfigurarSeries.Text = "Configurar séries"
        '
        'pnlSeriesInvalidas
        '
        Me.pnlSeriesInvalidas.Controls.Add(Me.lbErrosSeries)
        Me.pnlSeriesInvalidas.Controls.Add(Me.btConfigurarSeries)
        Me.pnlSeriesInvalidas.Location = New System.Drawing.Point(10, 385)
        Me.pnlSeriesInvalidas.Name = "pnlSeriesInvalidas"
        Me.pnlSeriesInvalidas.Size = New System.Drawing.Size(488, 55)
        Me.pnlSeriesInvalidas.TabIndex = 19
        Me.pnlSeriesInvalidas.Visible = False
        '
        'mskHora
        '
        Me.mskHora.AllowDrag = False
        Me.mskHora.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.mskHora.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.mskHora.CustomStyle = "Masked"
        Me.mskHora.CustomTemplate = "TemporarioMaskedTextBox"
        Me.mskHora.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.mskHora.Location = New System.Drawing.Point(615, 3)
        Me.mskHora.Mask = "99:99"
        Me.mskHora.Name = "mskHora"
        Me.mskHora.Size = New System.Drawing.Size(42, 20)
        Me.mskHora.TabIndex = 5
        Me.mskHora.Visible = False
        '
        'chkDefinirHora
        '
        Me.chkDefinirHora.CustomTemplate = "TemporarioCheckBox"
        Me.chkDefinirHora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDefinirHora.ForeColor = System.Drawing.Color.Blue
        Me.chkDefinirHora.Location = New System.Drawing.Point(423, 6)
        Me.chkDefinirHora.Name = "chkDefinirHora"
        Me.chkDefinirHora.Size = New System.Drawing.Size(176, 17)
        Me.chkDefinirHora.TabIndex = 9
        Me.chkDefinirHora.Text = "Definir hora do documento"
        Me.chkDefinirHora.Visible = False
        '
        'JDadosFaturar
        '
        Me.Controls.Add(Me.chkGerarCobrancaDD)
        Me.Controls.Add(Me.mskHora)
        Me.Controls.Add(Me.chkDefinirHora)
        Me.Controls.Add(Me.pnlSeriesInvalidas)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ChkAgrupar)
        Me.Controls.Add(Me.BtFaturar)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(782, 445)
        Me.Text = "DOCUMENTOS A PROCESSAR"
        CType(Me.DGResultados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelModoPag.ResumeLayout(False)
        Me.pnlConta.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabFaturasVendas.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabNotasCredito.ResumeLayout(False)
        CType(Me.DGNotasCredito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlSeriesInvalidas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGResultados As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgImgStatus As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtEntidade As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNif As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtFaturar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataVencimento As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDias As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ChkAgrupar As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgtDD As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PanelModoPag As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents cmbModoPag As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblModoPag As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtSerie As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabFaturasVendas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents TabNotasCredito As Gizmox.WebGUI.Forms.TabPage
    Private WithEvents DGNotasCredito As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewImageColumn1 As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents txtTotalNC As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents DpDataNotaCredito As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtFatura As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkEmitirNC As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents chkSelNC As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents lblDataUltimoDoc As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblDataDoUltimaNC As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbCAE As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblCae As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblCAENC As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbCAENC As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblObs As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtObs As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents pnlConta As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbConta As Gizmox.WebGUI.Forms.ComboBox
    Private WithEvents btConfigurarSeries As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlSeriesInvalidas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lbErrosSeries As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbSerie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents mskHora As Gizmox.WebGUI.Forms.MaskedTextBox

End Class
