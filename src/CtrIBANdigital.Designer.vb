<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrIBANdigital
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtCarregarPagamentos = New Gizmox.WebGUI.Forms.Button()
        Me.btCriarRecibos = New Gizmox.WebGUI.Forms.Button()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.gbFiltroDatas = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.dpDataFinal = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTransferido = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgInfoExtrato = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtValorPendente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtLiquidar = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtMontanteRestante = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgcChecked = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.cbxSelectAll = New Gizmox.WebGUI.Forms.CheckBox()
        Me.gbFiltroDatas.SuspendLayout()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCarregarPagamentos
        '
        Me.BtCarregarPagamentos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtCarregarPagamentos.BackColor = System.Drawing.Color.White
        Me.BtCarregarPagamentos.CustomTemplate = "BtSoTexto"
        Me.BtCarregarPagamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCarregarPagamentos.ForeColor = System.Drawing.Color.Blue
        Me.BtCarregarPagamentos.Location = New System.Drawing.Point(827, 30)
        Me.BtCarregarPagamentos.Name = "BtCarregarPagamentos"
        Me.BtCarregarPagamentos.Size = New System.Drawing.Size(160, 25)
        Me.BtCarregarPagamentos.TabIndex = 12
        Me.BtCarregarPagamentos.Text = "Carregar pagamentos"
        Me.ToolTip1.SetToolTip(Me.BtCarregarPagamentos, "Carregar pagamentos")
        '
        'btCriarRecibos
        '
        Me.btCriarRecibos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btCriarRecibos.BackColor = System.Drawing.Color.White
        Me.btCriarRecibos.CustomTemplate = "BtSoTexto"
        Me.btCriarRecibos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCriarRecibos.ForeColor = System.Drawing.Color.Blue
        Me.btCriarRecibos.Location = New System.Drawing.Point(854, 338)
        Me.btCriarRecibos.Name = "btCriarRecibos"
        Me.btCriarRecibos.Size = New System.Drawing.Size(133, 25)
        Me.btCriarRecibos.TabIndex = 12
        Me.btCriarRecibos.Text = "Emitir recibos"
        Me.ToolTip1.SetToolTip(Me.btCriarRecibos, "Emitir recibos")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Theme = ""
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataInicio.Location = New System.Drawing.Point(79, 20)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(86, 21)
        Me.DpDataInicio.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(11, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Inicial"
        '
        'gbFiltroDatas
        '
        Me.gbFiltroDatas.Controls.Add(Me.Label7)
        Me.gbFiltroDatas.Controls.Add(Me.dpDataFinal)
        Me.gbFiltroDatas.Controls.Add(Me.Label6)
        Me.gbFiltroDatas.Controls.Add(Me.DpDataInicio)
        Me.gbFiltroDatas.CustomTemplate = "TemporarioTitulo"
        Me.gbFiltroDatas.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gbFiltroDatas.Location = New System.Drawing.Point(13, 6)
        Me.gbFiltroDatas.Name = "gbFiltroDatas"
        Me.gbFiltroDatas.Size = New System.Drawing.Size(322, 48)
        Me.gbFiltroDatas.TabIndex = 15
        Me.gbFiltroDatas.TabStop = False
        Me.gbFiltroDatas.Text = "Data de pagamento"
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(175, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Final"
        '
        'dpDataFinal
        '
        Me.dpDataFinal.CustomFormat = "dd-MM-yyyy"
        Me.dpDataFinal.CustomTemplate = "TemporarioDateTimePicker"
        Me.dpDataFinal.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.dpDataFinal.Location = New System.Drawing.Point(229, 20)
        Me.dpDataFinal.Name = "dpDataFinal"
        Me.dpDataFinal.Size = New System.Drawing.Size(83, 21)
        Me.dpDataFinal.TabIndex = 12
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color))
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(835, 309)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(103, 20)
        Me.TxtTotal.TabIndex = 1
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label3.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(784, 309)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Total"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DG
        '
        Me.DG.AllowDrag = False
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeColumns = False
        Me.DG.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DG.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DG.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DG.BackgroundColor = System.Drawing.Color.White
        Me.DG.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.Gainsboro, System.Drawing.Color))
        Me.DG.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DG.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DG.ColumnHeadersHeight = 26
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProcesso, Me.dgtNome, Me.DataGridViewTextBoxColumn5, Me.dgtDocumento, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn3, Me.dgtTransferido, Me.dgImgInfoExtrato, Me.dgtValorPendente, Me.dgtLiquidar, Me.dgtMontanteRestante, Me.dgcChecked, Me.DataGridViewTextBoxColumn1})
        Me.DG.CustomTemplate = "TemporarioNovoStyle"
        Me.DG.Location = New System.Drawing.Point(13, 70)
        Me.DG.Name = "DG"
        Me.DG.RowHeadersVisible = False
        Me.DG.RowHeadersWidth = 50
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DG.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DG.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DG.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DG.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DG.Size = New System.Drawing.Size(974, 236)
        Me.DG.TabIndex = 7
        Me.DG.UseInternalPaging = False
        '
        'dgtProcesso
        '
        Me.dgtProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtProcesso.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtProcesso.HeaderText = "Processo"
        Me.dgtProcesso.MinimumWidth = 70
        Me.dgtProcesso.Name = "dgtProcesso"
        Me.dgtProcesso.ReadOnly = True
        Me.dgtProcesso.Width = 70
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.FillWeight = 400.0!
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtNome.Width = 200
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn5.HeaderText = "NIF"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 80
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.MinimumWidth = 50
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn4.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "Data "
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 80
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.ToolTipText = "Data do documento"
        Me.DataGridViewTextBoxColumn4.Width = 80
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn3.HeaderText = "Pagamento"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 80
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.ToolTipText = "Data de pagamento"
        Me.DataGridViewTextBoxColumn3.Width = 80
        '
        'dgtTransferido
        '
        Me.dgtTransferido.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtTransferido.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtTransferido.HeaderText = "Transferido"
        Me.dgtTransferido.MinimumWidth = 70
        Me.dgtTransferido.Name = "dgtTransferido"
        Me.dgtTransferido.ReadOnly = True
        Me.dgtTransferido.Width = 75
        '
        'dgImgInfoExtrato
        '
        Me.dgImgInfoExtrato.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.NullValue = Nothing
        Me.dgImgInfoExtrato.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgImgInfoExtrato.HeaderText = " "
        Me.dgImgInfoExtrato.MinimumWidth = 25
        Me.dgImgInfoExtrato.Name = "dgImgInfoExtrato"
        Me.dgImgInfoExtrato.ToolTipText = "Ver informação do extrato"
        Me.dgImgInfoExtrato.Width = 25
        '
        'dgtValorPendente
        '
        Me.dgtValorPendente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtValorPendente.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtValorPendente.HeaderText = "Pendente"
        Me.dgtValorPendente.MinimumWidth = 70
        Me.dgtValorPendente.Name = "dgtValorPendente"
        Me.dgtValorPendente.ReadOnly = True
        Me.dgtValorPendente.Width = 75
        '
        'dgtLiquidar
        '
        Me.dgtLiquidar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtLiquidar.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtLiquidar.FillWeight = 80.0!
        Me.dgtLiquidar.HeaderText = "A liquidar"
        Me.dgtLiquidar.MinimumWidth = 70
        Me.dgtLiquidar.Name = "dgtLiquidar"
        Me.dgtLiquidar.ReadOnly = True
        Me.dgtLiquidar.ToolTipText = "Valor a liquidar"
        Me.dgtLiquidar.Width = 75
        '
        'dgtMontanteRestante
        '
        Me.dgtMontanteRestante.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtMontanteRestante.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtMontanteRestante.HeaderText = "Restante"
        Me.dgtMontanteRestante.MinimumWidth = 70
        Me.dgtMontanteRestante.Name = "dgtMontanteRestante"
        Me.dgtMontanteRestante.ReadOnly = True
        Me.dgtMontanteRestante.ToolTipText = "Montante restante"
        Me.dgtMontanteRestante.Width = 75
        '
        'dgcChecked
        '
        Me.dgcChecked.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.NullValue = False
        Me.dgcChecked.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgcChecked.HeaderText = " "
        Me.dgcChecked.MinimumWidth = 20
        Me.dgcChecked.Name = "dgcChecked"
        Me.dgcChecked.Width = 20
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'cbxSelectAll
        '
        Me.cbxSelectAll.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.cbxSelectAll.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbxSelectAll.Location = New System.Drawing.Point(969, 76)
        Me.cbxSelectAll.Name = "cbxSelectAll"
        Me.cbxSelectAll.Size = New System.Drawing.Size(16, 17)
        Me.cbxSelectAll.TabIndex = 16
        '
        'CtrIBANdigital
        '
        Me.Controls.Add(Me.cbxSelectAll)
        Me.Controls.Add(Me.btCriarRecibos)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.gbFiltroDatas)
        Me.Controls.Add(Me.BtCarregarPagamentos)
        Me.Size = New System.Drawing.Size(1001, 366)
        Me.gbFiltroDatas.ResumeLayout(False)
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Private WithEvents BtCarregarPagamentos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents gbFiltroDatas As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dpDataFinal As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Private WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtLiquidar As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcChecked As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents btCriarRecibos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn5 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cbxSelectAll As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgImgInfoExtrato As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtValorPendente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTransferido As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtMontanteRestante As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
