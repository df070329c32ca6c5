<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JImportarRefeicoesSIGE
    Inherits MilaLia.Core.Web.FormBase

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim dgtProduto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim DataGridViewCellStyle As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.txtAnoLetivo = New Gizmox.WebGUI.Forms.TextBox()
        Me.btSincronizar = New Gizmox.WebGUI.Forms.Button()
        Me.DGDados = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAluno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataFaturacao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtRefMulta = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.chkSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.lblLOG = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbAno = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbTurma = New Gizmox.WebGUI.Forms.ComboBox()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.chkEntreDatas = New Gizmox.WebGUI.Forms.CheckBox()
        Me.pnlDatas = New Gizmox.WebGUI.Forms.Panel()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.txtDataFim = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.txtDataInicio = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.chkListaMeses = New Gizmox.WebGUI.Forms.CheckedListBox()
        Me.cmbAnoSIGE = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.rbConsumidas = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbMarcadas = New Gizmox.WebGUI.Forms.RadioButton()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        dgtProduto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnlDatas.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgtProduto
        '
        dgtProduto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.[MiddleLeft]
        DataGridViewCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        dgtProduto.DefaultCellStyle = DataGridViewCellStyle
        dgtProduto.HeaderText = "Produto"
        dgtProduto.MinimumWidth = 230
        dgtProduto.Name = "dgtProduto"
        dgtProduto.ReadOnly = True
        dgtProduto.Width = 230
        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(865, 393)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 4
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
        '
        'txtAnoLetivo
        '
        Me.txtAnoLetivo.AllowDrag = False
        Me.txtAnoLetivo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAnoLetivo.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAnoLetivo.Enabled = False
        Me.txtAnoLetivo.Location = New System.Drawing.Point(112, 20)
        Me.txtAnoLetivo.Name = "txtAnoLetivo"
        Me.txtAnoLetivo.ReadOnly = True
        Me.txtAnoLetivo.Size = New System.Drawing.Size(71, 20)
        Me.txtAnoLetivo.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtAnoLetivo, "Ano letivo das agendas de pagamento")
        '
        'btSincronizar
        '
        Me.btSincronizar.BackColor = System.Drawing.Color.White
        Me.btSincronizar.CustomTemplate = "BtSoTexto"
        Me.btSincronizar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSincronizar.ForeColor = System.Drawing.Color.Blue
        Me.btSincronizar.Location = New System.Drawing.Point(271, 96)
        Me.btSincronizar.Name = "btSincronizar"
        Me.btSincronizar.Size = New System.Drawing.Size(91, 25)
        Me.btSincronizar.TabIndex = 4
        Me.btSincronizar.Text = "Sincronizar"
        Me.ToolTip1.SetToolTip(Me.btSincronizar, "Sincroniza com SIGE com base no ano e meses selecionados")
        '
        'DGDados
        '
        Me.DGDados.AllowDrag = False
        Me.DGDados.AllowUserToAddRows = False
        Me.DGDados.AllowUserToDeleteRows = False
        Me.DGDados.AllowUserToResizeColumns = False
        Me.DGDados.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGDados.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGDados.BackgroundColor = System.Drawing.Color.White
        Me.DGDados.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDados.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGDados.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGDados.ColumnHeadersHeight = 26
        Me.DGDados.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProcesso, Me.dgtAluno, dgtProduto, Me.dgtDataFaturacao, Me.dgtValor, Me.dgtRefMulta, Me.chkSel, Me.DataGridViewTextBoxColumn1})
        Me.DGDados.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDados.ItemsPerPage = 30
        Me.DGDados.Location = New System.Drawing.Point(9, 141)
        Me.DGDados.Name = "DGDados"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDados.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGDados.RowHeadersVisible = False
        Me.DGDados.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDados.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGDados.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDados.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGDados.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGDados.Size = New System.Drawing.Size(882, 238)
        Me.DGDados.TabIndex = 0
        Me.DGDados.UseInternalPaging = False
        '
        'dgtProcesso
        '
        Me.dgtProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtProcesso.HeaderText = "Processo"
        Me.dgtProcesso.MinimumWidth = 80
        Me.dgtProcesso.Name = "dgtProcesso"
        Me.dgtProcesso.ReadOnly = True
        Me.dgtProcesso.Width = 80
        '
        'dgtAluno
        '
        Me.dgtAluno.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtAluno.HeaderText = "Aluno"
        Me.dgtAluno.MinimumWidth = 200
        Me.dgtAluno.Name = "dgtAluno"
        Me.dgtAluno.ReadOnly = True
        Me.dgtAluno.Width = 200
        '
        'dgtDataFaturacao
        '
        Me.dgtDataFaturacao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtDataFaturacao.HeaderText = "Data faturação"
        Me.dgtDataFaturacao.MinimumWidth = 100
        Me.dgtDataFaturacao.Name = "dgtDataFaturacao"
        '
        'dgtValor
        '
        Me.dgtValor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtValor.HeaderText = "Valor"
        Me.dgtValor.MinimumWidth = 80
        Me.dgtValor.Name = "dgtValor"
        Me.dgtValor.ReadOnly = True
        Me.dgtValor.Width = 80
        '
        'dgtRefMulta
        '
        Me.dgtRefMulta.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtRefMulta.HeaderText = "Multa"
        Me.dgtRefMulta.Name = "dgtRefMulta"
        Me.dgtRefMulta.ReadOnly = True
        Me.dgtRefMulta.Width = 120
        '
        'chkSel
        '
        Me.chkSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.chkSel.HeaderText = " "
        Me.chkSel.Name = "chkSel"
        Me.chkSel.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill_Last
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 25
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "LegendasFonteECor"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(13, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 21)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Ano letivo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkSelTodos
        '
        Me.ChkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelTodos.Location = New System.Drawing.Point(763, 118)
        Me.ChkSelTodos.Name = "ChkSelTodos"
        Me.ChkSelTodos.Size = New System.Drawing.Size(128, 17)
        Me.ChkSelTodos.TabIndex = 9
        Me.ChkSelTodos.Text = "Seleccionar Todos"
        '
        'lblLOG
        '
        Me.lblLOG.CustomTemplate = "LegendasFonteECor"
        Me.lblLOG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOG.ForeColor = System.Drawing.Color.Blue
        Me.lblLOG.Location = New System.Drawing.Point(9, 393)
        Me.lblLOG.Name = "lblLOG"
        Me.lblLOG.Size = New System.Drawing.Size(579, 21)
        Me.lblLOG.TabIndex = 8
        Me.lblLOG.Text = "LOG"
        Me.lblLOG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "LegendasFonteECor"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(581, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Ano escolar"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbAno
        '
        Me.cmbAno.AllowDrag = False
        Me.cmbAno.CustomTemplate = "TemporarioComboBox"
        Me.cmbAno.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbAno.DropDownWidth = 100
        Me.cmbAno.FormattingEnabled = True
        Me.cmbAno.Location = New System.Drawing.Point(663, 25)
        Me.cmbAno.Name = "cmbAno"
        Me.cmbAno.Size = New System.Drawing.Size(70, 21)
        Me.cmbAno.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "LegendasFonteECor"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(581, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 21)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Turma"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTurma
        '
        Me.cmbTurma.AllowDrag = False
        Me.cmbTurma.CustomTemplate = "TemporarioComboBox"
        Me.cmbTurma.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTurma.DropDownWidth = 100
        Me.cmbTurma.FormattingEnabled = True
        Me.cmbTurma.Location = New System.Drawing.Point(663, 57)
        Me.cmbTurma.Name = "cmbTurma"
        Me.cmbTurma.Size = New System.Drawing.Size(70, 21)
        Me.cmbTurma.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.chkEntreDatas)
        Me.GroupBox1.Controls.Add(Me.btSincronizar)
        Me.GroupBox1.Controls.Add(Me.pnlDatas)
        Me.GroupBox1.Controls.Add(Me.chkListaMeses)
        Me.GroupBox1.Controls.Add(Me.cmbAnoSIGE)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(9, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(367, 127)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " SIGE"
        '
        'chkEntreDatas
        '
        Me.chkEntreDatas.CustomTemplate = "TemporarioCheckBox"
        Me.chkEntreDatas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEntreDatas.ForeColor = System.Drawing.Color.Blue
        Me.chkEntreDatas.Location = New System.Drawing.Point(156, 20)
        Me.chkEntreDatas.Name = "chkEntreDatas"
        Me.chkEntreDatas.Size = New System.Drawing.Size(160, 17)
        Me.chkEntreDatas.TabIndex = 9
        Me.chkEntreDatas.Text = "Seleccionar entre datas"
        '
        'pnlDatas
        '
        Me.pnlDatas.Controls.Add(Me.Label6)
        Me.pnlDatas.Controls.Add(Me.txtDataFim)
        Me.pnlDatas.Controls.Add(Me.txtDataInicio)
        Me.pnlDatas.Controls.Add(Me.Label5)
        Me.pnlDatas.Location = New System.Drawing.Point(144, 69)
        Me.pnlDatas.Name = "pnlDatas"
        Me.pnlDatas.Size = New System.Drawing.Size(124, 52)
        Me.pnlDatas.TabIndex = 9
        Me.pnlDatas.Visible = False
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "LegendasFonteECor"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(8, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 21)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Fim"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDataFim
        '
        Me.txtDataFim.AllowDrag = False
        Me.txtDataFim.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.txtDataFim.CustomStyle = "Masked"
        Me.txtDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.txtDataFim.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.txtDataFim.Location = New System.Drawing.Point(56, 25)
        Me.txtDataFim.Mask = "99-99-9999"
        Me.txtDataFim.Name = "txtDataFim"
        Me.txtDataFim.Size = New System.Drawing.Size(65, 20)
        Me.txtDataFim.TabIndex = 3
        '
        'txtDataInicio
        '
        Me.txtDataInicio.AllowDrag = False
        Me.txtDataInicio.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.txtDataInicio.CustomStyle = "Masked"
        Me.txtDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.txtDataInicio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.txtDataInicio.Location = New System.Drawing.Point(56, 4)
        Me.txtDataInicio.Mask = "99-99-9999"
        Me.txtDataInicio.Name = "txtDataInicio"
        Me.txtDataInicio.Size = New System.Drawing.Size(65, 20)
        Me.txtDataInicio.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "LegendasFonteECor"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(8, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 21)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Inicio"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkListaMeses
        '
        Me.chkListaMeses.Location = New System.Drawing.Point(17, 69)
        Me.chkListaMeses.Name = "chkListaMeses"
        Me.chkListaMeses.SelectionMode = Gizmox.WebGUI.Forms.SelectionMode.MultiExtended
        Me.chkListaMeses.Size = New System.Drawing.Size(124, 52)
        Me.chkListaMeses.TabIndex = 12
        '
        'cmbAnoSIGE
        '
        Me.cmbAnoSIGE.AllowDrag = False
        Me.cmbAnoSIGE.CustomTemplate = "TemporarioComboBox"
        Me.cmbAnoSIGE.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnoSIGE.FormattingEnabled = True
        Me.cmbAnoSIGE.Location = New System.Drawing.Point(72, 17)
        Me.cmbAnoSIGE.Name = "cmbAnoSIGE"
        Me.cmbAnoSIGE.Size = New System.Drawing.Size(69, 21)
        Me.cmbAnoSIGE.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "LegendasFonteECor"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(14, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 21)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Ano"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtAnoLetivo)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox2.Location = New System.Drawing.Point(382, 9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(192, 126)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Agenda"
        '
        'rbConsumidas
        '
        Me.rbConsumidas.Checked = True
        Me.rbConsumidas.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.rbConsumidas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbConsumidas.ForeColor = System.Drawing.Color.Blue
        Me.rbConsumidas.Location = New System.Drawing.Point(13, 6)
        Me.rbConsumidas.Name = "rbConsumidas"
        Me.rbConsumidas.Size = New System.Drawing.Size(102, 17)
        Me.rbConsumidas.TabIndex = 13
        Me.rbConsumidas.Text = "Consumidas"
        '
        'rbMarcadas
        '
        Me.rbMarcadas.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.rbMarcadas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMarcadas.ForeColor = System.Drawing.Color.Blue
        Me.rbMarcadas.Location = New System.Drawing.Point(127, 6)
        Me.rbMarcadas.Name = "rbMarcadas"
        Me.rbMarcadas.Size = New System.Drawing.Size(83, 17)
        Me.rbMarcadas.TabIndex = 13
        Me.rbMarcadas.Text = "Marcadas"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbConsumidas)
        Me.Panel1.Controls.Add(Me.rbMarcadas)
        Me.Panel1.Location = New System.Drawing.Point(144, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(218, 27)
        Me.Panel1.TabIndex = 12
        '
        'JImportarRefeicoesSIGE
        '
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmbTurma)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbAno)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblLOG)
        Me.Controls.Add(Me.ChkSelTodos)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.DGDados)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Fixed3D
        Me.Size = New System.Drawing.Size(900, 427)
        Me.Text = "IMPORTAR"
        CType(Me.DGDados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlDatas.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGDados As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAluno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtValor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txtAnoLetivo As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents lblLOG As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbAno As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbTurma As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents dgtDataFaturacao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents cmbAnoSIGE As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents chkListaMeses As Gizmox.WebGUI.Forms.CheckedListBox
    Private WithEvents btSincronizar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtRefMulta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkEntreDatas As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtDataInicio As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents txtDataFim As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlDatas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents rbConsumidas As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbMarcadas As Gizmox.WebGUI.Forms.RadioButton
End Class
