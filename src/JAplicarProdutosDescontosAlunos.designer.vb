<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAplicarProdutosDescontosAlunos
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
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.txtAluno = New Gizmox.WebGUI.Forms.TextBox()
        Me.DGAlunos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTNif = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSituacao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkAplicar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.CmbAnoLetivo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabPage1 = New Gizmox.WebGUI.Forms.TabPage()
        Me.TabPage2 = New Gizmox.WebGUI.Forms.TabPage()
        Me.DGAlunosSel = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtProcessoSel = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNifSel = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNomeSel = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgchkAlunoSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.ckLstAnos = New Gizmox.WebGUI.Forms.CheckedListBox()
        Me.ckLstTurmas = New Gizmox.WebGUI.Forms.CheckedListBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.ckLstSituacao = New Gizmox.WebGUI.Forms.CheckedListBox()
        Me.Label14 = New Gizmox.WebGUI.Forms.Label()
        Me.lblNumIrmaos = New Gizmox.WebGUI.Forms.Label()
        Me.cmbNumIrmaos = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbPeriodicidade = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblPeriodicidade = New Gizmox.WebGUI.Forms.Label()
        Me.pnlPeriodo = New Gizmox.WebGUI.Forms.Panel()
        Me.cmbDesconto = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGAlunos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DGAlunosSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPeriodo.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'BtGravar
        '
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(917, 394)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 12
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Aplicar descontos")
        '
        'txtAluno
        '
        Me.txtAluno.AllowDrag = False
        Me.txtAluno.CustomTemplate = "TemporarioTextBox"
        Me.txtAluno.Location = New System.Drawing.Point(123, 70)
        Me.txtAluno.Name = "txtAluno"
        Me.txtAluno.Size = New System.Drawing.Size(337, 20)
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
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DGAlunos.BackgroundColor = System.Drawing.Color.White
        Me.DGAlunos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGAlunos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGAlunos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGAlunos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGAlunos.ColumnHeadersHeight = 26
        Me.DGAlunos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProcesso, Me.dgTNif, Me.dgtNome, Me.dgtSituacao, Me.dgChkAplicar})
        Me.DGAlunos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGAlunos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGAlunos.ItemsPerPage = 200
        Me.DGAlunos.Location = New System.Drawing.Point(3, 3)
        Me.DGAlunos.Name = "DGAlunos"
        Me.DGAlunos.RowHeadersVisible = False
        Me.DGAlunos.RowHeadersWidth = 50
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGAlunos.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DGAlunos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGAlunos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGAlunos.Size = New System.Drawing.Size(594, 246)
        Me.DGAlunos.TabIndex = 7
        '
        'dgtProcesso
        '
        Me.dgtProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgtProcesso.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtProcesso.HeaderText = "N. Processo"
        Me.dgtProcesso.MinimumWidth = 100
        Me.dgtProcesso.Name = "dgtProcesso"
        '
        'dgTNif
        '
        Me.dgTNif.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgTNif.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgTNif.HeaderText = "N. Contribuinte"
        Me.dgTNif.MinimumWidth = 100
        Me.dgTNif.Name = "dgTNif"
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle11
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
        Me.dgtSituacao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgtSituacao.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtSituacao.HeaderText = "Situação"
        Me.dgtSituacao.Name = "dgtSituacao"
        '
        'dgChkAplicar
        '
        Me.dgChkAplicar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.NullValue = False
        Me.dgChkAplicar.DefaultCellStyle = DataGridViewCellStyle13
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
        Me.CmbAnoLetivo.Location = New System.Drawing.Point(123, 42)
        Me.CmbAnoLetivo.Name = "CmbAnoLetivo"
        Me.CmbAnoLetivo.Size = New System.Drawing.Size(106, 21)
        Me.CmbAnoLetivo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(10, 42)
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
        Me.Label1.Location = New System.Drawing.Point(10, 70)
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
        Me.TabControl1.Location = New System.Drawing.Point(341, 112)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(602, 272)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ChkSelTodos)
        Me.TabPage1.Controls.Add(Me.DGAlunos)
        Me.TabPage1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(594, 246)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Alunos"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DGAlunosSel)
        Me.TabPage2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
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
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle15.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunosSel.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.DGAlunosSel.BackgroundColor = System.Drawing.Color.White
        Me.DGAlunosSel.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGAlunosSel.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGAlunosSel.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle16.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle16.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGAlunosSel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.DGAlunosSel.ColumnHeadersHeight = 26
        Me.DGAlunosSel.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProcessoSel, Me.dgtNifSel, Me.dgtNomeSel, Me.dgchkAlunoSel})
        Me.DGAlunosSel.CustomTemplate = "TemporarioNovoStyle"
        Me.DGAlunosSel.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGAlunosSel.ItemsPerPage = 200
        Me.DGAlunosSel.Location = New System.Drawing.Point(3, 3)
        Me.DGAlunosSel.Name = "DGAlunosSel"
        Me.DGAlunosSel.RowHeadersVisible = False
        Me.DGAlunosSel.RowHeadersWidth = 50
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle17.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGAlunosSel.RowsDefaultCellStyle = DataGridViewCellStyle17
        Me.DGAlunosSel.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunosSel.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGAlunosSel.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGAlunosSel.Size = New System.Drawing.Size(636, 243)
        Me.DGAlunosSel.TabIndex = 7
        '
        'dgtProcessoSel
        '
        Me.dgtProcessoSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgtProcessoSel.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtProcessoSel.HeaderText = "N. Processo"
        Me.dgtProcessoSel.MinimumWidth = 100
        Me.dgtProcessoSel.Name = "dgtProcessoSel"
        '
        'dgtNifSel
        '
        Me.dgtNifSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgtNifSel.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgtNifSel.HeaderText = "N. Contribuinte"
        Me.dgtNifSel.MinimumWidth = 100
        Me.dgtNifSel.Name = "dgtNifSel"
        '
        'dgtNomeSel
        '
        Me.dgtNomeSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtNomeSel.DefaultCellStyle = DataGridViewCellStyle19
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
        Me.dgchkAlunoSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = False
        Me.dgchkAlunoSel.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgchkAlunoSel.HeaderText = " "
        Me.dgchkAlunoSel.MinimumWidth = 25
        Me.dgchkAlunoSel.Name = "dgchkAlunoSel"
        Me.dgchkAlunoSel.ToolTipText = "Aplicar Plano ao Aluno"
        Me.dgchkAlunoSel.Width = 25
        '
        'ckLstAnos
        '
        Me.ckLstAnos.Location = New System.Drawing.Point(14, 140)
        Me.ckLstAnos.Name = "ckLstAnos"
        Me.ckLstAnos.Size = New System.Drawing.Size(100, 244)
        Me.ckLstAnos.TabIndex = 14
        '
        'ckLstTurmas
        '
        Me.ckLstTurmas.Location = New System.Drawing.Point(123, 140)
        Me.ckLstTurmas.Name = "ckLstTurmas"
        Me.ckLstTurmas.Size = New System.Drawing.Size(100, 244)
        Me.ckLstTurmas.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendasLeft"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(14, 112)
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
        Me.Label5.Location = New System.Drawing.Point(124, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Turmas"
        '
        'ckLstSituacao
        '
        Me.ckLstSituacao.Location = New System.Drawing.Point(232, 140)
        Me.ckLstSituacao.Name = "ckLstSituacao"
        Me.ckLstSituacao.Size = New System.Drawing.Size(100, 244)
        Me.ckLstSituacao.TabIndex = 14
        '
        'Label14
        '
        Me.Label14.CustomTemplate = "TemporarioLegendasLeft"
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(229, 112)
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
        Me.pnlPeriodo.Location = New System.Drawing.Point(483, 59)
        Me.pnlPeriodo.Name = "pnlPeriodo"
        Me.pnlPeriodo.Size = New System.Drawing.Size(456, 31)
        Me.pnlPeriodo.TabIndex = 15
        Me.pnlPeriodo.Visible = False
        '
        'cmbDesconto
        '
        Me.cmbDesconto.AllowDrag = False
        Me.cmbDesconto.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.cmbDesconto.CustomTemplate = "TemporarioComboBox"
        Me.cmbDesconto.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbDesconto.FormattingEnabled = True
        Me.cmbDesconto.Location = New System.Drawing.Point(123, 9)
        Me.cmbDesconto.Name = "cmbDesconto"
        Me.cmbDesconto.Size = New System.Drawing.Size(337, 21)
        Me.cmbDesconto.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(7, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Desconto"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'JAplicarProdutosDescontosAlunos
        '
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbDesconto)
        Me.Controls.Add(Me.pnlPeriodo)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ckLstSituacao)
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
        Me.Size = New System.Drawing.Size(948, 428)
        Me.Text = "APLICAR PRODUTOS"
        CType(Me.DGAlunos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DGAlunosSel, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents ckLstSituacao As Gizmox.WebGUI.Forms.CheckedListBox
    Friend WithEvents Label14 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtSituacao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblNumIrmaos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbNumIrmaos As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbPeriodicidade As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblPeriodicidade As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlPeriodo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents cmbDesconto As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
End Class
