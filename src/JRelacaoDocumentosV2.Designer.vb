<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JRelacaoDocumentosV2
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtRefrescar = New Gizmox.WebGUI.Forms.Button()
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtExportarDados = New Gizmox.WebGUI.Forms.Button()
        Me.btOk = New Gizmox.WebGUI.Forms.Button()
        Me.DGDocumentos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtContribuinte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataVenc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataLiq = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPendente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgcReferencia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkAnulado = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgImgImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbTipoVenda = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.MinimumWidth = 80
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        Me.dgtDocumento.Width = 80
        '
        'ToolTip1
        '
        '
        'BtRefrescar
        '
        Me.BtRefrescar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtRefrescar.BackColor = System.Drawing.Color.White
        Me.BtRefrescar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRefrescar.ForeColor = System.Drawing.Color.Blue
        Me.BtRefrescar.Location = New System.Drawing.Point(724, 401)
        Me.BtRefrescar.Name = "BtRefrescar"
        Me.BtRefrescar.Size = New System.Drawing.Size(26, 25)
        Me.BtRefrescar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtRefrescar, "Atualizar")
        '
        'txtCliente
        '
        Me.txtCliente.AllowDrag = False
        Me.txtCliente.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtCliente.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtCliente.Location = New System.Drawing.Point(416, 7)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(124, 20)
        Me.txtCliente.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCliente, "Procure por NIF ou  Nome")
        '
        'BtExportarDados
        '
        Me.BtExportarDados.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtExportarDados.BackColor = System.Drawing.Color.White
        Me.BtExportarDados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtExportarDados.ForeColor = System.Drawing.Color.Blue
        Me.BtExportarDados.Location = New System.Drawing.Point(698, 401)
        Me.BtExportarDados.Name = "BtExportarDados"
        Me.BtExportarDados.Size = New System.Drawing.Size(26, 25)
        Me.BtExportarDados.TabIndex = 12
        Me.BtExportarDados.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtExportarDados, "Exportar para Excel")
        '
        'btOk
        '
        Me.btOk.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btOk.BackColor = System.Drawing.Color.White
        Me.btOk.CustomTemplate = "BtOk_Style"
        Me.btOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btOk.ForeColor = System.Drawing.Color.Blue
        Me.btOk.Location = New System.Drawing.Point(756, 401)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(26, 25)
        Me.btOk.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btOk, "Escolher")
        '
        'DGDocumentos
        '
        Me.DGDocumentos.AllowDrag = False
        Me.DGDocumentos.AllowUserToAddRows = False
        Me.DGDocumentos.AllowUserToDeleteRows = False
        Me.DGDocumentos.AllowUserToResizeColumns = False
        Me.DGDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DGDocumentos.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGDocumentos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGDocumentos.BackgroundColor = System.Drawing.Color.White
        Me.DGDocumentos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDocumentos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGDocumentos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DGDocumentos.ColumnHeadersHeight = 26
        Me.DGDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDocumento, Me.dgtDataDoc, Me.dgtNome, Me.dgtContribuinte, Me.dgtDataVenc, Me.dgtDataLiq, Me.dgtPendente, Me.dgtTotal, Me.dgcReferencia, Me.dgChkAnulado, Me.dgImgImprimir})
        Me.DGDocumentos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDocumentos.ItemsPerPage = 30
        Me.DGDocumentos.Location = New System.Drawing.Point(13, 41)
        Me.DGDocumentos.Name = "DGDocumentos"
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DGDocumentos.RowHeadersVisible = False
        Me.DGDocumentos.RowHeadersWidth = 50
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDocumentos.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DGDocumentos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGDocumentos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGDocumentos.Size = New System.Drawing.Size(769, 316)
        Me.DGDocumentos.TabIndex = 0
        '
        'dgtDataDoc
        '
        Me.dgtDataDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDataDoc.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtDataDoc.HeaderText = "Data Doc."
        Me.dgtDataDoc.MinimumWidth = 75
        Me.dgtDataDoc.Name = "dgtDataDoc"
        Me.dgtDataDoc.Width = 75
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtNome.Width = 110
        '
        'dgtContribuinte
        '
        Me.dgtContribuinte.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtContribuinte.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtContribuinte.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtContribuinte.HeaderText = "NIF"
        Me.dgtContribuinte.MinimumWidth = 70
        Me.dgtContribuinte.Name = "dgtContribuinte"
        Me.dgtContribuinte.ReadOnly = True
        Me.dgtContribuinte.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtContribuinte.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtContribuinte.Width = 70
        '
        'dgtDataVenc
        '
        Me.dgtDataVenc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDataVenc.HeaderText = "Data Venc."
        Me.dgtDataVenc.MinimumWidth = 80
        Me.dgtDataVenc.Name = "dgtDataVenc"
        Me.dgtDataVenc.Width = 80
        '
        'dgtDataLiq
        '
        Me.dgtDataLiq.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDataLiq.HeaderText = "Data Liq."
        Me.dgtDataLiq.MinimumWidth = 80
        Me.dgtDataLiq.Name = "dgtDataLiq"
        Me.dgtDataLiq.ToolTipText = "Data de liquidação"
        Me.dgtDataLiq.Width = 80
        '
        'dgtPendente
        '
        Me.dgtPendente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtPendente.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtPendente.HeaderText = "Pend."
        Me.dgtPendente.MinimumWidth = 70
        Me.dgtPendente.Name = "dgtPendente"
        Me.dgtPendente.ToolTipText = "Valor Pendente"
        Me.dgtPendente.Width = 70
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle13.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtTotal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 70
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtTotal.Width = 70
        '
        'dgcReferencia
        '
        Me.dgcReferencia.HeaderText = "Referência MB"
        Me.dgcReferencia.Name = "dgcReferencia"
        Me.dgcReferencia.Width = 5
        '
        'dgChkAnulado
        '
        Me.dgChkAnulado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkAnulado.HeaderText = "A"
        Me.dgChkAnulado.MinimumWidth = 25
        Me.dgChkAnulado.Name = "dgChkAnulado"
        Me.dgChkAnulado.ReadOnly = True
        Me.dgChkAnulado.ToolTipText = "Documento Anulado"
        Me.dgChkAnulado.Width = 25
        '
        'dgImgImprimir
        '
        Me.dgImgImprimir.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgImprimir.HeaderText = " "
        Me.dgImgImprimir.MinimumWidth = 25
        Me.dgImgImprimir.Name = "dgImgImprimir"
        Me.dgImgImprimir.Width = 25
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(675, 360)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(107, 20)
        Me.TxtTotal.TabIndex = 1
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(627, 363)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Total"
        '
        'CmbTipoVenda
        '
        Me.CmbTipoVenda.AllowDrag = False
        Me.CmbTipoVenda.CustomTemplate = "TemporarioComboBox"
        Me.CmbTipoVenda.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoVenda.DropDownWidth = 218
        Me.CmbTipoVenda.FormattingEnabled = True
        Me.CmbTipoVenda.Location = New System.Drawing.Point(664, 7)
        Me.CmbTipoVenda.Name = "CmbTipoVenda"
        Me.CmbTipoVenda.Size = New System.Drawing.Size(118, 21)
        Me.CmbTipoVenda.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(545, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(117, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Tipo de Documento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(355, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(22, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Procurar"
        '
        'DpDataFim
        '
        Me.DpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataFim.Location = New System.Drawing.Point(244, 6)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(100, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataInicio.Location = New System.Drawing.Point(83, 6)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(100, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(189, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Data fim"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(17, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data início"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'JRelacaoDocumentosV2
        '
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DpDataInicio)
        Me.Controls.Add(Me.DpDataFim)
        Me.Controls.Add(Me.DGDocumentos)
        Me.Controls.Add(Me.CmbTipoVenda)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.BtExportarDados)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.BtRefrescar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(800, 435)
        Me.Text = "DOCUMENTOS EMITIDOS"
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtContribuinte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgImgImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents BtRefrescar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents CmbTipoVenda As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtExportarDados As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDataVenc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDataLiq As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtPendente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkAnulado As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btOk As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgcReferencia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGDocumentos As Gizmox.WebGUI.Forms.DataGridView
End Class
