<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JNotasCredito
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtCriarDoc = New Gizmox.WebGUI.Forms.Button()
        Me.BtCopiaLinhas = New Gizmox.WebGUI.Forms.Button()
        Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.txtMotivoEmissao = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtRefNumero = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtRefSerie = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtRefTipoDoc = New Gizmox.WebGUI.Forms.TextBox()
        Me.DGLinhasDoc = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtProduto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIva = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.CmbClientes = New Gizmox.WebGUI.Forms.ComboBox()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNif = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblCli = New Gizmox.WebGUI.Forms.Label()
        Me.cmbSerie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbTipoDocumento = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.txtObs = New Gizmox.WebGUI.Forms.TextBox()
        Me.lbErrosSeries = New Gizmox.WebGUI.Forms.Label()
        Me.btConfigurarSeries = New Gizmox.WebGUI.Forms.Button()
        Me.pnlSeriesInvalidas = New Gizmox.WebGUI.Forms.Panel()
        Me.cmbCAE = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblCae = New Gizmox.WebGUI.Forms.Label()
        Me.pnlMotivoEstorno = New Gizmox.WebGUI.Forms.Panel()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.grpRefDocumento = New Gizmox.WebGUI.Forms.GroupBox()
        CType(Me.DGLinhasDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSeriesInvalidas.SuspendLayout()
        Me.pnlMotivoEstorno.SuspendLayout()
        Me.grpRefDocumento.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'BtCriarDoc
        '
        Me.BtCriarDoc.BackColor = System.Drawing.Color.White
        Me.BtCriarDoc.CustomTemplate = "BtGravar_Style"
        Me.BtCriarDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCriarDoc.ForeColor = System.Drawing.Color.Blue
        Me.BtCriarDoc.Location = New System.Drawing.Point(648, 381)
        Me.BtCriarDoc.Name = "BtCriarDoc"
        Me.BtCriarDoc.Size = New System.Drawing.Size(26, 25)
        Me.BtCriarDoc.TabIndex = 12
        Me.BtCriarDoc.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtCriarDoc, "Criar documento(s)")
        '
        'BtCopiaLinhas
        '
        Me.BtCopiaLinhas.BackColor = System.Drawing.Color.White
        Me.BtCopiaLinhas.CustomTemplate = "BtCopiar_Style"
        Me.BtCopiaLinhas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCopiaLinhas.ForeColor = System.Drawing.Color.Blue
        Me.BtCopiaLinhas.Location = New System.Drawing.Point(648, 160)
        Me.BtCopiaLinhas.Name = "BtCopiaLinhas"
        Me.BtCopiaLinhas.Size = New System.Drawing.Size(25, 25)
        Me.BtCopiaLinhas.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtCopiaLinhas, "Cópia de linhas")
        '
        'btAdicionar
        '
        Me.btAdicionar.BackColor = System.Drawing.Color.White
        Me.btAdicionar.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionar.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionar.Location = New System.Drawing.Point(623, 160)
        Me.btAdicionar.Name = "btAdicionar"
        Me.btAdicionar.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionar.TabIndex = 6
        Me.btAdicionar.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionar, "Nova linha")
        '
        'txtMotivoEmissao
        '
        Me.txtMotivoEmissao.AllowDrag = False
        Me.txtMotivoEmissao.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMotivoEmissao.Location = New System.Drawing.Point(93, 17)
        Me.txtMotivoEmissao.MaxLength = 50
        Me.txtMotivoEmissao.Name = "txtMotivoEmissao"
        Me.txtMotivoEmissao.Size = New System.Drawing.Size(253, 20)
        Me.txtMotivoEmissao.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtMotivoEmissao, "Motivo de emissão")
        '
        'txtRefNumero
        '
        Me.txtRefNumero.AllowDrag = False
        Me.txtRefNumero.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtRefNumero.Location = New System.Drawing.Point(249, 19)
        Me.txtRefNumero.MaxLength = 8
        Me.txtRefNumero.Name = "txtRefNumero"
        Me.txtRefNumero.Size = New System.Drawing.Size(50, 20)
        Me.txtRefNumero.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtRefNumero, "Número de documento que a nota de crédito/débito faz referência")
        '
        'txtRefSerie
        '
        Me.txtRefSerie.AllowDrag = False
        Me.txtRefSerie.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtRefSerie.Location = New System.Drawing.Point(146, 19)
        Me.txtRefSerie.MaxLength = 20
        Me.txtRefSerie.Name = "txtRefSerie"
        Me.txtRefSerie.Size = New System.Drawing.Size(50, 20)
        Me.txtRefSerie.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtRefSerie, "Série do documento que a nota de crédito/débito faz referência")
        '
        'txtRefTipoDoc
        '
        Me.txtRefTipoDoc.AllowDrag = False
        Me.txtRefTipoDoc.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtRefTipoDoc.Location = New System.Drawing.Point(53, 19)
        Me.txtRefTipoDoc.MaxLength = 4
        Me.txtRefTipoDoc.Name = "txtRefTipoDoc"
        Me.txtRefTipoDoc.Size = New System.Drawing.Size(40, 20)
        Me.txtRefTipoDoc.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtRefTipoDoc, "Tipo do documento que a nota de crédito/débito faz referência")
        '
        'DGLinhasDoc
        '
        Me.DGLinhasDoc.AllowDrag = False
        Me.DGLinhasDoc.AllowUserToAddRows = False
        Me.DGLinhasDoc.AllowUserToDeleteRows = False
        Me.DGLinhasDoc.AllowUserToResizeColumns = False
        Me.DGLinhasDoc.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLinhasDoc.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGLinhasDoc.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGLinhasDoc.BackgroundColor = System.Drawing.Color.White
        Me.DGLinhasDoc.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGLinhasDoc.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGLinhasDoc.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLinhasDoc.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGLinhasDoc.ColumnHeadersHeight = 26
        Me.DGLinhasDoc.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProduto, Me.dgTDescricao, Me.dgtIva, Me.dgtTotal, Me.dgImgEditar, Me.dgImgApagar})
        Me.DGLinhasDoc.CustomTemplate = "TemporarioNovoStyle"
        Me.DGLinhasDoc.ItemsPerPage = 30
        Me.DGLinhasDoc.Location = New System.Drawing.Point(5, 160)
        Me.DGLinhasDoc.Name = "DGLinhasDoc"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLinhasDoc.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGLinhasDoc.RowHeadersVisible = False
        Me.DGLinhasDoc.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGLinhasDoc.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGLinhasDoc.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLinhasDoc.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGLinhasDoc.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGLinhasDoc.Size = New System.Drawing.Size(669, 172)
        Me.DGLinhasDoc.TabIndex = 0
        Me.DGLinhasDoc.UseInternalPaging = False
        '
        'dgtProduto
        '
        Me.dgtProduto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtProduto.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtProduto.HeaderText = "Produto"
        Me.dgtProduto.MinimumWidth = 150
        Me.dgtProduto.Name = "dgtProduto"
        Me.dgtProduto.ReadOnly = True
        Me.dgtProduto.Width = 150
        '
        'dgTDescricao
        '
        Me.dgTDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgTDescricao.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgTDescricao.HeaderText = "Descrição"
        Me.dgTDescricao.MinimumWidth = 80
        Me.dgTDescricao.Name = "dgTDescricao"
        Me.dgTDescricao.ReadOnly = True
        '
        'dgtIva
        '
        Me.dgtIva.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtIva.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtIva.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtIva.HeaderText = "Iva"
        Me.dgtIva.MinimumWidth = 50
        Me.dgtIva.Name = "dgtIva"
        Me.dgtIva.ReadOnly = True
        Me.dgtIva.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtIva.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtIva.Width = 50
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 80
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Width = 80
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
        'CmbClientes
        '
        Me.CmbClientes.AllowDrag = False
        Me.CmbClientes.CustomTemplate = "TemporarioComboBox"
        Me.CmbClientes.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbClientes.FormattingEnabled = True
        Me.CmbClientes.Location = New System.Drawing.Point(93, 32)
        Me.CmbClientes.Name = "CmbClientes"
        Me.CmbClientes.Size = New System.Drawing.Size(279, 21)
        Me.CmbClientes.TabIndex = 1
        '
        'DpDataDoc
        '
        Me.DpDataDoc.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.DpDataDoc.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataDoc.CustomFormat = "dd-MM-yyyy"
        Me.DpDataDoc.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.DpDataDoc.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataDoc.Location = New System.Drawing.Point(520, 5)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(129, 21)
        Me.DpDataDoc.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(5, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(372, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 21)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Data do documento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(579, 335)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotal.TabIndex = 13
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(527, 335)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Total"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNif
        '
        Me.txtNif.AllowDrag = False
        Me.txtNif.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtNif.Location = New System.Drawing.Point(93, 57)
        Me.txtNif.Name = "txtNif"
        Me.txtNif.ReadOnly = True
        Me.txtNif.Size = New System.Drawing.Size(96, 20)
        Me.txtNif.TabIndex = 13
        '
        'lblCli
        '
        Me.lblCli.CustomTemplate = "TemporarioLegendas"
        Me.lblCli.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCli.ForeColor = System.Drawing.Color.Blue
        Me.lblCli.Location = New System.Drawing.Point(4, 57)
        Me.lblCli.Name = "lblCli"
        Me.lblCli.Size = New System.Drawing.Size(72, 13)
        Me.lblCli.TabIndex = 3
        Me.lblCli.Text = "NIF"
        Me.lblCli.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSerie
        '
        Me.cmbSerie.AllowDrag = False
        Me.cmbSerie.CustomTemplate = "TemporarioComboBox"
        Me.cmbSerie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSerie.FormattingEnabled = True
        Me.cmbSerie.Location = New System.Drawing.Point(520, 33)
        Me.cmbSerie.Name = "cmbSerie"
        Me.cmbSerie.Size = New System.Drawing.Size(129, 21)
        Me.cmbSerie.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(375, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(132, 21)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Serie"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(5, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Tipo Doc."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTipoDocumento
        '
        Me.cmbTipoDocumento.AllowDrag = False
        Me.cmbTipoDocumento.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipoDocumento.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDocumento.FormattingEnabled = True
        Me.cmbTipoDocumento.Location = New System.Drawing.Point(93, 5)
        Me.cmbTipoDocumento.Name = "cmbTipoDocumento"
        Me.cmbTipoDocumento.Size = New System.Drawing.Size(279, 21)
        Me.cmbTipoDocumento.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(4, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Observações"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtObs
        '
        Me.txtObs.AllowDrag = False
        Me.txtObs.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtObs.Location = New System.Drawing.Point(93, 85)
        Me.txtObs.MaxLength = 255
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(556, 20)
        Me.txtObs.TabIndex = 13
        '
        'lbErrosSeries
        '
        Me.lbErrosSeries.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbErrosSeries.ForeColor = System.Drawing.Color.DarkOrange
        Me.lbErrosSeries.Location = New System.Drawing.Point(4, 1)
        Me.lbErrosSeries.Name = "lbErrosSeries"
        Me.lbErrosSeries.Size = New System.Drawing.Size(351, 53)
        Me.lbErrosSeries.TabIndex = 3
        Me.lbErrosSeries.Text = "Existem séries inválidas para a data do documento"
        Me.lbErrosSeries.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btConfigurarSeries
        '
        Me.btConfigurarSeries.BackColor = System.Drawing.Color.White
        Me.btConfigurarSeries.CustomTemplate = "BtSoTexto"
        Me.btConfigurarSeries.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btConfigurarSeries.ForeColor = System.Drawing.Color.Blue
        Me.btConfigurarSeries.Location = New System.Drawing.Point(360, 15)
        Me.btConfigurarSeries.Name = "btConfigurarSeries"
        Me.btConfigurarSeries.Size = New System.Drawing.Size(142, 25)
        Me.btConfigurarSeries.TabIndex = 12
        Me.btConfigurarSeries.Text = "Configurar séries"
        '
        'pnlSeriesInvalidas
        '
        Me.pnlSeriesInvalidas.Controls.Add(Me.lbErrosSeries)
        Me.pnlSeriesInvalidas.Controls.Add(Me.btConfigurarSeries)
        Me.pnlSeriesInvalidas.Location = New System.Drawing.Point(5, 352)
        Me.pnlSeriesInvalidas.Name = "pnlSeriesInvalidas"
        Me.pnlSeriesInvalidas.Size = New System.Drawing.Size(512, 55)
        Me.pnlSeriesInvalidas.TabIndex = 19
        Me.pnlSeriesInvalidas.Visible = False
        '
        'cmbCAE
        '
        Me.cmbCAE.AllowDrag = False
        Me.cmbCAE.CustomTemplate = "TemporarioComboBox"
        Me.cmbCAE.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbCAE.FormattingEnabled = True
        Me.cmbCAE.Location = New System.Drawing.Point(520, 61)
        Me.cmbCAE.Name = "cmbCAE"
        Me.cmbCAE.Size = New System.Drawing.Size(129, 21)
        Me.cmbCAE.TabIndex = 16
        Me.cmbCAE.Visible = False
        '
        'lblCae
        '
        Me.lblCae.CustomTemplate = "TemporarioLegendas"
        Me.lblCae.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCae.ForeColor = System.Drawing.Color.Blue
        Me.lblCae.Location = New System.Drawing.Point(378, 61)
        Me.lblCae.Name = "lblCae"
        Me.lblCae.Size = New System.Drawing.Size(129, 21)
        Me.lblCae.TabIndex = 13
        Me.lblCae.Text = "CAE"
        Me.lblCae.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCae.Visible = False
        '
        'pnlMotivoEstorno
        '
        Me.pnlMotivoEstorno.Controls.Add(Me.Label6)
        Me.pnlMotivoEstorno.Controls.Add(Me.txtMotivoEmissao)
        Me.pnlMotivoEstorno.Location = New System.Drawing.Point(1, 110)
        Me.pnlMotivoEstorno.Name = "pnlMotivoEstorno"
        Me.pnlMotivoEstorno.Size = New System.Drawing.Size(349, 46)
        Me.pnlMotivoEstorno.TabIndex = 20
        Me.pnlMotivoEstorno.Visible = False
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(4, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Motivo"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "LegendasFonteECor"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(7, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Tipo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "LegendasFonteECor"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(100, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Série"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "LegendasFonteECor"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(202, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Núm."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpRefDocumento
        '
        Me.grpRefDocumento.Controls.Add(Me.Label10)
        Me.grpRefDocumento.Controls.Add(Me.txtRefNumero)
        Me.grpRefDocumento.Controls.Add(Me.txtRefSerie)
        Me.grpRefDocumento.Controls.Add(Me.Label7)
        Me.grpRefDocumento.Controls.Add(Me.Label9)
        Me.grpRefDocumento.Controls.Add(Me.txtRefTipoDoc)
        Me.grpRefDocumento.CustomTemplate = "TemporarioTitulo"
        Me.grpRefDocumento.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.grpRefDocumento.Location = New System.Drawing.Point(365, 108)
        Me.grpRefDocumento.Name = "grpRefDocumento"
        Me.grpRefDocumento.Size = New System.Drawing.Size(309, 46)
        Me.grpRefDocumento.TabIndex = 22
        Me.grpRefDocumento.TabStop = False
        Me.grpRefDocumento.Text = "Referência ao documento"
        Me.grpRefDocumento.Visible = False
        '
        'JNotasCredito
        '
        Me.Controls.Add(Me.grpRefDocumento)
        Me.Controls.Add(Me.pnlMotivoEstorno)
        Me.Controls.Add(Me.lblCae)
        Me.Controls.Add(Me.cmbCAE)
        Me.Controls.Add(Me.pnlSeriesInvalidas)
        Me.Controls.Add(Me.txtObs)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbTipoDocumento)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmbSerie)
        Me.Controls.Add(Me.lblCli)
        Me.Controls.Add(Me.txtNif)
        Me.Controls.Add(Me.btAdicionar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.BtCopiaLinhas)
        Me.Controls.Add(Me.BtCriarDoc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DpDataDoc)
        Me.Controls.Add(Me.CmbClientes)
        Me.Controls.Add(Me.DGLinhasDoc)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(684, 419)
        Me.Text = "NOTA DE CRÉDITO / DÉBITO"
        CType(Me.DGLinhasDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSeriesInvalidas.ResumeLayout(False)
        Me.pnlMotivoEstorno.ResumeLayout(False)
        Me.grpRefDocumento.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGLinhasDoc As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtIva As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtProduto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CmbClientes As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtCriarDoc As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtCopiaLinhas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgImgApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents txtNif As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblCli As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbSerie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbTipoDocumento As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtObs As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lbErrosSeries As Gizmox.WebGUI.Forms.Label
    Private WithEvents btConfigurarSeries As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlSeriesInvalidas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents cmbCAE As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblCae As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlMotivoEstorno As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMotivoEmissao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtRefNumero As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtRefSerie As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtRefTipoDoc As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents grpRefDocumento As Gizmox.WebGUI.Forms.GroupBox
End Class
