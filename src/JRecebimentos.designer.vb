Partial Class JRecebimentos
    Inherits MilaLia.Core.Web.FormBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle21 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.btNovoPendente = New Gizmox.WebGUI.Forms.Button()
        Me.btAdicionarModo = New Gizmox.WebGUI.Forms.Button()
        Me.CmbConta = New Gizmox.WebGUI.Forms.ComboBox()
        Me.DGPendentes = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgChkRegularizar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPendente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtContribuinte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTValorAPagar = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDebDireto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtObs = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgchkIncobravel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbCliente = New Gizmox.WebGUI.Forms.ComboBox()
        Me.CmbModoPag = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblModoPag = New Gizmox.WebGUI.Forms.Label()
        Me.lblCli = New Gizmox.WebGUI.Forms.Label()
        Me.txtNif = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.cbSerie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbTipoDoc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.lbErrosSeries = New Gizmox.WebGUI.Forms.Label()
        Me.btConfigurarSeries = New Gizmox.WebGUI.Forms.Button()
        Me.pnlSeriesInvalidas = New Gizmox.WebGUI.Forms.Panel()
        Me.PnlValorEntregue = New Gizmox.WebGUI.Forms.Panel()
        Me.txtExcesso = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.txtValorEntregue = New Gizmox.WebGUI.Forms.TextBox()
        Me.lbInfoValExcesso = New Gizmox.WebGUI.Forms.Label()
        Me.txtObs = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblObs = New Gizmox.WebGUI.Forms.Label()
        Me.txtCheque = New Gizmox.WebGUI.Forms.TextBox()
        Me.pnlCheque = New Gizmox.WebGUI.Forms.Panel()
        Me.lblBancoCheque = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtBancoCheque = New Gizmox.WebGUI.Forms.TextBox()
        DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGPendentes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSeriesInvalidas.SuspendLayout()
        Me.PnlValorEntregue.SuspendLayout()
        Me.pnlCheque.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewTextBoxColumn2.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle21.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle21
        DataGridViewTextBoxColumn2.HeaderText = "Documento"
        DataGridViewTextBoxColumn2.MinimumWidth = 90
        DataGridViewTextBoxColumn2.Name = "dgtDocumento"
        DataGridViewTextBoxColumn2.ReadOnly = True
        DataGridViewTextBoxColumn2.Width = 115
        '
        'BtGravar
        '
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(752, 369)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 12
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Criar recibo")
        '
        'btNovoPendente
        '
        Me.btNovoPendente.BackColor = System.Drawing.Color.White
        Me.btNovoPendente.CustomTemplate = "BtAdicionar_Style"
        Me.btNovoPendente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btNovoPendente.ForeColor = System.Drawing.Color.Blue
        Me.btNovoPendente.Location = New System.Drawing.Point(748, 135)
        Me.btNovoPendente.Name = "btNovoPendente"
        Me.btNovoPendente.Size = New System.Drawing.Size(25, 25)
        Me.btNovoPendente.TabIndex = 6
        Me.btNovoPendente.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btNovoPendente, "Novo Documento Pendente")
        '
        'btAdicionarModo
        '
        Me.btAdicionarModo.BackColor = System.Drawing.Color.White
        Me.btAdicionarModo.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionarModo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionarModo.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionarModo.Location = New System.Drawing.Point(572, 28)
        Me.btAdicionarModo.Name = "btAdicionarModo"
        Me.btAdicionarModo.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionarModo.TabIndex = 6
        Me.btAdicionarModo.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionarModo, "Adicionar modo de pagamento")
        Me.btAdicionarModo.Visible = False
        '
        'CmbConta
        '
        Me.CmbConta.AllowDrag = False
        Me.CmbConta.CustomTemplate = "TemporarioComboBox"
        Me.CmbConta.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbConta.DropDownWidth = 300
        Me.CmbConta.FormattingEnabled = True
        Me.CmbConta.Location = New System.Drawing.Point(684, 55)
        Me.CmbConta.Name = "CmbConta"
        Me.CmbConta.Size = New System.Drawing.Size(89, 25)
        Me.CmbConta.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.CmbConta, "Conta")
        Me.CmbConta.Visible = False
        '
        'DGPendentes
        '
        Me.DGPendentes.AllowDrag = False
        Me.DGPendentes.AllowUserToAddRows = False
        Me.DGPendentes.AllowUserToDeleteRows = False
        Me.DGPendentes.AllowUserToResizeColumns = False
        Me.DGPendentes.AllowUserToResizeRows = False
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle22.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPendentes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle22
        Me.DGPendentes.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGPendentes.BackgroundColor = System.Drawing.Color.White
        Me.DGPendentes.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGPendentes.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGPendentes.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle23.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle23.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPendentes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.DGPendentes.ColumnHeadersHeight = 26
        Me.DGPendentes.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgChkRegularizar, Me.dgtDataDoc, DataGridViewTextBoxColumn2, Me.dgtTotal, Me.dgtPendente, Me.dgtContribuinte, Me.dgTValorAPagar, Me.dgtDebDireto, Me.dgtObs, Me.dgchkIncobravel, Me.dgImgEditar, Me.DataGridViewTextBoxColumn1})
        Me.DGPendentes.CustomTemplate = "TemporarioNovoStyle"
        Me.DGPendentes.ItemsPerPage = 30
        Me.DGPendentes.Location = New System.Drawing.Point(8, 134)
        Me.DGPendentes.Name = "DGPendentes"
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle24.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle24.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPendentes.RowHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.DGPendentes.RowHeadersVisible = False
        Me.DGPendentes.RowHeadersWidth = 50
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle25.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGPendentes.RowsDefaultCellStyle = DataGridViewCellStyle25
        Me.DGPendentes.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPendentes.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGPendentes.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGPendentes.Size = New System.Drawing.Size(770, 201)
        Me.DGPendentes.TabIndex = 0
        Me.DGPendentes.UseInternalPaging = False
        '
        'dgChkRegularizar
        '
        Me.dgChkRegularizar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle26.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.NullValue = CType(False, Object)
        Me.dgChkRegularizar.DefaultCellStyle = DataGridViewCellStyle26
        Me.dgChkRegularizar.HeaderText = "Reg."
        Me.dgChkRegularizar.MinimumWidth = 50
        Me.dgChkRegularizar.Name = "dgChkRegularizar"
        Me.dgChkRegularizar.ToolTipText = "Regularizar"
        Me.dgChkRegularizar.Width = 50
        '
        'dgtDataDoc
        '
        Me.dgtDataDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDataDoc.DefaultCellStyle = DataGridViewCellStyle27
        Me.dgtDataDoc.HeaderText = "Data Doc."
        Me.dgtDataDoc.MinimumWidth = 70
        Me.dgtDataDoc.Name = "dgtDataDoc"
        Me.dgtDataDoc.ReadOnly = True
        Me.dgtDataDoc.Width = 70
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle28.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle28.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle28.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle28
        Me.dgtTotal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 70
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtTotal.Width = 70
        '
        'dgtPendente
        '
        Me.dgtPendente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle29.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtPendente.DefaultCellStyle = DataGridViewCellStyle29
        Me.dgtPendente.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtPendente.HeaderText = "Pendente"
        Me.dgtPendente.MinimumWidth = 70
        Me.dgtPendente.Name = "dgtPendente"
        Me.dgtPendente.ReadOnly = True
        Me.dgtPendente.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtPendente.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtPendente.Width = 70
        '
        'dgtContribuinte
        '
        Me.dgtContribuinte.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle30.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle30.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtContribuinte.DefaultCellStyle = DataGridViewCellStyle30
        Me.dgtContribuinte.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtContribuinte.HeaderText = "Contribuinte"
        Me.dgtContribuinte.MinimumWidth = 100
        Me.dgtContribuinte.Name = "dgtContribuinte"
        Me.dgtContribuinte.ReadOnly = True
        Me.dgtContribuinte.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtContribuinte.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgTValorAPagar
        '
        Me.dgTValorAPagar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle31.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgTValorAPagar.DefaultCellStyle = DataGridViewCellStyle31
        Me.dgTValorAPagar.HeaderText = "A pagar"
        Me.dgTValorAPagar.MinimumWidth = 70
        Me.dgTValorAPagar.Name = "dgTValorAPagar"
        Me.dgTValorAPagar.ReadOnly = True
        Me.dgTValorAPagar.Width = 70
        '
        'dgtDebDireto
        '
        Me.dgtDebDireto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle32.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle32.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDebDireto.DefaultCellStyle = DataGridViewCellStyle32
        Me.dgtDebDireto.HeaderText = "DD"
        Me.dgtDebDireto.MinimumWidth = 40
        Me.dgtDebDireto.Name = "dgtDebDireto"
        Me.dgtDebDireto.ToolTipText = "Débito Direto"
        Me.dgtDebDireto.Width = 40
        '
        'dgtObs
        '
        Me.dgtObs.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtObs.DefaultCellStyle = DataGridViewCellStyle33
        Me.dgtObs.HeaderText = "Descrição"
        Me.dgtObs.MinimumWidth = 100
        Me.dgtObs.Name = "dgtObs"
        Me.dgtObs.ToolTipText = "Descrição de notas de lançamento"
        '
        'dgchkIncobravel
        '
        Me.dgchkIncobravel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle34.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle34.NullValue = CType(False, Object)
        Me.dgchkIncobravel.DefaultCellStyle = DataGridViewCellStyle34
        Me.dgchkIncobravel.HeaderText = "Inc."
        Me.dgchkIncobravel.Name = "dgchkIncobravel"
        Me.dgchkIncobravel.ToolTipText = "Incobrável"
        Me.dgchkIncobravel.Width = 25
        '
        'dgImgEditar
        '
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle35.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle35.NullValue = Nothing
        Me.dgImgEditar.DefaultCellStyle = DataGridViewCellStyle35
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle36
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(673, 338)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(105, 20)
        Me.TxtTotal.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(622, 338)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 20)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Total"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(5, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbCliente
        '
        Me.CmbCliente.AllowDrag = False
        Me.CmbCliente.CustomTemplate = "TemporarioComboBox"
        Me.CmbCliente.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbCliente.FormattingEnabled = True
        Me.CmbCliente.Location = New System.Drawing.Point(88, 30)
        Me.CmbCliente.Name = "CmbCliente"
        Me.CmbCliente.Size = New System.Drawing.Size(254, 25)
        Me.CmbCliente.TabIndex = 13
        '
        'CmbModoPag
        '
        Me.CmbModoPag.AllowDrag = False
        Me.CmbModoPag.CustomTemplate = "TemporarioComboBox"
        Me.CmbModoPag.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbModoPag.DropDownWidth = 254
        Me.CmbModoPag.FormattingEnabled = True
        Me.CmbModoPag.Location = New System.Drawing.Point(464, 30)
        Me.CmbModoPag.Name = "CmbModoPag"
        Me.CmbModoPag.Size = New System.Drawing.Size(107, 25)
        Me.CmbModoPag.TabIndex = 13
        '
        'lblModoPag
        '
        Me.lblModoPag.CustomTemplate = "TemporarioLegendas"
        Me.lblModoPag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModoPag.ForeColor = System.Drawing.Color.Blue
        Me.lblModoPag.Location = New System.Drawing.Point(346, 33)
        Me.lblModoPag.Name = "lblModoPag"
        Me.lblModoPag.Size = New System.Drawing.Size(118, 13)
        Me.lblModoPag.TabIndex = 8
        Me.lblModoPag.Text = "Modo Pagamento"
        Me.lblModoPag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCli
        '
        Me.lblCli.CustomTemplate = "TemporarioLegendas"
        Me.lblCli.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCli.ForeColor = System.Drawing.Color.Blue
        Me.lblCli.Location = New System.Drawing.Point(5, 57)
        Me.lblCli.Name = "lblCli"
        Me.lblCli.Size = New System.Drawing.Size(69, 17)
        Me.lblCli.TabIndex = 3
        Me.lblCli.Text = "NIF"
        Me.lblCli.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNif
        '
        Me.txtNif.AllowDrag = False
        Me.txtNif.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtNif.Location = New System.Drawing.Point(88, 54)
        Me.txtNif.Name = "txtNif"
        Me.txtNif.ReadOnly = True
        Me.txtNif.Size = New System.Drawing.Size(79, 20)
        Me.txtNif.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(346, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Série"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSerie
        '
        Me.cbSerie.AllowDrag = False
        Me.cbSerie.CustomTemplate = "TemporarioComboBox"
        Me.cbSerie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cbSerie.FormattingEnabled = True
        Me.cbSerie.Location = New System.Drawing.Point(464, 56)
        Me.cbSerie.Name = "cbSerie"
        Me.cbSerie.Size = New System.Drawing.Size(107, 25)
        Me.cbSerie.TabIndex = 13
        '
        'cmbTipoDoc
        '
        Me.cmbTipoDoc.AllowDrag = False
        Me.cmbTipoDoc.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipoDoc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDoc.FormattingEnabled = True
        Me.cmbTipoDoc.Location = New System.Drawing.Point(88, 5)
        Me.cmbTipoDoc.Name = "cmbTipoDoc"
        Me.cmbTipoDoc.Size = New System.Drawing.Size(254, 25)
        Me.cmbTipoDoc.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(5, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Tipo Doc."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(344, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 17)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Data do documento"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DpDataDoc
        '
        Me.DpDataDoc.CustomFormat = "dd-MM-yyyy"
        Me.DpDataDoc.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataDoc.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataDoc.Location = New System.Drawing.Point(464, 5)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(107, 21)
        Me.DpDataDoc.TabIndex = 13
        '
        'lbErrosSeries
        '
        Me.lbErrosSeries.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbErrosSeries.ForeColor = System.Drawing.Color.DarkOrange
        Me.lbErrosSeries.Location = New System.Drawing.Point(24, 1)
        Me.lbErrosSeries.Name = "lbErrosSeries"
        Me.lbErrosSeries.Size = New System.Drawing.Size(361, 53)
        Me.lbErrosSeries.TabIndex = 3
        Me.lbErrosSeries.Text = "Existem séries inválidas para a data do documento"
        Me.lbErrosSeries.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btConfigurarSeries
        '
        Me.btConfigurarSeries.BackColor = System.Drawing.Color.White
        Me.btConfigurarSeries.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btConfigurarSeries.ForeColor = System.Drawing.Color.Blue
        Me.btConfigurarSeries.Location = New System.Drawing.Point(391, 16)
        Me.btConfigurarSeries.Name = "btConfigurarSeries"
        Me.btConfigurarSeries.Size = New System.Drawing.Size(142, 25)
        Me.btConfigurarSeries.TabIndex = 12
        Me.btConfigurarSeries.Text = "Configurar séries"
        '
        'pnlSeriesInvalidas
        '
        Me.pnlSeriesInvalidas.Controls.Add(Me.lbErrosSeries)
        Me.pnlSeriesInvalidas.Controls.Add(Me.btConfigurarSeries)
        Me.pnlSeriesInvalidas.Location = New System.Drawing.Point(8, 340)
        Me.pnlSeriesInvalidas.Name = "pnlSeriesInvalidas"
        Me.pnlSeriesInvalidas.Size = New System.Drawing.Size(562, 55)
        Me.pnlSeriesInvalidas.TabIndex = 19
        Me.pnlSeriesInvalidas.Visible = False
        '
        'PnlValorEntregue
        '
        Me.PnlValorEntregue.Controls.Add(Me.txtExcesso)
        Me.PnlValorEntregue.Controls.Add(Me.Label7)
        Me.PnlValorEntregue.Controls.Add(Me.Label8)
        Me.PnlValorEntregue.Controls.Add(Me.txtValorEntregue)
        Me.PnlValorEntregue.Location = New System.Drawing.Point(-5, 104)
        Me.PnlValorEntregue.Name = "PnlValorEntregue"
        Me.PnlValorEntregue.Size = New System.Drawing.Size(783, 27)
        Me.PnlValorEntregue.TabIndex = 20
        Me.PnlValorEntregue.Visible = False
        '
        'txtExcesso
        '
        Me.txtExcesso.AllowDrag = False
        Me.txtExcesso.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtExcesso.Location = New System.Drawing.Point(329, 4)
        Me.txtExcesso.Name = "txtExcesso"
        Me.txtExcesso.ReadOnly = True
        Me.txtExcesso.Size = New System.Drawing.Size(79, 20)
        Me.txtExcesso.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(10, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 17)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Valor entregue"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(216, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 17)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Valor excesso"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtValorEntregue
        '
        Me.txtValorEntregue.AllowDrag = False
        Me.txtValorEntregue.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtValorEntregue.Location = New System.Drawing.Point(123, 4)
        Me.txtValorEntregue.Name = "txtValorEntregue"
        Me.txtValorEntregue.Size = New System.Drawing.Size(79, 20)
        Me.txtValorEntregue.TabIndex = 13
        '
        'lbInfoValExcesso
        '
        Me.lbInfoValExcesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInfoValExcesso.ForeColor = System.Drawing.Color.DarkOrange
        Me.lbInfoValExcesso.Location = New System.Drawing.Point(8, 399)
        Me.lbInfoValExcesso.Name = "lbInfoValExcesso"
        Me.lbInfoValExcesso.Size = New System.Drawing.Size(770, 23)
        Me.lbInfoValExcesso.TabIndex = 3
        Me.lbInfoValExcesso.Text = "O valor em excesso irá criar um documento automático VEC. Este valor terá que ser " & _
    "positivo"
        Me.lbInfoValExcesso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbInfoValExcesso.Visible = False
        '
        'txtObs
        '
        Me.txtObs.AllowDrag = False
        Me.txtObs.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtObs.Location = New System.Drawing.Point(88, 80)
        Me.txtObs.MaxLength = 255
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(531, 20)
        Me.txtObs.TabIndex = 13
        Me.txtObs.Visible = False
        '
        'lblObs
        '
        Me.lblObs.CustomTemplate = "TemporarioLegendas"
        Me.lblObs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObs.ForeColor = System.Drawing.Color.Blue
        Me.lblObs.Location = New System.Drawing.Point(5, 81)
        Me.lblObs.Name = "lblObs"
        Me.lblObs.Size = New System.Drawing.Size(80, 17)
        Me.lblObs.TabIndex = 3
        Me.lblObs.Text = "Observações"
        Me.lblObs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblObs.Visible = False
        '
        'txtCheque
        '
        Me.txtCheque.AllowDrag = False
        Me.txtCheque.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtCheque.Location = New System.Drawing.Point(83, 3)
        Me.txtCheque.MaxLength = 50
        Me.txtCheque.Name = "txtCheque"
        Me.txtCheque.Size = New System.Drawing.Size(89, 20)
        Me.txtCheque.TabIndex = 13
        '
        'pnlCheque
        '
        Me.pnlCheque.Controls.Add(Me.lblBancoCheque)
        Me.pnlCheque.Controls.Add(Me.Label3)
        Me.pnlCheque.Controls.Add(Me.txtBancoCheque)
        Me.pnlCheque.Controls.Add(Me.txtCheque)
        Me.pnlCheque.Location = New System.Drawing.Point(601, 2)
        Me.pnlCheque.Name = "pnlCheque"
        Me.pnlCheque.Size = New System.Drawing.Size(179, 51)
        Me.pnlCheque.TabIndex = 21
        Me.pnlCheque.Visible = False
        '
        'lblBancoCheque
        '
        Me.lblBancoCheque.CustomTemplate = "TemporarioLegendas"
        Me.lblBancoCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBancoCheque.ForeColor = System.Drawing.Color.Blue
        Me.lblBancoCheque.Location = New System.Drawing.Point(11, 30)
        Me.lblBancoCheque.Name = "lblBancoCheque"
        Me.lblBancoCheque.Size = New System.Drawing.Size(68, 15)
        Me.lblBancoCheque.TabIndex = 8
        Me.lblBancoCheque.Text = "Banco"
        Me.lblBancoCheque.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBancoCheque.Visible = False
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(8, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 15)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Nº Cheque"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBancoCheque
        '
        Me.txtBancoCheque.AllowDrag = False
        Me.txtBancoCheque.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtBancoCheque.Location = New System.Drawing.Point(83, 28)
        Me.txtBancoCheque.MaxLength = 50
        Me.txtBancoCheque.Name = "txtBancoCheque"
        Me.txtBancoCheque.Size = New System.Drawing.Size(89, 20)
        Me.txtBancoCheque.TabIndex = 13
        Me.txtBancoCheque.Visible = False
        '
        'JRecebimentos
        '
        Me.Controls.Add(Me.pnlCheque)
        Me.Controls.Add(Me.lblObs)
        Me.Controls.Add(Me.txtObs)
        Me.Controls.Add(Me.btAdicionarModo)
        Me.Controls.Add(Me.lbInfoValExcesso)
        Me.Controls.Add(Me.PnlValorEntregue)
        Me.Controls.Add(Me.pnlSeriesInvalidas)
        Me.Controls.Add(Me.DpDataDoc)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CmbConta)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbTipoDoc)
        Me.Controls.Add(Me.cbSerie)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNif)
        Me.Controls.Add(Me.lblCli)
        Me.Controls.Add(Me.btNovoPendente)
        Me.Controls.Add(Me.lblModoPag)
        Me.Controls.Add(Me.CmbModoPag)
        Me.Controls.Add(Me.CmbCliente)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.DGPendentes)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(783, 432)
        Me.Text = "Documentos Por Liquidar"
        CType(Me.DGPendentes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSeriesInvalidas.ResumeLayout(False)
        Me.PnlValorEntregue.ResumeLayout(False)
        Me.pnlCheque.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGPendentes As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgChkRegularizar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPendente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtContribuinte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbCliente As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents dgTValorAPagar As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents CmbModoPag As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblModoPag As Gizmox.WebGUI.Forms.Label
    Private WithEvents btNovoPendente As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtDebDireto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblCli As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNif As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents dgtObs As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn

    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cbSerie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbConta As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents lbErrosSeries As Gizmox.WebGUI.Forms.Label
    Private WithEvents btConfigurarSeries As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlSeriesInvalidas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PnlValorEntregue As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtValorEntregue As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtExcesso As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lbInfoValExcesso As Gizmox.WebGUI.Forms.Label
    Private WithEvents btAdicionarModo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtObs As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblObs As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgchkIncobravel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtCheque As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents pnlCheque As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtBancoCheque As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblBancoCheque As Gizmox.WebGUI.Forms.Label

    Public Event GravouDados As GravouDadosEventHandler
    Public Event ErroConcurrencial As ErroConcurrencialEventHandler
    Public Event GravouRecibo As GravouReciboEventHandler

End Class
