<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportacaoAT
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.btExportarRecibos = New Gizmox.WebGUI.Forms.Button()
        Me.ChkAno = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btExportarSaft = New Gizmox.WebGUI.Forms.Button()
        Me.DpFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.CmbMes = New Gizmox.WebGUI.Forms.ComboBox()
        Me.CmbTipo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.grpComunicacaoSeries = New Gizmox.WebGUI.Forms.GroupBox()
        Me.cmbEstadoCom = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.dpDataFinalSer = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dpDataInicialSer = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.btAtualizarListaSeries = New Gizmox.WebGUI.Forms.Button()
        Me.btComunicarSeries = New Gizmox.WebGUI.Forms.Button()
        Me.DGseriesComunicacoes = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtTipoDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSerie = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataInicialSer = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataFimSer = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtInativa = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtCodigoSerie = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtComunicacao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtUltimoErro = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgchkSelecionarSer = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtUsernameComSerie = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtSerieComPass = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.grpComunicacaoSeries.SuspendLayout()
        CType(Me.DGseriesComunicacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btExportarRecibos
        '
        Me.btExportarRecibos.BackColor = System.Drawing.Color.White
        Me.btExportarRecibos.CustomTemplate = "BtSoTexto"
        Me.btExportarRecibos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btExportarRecibos.ForeColor = System.Drawing.Color.Blue
        Me.btExportarRecibos.Location = New System.Drawing.Point(232, 110)
        Me.btExportarRecibos.Name = "btExportarRecibos"
        Me.btExportarRecibos.Size = New System.Drawing.Size(188, 25)
        Me.btExportarRecibos.TabIndex = 6
        Me.btExportarRecibos.Text = "Exportar Recibos"
        '
        'ChkAno
        '
        Me.ChkAno.AutoSize = True
        Me.ChkAno.CustomTemplate = "TemporarioCheckBox"
        Me.ChkAno.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAno.ForeColor = System.Drawing.Color.Blue
        Me.ChkAno.Location = New System.Drawing.Point(271, 46)
        Me.ChkAno.Name = "ChkAno"
        Me.ChkAno.Size = New System.Drawing.Size(105, 17)
        Me.ChkAno.TabIndex = 7
        Me.ChkAno.Text = "Ano Completo"
        '
        'btExportarSaft
        '
        Me.btExportarSaft.BackColor = System.Drawing.Color.White
        Me.btExportarSaft.CustomTemplate = "BtSoTexto"
        Me.btExportarSaft.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btExportarSaft.ForeColor = System.Drawing.Color.Blue
        Me.btExportarSaft.Location = New System.Drawing.Point(17, 110)
        Me.btExportarSaft.Name = "btExportarSaft"
        Me.btExportarSaft.Size = New System.Drawing.Size(197, 25)
        Me.btExportarSaft.TabIndex = 6
        Me.btExportarSaft.Text = "Exportar SAFT"
        '
        'DpFim
        '
        Me.DpFim.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.DpFim.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.DpFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Sunday
        Me.DpFim.CustomFormat = "dd-MM-yyyy"
        Me.DpFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpFim.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.DpFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpFim.Location = New System.Drawing.Point(84, 41)
        Me.DpFim.Name = "DpFim"
        Me.DpFim.Size = New System.Drawing.Size(130, 21)
        Me.DpFim.TabIndex = 4
        '
        'DpInicio
        '
        Me.DpInicio.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.DpInicio.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.DpInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Sunday
        Me.DpInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpInicio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.DpInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpInicio.Location = New System.Drawing.Point(84, 11)
        Me.DpInicio.Name = "DpInicio"
        Me.DpInicio.Size = New System.Drawing.Size(130, 21)
        Me.DpInicio.TabIndex = 3
        '
        'CmbMes
        '
        Me.CmbMes.AllowDrag = False
        Me.CmbMes.CustomTemplate = "TemporarioComboBox"
        Me.CmbMes.FormattingEnabled = True
        Me.CmbMes.Location = New System.Drawing.Point(271, 11)
        Me.CmbMes.Name = "CmbMes"
        Me.CmbMes.Size = New System.Drawing.Size(135, 21)
        Me.CmbMes.TabIndex = 2
        '
        'CmbTipo
        '
        Me.CmbTipo.AllowDrag = False
        Me.CmbTipo.CustomTemplate = "TemporarioComboBox"
        Me.CmbTipo.FormattingEnabled = True
        Me.CmbTipo.Location = New System.Drawing.Point(84, 71)
        Me.CmbTipo.Name = "CmbTipo"
        Me.CmbTipo.Size = New System.Drawing.Size(130, 21)
        Me.CmbTipo.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(42, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Tipo"
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(229, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Mês"
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(14, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Data final"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(6, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Data inicial"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpComunicacaoSeries
        '
        Me.grpComunicacaoSeries.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.grpComunicacaoSeries.Controls.Add(Me.cmbEstadoCom)
        Me.grpComunicacaoSeries.Controls.Add(Me.Label9)
        Me.grpComunicacaoSeries.Controls.Add(Me.Label8)
        Me.grpComunicacaoSeries.Controls.Add(Me.dpDataFinalSer)
        Me.grpComunicacaoSeries.Controls.Add(Me.dpDataInicialSer)
        Me.grpComunicacaoSeries.Controls.Add(Me.Label7)
        Me.grpComunicacaoSeries.Controls.Add(Me.btAtualizarListaSeries)
        Me.grpComunicacaoSeries.Controls.Add(Me.btComunicarSeries)
        Me.grpComunicacaoSeries.Controls.Add(Me.DGseriesComunicacoes)
        Me.grpComunicacaoSeries.Controls.Add(Me.Label2)
        Me.grpComunicacaoSeries.Controls.Add(Me.txtUsernameComSerie)
        Me.grpComunicacaoSeries.Controls.Add(Me.txtSerieComPass)
        Me.grpComunicacaoSeries.Controls.Add(Me.Label1)
        Me.grpComunicacaoSeries.CustomTemplate = "TemporarioTitulo"
        Me.grpComunicacaoSeries.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.grpComunicacaoSeries.Location = New System.Drawing.Point(17, 152)
        Me.grpComunicacaoSeries.Name = "grpComunicacaoSeries"
        Me.grpComunicacaoSeries.Size = New System.Drawing.Size(684, 269)
        Me.grpComunicacaoSeries.TabIndex = 11
        Me.grpComunicacaoSeries.TabStop = False
        Me.grpComunicacaoSeries.Text = "Comunicação de séries"
        Me.grpComunicacaoSeries.Visible = False
        '
        'cmbEstadoCom
        '
        Me.cmbEstadoCom.AllowDrag = False
        Me.cmbEstadoCom.CustomTemplate = "TemporarioComboBox"
        Me.cmbEstadoCom.FormattingEnabled = True
        Me.cmbEstadoCom.Location = New System.Drawing.Point(495, 58)
        Me.cmbEstadoCom.Name = "cmbEstadoCom"
        Me.cmbEstadoCom.Size = New System.Drawing.Size(93, 21)
        Me.cmbEstadoCom.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(421, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 21)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Estado"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(227, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 21)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Data final"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dpDataFinalSer
        '
        Me.dpDataFinalSer.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.dpDataFinalSer.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.dpDataFinalSer.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Sunday
        Me.dpDataFinalSer.CustomFormat = "dd-MM-yyyy"
        Me.dpDataFinalSer.CustomTemplate = "TemporarioDateTimePicker"
        Me.dpDataFinalSer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.dpDataFinalSer.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataFinalSer.Location = New System.Drawing.Point(321, 58)
        Me.dpDataFinalSer.Name = "dpDataFinalSer"
        Me.dpDataFinalSer.Size = New System.Drawing.Size(82, 21)
        Me.dpDataFinalSer.TabIndex = 4
        '
        'dpDataInicialSer
        '
        Me.dpDataInicialSer.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.dpDataInicialSer.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.dpDataInicialSer.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Sunday
        Me.dpDataInicialSer.CustomFormat = "dd-MM-yyyy"
        Me.dpDataInicialSer.CustomTemplate = "TemporarioDateTimePicker"
        Me.dpDataInicialSer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.dpDataInicialSer.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataInicialSer.Location = New System.Drawing.Point(97, 58)
        Me.dpDataInicialSer.Name = "dpDataInicialSer"
        Me.dpDataInicialSer.Size = New System.Drawing.Size(82, 21)
        Me.dpDataInicialSer.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(3, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 21)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Data inicial"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btAtualizarListaSeries
        '
        Me.btAtualizarListaSeries.BackColor = System.Drawing.Color.White
        Me.btAtualizarListaSeries.CustomTemplate = "BtSoTexto"
        Me.btAtualizarListaSeries.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAtualizarListaSeries.ForeColor = System.Drawing.Color.Blue
        Me.btAtualizarListaSeries.Location = New System.Drawing.Point(601, 58)
        Me.btAtualizarListaSeries.Name = "btAtualizarListaSeries"
        Me.btAtualizarListaSeries.Size = New System.Drawing.Size(76, 25)
        Me.btAtualizarListaSeries.TabIndex = 6
        Me.btAtualizarListaSeries.Text = "Atualizar"
        '
        'btComunicarSeries
        '
        Me.btComunicarSeries.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btComunicarSeries.BackColor = System.Drawing.Color.White
        Me.btComunicarSeries.CustomTemplate = "BtSoTexto"
        Me.btComunicarSeries.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btComunicarSeries.ForeColor = System.Drawing.Color.Blue
        Me.btComunicarSeries.Location = New System.Drawing.Point(542, 236)
        Me.btComunicarSeries.Name = "btComunicarSeries"
        Me.btComunicarSeries.Size = New System.Drawing.Size(135, 25)
        Me.btComunicarSeries.TabIndex = 6
        Me.btComunicarSeries.Text = "Comunicar"
        '
        'DGseriesComunicacoes
        '
        Me.DGseriesComunicacoes.AllowDrag = False
        Me.DGseriesComunicacoes.AllowUserToAddRows = False
        Me.DGseriesComunicacoes.AllowUserToDeleteRows = False
        Me.DGseriesComunicacoes.AllowUserToResizeColumns = False
        Me.DGseriesComunicacoes.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGseriesComunicacoes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGseriesComunicacoes.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGseriesComunicacoes.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGseriesComunicacoes.BackgroundColor = System.Drawing.Color.White
        Me.DGseriesComunicacoes.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGseriesComunicacoes.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGseriesComunicacoes.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGseriesComunicacoes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGseriesComunicacoes.ColumnHeadersHeight = 26
        Me.DGseriesComunicacoes.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtTipoDoc, Me.dgtSerie, Me.dgtDataInicialSer, Me.dgtDataFimSer, Me.dgtInativa, Me.dgtCodigoSerie, Me.dgtComunicacao, Me.dgtUltimoErro, Me.dgchkSelecionarSer, Me.DataGridViewTextBoxColumn1})
        Me.DGseriesComunicacoes.CustomTemplate = "TemporarioNovoStyle"
        Me.DGseriesComunicacoes.ItemsPerPage = 30
        Me.DGseriesComunicacoes.Location = New System.Drawing.Point(6, 89)
        Me.DGseriesComunicacoes.MultiSelect = False
        Me.DGseriesComunicacoes.Name = "DGseriesComunicacoes"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGseriesComunicacoes.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGseriesComunicacoes.RowHeadersVisible = False
        Me.DGseriesComunicacoes.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGseriesComunicacoes.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGseriesComunicacoes.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGseriesComunicacoes.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGseriesComunicacoes.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGseriesComunicacoes.Size = New System.Drawing.Size(671, 137)
        Me.DGseriesComunicacoes.TabIndex = 0
        Me.DGseriesComunicacoes.UseInternalPaging = False
        '
        'dgtTipoDoc
        '
        Me.dgtTipoDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtTipoDoc.HeaderText = "Tipo Doc."
        Me.dgtTipoDoc.Name = "dgtTipoDoc"
        Me.dgtTipoDoc.ReadOnly = True
        Me.dgtTipoDoc.Width = 70
        '
        'dgtSerie
        '
        Me.dgtSerie.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtSerie.HeaderText = "Série"
        Me.dgtSerie.Name = "dgtSerie"
        Me.dgtSerie.ReadOnly = True
        Me.dgtSerie.Width = 60
        '
        'dgtDataInicialSer
        '
        Me.dgtDataInicialSer.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDataInicialSer.HeaderText = "Inicio"
        Me.dgtDataInicialSer.MinimumWidth = 70
        Me.dgtDataInicialSer.Name = "dgtDataInicialSer"
        Me.dgtDataInicialSer.ReadOnly = True
        Me.dgtDataInicialSer.ToolTipText = "Data inicial"
        Me.dgtDataInicialSer.Width = 70
        '
        'dgtDataFimSer
        '
        Me.dgtDataFimSer.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDataFimSer.HeaderText = "Fim"
        Me.dgtDataFimSer.MinimumWidth = 70
        Me.dgtDataFimSer.Name = "dgtDataFimSer"
        Me.dgtDataFimSer.ReadOnly = True
        Me.dgtDataFimSer.ToolTipText = "Data final"
        Me.dgtDataFimSer.Width = 70
        '
        'dgtInativa
        '
        Me.dgtInativa.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtInativa.HeaderText = "Inativa"
        Me.dgtInativa.MinimumWidth = 50
        Me.dgtInativa.Name = "dgtInativa"
        Me.dgtInativa.ReadOnly = True
        Me.dgtInativa.ToolTipText = "Série inativa"
        Me.dgtInativa.Width = 60
        '
        'dgtCodigoSerie
        '
        Me.dgtCodigoSerie.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtCodigoSerie.HeaderText = "Código série"
        Me.dgtCodigoSerie.MinimumWidth = 90
        Me.dgtCodigoSerie.Name = "dgtCodigoSerie"
        Me.dgtCodigoSerie.ReadOnly = True
        Me.dgtCodigoSerie.Width = 90
        '
        'dgtComunicacao
        '
        Me.dgtComunicacao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtComunicacao.HeaderText = "Comunicação"
        Me.dgtComunicacao.MinimumWidth = 100
        Me.dgtComunicacao.Name = "dgtComunicacao"
        Me.dgtComunicacao.ReadOnly = True
        '
        'dgtUltimoErro
        '
        Me.dgtUltimoErro.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtUltimoErro.HeaderText = "Último erro"
        Me.dgtUltimoErro.MinimumWidth = 90
        Me.dgtUltimoErro.Name = "dgtUltimoErro"
        Me.dgtUltimoErro.ReadOnly = True
        Me.dgtUltimoErro.Width = 160
        '
        'dgchkSelecionarSer
        '
        Me.dgchkSelecionarSer.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgchkSelecionarSer.HeaderText = " "
        Me.dgchkSelecionarSer.MinimumWidth = 25
        Me.dgchkSelecionarSer.Name = "dgchkSelecionarSer"
        Me.dgchkSelecionarSer.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 25
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(3, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Utilizador"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUsernameComSerie
        '
        Me.txtUsernameComSerie.AllowDrag = False
        Me.txtUsernameComSerie.CustomTemplate = "TemporarioTextBox"
        Me.txtUsernameComSerie.Location = New System.Drawing.Point(97, 26)
        Me.txtUsernameComSerie.MaxLength = 50
        Me.txtUsernameComSerie.Name = "txtUsernameComSerie"
        Me.txtUsernameComSerie.Size = New System.Drawing.Size(140, 20)
        Me.txtUsernameComSerie.TabIndex = 0
        '
        'txtSerieComPass
        '
        Me.txtSerieComPass.AllowDrag = False
        Me.txtSerieComPass.Location = New System.Drawing.Point(321, 26)
        Me.txtSerieComPass.MaxLength = 16
        Me.txtSerieComPass.Name = "txtSerieComPass"
        Me.txtSerieComPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSerieComPass.Size = New System.Drawing.Size(128, 20)
        Me.txtSerieComPass.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(240, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Password"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExportacaoAT
        '
        Me.Controls.Add(Me.grpComunicacaoSeries)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CmbTipo)
        Me.Controls.Add(Me.CmbMes)
        Me.Controls.Add(Me.DpInicio)
        Me.Controls.Add(Me.DpFim)
        Me.Controls.Add(Me.btExportarSaft)
        Me.Controls.Add(Me.ChkAno)
        Me.Controls.Add(Me.btExportarRecibos)
        Me.Size = New System.Drawing.Size(800, 434)
        Me.grpComunicacaoSeries.ResumeLayout(False)
        CType(Me.DGseriesComunicacoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btExportarRecibos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ChkAno As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btExportarSaft As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DpFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents CmbMes As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbTipo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents grpComunicacaoSeries As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents txtSerieComPass As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtUsernameComSerie As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btComunicarSeries As Gizmox.WebGUI.Forms.Button
    Private WithEvents DGseriesComunicacoes As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtTipoDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtSerie As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtCodigoSerie As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtComunicacao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtUltimoErro As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgchkSelecionarSer As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btAtualizarListaSeries As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dpDataFinalSer As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dpDataInicialSer As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtDataInicialSer As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDataFimSer As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtInativa As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbEstadoCom As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
End Class
