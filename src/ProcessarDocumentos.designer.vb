Imports System.Data.SqlClient
Imports MilaLia.Core.DAL
Imports Gizmox.WebGUI.Forms.ClientExtenders
Imports Gizmox.WebGUI.Forms
Partial Class ProcessarDocumentos
    Inherits MilaLia.Core.Web.UserControlBase

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.   
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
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
        Me.btProcessar = New Gizmox.WebGUI.Forms.Button()
        Me.DGDocumentosProcessar = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgTDataFat = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtProduto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPreco = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTDesconto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPrecoFinal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIVA = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAluno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTurma = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgRespPagamto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDebitoDireto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtFatura = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkProcessar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtProcesso = New Gizmox.WebGUI.Forms.Button()
        Me.CmbAno = New Gizmox.WebGUI.Forms.ComboBox()
        Me.CmbTurma = New Gizmox.WebGUI.Forms.ComboBox()
        Me.CmbPlano = New Gizmox.WebGUI.Forms.ComboBox()
        Me.BtAtualizarPesquisa = New Gizmox.WebGUI.Forms.Button()
        Me.BtAvisos = New Gizmox.WebGUI.Forms.Button()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.BtDocumentosCriados = New Gizmox.WebGUI.Forms.Button()
        Me.btReparar = New Gizmox.WebGUI.Forms.Button()
        Me.BtExcel = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbProduto = New Gizmox.WebGUI.Forms.ComboBox()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.TxtProcesso = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotalRegistos = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtPreco = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtPrecoFinal = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtNumeroProcessar = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btAnularDocumentos = New Gizmox.WebGUI.Forms.Button()
        Me.btNotasCredito = New Gizmox.WebGUI.Forms.Button()
        Me.btAvisosFaturacao = New Gizmox.WebGUI.Forms.Button()
        Me.PnlProcessamento = New Gizmox.WebGUI.Forms.Panel()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.chkExcluirDD = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkApenasDD = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label14 = New Gizmox.WebGUI.Forms.Label()
        Me.Label13 = New Gizmox.WebGUI.Forms.Label()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.RdProcNao = New Gizmox.WebGUI.Forms.RadioButton()
        Me.RdProcSim = New Gizmox.WebGUI.Forms.RadioButton()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkOrdenarPorNumProc = New Gizmox.WebGUI.Forms.CheckBox()
        CType(Me.DGDocumentosProcessar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.PnlProcessamento.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btProcessar
        '
        Me.btProcessar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btProcessar.BackColor = System.Drawing.Color.White
        Me.btProcessar.CustomTemplate = "BtSoTexto"
        Me.btProcessar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcessar.ForeColor = System.Drawing.Color.Blue
        Me.btProcessar.Location = New System.Drawing.Point(700, 59)
        Me.btProcessar.Name = "btProcessar"
        Me.btProcessar.Size = New System.Drawing.Size(90, 25)
        Me.btProcessar.TabIndex = 6
        Me.btProcessar.Text = "Processar"
        Me.ToolTip1.SetToolTip(Me.btProcessar, "Processa os documentos")
        '
        'DGDocumentosProcessar
        '
        Me.DGDocumentosProcessar.AllowDrag = False
        Me.DGDocumentosProcessar.AllowUserToAddRows = False
        Me.DGDocumentosProcessar.AllowUserToDeleteRows = False
        Me.DGDocumentosProcessar.AllowUserToResizeColumns = False
        Me.DGDocumentosProcessar.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentosProcessar.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGDocumentosProcessar.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGDocumentosProcessar.AutoSizeRowsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGDocumentosProcessar.BackgroundColor = System.Drawing.Color.White
        Me.DGDocumentosProcessar.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDocumentosProcessar.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.DGDocumentosProcessar.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentosProcessar.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGDocumentosProcessar.ColumnHeadersHeight = 26
        Me.DGDocumentosProcessar.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgTDataFat, Me.dgtProduto, Me.dgtPreco, Me.dgTDesconto, Me.dgtPrecoFinal, Me.dgtIVA, Me.dgtAluno, Me.dgtTurma, Me.dgRespPagamto, Me.dgtDebitoDireto, Me.dgtFatura, Me.dgChkProcessar, Me.dgImgEditar})
        Me.DGDocumentosProcessar.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDocumentosProcessar.ItemsPerPage = 200
        Me.DGDocumentosProcessar.Location = New System.Drawing.Point(10, 187)
        Me.DGDocumentosProcessar.Name = "DGDocumentosProcessar"
        Me.DGDocumentosProcessar.RowHeadersVisible = False
        Me.DGDocumentosProcessar.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDocumentosProcessar.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGDocumentosProcessar.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentosProcessar.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGDocumentosProcessar.Size = New System.Drawing.Size(780, 98)
        Me.DGDocumentosProcessar.TabIndex = 7
        '
        'dgTDataFat
        '
        Me.dgTDataFat.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgTDataFat.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgTDataFat.HeaderText = "Data Fat."
        Me.dgTDataFat.MinimumWidth = 80
        Me.dgTDataFat.Name = "dgTDataFat"
        Me.dgTDataFat.ReadOnly = True
        Me.dgTDataFat.Width = 80
        '
        'dgtProduto
        '
        Me.dgtProduto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtProduto.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtProduto.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtProduto.HeaderText = "Produto"
        Me.dgtProduto.MinimumWidth = 205
        Me.dgtProduto.Name = "dgtProduto"
        Me.dgtProduto.ReadOnly = True
        Me.dgtProduto.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtProduto.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtProduto.Width = 205
        '
        'dgtPreco
        '
        Me.dgtPreco.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtPreco.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtPreco.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtPreco.HeaderText = "Preço"
        Me.dgtPreco.MinimumWidth = 60
        Me.dgtPreco.Name = "dgtPreco"
        Me.dgtPreco.ReadOnly = True
        Me.dgtPreco.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtPreco.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtPreco.Width = 60
        '
        'dgTDesconto
        '
        Me.dgTDesconto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgTDesconto.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgTDesconto.HeaderText = "Desc."
        Me.dgTDesconto.MinimumWidth = 40
        Me.dgTDesconto.Name = "dgTDesconto"
        Me.dgTDesconto.ReadOnly = True
        Me.dgTDesconto.Width = 40
        '
        'dgtPrecoFinal
        '
        Me.dgtPrecoFinal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtPrecoFinal.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtPrecoFinal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtPrecoFinal.HeaderText = "Pr. Final"
        Me.dgtPrecoFinal.MinimumWidth = 70
        Me.dgtPrecoFinal.Name = "dgtPrecoFinal"
        Me.dgtPrecoFinal.ReadOnly = True
        Me.dgtPrecoFinal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtPrecoFinal.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtPrecoFinal.ToolTipText = "Preço Final"
        Me.dgtPrecoFinal.Width = 70
        '
        'dgtIVA
        '
        Me.dgtIVA.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtIVA.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtIVA.HeaderText = "IVA"
        Me.dgtIVA.MinimumWidth = 40
        Me.dgtIVA.Name = "dgtIVA"
        Me.dgtIVA.ReadOnly = True
        Me.dgtIVA.Width = 40
        '
        'dgtAluno
        '
        Me.dgtAluno.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtAluno.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtAluno.HeaderText = "Aluno"
        Me.dgtAluno.MinimumWidth = 100
        Me.dgtAluno.Name = "dgtAluno"
        Me.dgtAluno.ReadOnly = True
        Me.dgtAluno.Width = 163
        '
        'dgtTurma
        '
        Me.dgtTurma.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtTurma.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtTurma.HeaderText = "Turma"
        Me.dgtTurma.MinimumWidth = 50
        Me.dgtTurma.Name = "dgtTurma"
        Me.dgtTurma.ReadOnly = True
        Me.dgtTurma.Width = 50
        '
        'dgRespPagamto
        '
        Me.dgRespPagamto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgRespPagamto.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgRespPagamto.HeaderText = "Resp. Pgto"
        Me.dgRespPagamto.MinimumWidth = 80
        Me.dgRespPagamto.Name = "dgRespPagamto"
        Me.dgRespPagamto.ReadOnly = True
        Me.dgRespPagamto.ToolTipText = "Responsável Pagamento"
        Me.dgRespPagamto.Width = 80
        '
        'dgtDebitoDireto
        '
        Me.dgtDebitoDireto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDebitoDireto.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtDebitoDireto.HeaderText = "DD"
        Me.dgtDebitoDireto.MinimumWidth = 50
        Me.dgtDebitoDireto.Name = "dgtDebitoDireto"
        Me.dgtDebitoDireto.ReadOnly = True
        Me.dgtDebitoDireto.ToolTipText = "Débito direto"
        Me.dgtDebitoDireto.Width = 50
        '
        'dgtFatura
        '
        Me.dgtFatura.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtFatura.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtFatura.HeaderText = "N. Doc"
        Me.dgtFatura.MinimumWidth = 60
        Me.dgtFatura.Name = "dgtFatura"
        Me.dgtFatura.ReadOnly = True
        Me.dgtFatura.Width = 60
        '
        'dgChkProcessar
        '
        Me.dgChkProcessar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.NullValue = False
        Me.dgChkProcessar.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgChkProcessar.HeaderText = "Pr."
        Me.dgChkProcessar.MinimumWidth = 30
        Me.dgChkProcessar.Name = "dgChkProcessar"
        Me.dgChkProcessar.ToolTipText = "Processar"
        Me.dgChkProcessar.Width = 30
        '
        'dgImgEditar
        '
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.NullValue = Nothing
        Me.dgImgEditar.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.Width = 25
        '
        'BtProcesso
        '
        Me.BtProcesso.BackColor = System.Drawing.Color.White
        Me.BtProcesso.CustomTemplate = "BtSoTexto"
        Me.BtProcesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtProcesso.ForeColor = System.Drawing.Color.Blue
        Me.BtProcesso.Location = New System.Drawing.Point(187, 56)
        Me.BtProcesso.Name = "BtProcesso"
        Me.BtProcesso.Size = New System.Drawing.Size(26, 20)
        Me.BtProcesso.TabIndex = 6
        Me.BtProcesso.Text = "..."
        Me.ToolTip1.SetToolTip(Me.BtProcesso, "Procurar processo")
        '
        'CmbAno
        '
        Me.CmbAno.CustomTemplate = "TemporarioComboBox"
        Me.CmbAno.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbAno.FormattingEnabled = True
        Me.CmbAno.Location = New System.Drawing.Point(515, 55)
        Me.CmbAno.Name = "CmbAno"
        Me.CmbAno.Size = New System.Drawing.Size(71, 21)
        Me.CmbAno.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmbAno, "Anos")
        '
        'CmbTurma
        '
        Me.CmbTurma.CustomTemplate = "TemporarioComboBox"
        Me.CmbTurma.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTurma.FormattingEnabled = True
        Me.CmbTurma.Location = New System.Drawing.Point(667, 55)
        Me.CmbTurma.Name = "CmbTurma"
        Me.CmbTurma.Size = New System.Drawing.Size(83, 21)
        Me.CmbTurma.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmbTurma, "Turmas")
        '
        'CmbPlano
        '
        Me.CmbPlano.CustomTemplate = "TemporarioComboBox"
        Me.CmbPlano.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbPlano.FormattingEnabled = True
        Me.CmbPlano.Location = New System.Drawing.Point(84, 89)
        Me.CmbPlano.Name = "CmbPlano"
        Me.CmbPlano.Size = New System.Drawing.Size(317, 21)
        Me.CmbPlano.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmbPlano, "Planos")
        '
        'BtAtualizarPesquisa
        '
        Me.BtAtualizarPesquisa.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtAtualizarPesquisa.BackColor = System.Drawing.Color.White
        Me.BtAtualizarPesquisa.CustomTemplate = "BtSoTexto"
        Me.BtAtualizarPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtAtualizarPesquisa.ForeColor = System.Drawing.Color.Blue
        Me.BtAtualizarPesquisa.Location = New System.Drawing.Point(680, 118)
        Me.BtAtualizarPesquisa.Name = "BtAtualizarPesquisa"
        Me.BtAtualizarPesquisa.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.BtAtualizarPesquisa.Size = New System.Drawing.Size(105, 25)
        Me.BtAtualizarPesquisa.TabIndex = 6
        Me.BtAtualizarPesquisa.Text = "Filtrar"
        Me.BtAtualizarPesquisa.TextImageRelation = Gizmox.WebGUI.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtAtualizarPesquisa, "Atualizar lista com os filtros de pesquisa")
        '
        'BtAvisos
        '
        Me.BtAvisos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtAvisos.BackColor = System.Drawing.Color.White
        Me.BtAvisos.CustomTemplate = "BtAviso_Style"
        Me.BtAvisos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtAvisos.ForeColor = System.Drawing.Color.Blue
        Me.BtAvisos.Location = New System.Drawing.Point(675, 59)
        Me.BtAvisos.Name = "BtAvisos"
        Me.BtAvisos.Size = New System.Drawing.Size(25, 25)
        Me.BtAvisos.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtAvisos, "Avisos")
        Me.BtAvisos.Visible = False
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(10, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label4.Size = New System.Drawing.Size(153, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Em Processamento ..."
        Me.ToolTip1.SetToolTip(Me.Label4, "Estão a ser gerados documentos nete momento." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Clique par" & _
        "a atualizar")
        '
        'BtDocumentosCriados
        '
        Me.BtDocumentosCriados.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtDocumentosCriados.BackColor = System.Drawing.Color.White
        Me.BtDocumentosCriados.CustomTemplate = "BtSoTexto"
        Me.BtDocumentosCriados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtDocumentosCriados.ForeColor = System.Drawing.Color.Blue
        Me.BtDocumentosCriados.Location = New System.Drawing.Point(3, 59)
        Me.BtDocumentosCriados.Name = "BtDocumentosCriados"
        Me.BtDocumentosCriados.Size = New System.Drawing.Size(90, 25)
        Me.BtDocumentosCriados.TabIndex = 6
        Me.BtDocumentosCriados.Text = "Documentos"
        Me.ToolTip1.SetToolTip(Me.BtDocumentosCriados, "Ver Documentos criados")
        '
        'btReparar
        '
        Me.btReparar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btReparar.BackColor = System.Drawing.Color.LightCoral
        Me.btReparar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btReparar.ForeColor = System.Drawing.Color.White
        Me.btReparar.Location = New System.Drawing.Point(119, 59)
        Me.btReparar.Name = "btReparar"
        Me.btReparar.Size = New System.Drawing.Size(90, 25)
        Me.btReparar.TabIndex = 6
        Me.btReparar.Text = "Reparar"
        Me.ToolTip1.SetToolTip(Me.btReparar, "Tenta reparar as linhas que deram ordem de criação de documento e que não tiveram " & _
        "resposta")
        '
        'BtExcel
        '
        Me.BtExcel.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtExcel.BackColor = System.Drawing.Color.White
        Me.BtExcel.CustomTemplate = "BtSoTexto"
        Me.BtExcel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtExcel.ForeColor = System.Drawing.Color.Blue
        Me.BtExcel.Location = New System.Drawing.Point(639, 59)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(25, 25)
        Me.BtExcel.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtExcel, "Exportar para ficheiro Excel")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(19, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Data início"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(247, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data fim"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(465, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Produto"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbProduto
        '
        Me.CmbProduto.CustomTemplate = "TemporarioComboBox"
        Me.CmbProduto.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbProduto.FormattingEnabled = True
        Me.CmbProduto.Location = New System.Drawing.Point(515, 89)
        Me.CmbProduto.Name = "CmbProduto"
        Me.CmbProduto.Size = New System.Drawing.Size(235, 21)
        Me.CmbProduto.TabIndex = 10
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataInicio.Location = New System.Drawing.Point(84, 23)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(100, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'DpDataFim
        '
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataFim.Location = New System.Drawing.Point(301, 23)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(100, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'TxtProcesso
        '
        Me.TxtProcesso.AllowDrag = False
        Me.TxtProcesso.CustomTemplate = "TemporarioTextBox"
        Me.TxtProcesso.Location = New System.Drawing.Point(84, 56)
        Me.TxtProcesso.Name = "TxtProcesso"
        Me.TxtProcesso.Size = New System.Drawing.Size(100, 20)
        Me.TxtProcesso.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(15, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Nº Processo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotalRegistos
        '
        Me.TxtTotalRegistos.AllowDrag = False
        Me.TxtTotalRegistos.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotalRegistos.Location = New System.Drawing.Point(3, 3)
        Me.TxtTotalRegistos.Name = "TxtTotalRegistos"
        Me.TxtTotalRegistos.ReadOnly = True
        Me.TxtTotalRegistos.Size = New System.Drawing.Size(130, 20)
        Me.TxtTotalRegistos.TabIndex = 9
        '
        'TxtPreco
        '
        Me.TxtPreco.AllowDrag = False
        Me.TxtPreco.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtPreco.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtPreco.Location = New System.Drawing.Point(721, 3)
        Me.TxtPreco.Name = "TxtPreco"
        Me.TxtPreco.ReadOnly = True
        Me.TxtPreco.Size = New System.Drawing.Size(69, 20)
        Me.TxtPreco.TabIndex = 9
        Me.TxtPreco.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'TxtPrecoFinal
        '
        Me.TxtPrecoFinal.AllowDrag = False
        Me.TxtPrecoFinal.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtPrecoFinal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtPrecoFinal.Location = New System.Drawing.Point(721, 29)
        Me.TxtPrecoFinal.Name = "TxtPrecoFinal"
        Me.TxtPrecoFinal.ReadOnly = True
        Me.TxtPrecoFinal.Size = New System.Drawing.Size(69, 20)
        Me.TxtPrecoFinal.TabIndex = 9
        Me.TxtPrecoFinal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'TxtNumeroProcessar
        '
        Me.TxtNumeroProcessar.AllowDrag = False
        Me.TxtNumeroProcessar.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtNumeroProcessar.Location = New System.Drawing.Point(3, 29)
        Me.TxtNumeroProcessar.Name = "TxtNumeroProcessar"
        Me.TxtNumeroProcessar.ReadOnly = True
        Me.TxtNumeroProcessar.Size = New System.Drawing.Size(130, 20)
        Me.TxtNumeroProcessar.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label9.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(644, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label9.Size = New System.Drawing.Size(74, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Total"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label10.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(641, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label10.Size = New System.Drawing.Size(77, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Total final"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btAnularDocumentos)
        Me.Panel1.Controls.Add(Me.btNotasCredito)
        Me.Panel1.Controls.Add(Me.btAvisosFaturacao)
        Me.Panel1.Controls.Add(Me.BtExcel)
        Me.Panel1.Controls.Add(Me.btReparar)
        Me.Panel1.Controls.Add(Me.BtDocumentosCriados)
        Me.Panel1.Controls.Add(Me.PnlProcessamento)
        Me.Panel1.Controls.Add(Me.BtAvisos)
        Me.Panel1.Controls.Add(Me.TxtTotalRegistos)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.btProcessar)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TxtPreco)
        Me.Panel1.Controls.Add(Me.TxtPrecoFinal)
        Me.Panel1.Controls.Add(Me.TxtNumeroProcessar)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(5, 290)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(790, 84)
        Me.Panel1.TabIndex = 15
        '
        'btAnularDocumentos
        '
        Me.btAnularDocumentos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btAnularDocumentos.BackColor = System.Drawing.Color.White
        Me.btAnularDocumentos.CustomTemplate = "BtSoTexto"
        Me.btAnularDocumentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAnularDocumentos.ForeColor = System.Drawing.Color.Blue
        Me.btAnularDocumentos.Location = New System.Drawing.Point(232, 59)
        Me.btAnularDocumentos.Name = "btAnularDocumentos"
        Me.btAnularDocumentos.Size = New System.Drawing.Size(133, 25)
        Me.btAnularDocumentos.TabIndex = 6
        Me.btAnularDocumentos.Text = "Anular documentos"
        Me.btAnularDocumentos.Visible = False
        '
        'btNotasCredito
        '
        Me.btNotasCredito.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btNotasCredito.BackColor = System.Drawing.Color.White
        Me.btNotasCredito.CustomTemplate = "BtSoTexto"
        Me.btNotasCredito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btNotasCredito.ForeColor = System.Drawing.Color.Blue
        Me.btNotasCredito.Location = New System.Drawing.Point(365, 59)
        Me.btNotasCredito.Name = "btNotasCredito"
        Me.btNotasCredito.Size = New System.Drawing.Size(133, 25)
        Me.btNotasCredito.TabIndex = 6
        Me.btNotasCredito.Text = "Notas de crédito"
        Me.btNotasCredito.Visible = False
        '
        'btAvisosFaturacao
        '
        Me.btAvisosFaturacao.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btAvisosFaturacao.BackColor = System.Drawing.Color.White
        Me.btAvisosFaturacao.CustomTemplate = "BtSoTexto"
        Me.btAvisosFaturacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAvisosFaturacao.ForeColor = System.Drawing.Color.Blue
        Me.btAvisosFaturacao.Location = New System.Drawing.Point(498, 59)
        Me.btAvisosFaturacao.Name = "btAvisosFaturacao"
        Me.btAvisosFaturacao.Size = New System.Drawing.Size(133, 25)
        Me.btAvisosFaturacao.TabIndex = 6
        Me.btAvisosFaturacao.Text = "Avisos de faturação"
        Me.btAvisosFaturacao.Visible = False
        '
        'PnlProcessamento
        '
        Me.PnlProcessamento.Controls.Add(Me.Label4)
        Me.PnlProcessamento.Location = New System.Drawing.Point(136, 6)
        Me.PnlProcessamento.Name = "PnlProcessamento"
        Me.PnlProcessamento.Size = New System.Drawing.Size(177, 31)
        Me.PnlProcessamento.TabIndex = 10
        Me.PnlProcessamento.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkExcluirDD)
        Me.GroupBox1.Controls.Add(Me.chkApenasDD)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.RdProcNao)
        Me.GroupBox1.Controls.Add(Me.RdProcSim)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.BtAtualizarPesquisa)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.DpDataInicio)
        Me.GroupBox1.Controls.Add(Me.DpDataFim)
        Me.GroupBox1.Controls.Add(Me.CmbPlano)
        Me.GroupBox1.Controls.Add(Me.CmbTurma)
        Me.GroupBox1.Controls.Add(Me.CmbProduto)
        Me.GroupBox1.Controls.Add(Me.CmbAno)
        Me.GroupBox1.Controls.Add(Me.BtProcesso)
        Me.GroupBox1.Controls.Add(Me.TxtProcesso)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(10, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(790, 149)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtrar Produtos a Faturar"
        '
        'chkExcluirDD
        '
        Me.chkExcluirDD.CustomTemplate = "TemporarioCheckBox"
        Me.chkExcluirDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExcluirDD.ForeColor = System.Drawing.Color.Blue
        Me.chkExcluirDD.Location = New System.Drawing.Point(213, 123)
        Me.chkExcluirDD.Name = "chkExcluirDD"
        Me.chkExcluirDD.Size = New System.Drawing.Size(195, 17)
        Me.chkExcluirDD.TabIndex = 9
        Me.chkExcluirDD.Text = "Excluir Débitos Diretos"
        '
        'chkApenasDD
        '
        Me.chkApenasDD.CustomTemplate = "TemporarioCheckBox"
        Me.chkApenasDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApenasDD.ForeColor = System.Drawing.Color.Blue
        Me.chkApenasDD.Location = New System.Drawing.Point(18, 123)
        Me.chkApenasDD.Name = "chkApenasDD"
        Me.chkApenasDD.Size = New System.Drawing.Size(195, 17)
        Me.chkApenasDD.TabIndex = 9
        Me.chkApenasDD.Text = "Apenas Débitos Diretos"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.CustomTemplate = "TemporarioLegendas"
        Me.Label14.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(48, 92)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Plano"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.CustomTemplate = "TemporarioLegendas"
        Me.Label13.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(626, 58)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(58, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Turma"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.CustomTemplate = "TemporarioLegendas"
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(487, 58)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Ano"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RdProcNao
        '
        Me.RdProcNao.Checked = True
        Me.RdProcNao.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdProcNao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdProcNao.ForeColor = System.Drawing.Color.Blue
        Me.RdProcNao.Location = New System.Drawing.Point(704, 21)
        Me.RdProcNao.Name = "RdProcNao"
        Me.RdProcNao.Size = New System.Drawing.Size(46, 17)
        Me.RdProcNao.TabIndex = 13
        Me.RdProcNao.Text = "Não"
        '
        'RdProcSim
        '
        Me.RdProcSim.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdProcSim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdProcSim.ForeColor = System.Drawing.Color.Blue
        Me.RdProcSim.Location = New System.Drawing.Point(612, 21)
        Me.RdProcSim.Name = "RdProcSim"
        Me.RdProcSim.Size = New System.Drawing.Size(46, 17)
        Me.RdProcSim.TabIndex = 13
        Me.RdProcSim.Text = "Sim"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(477, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 13)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Mostrar processados"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkSelTodos
        '
        Me.ChkSelTodos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.ChkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelTodos.Location = New System.Drawing.Point(662, 161)
        Me.ChkSelTodos.Name = "ChkSelTodos"
        Me.ChkSelTodos.Size = New System.Drawing.Size(128, 17)
        Me.ChkSelTodos.TabIndex = 9
        Me.ChkSelTodos.Text = "Seleccionar Todos"
        '
        'chkOrdenarPorNumProc
        '
        Me.chkOrdenarPorNumProc.CustomTemplate = "TemporarioCheckBox"
        Me.chkOrdenarPorNumProc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOrdenarPorNumProc.ForeColor = System.Drawing.Color.Blue
        Me.chkOrdenarPorNumProc.Location = New System.Drawing.Point(15, 166)
        Me.chkOrdenarPorNumProc.Name = "chkOrdenarPorNumProc"
        Me.chkOrdenarPorNumProc.Size = New System.Drawing.Size(213, 17)
        Me.chkOrdenarPorNumProc.TabIndex = 9
        Me.chkOrdenarPorNumProc.Text = "Ordenar por num. processo"
        '
        'ProcessarDocumentos
        '
        Me.Controls.Add(Me.chkOrdenarPorNumProc)
        Me.Controls.Add(Me.ChkSelTodos)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DGDocumentosProcessar)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(800, 379)
        CType(Me.DGDocumentosProcessar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.PnlProcessamento.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents DGDocumentosProcessar As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtProduto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPreco As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPrecoFinal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btProcessar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents dgTDataFat As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTDesconto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtIVA As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtAluno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTurma As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgRespPagamto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtFatura As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkProcessar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbAno As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbTurma As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbPlano As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbProduto As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents TxtProcesso As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtProcesso As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TxtTotalRegistos As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtPreco As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtPrecoFinal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtNumeroProcessar As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtAtualizarPesquisa As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents BtAvisos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents RdProcNao As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents RdProcSim As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label14 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents PnlProcessamento As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtDocumentosCriados As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtDebitoDireto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkApenasDD As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btReparar As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtExcel As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAvisosFaturacao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkOrdenarPorNumProc As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkExcluirDD As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btNotasCredito As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAnularDocumentos As Gizmox.WebGUI.Forms.Button

End Class
