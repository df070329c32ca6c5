<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCMarcarMultas
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the Form Designer.  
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
        Me.dg = New Gizmox.WebGUI.Forms.DataGridView()
        Me.colNif = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colAno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colTurma = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colValor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colValorDivida = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colDias = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colPerMulta = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colValorMulta = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colValorNC = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnGerar = New Gizmox.WebGUI.Forms.Button()
        Me.BtExcel = New Gizmox.WebGUI.Forms.Button()
        Me.txtFiltro = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.cbxOpcao = New Gizmox.WebGUI.Forms.ComboBox()
        Me.chkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.btRefrescar = New Gizmox.WebGUI.Forms.Button()
        Me.cmbSerie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.pnlDatas = New Gizmox.WebGUI.Forms.Panel()
        Me.dpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbTipoDoc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDatas.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'dg
        '
        Me.dg.AllowDrag = False
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.dg.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        Me.dg.ColumnHeadersHeight = 26
        Me.dg.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.colNif, Me.colNome, Me.colAno, Me.colTurma, Me.colDataDoc, Me.colDoc, Me.DataGridViewTextBoxColumn1, Me.colValor, Me.colValorDivida, Me.colDias, Me.colPerMulta, Me.colValorMulta, Me.colValorNC, Me.colSel, Me.DataGridViewTextBoxColumn2})
        Me.dg.CustomTemplate = "TemporarioNovoStyle"
        Me.dg.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.dg.Location = New System.Drawing.Point(0, 0)
        Me.dg.Name = "dg"
        Me.dg.RowHeadersVisible = False
        Me.dg.RowHeadersWidth = 50
        Me.dg.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dg.Size = New System.Drawing.Size(980, 236)
        Me.dg.TabIndex = 0
        '
        'colNif
        '
        Me.colNif.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colNif.DefaultCellStyle = DataGridViewCellStyle1
        Me.colNif.HeaderText = "Processo"
        Me.colNif.MinimumWidth = 70
        Me.colNif.Name = "colNif"
        Me.colNif.ReadOnly = True
        Me.colNif.Width = 70
        '
        'colNome
        '
        Me.colNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colNome.HeaderText = "Nome"
        Me.colNome.MinimumWidth = 100
        Me.colNome.Name = "colNome"
        Me.colNome.ReadOnly = True
        '
        'colAno
        '
        Me.colAno.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colAno.DefaultCellStyle = DataGridViewCellStyle2
        Me.colAno.HeaderText = "Ano"
        Me.colAno.MinimumWidth = 50
        Me.colAno.Name = "colAno"
        Me.colAno.ReadOnly = True
        Me.colAno.Width = 50
        '
        'colTurma
        '
        Me.colTurma.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colTurma.DefaultCellStyle = DataGridViewCellStyle3
        Me.colTurma.HeaderText = "Turma"
        Me.colTurma.MinimumWidth = 45
        Me.colTurma.Name = "colTurma"
        Me.colTurma.ReadOnly = True
        Me.colTurma.Width = 45
        '
        'colDataDoc
        '
        Me.colDataDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colDataDoc.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDataDoc.HeaderText = "Data Venc."
        Me.colDataDoc.MinimumWidth = 75
        Me.colDataDoc.Name = "colDataDoc"
        Me.colDataDoc.ReadOnly = True
        Me.colDataDoc.Width = 75
        '
        'colDoc
        '
        Me.colDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colDoc.DefaultCellStyle = DataGridViewCellStyle5
        Me.colDoc.HeaderText = "Doc."
        Me.colDoc.MinimumWidth = 80
        Me.colDoc.Name = "colDoc"
        Me.colDoc.ReadOnly = True
        Me.colDoc.Width = 80
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.HeaderText = "Produtos"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'colValor
        '
        Me.colValor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colValor.DefaultCellStyle = DataGridViewCellStyle6
        Me.colValor.HeaderText = "Valor doc."
        Me.colValor.MinimumWidth = 75
        Me.colValor.Name = "colValor"
        Me.colValor.ReadOnly = True
        Me.colValor.Width = 75
        '
        'colValorDivida
        '
        Me.colValorDivida.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colValorDivida.DefaultCellStyle = DataGridViewCellStyle7
        Me.colValorDivida.HeaderText = "Valor dívida"
        Me.colValorDivida.MinimumWidth = 80
        Me.colValorDivida.Name = "colValorDivida"
        Me.colValorDivida.ReadOnly = True
        Me.colValorDivida.Width = 80
        '
        'colDias
        '
        Me.colDias.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colDias.DefaultCellStyle = DataGridViewCellStyle8
        Me.colDias.HeaderText = "Dias"
        Me.colDias.MinimumWidth = 45
        Me.colDias.Name = "colDias"
        Me.colDias.ReadOnly = True
        Me.colDias.Width = 45
        '
        'colPerMulta
        '
        Me.colPerMulta.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colPerMulta.DefaultCellStyle = DataGridViewCellStyle9
        Me.colPerMulta.HeaderText = "Multa"
        Me.colPerMulta.MinimumWidth = 55
        Me.colPerMulta.Name = "colPerMulta"
        Me.colPerMulta.ReadOnly = True
        Me.colPerMulta.Width = 55
        '
        'colValorMulta
        '
        Me.colValorMulta.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colValorMulta.DefaultCellStyle = DataGridViewCellStyle10
        Me.colValorMulta.HeaderText = "Valor multa"
        Me.colValorMulta.MinimumWidth = 70
        Me.colValorMulta.Name = "colValorMulta"
        Me.colValorMulta.ReadOnly = True
        Me.colValorMulta.Width = 70
        '
        'colValorNC
        '
        Me.colValorNC.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colValorNC.DefaultCellStyle = DataGridViewCellStyle11
        Me.colValorNC.HeaderText = "N. Crédito"
        Me.colValorNC.MinimumWidth = 70
        Me.colValorNC.Name = "colValorNC"
        Me.colValorNC.ReadOnly = True
        Me.colValorNC.ToolTipText = "Nota de Crédito"
        Me.colValorNC.Width = 70
        '
        'colSel
        '
        Me.colSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colSel.HeaderText = " "
        Me.colSel.MinimumWidth = 25
        Me.colSel.Name = "colSel"
        Me.colSel.Width = 25
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = " "
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'btnGerar
        '
        Me.btnGerar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGerar.CustomTemplate = "BtSoTexto"
        Me.btnGerar.Location = New System.Drawing.Point(895, 16)
        Me.btnGerar.Name = "btnGerar"
        Me.btnGerar.Size = New System.Drawing.Size(75, 23)
        Me.btnGerar.TabIndex = 1
        Me.btnGerar.Text = "Gerar"
        '
        'BtExcel
        '
        Me.BtExcel.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtExcel.BackColor = System.Drawing.Color.White
        Me.BtExcel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtExcel.ForeColor = System.Drawing.Color.Blue
        Me.BtExcel.Location = New System.Drawing.Point(5, 14)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(25, 25)
        Me.BtExcel.TabIndex = 6
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowDrag = False
        Me.txtFiltro.Location = New System.Drawing.Point(67, 12)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(114, 20)
        Me.txtFiltro.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "LegendasFonteECor"
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Pesquisa"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxOpcao
        '
        Me.cbxOpcao.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.cbxOpcao.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cbxOpcao.DropDownWidth = 240
        Me.cbxOpcao.FormattingEnabled = True
        Me.cbxOpcao.Location = New System.Drawing.Point(841, 13)
        Me.cbxOpcao.Name = "cbxOpcao"
        Me.cbxOpcao.Size = New System.Drawing.Size(129, 21)
        Me.cbxOpcao.TabIndex = 10
        '
        'chkSelTodos
        '
        Me.chkSelTodos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.chkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.chkSelTodos.Location = New System.Drawing.Point(956, 6)
        Me.chkSelTodos.Name = "chkSelTodos"
        Me.chkSelTodos.Size = New System.Drawing.Size(18, 17)
        Me.chkSelTodos.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.chkSelTodos, "Selecionar")
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "LegendasFonteECor"
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(253, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 21)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Série para documento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label2, "Série para criar documento")
        '
        'btRefrescar
        '
        Me.btRefrescar.BackColor = System.Drawing.Color.White
        Me.btRefrescar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRefrescar.ForeColor = System.Drawing.Color.Blue
        Me.btRefrescar.Location = New System.Drawing.Point(515, 9)
        Me.btRefrescar.Name = "btRefrescar"
        Me.btRefrescar.Size = New System.Drawing.Size(26, 25)
        Me.btRefrescar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btRefrescar, "Atualizar")
        '
        'cmbSerie
        '
        Me.cmbSerie.AllowDrag = False
        Me.cmbSerie.CustomTemplate = "TemporarioComboBox"
        Me.cmbSerie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSerie.DropDownWidth = 150
        Me.cmbSerie.FormattingEnabled = True
        Me.cmbSerie.Location = New System.Drawing.Point(369, 42)
        Me.cmbSerie.Name = "cmbSerie"
        Me.cmbSerie.Size = New System.Drawing.Size(131, 21)
        Me.cmbSerie.TabIndex = 16
        '
        'pnlDatas
        '
        Me.pnlDatas.Controls.Add(Me.dpDataFim)
        Me.pnlDatas.Controls.Add(Me.dpDataInicio)
        Me.pnlDatas.Controls.Add(Me.Label4)
        Me.pnlDatas.Controls.Add(Me.Label3)
        Me.pnlDatas.Location = New System.Drawing.Point(185, 5)
        Me.pnlDatas.Name = "pnlDatas"
        Me.pnlDatas.Size = New System.Drawing.Size(322, 34)
        Me.pnlDatas.TabIndex = 17
        Me.pnlDatas.Visible = False
        '
        'dpDataFim
        '
        Me.dpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.dpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.dpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataFim.Location = New System.Drawing.Point(228, 7)
        Me.dpDataFim.Name = "dpDataFim"
        Me.dpDataFim.Size = New System.Drawing.Size(87, 21)
        Me.dpDataFim.TabIndex = 12
        '
        'dpDataInicio
        '
        Me.dpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.dpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.dpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataInicio.Location = New System.Drawing.Point(74, 7)
        Me.dpDataInicio.Name = "dpDataInicio"
        Me.dpDataInicio.Size = New System.Drawing.Size(87, 21)
        Me.dpDataInicio.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.CustomTemplate = "LegendasFonteECor"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(173, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Data fim"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "LegendasFonteECor"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(8, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Data início"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTipoDoc
        '
        Me.cmbTipoDoc.AllowDrag = False
        Me.cmbTipoDoc.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipoDoc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDoc.DropDownWidth = 165
        Me.cmbTipoDoc.FormattingEnabled = True
        Me.cmbTipoDoc.Location = New System.Drawing.Point(108, 42)
        Me.cmbTipoDoc.Name = "cmbTipoDoc"
        Me.cmbTipoDoc.Size = New System.Drawing.Size(131, 21)
        Me.cmbTipoDoc.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "LegendasFonteECor"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(2, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 20)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Tipo de documento"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkSelTodos)
        Me.Panel1.Controls.Add(Me.dg)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 77)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(980, 236)
        Me.Panel1.TabIndex = 18
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtFiltro)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.cbxOpcao)
        Me.Panel2.Controls.Add(Me.cmbTipoDoc)
        Me.Panel2.Controls.Add(Me.cmbSerie)
        Me.Panel2.Controls.Add(Me.pnlDatas)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.btRefrescar)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(980, 77)
        Me.Panel2.TabIndex = 19
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.BtExcel)
        Me.Panel3.Controls.Add(Me.btnGerar)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 313)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(980, 48)
        Me.Panel3.TabIndex = 20
        '
        'UCMarcarMultas
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Size = New System.Drawing.Size(980, 361)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDatas.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dg As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents colNif As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDias As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnGerar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents colValorDivida As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValorMulta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPerMulta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTurma As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtExcel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents colValorNC As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtFiltro As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cbxOpcao As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents cmbSerie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btRefrescar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlDatas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents dpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
End Class
