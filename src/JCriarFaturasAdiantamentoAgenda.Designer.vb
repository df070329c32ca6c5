<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JCriarFaturasAdiantamentoAgenda
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtFaturar = New Gizmox.WebGUI.Forms.Button()
        Me.btAdicionarLinhaDoc = New Gizmox.WebGUI.Forms.Button()
        Me.lbErrosSeries = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbTipoDoc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.PanelModoPag = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlConta = New Gizmox.WebGUI.Forms.Panel()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbConta = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbModoPag = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbSerie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label13 = New Gizmox.WebGUI.Forms.Label()
        Me.lblObs = New Gizmox.WebGUI.Forms.Label()
        Me.txtObs = New Gizmox.WebGUI.Forms.TextBox()
        Me.cmbCAE = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblCae = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btConfigurarSeries = New Gizmox.WebGUI.Forms.Button()
        Me.pnlSeriesInvalidas = New Gizmox.WebGUI.Forms.Panel()
        Me.cmbCliente = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.DGProdutos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtReferencia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtProduto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPreco = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtQt = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.txtEntidade = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblCli = New Gizmox.WebGUI.Forms.Label()
        Me.PanelModoPag.SuspendLayout()
        Me.pnlConta.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlSeriesInvalidas.SuspendLayout()
        CType(Me.DGProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtFaturar
        '
        Me.BtFaturar.BackColor = System.Drawing.Color.White
        Me.BtFaturar.CustomTemplate = "BtGravar_Style"
        Me.BtFaturar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtFaturar.ForeColor = System.Drawing.Color.Blue
        Me.BtFaturar.Location = New System.Drawing.Point(737, 400)
        Me.BtFaturar.Name = "BtFaturar"
        Me.BtFaturar.Size = New System.Drawing.Size(26, 25)
        Me.BtFaturar.TabIndex = 12
        Me.BtFaturar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtFaturar, "Criar documento(s)")
        '
        'btAdicionarLinhaDoc
        '
        Me.btAdicionarLinhaDoc.BackColor = System.Drawing.Color.White
        Me.btAdicionarLinhaDoc.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionarLinhaDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionarLinhaDoc.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionarLinhaDoc.Location = New System.Drawing.Point(737, 155)
        Me.btAdicionarLinhaDoc.Name = "btAdicionarLinhaDoc"
        Me.btAdicionarLinhaDoc.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionarLinhaDoc.TabIndex = 6
        Me.btAdicionarLinhaDoc.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionarLinhaDoc, "Nova linha")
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
        'Label1
        '
        Me.Label1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label1.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(606, 9)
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
        Me.TxtTotal.Location = New System.Drawing.Point(647, 6)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(107, 20)
        Me.TxtTotal.TabIndex = 1
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(18, 12)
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
        Me.CmbTipoDoc.Location = New System.Drawing.Point(139, 12)
        Me.CmbTipoDoc.Name = "CmbTipoDoc"
        Me.CmbTipoDoc.Size = New System.Drawing.Size(104, 21)
        Me.CmbTipoDoc.TabIndex = 16
        '
        'DpDataDoc
        '
        Me.DpDataDoc.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataDoc.CustomFormat = "dd-MM-yyyy"
        Me.DpDataDoc.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataDoc.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataDoc.Location = New System.Drawing.Point(632, 13)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(117, 21)
        Me.DpDataDoc.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(508, 15)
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
        Me.PanelModoPag.Controls.Add(Me.Label7)
        Me.PanelModoPag.Location = New System.Drawing.Point(486, 37)
        Me.PanelModoPag.Name = "PanelModoPag"
        Me.PanelModoPag.Size = New System.Drawing.Size(268, 81)
        Me.PanelModoPag.TabIndex = 17
        Me.PanelModoPag.Visible = False
        '
        'pnlConta
        '
        Me.pnlConta.Controls.Add(Me.Label11)
        Me.pnlConta.Controls.Add(Me.CmbConta)
        Me.pnlConta.Location = New System.Drawing.Point(51, 29)
        Me.pnlConta.Name = "pnlConta"
        Me.pnlConta.Size = New System.Drawing.Size(217, 27)
        Me.pnlConta.TabIndex = 14
        Me.pnlConta.Visible = False
        '
        'Label11
        '
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(27, 3)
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
        Me.CmbConta.Location = New System.Drawing.Point(95, 3)
        Me.CmbConta.Name = "CmbConta"
        Me.CmbConta.Size = New System.Drawing.Size(117, 21)
        Me.CmbConta.TabIndex = 13
        '
        'cmbModoPag
        '
        Me.cmbModoPag.AllowDrag = False
        Me.cmbModoPag.CustomTemplate = "TemporarioComboBox"
        Me.cmbModoPag.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbModoPag.DropDownWidth = 254
        Me.cmbModoPag.FormattingEnabled = True
        Me.cmbModoPag.Location = New System.Drawing.Point(146, 5)
        Me.cmbModoPag.Name = "cmbModoPag"
        Me.cmbModoPag.Size = New System.Drawing.Size(117, 21)
        Me.cmbModoPag.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(22, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(116, 21)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Modo Pagamento"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSerie
        '
        Me.cmbSerie.AllowDrag = False
        Me.cmbSerie.CustomTemplate = "TemporarioComboBox"
        Me.cmbSerie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSerie.FormattingEnabled = True
        Me.cmbSerie.Location = New System.Drawing.Point(324, 12)
        Me.cmbSerie.Name = "cmbSerie"
        Me.cmbSerie.Size = New System.Drawing.Size(116, 21)
        Me.cmbSerie.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.CustomTemplate = "TemporarioLegendas"
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(264, 13)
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
        Me.lblObs.Location = New System.Drawing.Point(49, 131)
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
        Me.txtObs.Location = New System.Drawing.Point(139, 131)
        Me.txtObs.MaxLength = 255
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(610, 20)
        Me.txtObs.TabIndex = 13
        '
        'cmbCAE
        '
        Me.cmbCAE.AllowDrag = False
        Me.cmbCAE.CustomTemplate = "TemporarioComboBox"
        Me.cmbCAE.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbCAE.FormattingEnabled = True
        Me.cmbCAE.Location = New System.Drawing.Point(139, 102)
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
        Me.lblCae.Location = New System.Drawing.Point(52, 101)
        Me.lblCae.Name = "lblCae"
        Me.lblCae.Size = New System.Drawing.Size(82, 20)
        Me.lblCae.TabIndex = 13
        Me.lblCae.Text = "CAE"
        Me.lblCae.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCae.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TxtTotal)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(10, 346)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(768, 39)
        Me.Panel1.TabIndex = 1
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
        'cmbCliente
        '
        Me.cmbCliente.AllowDrag = False
        Me.cmbCliente.CustomTemplate = "TemporarioComboBox"
        Me.cmbCliente.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbCliente.FormattingEnabled = True
        Me.cmbCliente.Location = New System.Drawing.Point(139, 42)
        Me.cmbCliente.Name = "cmbCliente"
        Me.cmbCliente.Size = New System.Drawing.Size(301, 21)
        Me.cmbCliente.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(65, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DGProdutos
        '
        Me.DGProdutos.AllowDrag = False
        Me.DGProdutos.AllowUserToAddRows = False
        Me.DGProdutos.AllowUserToDeleteRows = False
        Me.DGProdutos.AllowUserToResizeColumns = False
        Me.DGProdutos.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGProdutos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DGProdutos.AutoSizeRowsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGProdutos.BackgroundColor = System.Drawing.Color.White
        Me.DGProdutos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGProdutos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGProdutos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGProdutos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGProdutos.ColumnHeadersHeight = 26
        Me.DGProdutos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtReferencia, Me.dgtProduto, Me.dgtPreco, Me.dgtQt, Me.dgtTotal, Me.dgImgEditar, Me.dgImgApagar})
        Me.DGProdutos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGProdutos.ItemsPerPage = 200
        Me.DGProdutos.Location = New System.Drawing.Point(10, 154)
        Me.DGProdutos.Name = "DGProdutos"
        Me.DGProdutos.RowHeadersVisible = False
        Me.DGProdutos.RowHeadersWidth = 50
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGProdutos.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGProdutos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGProdutos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGProdutos.Size = New System.Drawing.Size(754, 192)
        Me.DGProdutos.TabIndex = 7
        '
        'dgtReferencia
        '
        Me.dgtReferencia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtReferencia.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtReferencia.HeaderText = "Referência"
        Me.dgtReferencia.MinimumWidth = 80
        Me.dgtReferencia.Name = "dgtReferencia"
        Me.dgtReferencia.ReadOnly = True
        Me.dgtReferencia.Width = 80
        '
        'dgtProduto
        '
        Me.dgtProduto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle11.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtProduto.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtProduto.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtProduto.HeaderText = "Produto"
        Me.dgtProduto.MinimumWidth = 205
        Me.dgtProduto.Name = "dgtProduto"
        Me.dgtProduto.ReadOnly = True
        Me.dgtProduto.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtProduto.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtPreco
        '
        Me.dgtPreco.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle12.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtPreco.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtPreco.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtPreco.HeaderText = "Preço"
        Me.dgtPreco.MinimumWidth = 60
        Me.dgtPreco.Name = "dgtPreco"
        Me.dgtPreco.ReadOnly = True
        Me.dgtPreco.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtPreco.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtPreco.Width = 60
        '
        'dgtQt
        '
        Me.dgtQt.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtQt.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtQt.HeaderText = "Quant."
        Me.dgtQt.MinimumWidth = 50
        Me.dgtQt.Name = "dgtQt"
        Me.dgtQt.ReadOnly = True
        Me.dgtQt.Width = 50
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtTotal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 70
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtTotal.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtTotal.ToolTipText = "Total final"
        Me.dgtTotal.Width = 70
        '
        'dgImgEditar
        '
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.Width = 25
        '
        'dgImgApagar
        '
        Me.dgImgApagar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgApagar.HeaderText = " "
        Me.dgImgApagar.MinimumWidth = 25
        Me.dgImgApagar.Name = "dgImgApagar"
        Me.dgImgApagar.Width = 25
        '
        'txtEntidade
        '
        Me.txtEntidade.AllowDrag = False
        Me.txtEntidade.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtEntidade.Location = New System.Drawing.Point(139, 72)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.ReadOnly = True
        Me.txtEntidade.Size = New System.Drawing.Size(89, 20)
        Me.txtEntidade.TabIndex = 13
        '
        'lblCli
        '
        Me.lblCli.CustomTemplate = "TemporarioLegendas"
        Me.lblCli.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCli.ForeColor = System.Drawing.Color.Blue
        Me.lblCli.Location = New System.Drawing.Point(55, 72)
        Me.lblCli.Name = "lblCli"
        Me.lblCli.Size = New System.Drawing.Size(79, 17)
        Me.lblCli.TabIndex = 3
        Me.lblCli.Text = "Entidade"
        Me.lblCli.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'JCriarFaturasAdiantamentoAgenda
        '
        Me.Controls.Add(Me.lblCli)
        Me.Controls.Add(Me.txtEntidade)
        Me.Controls.Add(Me.btAdicionarLinhaDoc)
        Me.Controls.Add(Me.DGProdutos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbCliente)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmbSerie)
        Me.Controls.Add(Me.pnlSeriesInvalidas)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblObs)
        Me.Controls.Add(Me.BtFaturar)
        Me.Controls.Add(Me.txtObs)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbCAE)
        Me.Controls.Add(Me.lblCae)
        Me.Controls.Add(Me.CmbTipoDoc)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PanelModoPag)
        Me.Controls.Add(Me.DpDataDoc)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(777, 445)
        Me.Text = "FATURAS DE ADIANTAMENTO"
        Me.PanelModoPag.ResumeLayout(False)
        Me.pnlConta.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlSeriesInvalidas.ResumeLayout(False)
        CType(Me.DGProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtFaturar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PanelModoPag As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents cmbModoPag As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents cmbCAE As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblCae As Gizmox.WebGUI.Forms.Label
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
    Friend WithEvents cmbCliente As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents DGProdutos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtReferencia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtProduto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPreco As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtQt As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgImgApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btAdicionarLinhaDoc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtEntidade As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblCli As Gizmox.WebGUI.Forms.Label
End Class
