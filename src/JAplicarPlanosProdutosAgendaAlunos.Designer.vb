<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JAplicarPlanosProdutosAgendaAlunos
    Inherits MilaLia.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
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
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.cmbPlanos = New Gizmox.WebGUI.Forms.ComboBox()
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
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbPeriodicidade = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblPeriodicidade = New Gizmox.WebGUI.Forms.Label()
        Me.lblNumIrmaos = New Gizmox.WebGUI.Forms.Label()
        Me.cmbNumIrmaos = New Gizmox.WebGUI.Forms.ComboBox()
        Me.pnlPeriodo = New Gizmox.WebGUI.Forms.Panel()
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
        Me.BtGravar.Location = New System.Drawing.Point(915, 380)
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
        Me.txtAluno.Location = New System.Drawing.Point(98, 60)
        Me.txtAluno.Name = "txtAluno"
        Me.txtAluno.Size = New System.Drawing.Size(303, 20)
        Me.txtAluno.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtAluno, "Procure por nome ou nº de processo (Para pesquisar vários nº de processo, utilize" &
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
        Me.DGAlunos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.RaisedVertical
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGAlunos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGAlunos.ColumnHeadersHeight = 26
        Me.DGAlunos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProcesso, Me.dgTNif, Me.dgtNome, Me.dgtSituacao, Me.dgChkAplicar})
        Me.DGAlunos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGAlunos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGAlunos.ItemsPerPage = 200
        Me.DGAlunos.Location = New System.Drawing.Point(3, 3)
        Me.DGAlunos.Name = "DGAlunos"
        Me.DGAlunos.RowHeadersVisible = False
        Me.DGAlunos.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGAlunos.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGAlunos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGAlunos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGAlunos.Size = New System.Drawing.Size(593, 255)
        Me.DGAlunos.TabIndex = 7
        '
        'dgtProcesso
        '
        Me.dgtProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgtProcesso.HeaderText = "N. Processo"
        Me.dgtProcesso.MinimumWidth = 100
        Me.dgtProcesso.Name = "dgtProcesso"
        '
        'dgTNif
        '
        Me.dgTNif.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgTNif.HeaderText = "N. Contribuinte"
        Me.dgTNif.MinimumWidth = 100
        Me.dgTNif.Name = "dgTNif"
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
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
        Me.dgtSituacao.HeaderText = "Situação"
        Me.dgtSituacao.Name = "dgtSituacao"
        Me.dgtSituacao.ReadOnly = True
        '
        'dgChkAplicar
        '
        Me.dgChkAplicar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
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
        Me.CmbAnoLetivo.Location = New System.Drawing.Point(98, 36)
        Me.CmbAnoLetivo.Name = "CmbAnoLetivo"
        Me.CmbAnoLetivo.Size = New System.Drawing.Size(126, 21)
        Me.CmbAnoLetivo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(19, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ano Letivo"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(19, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Aluno"
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(19, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Plano"
        '
        'ChkSelTodos
        '
        Me.ChkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelTodos.Location = New System.Drawing.Point(572, 5)
        Me.ChkSelTodos.Name = "ChkSelTodos"
        Me.ChkSelTodos.Size = New System.Drawing.Size(14, 17)
        Me.ChkSelTodos.TabIndex = 9
        '
        'cmbPlanos
        '
        Me.cmbPlanos.AllowDrag = False
        Me.cmbPlanos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.cmbPlanos.CustomTemplate = "TemporarioComboBox"
        Me.cmbPlanos.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlanos.FormattingEnabled = True
        Me.cmbPlanos.Location = New System.Drawing.Point(98, 9)
        Me.cmbPlanos.Name = "cmbPlanos"
        Me.cmbPlanos.Size = New System.Drawing.Size(303, 21)
        Me.cmbPlanos.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(339, 90)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(601, 281)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ChkSelTodos)
        Me.TabPage1.Controls.Add(Me.DGAlunos)
        Me.TabPage1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(593, 255)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Alunos"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DGAlunosSel)
        Me.TabPage2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(593, 255)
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
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunosSel.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGAlunosSel.BackgroundColor = System.Drawing.Color.White
        Me.DGAlunosSel.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGAlunosSel.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGAlunosSel.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.RaisedVertical
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGAlunosSel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DGAlunosSel.ColumnHeadersHeight = 26
        Me.DGAlunosSel.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProcessoSel, Me.dgtNifSel, Me.dgtNomeSel, Me.dgchkAlunoSel})
        Me.DGAlunosSel.CustomTemplate = "TemporarioNovoStyle"
        Me.DGAlunosSel.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGAlunosSel.ItemsPerPage = 200
        Me.DGAlunosSel.Location = New System.Drawing.Point(3, 3)
        Me.DGAlunosSel.Name = "DGAlunosSel"
        Me.DGAlunosSel.RowHeadersVisible = False
        Me.DGAlunosSel.RowHeadersWidth = 50
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGAlunosSel.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DGAlunosSel.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGAlunosSel.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGAlunosSel.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGAlunosSel.Size = New System.Drawing.Size(593, 256)
        Me.DGAlunosSel.TabIndex = 7
        '
        'dgtProcessoSel
        '
        Me.dgtProcessoSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgtProcessoSel.HeaderText = "N. Processo"
        Me.dgtProcessoSel.MinimumWidth = 100
        Me.dgtProcessoSel.Name = "dgtProcessoSel"
        '
        'dgtNifSel
        '
        Me.dgtNifSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgtNifSel.HeaderText = "N. Contribuinte"
        Me.dgtNifSel.MinimumWidth = 100
        Me.dgtNifSel.Name = "dgtNifSel"
        '
        'dgtNomeSel
        '
        Me.dgtNomeSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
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
        Me.dgchkAlunoSel.HeaderText = " "
        Me.dgchkAlunoSel.MinimumWidth = 25
        Me.dgchkAlunoSel.Name = "dgchkAlunoSel"
        Me.dgchkAlunoSel.ToolTipText = "Aplicar Plano ao Aluno"
        Me.dgchkAlunoSel.Width = 25
        '
        'ckLstAnos
        '
        Me.ckLstAnos.Location = New System.Drawing.Point(12, 111)
        Me.ckLstAnos.Name = "ckLstAnos"
        Me.ckLstAnos.SelectionMode = Gizmox.WebGUI.Forms.SelectionMode.MultiSimple
        Me.ckLstAnos.Size = New System.Drawing.Size(100, 260)
        Me.ckLstAnos.TabIndex = 14
        '
        'ckLstTurmas
        '
        Me.ckLstTurmas.Location = New System.Drawing.Point(124, 111)
        Me.ckLstTurmas.Name = "ckLstTurmas"
        Me.ckLstTurmas.SelectionMode = Gizmox.WebGUI.Forms.SelectionMode.MultiSimple
        Me.ckLstTurmas.Size = New System.Drawing.Size(100, 260)
        Me.ckLstTurmas.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendasLeft"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(9, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Anos curriculares"
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendasLeft"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(124, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Turmas"
        '
        'ckLstSituacao
        '
        Me.ckLstSituacao.Location = New System.Drawing.Point(235, 111)
        Me.ckLstSituacao.Name = "ckLstSituacao"
        Me.ckLstSituacao.SelectionMode = Gizmox.WebGUI.Forms.SelectionMode.MultiSimple
        Me.ckLstSituacao.Size = New System.Drawing.Size(100, 260)
        Me.ckLstSituacao.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendasLeft"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(239, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Situação"
        '
        'cmbPeriodicidade
        '
        Me.cmbPeriodicidade.AllowDrag = False
        Me.cmbPeriodicidade.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.cmbPeriodicidade.CustomTemplate = "TemporarioComboBox"
        Me.cmbPeriodicidade.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriodicidade.FormattingEnabled = True
        Me.cmbPeriodicidade.Location = New System.Drawing.Point(109, 31)
        Me.cmbPeriodicidade.Name = "cmbPeriodicidade"
        Me.cmbPeriodicidade.Size = New System.Drawing.Size(110, 21)
        Me.cmbPeriodicidade.TabIndex = 1
        '
        'lblPeriodicidade
        '
        Me.lblPeriodicidade.CustomTemplate = "TemporarioLegendas"
        Me.lblPeriodicidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodicidade.ForeColor = System.Drawing.Color.Blue
        Me.lblPeriodicidade.Location = New System.Drawing.Point(13, 35)
        Me.lblPeriodicidade.Name = "lblPeriodicidade"
        Me.lblPeriodicidade.Size = New System.Drawing.Size(96, 13)
        Me.lblPeriodicidade.TabIndex = 0
        Me.lblPeriodicidade.Text = "Periodicidade"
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
        'pnlPeriodo
        '
        Me.pnlPeriodo.Controls.Add(Me.lblNumIrmaos)
        Me.pnlPeriodo.Controls.Add(Me.cmbNumIrmaos)
        Me.pnlPeriodo.Controls.Add(Me.cmbPeriodicidade)
        Me.pnlPeriodo.Controls.Add(Me.lblPeriodicidade)
        Me.pnlPeriodo.Location = New System.Drawing.Point(404, 4)
        Me.pnlPeriodo.Name = "pnlPeriodo"
        Me.pnlPeriodo.Size = New System.Drawing.Size(241, 76)
        Me.pnlPeriodo.TabIndex = 15
        Me.pnlPeriodo.Visible = False
        '
        'JAplicarPlanosProdutosAgendaAlunos
        '
        Me.Controls.Add(Me.pnlPeriodo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ckLstSituacao)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ckLstTurmas)
        Me.Controls.Add(Me.ckLstAnos)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmbPlanos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAluno)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbAnoLetivo)
        Me.Controls.Add(Me.BtGravar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedSingle
        Me.Size = New System.Drawing.Size(948, 414)
        Me.Text = "APLICAR PLANOS"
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
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents cmbPlanos As Gizmox.WebGUI.Forms.ComboBox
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
    Friend WithEvents dgtSituacao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ckLstSituacao As Gizmox.WebGUI.Forms.CheckedListBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbPeriodicidade As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblPeriodicidade As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblNumIrmaos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbNumIrmaos As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents pnlPeriodo As Gizmox.WebGUI.Forms.Panel
End Class
