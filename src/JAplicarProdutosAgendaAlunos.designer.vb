Partial Class JAplicarProdutosAgendaAlunos
    Inherits MilaLia.Core.Web.FormBase

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle31 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button
        Me.txtAluno = New Gizmox.WebGUI.Forms.TextBox
        Me.DGAlunos = New Gizmox.WebGUI.Forms.DataGridView
        Me.dgtProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgTNif = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtSituacao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgChkAplicar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
        Me.CmbAnoLetivo = New Gizmox.WebGUI.Forms.ComboBox
        Me.Label2 = New Gizmox.WebGUI.Forms.Label
        Me.Label1 = New Gizmox.WebGUI.Forms.Label
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl
        Me.TabPage1 = New Gizmox.WebGUI.Forms.TabPage
        Me.TabPage2 = New Gizmox.WebGUI.Forms.TabPage
        Me.DGAlunosSel = New Gizmox.WebGUI.Forms.DataGridView
        Me.dgtProcessoSel = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtNifSel = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtNomeSel = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgchkAlunoSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
        Me.ckLstAnos = New Gizmox.WebGUI.Forms.CheckedListBox
        Me.ckLstTurmas = New Gizmox.WebGUI.Forms.CheckedListBox
        Me.Label4 = New Gizmox.WebGUI.Forms.Label
        Me.Label5 = New Gizmox.WebGUI.Forms.Label
        Me.TxtDescricao = New Gizmox.WebGUI.Forms.TextBox
        Me.Label6 = New Gizmox.WebGUI.Forms.Label
        Me.Label8 = New Gizmox.WebGUI.Forms.Label
        Me.TxtDescontoPercent = New Gizmox.WebGUI.Forms.TextBox
        Me.RdDescPercent = New Gizmox.WebGUI.Forms.RadioButton
        Me.RdDescValor = New Gizmox.WebGUI.Forms.RadioButton
        Me.TxtDesconto = New Gizmox.WebGUI.Forms.TextBox
        Me.Label9 = New Gizmox.WebGUI.Forms.Label
        Me.GrpBoxDesconto = New Gizmox.WebGUI.Forms.GroupBox
        Me.Label7 = New Gizmox.WebGUI.Forms.Label
        Me.TxtValorUnitario = New Gizmox.WebGUI.Forms.TextBox
        Me.TxtValorFinal = New Gizmox.WebGUI.Forms.TextBox
        Me.Label10 = New Gizmox.WebGUI.Forms.Label
        Me.ckbTodos = New Gizmox.WebGUI.Forms.CheckBox
        Me.maio = New Gizmox.WebGUI.Forms.CheckBox
        Me.junho = New Gizmox.WebGUI.Forms.CheckBox
        Me.julho = New Gizmox.WebGUI.Forms.CheckBox
        Me.agosto = New Gizmox.WebGUI.Forms.CheckBox
        Me.janeiro = New Gizmox.WebGUI.Forms.CheckBox
        Me.fevereiro = New Gizmox.WebGUI.Forms.CheckBox
        Me.marco = New Gizmox.WebGUI.Forms.CheckBox
        Me.abril = New Gizmox.WebGUI.Forms.CheckBox
        Me.dezembro = New Gizmox.WebGUI.Forms.CheckBox
        Me.novembro = New Gizmox.WebGUI.Forms.CheckBox
        Me.outubro = New Gizmox.WebGUI.Forms.CheckBox
        Me.setembro = New Gizmox.WebGUI.Forms.CheckBox
        Me.gbMeses = New Gizmox.WebGUI.Forms.GroupBox
        Me.Label11 = New Gizmox.WebGUI.Forms.Label
        Me.nUPInicio = New Gizmox.WebGUI.Forms.NumericUpDown
        Me.ckbFatAntecipada = New Gizmox.WebGUI.Forms.CheckBox
        Me.nupate = New Gizmox.WebGUI.Forms.NumericUpDown
        Me.GroupBox3 = New Gizmox.WebGUI.Forms.GroupBox
        Me.dtpDataAplicavelAte = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.Label12 = New Gizmox.WebGUI.Forms.Label
        Me.dtpDataFaturacao = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.Label13 = New Gizmox.WebGUI.Forms.Label
        Me.cbxCriarPorMeses = New Gizmox.WebGUI.Forms.CheckBox
        Me.ckLstSituacao = New Gizmox.WebGUI.Forms.CheckedListBox
        Me.Label14 = New Gizmox.WebGUI.Forms.Label
        Me.lblNumIrmaos = New Gizmox.WebGUI.Forms.Label
        Me.cmbNumIrmaos = New Gizmox.WebGUI.Forms.ComboBox
        Me.cmbPeriodicidade = New Gizmox.WebGUI.Forms.ComboBox
        Me.lblPeriodicidade = New Gizmox.WebGUI.Forms.Label
        Me.pnlPeriodo = New Gizmox.WebGUI.Forms.Panel
        Me.selecaoProduto = New SelecaoProduto
        Me.Label3 = New Gizmox.WebGUI.Forms.Label
        Me.txtQuantidade = New Gizmox.WebGUI.Forms.TextBox
        CType(Me.DGAlunos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DGAlunosSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpBoxDesconto.SuspendLayout()
        Me.gbMeses.SuspendLayout()
        CType(Me.nUPInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.pnlPeriodo.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtGravar
        '
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(913, 537)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 12
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
        '
        'txtAluno
        '
        Me.txtAluno.AllowDrag = False
        Me.txtAluno.CustomTemplate = "TemporarioTextBox"
        Me.txtAluno.Location = New System.Drawing.Point(122, 223)
        Me.txtAluno.Name = "txtAluno"
        Me.txtAluno.Size = New System.Drawing.Size(338, 20)
        Me.txtAluno.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtAluno, "Procure por nome ou nº de processo (Para pesquisar vários nº de processo, utilize" & _
                " espaço entre os processos)")
        '
        'DGAlunos
        '
        Me.DGAlunos.AllowDrag = False
        Me.DGAlunos.AllowUserToAddRows = False
        Me.DGAlunos.AllowUserToDeleteRows = False
        Me.DGAlunos.AllowUserToResizeColumns = False
        Me.DGAlunos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGAlunos.BackgroundColor = System.Drawing.Color.White
        Me.DGAlunos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGAlunos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGAlunos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGAlunos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGAlunos.ColumnHeadersHeight = 26
        Me.DGAlunos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProcesso, Me.dgTNif, Me.dgtNome, Me.dgtSituacao, Me.dgChkAplicar})
        Me.DGAlunos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGAlunos.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.DGAlunos.ItemsPerPage = 200
        Me.DGAlunos.Location = New System.Drawing.Point(3, 3)
        Me.DGAlunos.Name = "DGAlunos"
        Me.DGAlunos.RowHeadersVisible = False
        Me.DGAlunos.RowHeadersWidth = 50
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGAlunos.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DGAlunos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGAlunos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGAlunos.Size = New System.Drawing.Size(594, 246)
        Me.DGAlunos.TabIndex = 7
        '
        'dgtProcesso
        '
        Me.dgtProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtProcesso.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtProcesso.HeaderText = "N. Processo"
        Me.dgtProcesso.MinimumWidth = 100
        Me.dgtProcesso.Name = "dgtProcesso"
        '
        'dgTNif
        '
        Me.dgTNif.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgTNif.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgTNif.HeaderText = "N. Contribuinte"
        Me.dgTNif.MinimumWidth = 100
        Me.dgTNif.Name = "dgTNif"
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtSituacao
        '
        Me.dgtSituacao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtSituacao.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtSituacao.HeaderText = "Situação"
        Me.dgtSituacao.Name = "dgtSituacao"
        '
        'dgChkAplicar
        '
        Me.dgChkAplicar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.NullValue = False
        Me.dgChkAplicar.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgChkAplicar.HeaderText = " "
        Me.dgChkAplicar.MinimumWidth = 25
        Me.dgChkAplicar.Name = "dgChkAplicar"
        Me.dgChkAplicar.ToolTipText = "Aplicar Plano ao Aluno"
        Me.dgChkAplicar.Width = 25
        '
        'CmbAnoLetivo
        '
        Me.CmbAnoLetivo.AllowDrag = False
        Me.CmbAnoLetivo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.CmbAnoLetivo.CustomTemplate = "TemporarioComboBox"
        Me.CmbAnoLetivo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbAnoLetivo.FormattingEnabled = True
        Me.CmbAnoLetivo.Location = New System.Drawing.Point(352, 199)
        Me.CmbAnoLetivo.Name = "CmbAnoLetivo"
        Me.CmbAnoLetivo.Size = New System.Drawing.Size(106, 21)
        Me.CmbAnoLetivo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(239, 199)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ano Letivo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 223)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Aluno"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkSelTodos
        '
        Me.ChkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelTodos.Location = New System.Drawing.Point(572, 6)
        Me.ChkSelTodos.Name = "ChkSelTodos"
        Me.ChkSelTodos.Size = New System.Drawing.Size(18, 17)
        Me.ChkSelTodos.TabIndex = 9
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(337, 258)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(602, 272)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ChkSelTodos)
        Me.TabPage1.Controls.Add(Me.DGAlunos)
        Me.TabPage1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(594, 246)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Alunos"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DGAlunosSel)
        Me.TabPage2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(594, 246)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Selecionados"
        '
        'DGAlunosSel
        '
        Me.DGAlunosSel.AllowDrag = False
        Me.DGAlunosSel.AllowUserToAddRows = False
        Me.DGAlunosSel.AllowUserToDeleteRows = False
        Me.DGAlunosSel.AllowUserToResizeColumns = False
        Me.DGAlunosSel.AllowUserToResizeRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunosSel.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.DGAlunosSel.BackgroundColor = System.Drawing.Color.White
        Me.DGAlunosSel.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGAlunosSel.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGAlunosSel.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGAlunosSel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DGAlunosSel.ColumnHeadersHeight = 26
        Me.DGAlunosSel.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProcessoSel, Me.dgtNifSel, Me.dgtNomeSel, Me.dgchkAlunoSel})
        Me.DGAlunosSel.CustomTemplate = "TemporarioNovoStyle"
        Me.DGAlunosSel.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.DGAlunosSel.ItemsPerPage = 200
        Me.DGAlunosSel.Location = New System.Drawing.Point(3, 3)
        Me.DGAlunosSel.Name = "DGAlunosSel"
        Me.DGAlunosSel.RowHeadersVisible = False
        Me.DGAlunosSel.RowHeadersWidth = 50
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle18.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGAlunosSel.RowsDefaultCellStyle = DataGridViewCellStyle18
        Me.DGAlunosSel.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunosSel.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGAlunosSel.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGAlunosSel.Size = New System.Drawing.Size(636, 243)
        Me.DGAlunosSel.TabIndex = 7
        '
        'dgtProcessoSel
        '
        Me.dgtProcessoSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtProcessoSel.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgtProcessoSel.HeaderText = "N. Processo"
        Me.dgtProcessoSel.MinimumWidth = 100
        Me.dgtProcessoSel.Name = "dgtProcessoSel"
        '
        'dgtNifSel
        '
        Me.dgtNifSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNifSel.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgtNifSel.HeaderText = "N. Contribuinte"
        Me.dgtNifSel.MinimumWidth = 100
        Me.dgtNifSel.Name = "dgtNifSel"
        '
        'dgtNomeSel
        '
        Me.dgtNomeSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtNomeSel.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgtNomeSel.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNomeSel.HeaderText = "Nome"
        Me.dgtNomeSel.MinimumWidth = 100
        Me.dgtNomeSel.Name = "dgtNomeSel"
        Me.dgtNomeSel.ReadOnly = True
        Me.dgtNomeSel.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNomeSel.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgchkAlunoSel
        '
        Me.dgchkAlunoSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle31.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.NullValue = False
        Me.dgchkAlunoSel.DefaultCellStyle = DataGridViewCellStyle31
        Me.dgchkAlunoSel.HeaderText = " "
        Me.dgchkAlunoSel.MinimumWidth = 25
        Me.dgchkAlunoSel.Name = "dgchkAlunoSel"
        Me.dgchkAlunoSel.ToolTipText = "Aplicar Plano ao Aluno"
        Me.dgchkAlunoSel.Width = 25
        '
        'ckLstAnos
        '
        Me.ckLstAnos.Location = New System.Drawing.Point(10, 286)
        Me.ckLstAnos.Name = "ckLstAnos"
        Me.ckLstAnos.Size = New System.Drawing.Size(100, 244)
        Me.ckLstAnos.TabIndex = 14
        '
        'ckLstTurmas
        '
        Me.ckLstTurmas.Location = New System.Drawing.Point(119, 286)
        Me.ckLstTurmas.Name = "ckLstTurmas"
        Me.ckLstTurmas.Size = New System.Drawing.Size(100, 244)
        Me.ckLstTurmas.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendasLeft"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(10, 258)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Anos curriculares"
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendasLeft"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(120, 258)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Turmas"
        '
        'TxtDescricao
        '
        Me.TxtDescricao.AllowDrag = False
        Me.TxtDescricao.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescricao.Location = New System.Drawing.Point(122, 66)
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(338, 20)
        Me.TxtDescricao.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(6, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Descrição"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(49, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "%"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtDescontoPercent
        '
        Me.TxtDescontoPercent.AllowDrag = False
        Me.TxtDescontoPercent.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescontoPercent.Enabled = False
        Me.TxtDescontoPercent.Location = New System.Drawing.Point(81, 74)
        Me.TxtDescontoPercent.MaxLength = 3
        Me.TxtDescontoPercent.Name = "TxtDescontoPercent"
        Me.TxtDescontoPercent.ReadOnly = True
        Me.TxtDescontoPercent.Size = New System.Drawing.Size(102, 20)
        Me.TxtDescontoPercent.TabIndex = 4
        '
        'RdDescPercent
        '
        Me.RdDescPercent.Checked = True
        Me.RdDescPercent.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdDescPercent.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdDescPercent.ForeColor = System.Drawing.Color.Blue
        Me.RdDescPercent.Location = New System.Drawing.Point(81, 18)
        Me.RdDescPercent.Name = "RdDescPercent"
        Me.RdDescPercent.Size = New System.Drawing.Size(102, 17)
        Me.RdDescPercent.TabIndex = 13
        Me.RdDescPercent.Text = "Percentagem"
        '
        'RdDescValor
        '
        Me.RdDescValor.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdDescValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdDescValor.ForeColor = System.Drawing.Color.Blue
        Me.RdDescValor.Location = New System.Drawing.Point(12, 18)
        Me.RdDescValor.Name = "RdDescValor"
        Me.RdDescValor.Size = New System.Drawing.Size(69, 17)
        Me.RdDescValor.TabIndex = 13
        Me.RdDescValor.Text = "Valor"
        '
        'TxtDesconto
        '
        Me.TxtDesconto.AllowDrag = False
        Me.TxtDesconto.CustomTemplate = "TemporarioTextBox"
        Me.TxtDesconto.Location = New System.Drawing.Point(81, 48)
        Me.TxtDesconto.MaxLength = 3
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(102, 20)
        Me.TxtDesconto.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(9, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Desconto"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GrpBoxDesconto
        '
        Me.GrpBoxDesconto.Controls.Add(Me.Label8)
        Me.GrpBoxDesconto.Controls.Add(Me.TxtDescontoPercent)
        Me.GrpBoxDesconto.Controls.Add(Me.RdDescPercent)
        Me.GrpBoxDesconto.Controls.Add(Me.RdDescValor)
        Me.GrpBoxDesconto.Controls.Add(Me.TxtDesconto)
        Me.GrpBoxDesconto.Controls.Add(Me.Label9)
        Me.GrpBoxDesconto.CustomTemplate = "TemporarioTitulo"
        Me.GrpBoxDesconto.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GrpBoxDesconto.Location = New System.Drawing.Point(242, 87)
        Me.GrpBoxDesconto.Name = "GrpBoxDesconto"
        Me.GrpBoxDesconto.Size = New System.Drawing.Size(218, 105)
        Me.GrpBoxDesconto.TabIndex = 14
        Me.GrpBoxDesconto.TabStop = False
        Me.GrpBoxDesconto.Text = " Desconto"
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(6, 119)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Valor"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtValorUnitario
        '
        Me.TxtValorUnitario.AllowDrag = False
        Me.TxtValorUnitario.CustomTemplate = "TemporarioTextBox"
        Me.TxtValorUnitario.Location = New System.Drawing.Point(122, 119)
        Me.TxtValorUnitario.Name = "TxtValorUnitario"
        Me.TxtValorUnitario.Size = New System.Drawing.Size(106, 20)
        Me.TxtValorUnitario.TabIndex = 4
        '
        'TxtValorFinal
        '
        Me.TxtValorFinal.AllowDrag = False
        Me.TxtValorFinal.CustomTemplate = "TemporarioTextBox"
        Me.TxtValorFinal.Location = New System.Drawing.Point(122, 145)
        Me.TxtValorFinal.Name = "TxtValorFinal"
        Me.TxtValorFinal.ReadOnly = True
        Me.TxtValorFinal.Size = New System.Drawing.Size(105, 20)
        Me.TxtValorFinal.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(6, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(107, 20)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Valor a cobrar"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbTodos
        '
        Me.ckbTodos.AutoSize = True
        Me.ckbTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ckbTodos.Location = New System.Drawing.Point(19, 17)
        Me.ckbTodos.Name = "ckbTodos"
        Me.ckbTodos.Size = New System.Drawing.Size(105, 17)
        Me.ckbTodos.TabIndex = 0
        Me.ckbTodos.Text = "Selecionar todos"
        '
        'maio
        '
        Me.maio.AutoSize = True
        Me.maio.CustomTemplate = "TemporarioCheckBox"
        Me.maio.Location = New System.Drawing.Point(19, 95)
        Me.maio.Name = "maio"
        Me.maio.Size = New System.Drawing.Size(48, 17)
        Me.maio.TabIndex = 0
        Me.maio.Text = "Maio"
        '
        'junho
        '
        Me.junho.AutoSize = True
        Me.junho.CustomTemplate = "TemporarioCheckBox"
        Me.junho.Location = New System.Drawing.Point(108, 95)
        Me.junho.Name = "junho"
        Me.junho.Size = New System.Drawing.Size(55, 17)
        Me.junho.TabIndex = 0
        Me.junho.Text = "Junho"
        '
        'julho
        '
        Me.julho.AutoSize = True
        Me.julho.CustomTemplate = "TemporarioCheckBox"
        Me.julho.Location = New System.Drawing.Point(187, 95)
        Me.julho.Name = "julho"
        Me.julho.Size = New System.Drawing.Size(51, 17)
        Me.julho.TabIndex = 0
        Me.julho.Text = "Julho"
        '
        'agosto
        '
        Me.agosto.AutoSize = True
        Me.agosto.CustomTemplate = "TemporarioCheckBox"
        Me.agosto.Location = New System.Drawing.Point(276, 95)
        Me.agosto.Name = "agosto"
        Me.agosto.Size = New System.Drawing.Size(60, 17)
        Me.agosto.TabIndex = 0
        Me.agosto.Text = "Agosto"
        '
        'janeiro
        '
        Me.janeiro.AutoSize = True
        Me.janeiro.CustomTemplate = "TemporarioCheckBox"
        Me.janeiro.Location = New System.Drawing.Point(19, 70)
        Me.janeiro.Name = "janeiro"
        Me.janeiro.Size = New System.Drawing.Size(61, 17)
        Me.janeiro.TabIndex = 0
        Me.janeiro.Text = "Janeiro"
        '
        'fevereiro
        '
        Me.fevereiro.AutoSize = True
        Me.fevereiro.CustomTemplate = "TemporarioCheckBox"
        Me.fevereiro.Location = New System.Drawing.Point(108, 70)
        Me.fevereiro.Name = "fevereiro"
        Me.fevereiro.Size = New System.Drawing.Size(72, 17)
        Me.fevereiro.TabIndex = 0
        Me.fevereiro.Text = "Fevereiro"
        '
        'marco
        '
        Me.marco.AutoSize = True
        Me.marco.CustomTemplate = "TemporarioCheckBox"
        Me.marco.Location = New System.Drawing.Point(187, 70)
        Me.marco.Name = "marco"
        Me.marco.Size = New System.Drawing.Size(55, 17)
        Me.marco.TabIndex = 0
        Me.marco.Text = "Março"
        '
        'abril
        '
        Me.abril.AutoSize = True
        Me.abril.CustomTemplate = "TemporarioCheckBox"
        Me.abril.Location = New System.Drawing.Point(276, 70)
        Me.abril.Name = "abril"
        Me.abril.Size = New System.Drawing.Size(47, 17)
        Me.abril.TabIndex = 0
        Me.abril.Text = "Abril"
        '
        'dezembro
        '
        Me.dezembro.AutoSize = True
        Me.dezembro.CustomTemplate = "TemporarioCheckBox"
        Me.dezembro.Location = New System.Drawing.Point(276, 45)
        Me.dezembro.Name = "dezembro"
        Me.dezembro.Size = New System.Drawing.Size(74, 17)
        Me.dezembro.TabIndex = 0
        Me.dezembro.Text = "Dezembro"
        '
        'novembro
        '
        Me.novembro.AutoSize = True
        Me.novembro.CustomTemplate = "TemporarioCheckBox"
        Me.novembro.Location = New System.Drawing.Point(187, 45)
        Me.novembro.Name = "novembro"
        Me.novembro.Size = New System.Drawing.Size(75, 17)
        Me.novembro.TabIndex = 0
        Me.novembro.Text = "Novembro"
        '
        'outubro
        '
        Me.outubro.AutoSize = True
        Me.outubro.CustomTemplate = "TemporarioCheckBox"
        Me.outubro.Location = New System.Drawing.Point(108, 45)
        Me.outubro.Name = "outubro"
        Me.outubro.Size = New System.Drawing.Size(66, 17)
        Me.outubro.TabIndex = 0
        Me.outubro.Text = "Outubro"
        '
        'setembro
        '
        Me.setembro.AutoSize = True
        Me.setembro.CustomTemplate = "TemporarioCheckBox"
        Me.setembro.Location = New System.Drawing.Point(19, 45)
        Me.setembro.Name = "setembro"
        Me.setembro.Size = New System.Drawing.Size(72, 17)
        Me.setembro.TabIndex = 0
        Me.setembro.Text = "Setembro"
        '
        'gbMeses
        '
        Me.gbMeses.Controls.Add(Me.ckbTodos)
        Me.gbMeses.Controls.Add(Me.maio)
        Me.gbMeses.Controls.Add(Me.junho)
        Me.gbMeses.Controls.Add(Me.julho)
        Me.gbMeses.Controls.Add(Me.agosto)
        Me.gbMeses.Controls.Add(Me.janeiro)
        Me.gbMeses.Controls.Add(Me.fevereiro)
        Me.gbMeses.Controls.Add(Me.marco)
        Me.gbMeses.Controls.Add(Me.abril)
        Me.gbMeses.Controls.Add(Me.dezembro)
        Me.gbMeses.Controls.Add(Me.novembro)
        Me.gbMeses.Controls.Add(Me.outubro)
        Me.gbMeses.Controls.Add(Me.setembro)
        Me.gbMeses.CustomTemplate = "TemporarioTitulo"
        Me.gbMeses.Enabled = False
        Me.gbMeses.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gbMeses.Location = New System.Drawing.Point(493, 29)
        Me.gbMeses.Name = "gbMeses"
        Me.gbMeses.Size = New System.Drawing.Size(357, 123)
        Me.gbMeses.TabIndex = 15
        Me.gbMeses.TabStop = False
        Me.gbMeses.Text = "Meses"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(84, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "aplicável até"
        '
        'nUPInicio
        '
        Me.nUPInicio.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.nUPInicio.CurrentValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nUPInicio.Location = New System.Drawing.Point(19, 17)
        Me.nUPInicio.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nUPInicio.Name = "nUPInicio"
        Me.nUPInicio.Size = New System.Drawing.Size(48, 21)
        Me.nUPInicio.TabIndex = 16
        Me.nUPInicio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ckbFatAntecipada
        '
        Me.ckbFatAntecipada.AutoSize = True
        Me.ckbFatAntecipada.CustomTemplate = "TemporarioCheckBox"
        Me.ckbFatAntecipada.Location = New System.Drawing.Point(217, 19)
        Me.ckbFatAntecipada.Name = "ckbFatAntecipada"
        Me.ckbFatAntecipada.Size = New System.Drawing.Size(131, 17)
        Me.ckbFatAntecipada.TabIndex = 17
        Me.ckbFatAntecipada.Text = "Faturação antecipada"
        '
        'nupate
        '
        Me.nupate.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.nupate.CurrentValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nupate.Location = New System.Drawing.Point(155, 17)
        Me.nupate.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nupate.Name = "nupate"
        Me.nupate.Size = New System.Drawing.Size(48, 21)
        Me.nupate.TabIndex = 16
        Me.nupate.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.nUPInicio)
        Me.GroupBox3.Controls.Add(Me.ckbFatAntecipada)
        Me.GroupBox3.Controls.Add(Me.nupate)
        Me.GroupBox3.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox3.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox3.Location = New System.Drawing.Point(493, 151)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(357, 47)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Data"
        '
        'dtpDataAplicavelAte
        '
        Me.dtpDataAplicavelAte.CustomFormat = "dd-MM-yyyy"
        Me.dtpDataAplicavelAte.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dtpDataAplicavelAte.Location = New System.Drawing.Point(122, 196)
        Me.dtpDataAplicavelAte.Name = "dtpDataAplicavelAte"
        Me.dtpDataAplicavelAte.Size = New System.Drawing.Size(107, 21)
        Me.dtpDataAplicavelAte.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.CustomTemplate = "TemporarioLegendas"
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(9, 196)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 21)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Aplicável até"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpDataFaturacao
        '
        Me.dtpDataFaturacao.CustomFormat = "dd-MM-yyyy"
        Me.dtpDataFaturacao.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dtpDataFaturacao.Location = New System.Drawing.Point(122, 170)
        Me.dtpDataFaturacao.Name = "dtpDataFaturacao"
        Me.dtpDataFaturacao.Size = New System.Drawing.Size(107, 21)
        Me.dtpDataFaturacao.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.CustomTemplate = "TemporarioLegendas"
        Me.Label13.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(8, 170)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(105, 21)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Data da faturação"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxCriarPorMeses
        '
        Me.cbxCriarPorMeses.AutoSize = True
        Me.cbxCriarPorMeses.CustomTemplate = "TemporarioCheckBox"
        Me.cbxCriarPorMeses.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cbxCriarPorMeses.ForeColor = System.Drawing.Color.Blue
        Me.cbxCriarPorMeses.Location = New System.Drawing.Point(493, 9)
        Me.cbxCriarPorMeses.Name = "cbxCriarPorMeses"
        Me.cbxCriarPorMeses.Size = New System.Drawing.Size(106, 20)
        Me.cbxCriarPorMeses.TabIndex = 16
        Me.cbxCriarPorMeses.Text = "Criar por meses"
        '
        'ckLstSituacao
        '
        Me.ckLstSituacao.Location = New System.Drawing.Point(228, 286)
        Me.ckLstSituacao.Name = "ckLstSituacao"
        Me.ckLstSituacao.Size = New System.Drawing.Size(100, 244)
        Me.ckLstSituacao.TabIndex = 14
        '
        'Label14
        '
        Me.Label14.CustomTemplate = "TemporarioLegendasLeft"
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(225, 258)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(103, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Situação"
        '
        'lblNumIrmaos
        '
        Me.lblNumIrmaos.CustomTemplate = "TemporarioLegendas"
        Me.lblNumIrmaos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumIrmaos.ForeColor = System.Drawing.Color.Blue
        Me.lblNumIrmaos.Location = New System.Drawing.Point(13, 8)
        Me.lblNumIrmaos.Name = "lblNumIrmaos"
        Me.lblNumIrmaos.Size = New System.Drawing.Size(96, 13)
        Me.lblNumIrmaos.TabIndex = 0
        Me.lblNumIrmaos.Text = "Nº de irmãos"
        '
        'cmbNumIrmaos
        '
        Me.cmbNumIrmaos.AllowDrag = False
        Me.cmbNumIrmaos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.cmbNumIrmaos.CustomTemplate = "TemporarioComboBox"
        Me.cmbNumIrmaos.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbNumIrmaos.FormattingEnabled = True
        Me.cmbNumIrmaos.Location = New System.Drawing.Point(109, 4)
        Me.cmbNumIrmaos.Name = "cmbNumIrmaos"
        Me.cmbNumIrmaos.Size = New System.Drawing.Size(110, 21)
        Me.cmbNumIrmaos.TabIndex = 1
        '
        'cmbPeriodicidade
        '
        Me.cmbPeriodicidade.AllowDrag = False
        Me.cmbPeriodicidade.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.cmbPeriodicidade.CustomTemplate = "TemporarioComboBox"
        Me.cmbPeriodicidade.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriodicidade.FormattingEnabled = True
        Me.cmbPeriodicidade.Location = New System.Drawing.Point(323, 4)
        Me.cmbPeriodicidade.Name = "cmbPeriodicidade"
        Me.cmbPeriodicidade.Size = New System.Drawing.Size(110, 21)
        Me.cmbPeriodicidade.TabIndex = 1
        '
        'lblPeriodicidade
        '
        Me.lblPeriodicidade.CustomTemplate = "TemporarioLegendas"
        Me.lblPeriodicidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodicidade.ForeColor = System.Drawing.Color.Blue
        Me.lblPeriodicidade.Location = New System.Drawing.Point(227, 8)
        Me.lblPeriodicidade.Name = "lblPeriodicidade"
        Me.lblPeriodicidade.Size = New System.Drawing.Size(96, 13)
        Me.lblPeriodicidade.TabIndex = 0
        Me.lblPeriodicidade.Text = "Periodicidade"
        '
        'pnlPeriodo
        '
        Me.pnlPeriodo.Controls.Add(Me.lblNumIrmaos)
        Me.pnlPeriodo.Controls.Add(Me.cmbNumIrmaos)
        Me.pnlPeriodo.Controls.Add(Me.cmbPeriodicidade)
        Me.pnlPeriodo.Controls.Add(Me.lblPeriodicidade)
        Me.pnlPeriodo.Location = New System.Drawing.Point(480, 217)
        Me.pnlPeriodo.Name = "pnlPeriodo"
        Me.pnlPeriodo.Size = New System.Drawing.Size(459, 31)
        Me.pnlPeriodo.TabIndex = 15
        Me.pnlPeriodo.Visible = False
        '
        'selecaoProduto
        '
        Me.selecaoProduto.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.selecaoProduto.Location = New System.Drawing.Point(15, 0)
        Me.selecaoProduto.Name = "selecaoProduto"
        Me.selecaoProduto.Size = New System.Drawing.Size(466, 63)
        Me.selecaoProduto.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(7, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Quantidade"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtQuantidade
        '
        Me.txtQuantidade.AllowDrag = False
        Me.txtQuantidade.CustomTemplate = "TemporarioTextBox"
        Me.txtQuantidade.Location = New System.Drawing.Point(123, 92)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(105, 20)
        Me.txtQuantidade.TabIndex = 4
        Me.txtQuantidade.Text = "1"
        '
        'JAplicarProdutosAgendaAlunos
        '
        Me.Controls.Add(Me.txtQuantidade)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.selecaoProduto)
        Me.Controls.Add(Me.pnlPeriodo)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ckLstSituacao)
        Me.Controls.Add(Me.cbxCriarPorMeses)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.dtpDataFaturacao)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.dtpDataAplicavelAte)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.gbMeses)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtValorFinal)
        Me.Controls.Add(Me.TxtValorUnitario)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GrpBoxDesconto)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ckLstTurmas)
        Me.Controls.Add(Me.ckLstAnos)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAluno)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbAnoLetivo)
        Me.Controls.Add(Me.BtGravar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(948, 583)
        Me.Text = "APLICAR PRODUTOS"
        CType(Me.DGAlunos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DGAlunosSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpBoxDesconto.ResumeLayout(False)
        Me.gbMeses.ResumeLayout(False)
        CType(Me.nUPInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.pnlPeriodo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGAlunos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTNif As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents CmbAnoLetivo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgChkAplicar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txtAluno As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabPage1 As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabPage2 As Gizmox.WebGUI.Forms.TabPage
    Private WithEvents DGAlunosSel As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtProcessoSel As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNifSel As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtNomeSel As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgchkAlunoSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ckLstAnos As Gizmox.WebGUI.Forms.CheckedListBox
    Friend WithEvents ckLstTurmas As Gizmox.WebGUI.Forms.CheckedListBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescricao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescontoPercent As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents RdDescPercent As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents RdDescValor As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents TxtDesconto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents GrpBoxDesconto As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtValorUnitario As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtValorFinal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ckbTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents maio As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents junho As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents julho As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents agosto As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents janeiro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents fevereiro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents marco As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents abril As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dezembro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents novembro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents outubro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents setembro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents gbMeses As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents nUPInicio As Gizmox.WebGUI.Forms.NumericUpDown
    Friend WithEvents ckbFatAntecipada As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents nupate As Gizmox.WebGUI.Forms.NumericUpDown
    Friend WithEvents GroupBox3 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents dtpDataAplicavelAte As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dtpDataFaturacao As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cbxCriarPorMeses As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents ckLstSituacao As Gizmox.WebGUI.Forms.CheckedListBox
    Friend WithEvents Label14 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtSituacao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn

End Class
