<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JCriarRemBancaria
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.dgtNIF = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtCriarCobranca = New Gizmox.WebGUI.Forms.Button()
        Me.cValor = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDataRemessa = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.DataGridViewImageColumn1 = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.DGListaDocumentos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtCliente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtMandato = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtMandatoAtivo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIBAN = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSwift = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEstado = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEstadoCobranca = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkUsar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dtDataNovaCobranca = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtTotalNovaRemessa = New Gizmox.WebGUI.Forms.TextBox()
        Me.ChkTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtNumDocs = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbMensagem = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        CType(Me.DGListaDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgtNIF
        '
        Me.dgtNIF.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNIF.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtNIF.HeaderText = "NIF"
        Me.dgtNIF.MinimumWidth = 70
        Me.dgtNIF.Name = "dgtNIF"
        Me.dgtNIF.ReadOnly = True
        Me.dgtNIF.Width = 70
        '
        'BtCriarCobranca
        '
        Me.BtCriarCobranca.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.BtCriarCobranca.BackColor = System.Drawing.Color.White
        Me.BtCriarCobranca.CustomTemplate = "BtGravar_Style"
        Me.BtCriarCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCriarCobranca.ForeColor = System.Drawing.Color.Blue
        Me.BtCriarCobranca.Location = New System.Drawing.Point(769, 356)
        Me.BtCriarCobranca.Name = "BtCriarCobranca"
        Me.BtCriarCobranca.Size = New System.Drawing.Size(26, 25)
        Me.BtCriarCobranca.TabIndex = 12
        Me.BtCriarCobranca.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtCriarCobranca, "Criar Cobrança")
        '
        'cValor
        '
        Me.cValor.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cValor.Text = "Valor"
        Me.cValor.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cValor.Width = 80
        '
        'cDataRemessa
        '
        Me.cDataRemessa.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cDataRemessa.Text = "Data"
        Me.cDataRemessa.Width = 120
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DataGridViewImageColumn1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewImageColumn1.HeaderText = " "
        Me.DataGridViewImageColumn1.MinimumWidth = 25
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Width = 25
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Theme = ""
        '
        'DGListaDocumentos
        '
        Me.DGListaDocumentos.AllowDrag = False
        Me.DGListaDocumentos.AllowUserToAddRows = False
        Me.DGListaDocumentos.AllowUserToDeleteRows = False
        Me.DGListaDocumentos.AllowUserToResizeColumns = False
        Me.DGListaDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGListaDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGListaDocumentos.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGListaDocumentos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGListaDocumentos.BackgroundColor = System.Drawing.Color.White
        Me.DGListaDocumentos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGListaDocumentos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGListaDocumentos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGListaDocumentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGListaDocumentos.ColumnHeadersHeight = 26
        Me.DGListaDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtCliente, Me.dgtNIF, Me.dgtDocumento, Me.dgtMandato, Me.dgtMandatoAtivo, Me.dgtIBAN, Me.dgtSwift, Me.dgtEstado, Me.dgtEstadoCobranca, Me.dgtTotal, Me.dgChkUsar})
        Me.DGListaDocumentos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGListaDocumentos.ItemsPerPage = 30
        Me.DGListaDocumentos.Location = New System.Drawing.Point(5, 95)
        Me.DGListaDocumentos.Name = "DGListaDocumentos"
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGListaDocumentos.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DGListaDocumentos.RowHeadersVisible = False
        Me.DGListaDocumentos.RowHeadersWidth = 50
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGListaDocumentos.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DGListaDocumentos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGListaDocumentos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGListaDocumentos.Size = New System.Drawing.Size(790, 210)
        Me.DGListaDocumentos.TabIndex = 0
        Me.DGListaDocumentos.UseInternalPaging = False
        '
        'dgtCliente
        '
        Me.dgtCliente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtCliente.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtCliente.HeaderText = "Cliente"
        Me.dgtCliente.MinimumWidth = 90
        Me.dgtCliente.Name = "dgtCliente"
        Me.dgtCliente.ReadOnly = True
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtDocumento.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtDocumento.HeaderText = "Doc."
        Me.dgtDocumento.MinimumWidth = 80
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        Me.dgtDocumento.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtDocumento.Width = 80
        '
        'dgtMandato
        '
        Me.dgtMandato.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtMandato.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtMandato.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtMandato.HeaderText = "Mandato"
        Me.dgtMandato.MinimumWidth = 80
        Me.dgtMandato.Name = "dgtMandato"
        Me.dgtMandato.ReadOnly = True
        Me.dgtMandato.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtMandato.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtMandato.Width = 80
        '
        'dgtMandatoAtivo
        '
        Me.dgtMandatoAtivo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtMandatoAtivo.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtMandatoAtivo.HeaderText = "Mand. Ativo"
        Me.dgtMandatoAtivo.MinimumWidth = 80
        Me.dgtMandatoAtivo.Name = "dgtMandatoAtivo"
        Me.dgtMandatoAtivo.ReadOnly = True
        Me.dgtMandatoAtivo.Width = 80
        '
        'dgtIBAN
        '
        Me.dgtIBAN.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtIBAN.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtIBAN.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtIBAN.HeaderText = "IBAN"
        Me.dgtIBAN.MinimumWidth = 80
        Me.dgtIBAN.Name = "dgtIBAN"
        Me.dgtIBAN.ReadOnly = True
        Me.dgtIBAN.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtIBAN.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtIBAN.Width = 80
        '
        'dgtSwift
        '
        Me.dgtSwift.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtSwift.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtSwift.HeaderText = "BIC"
        Me.dgtSwift.MinimumWidth = 60
        Me.dgtSwift.Name = "dgtSwift"
        Me.dgtSwift.ReadOnly = True
        Me.dgtSwift.Width = 60
        '
        'dgtEstado
        '
        Me.dgtEstado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEstado.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtEstado.HeaderText = "Mensagem"
        Me.dgtEstado.MinimumWidth = 80
        Me.dgtEstado.Name = "dgtEstado"
        Me.dgtEstado.ReadOnly = True
        Me.dgtEstado.Width = 80
        '
        'dgtEstadoCobranca
        '
        Me.dgtEstadoCobranca.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtEstadoCobranca.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtEstadoCobranca.HeaderText = "Est."
        Me.dgtEstadoCobranca.MinimumWidth = 50
        Me.dgtEstadoCobranca.Name = "dgtEstadoCobranca"
        Me.dgtEstadoCobranca.ReadOnly = True
        Me.dgtEstadoCobranca.Width = 50
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 60
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Width = 60
        '
        'dgChkUsar
        '
        Me.dgChkUsar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.NullValue = False
        Me.dgChkUsar.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgChkUsar.HeaderText = " "
        Me.dgChkUsar.MinimumWidth = 25
        Me.dgChkUsar.Name = "dgChkUsar"
        Me.dgChkUsar.Width = 25
        '
        'dtDataNovaCobranca
        '
        Me.dtDataNovaCobranca.CustomFormat = "dd-MM-yyyy"
        Me.dtDataNovaCobranca.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dtDataNovaCobranca.Location = New System.Drawing.Point(104, 25)
        Me.dtDataNovaCobranca.Name = "dtDataNovaCobranca"
        Me.dtDataNovaCobranca.Size = New System.Drawing.Size(119, 21)
        Me.dtDataNovaCobranca.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(7, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 20)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Data Cobrança"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.Label2.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(629, 318)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Total"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTotalNovaRemessa
        '
        Me.txtTotalNovaRemessa.AllowDrag = False
        Me.txtTotalNovaRemessa.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.txtTotalNovaRemessa.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtTotalNovaRemessa.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtTotalNovaRemessa.Location = New System.Drawing.Point(692, 318)
        Me.txtTotalNovaRemessa.Name = "txtTotalNovaRemessa"
        Me.txtTotalNovaRemessa.ReadOnly = True
        Me.txtTotalNovaRemessa.Size = New System.Drawing.Size(103, 20)
        Me.txtTotalNovaRemessa.TabIndex = 1
        Me.txtTotalNovaRemessa.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'ChkTodos
        '
        Me.ChkTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkTodos.Location = New System.Drawing.Point(675, 78)
        Me.ChkTodos.Name = "ChkTodos"
        Me.ChkTodos.Size = New System.Drawing.Size(120, 17)
        Me.ChkTodos.TabIndex = 9
        Me.ChkTodos.Text = "Selecionar todos"
        '
        'txtNumDocs
        '
        Me.txtNumDocs.AllowDrag = False
        Me.txtNumDocs.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtNumDocs.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtNumDocs.Location = New System.Drawing.Point(132, 319)
        Me.txtNumDocs.Name = "txtNumDocs"
        Me.txtNumDocs.ReadOnly = True
        Me.txtNumDocs.Size = New System.Drawing.Size(103, 20)
        Me.txtNumDocs.TabIndex = 1
        Me.txtNumDocs.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(8, 318)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 20)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Nº de Documentos"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbMensagem
        '
        Me.CmbMensagem.AllowDrag = False
        Me.CmbMensagem.CustomTemplate = "TemporarioComboBox"
        Me.CmbMensagem.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbMensagem.DropDownWidth = 546
        Me.CmbMensagem.FormattingEnabled = True
        Me.CmbMensagem.Location = New System.Drawing.Point(90, 22)
        Me.CmbMensagem.Name = "CmbMensagem"
        Me.CmbMensagem.Size = New System.Drawing.Size(326, 21)
        Me.CmbMensagem.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(10, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Mensagem"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.dtDataNovaCobranca)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(242, 58)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados para Cobrança"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.CmbMensagem)
        Me.GroupBox2.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox2.Location = New System.Drawing.Point(341, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(454, 68)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filtros"
        '
        'JCriarRemBancaria
        '
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNumDocs)
        Me.Controls.Add(Me.ChkTodos)
        Me.Controls.Add(Me.BtCriarCobranca)
        Me.Controls.Add(Me.txtTotalNovaRemessa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DGListaDocumentos)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(800, 397)
        Me.Text = "Cobranças Bancárias / Débitos Diretos"
        CType(Me.DGListaDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents cValor As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDataRemessa As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents DataGridViewImageColumn1 As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Private WithEvents DGListaDocumentos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtCliente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtMandato As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtIBAN As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtSwift As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEstado As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dtDataNovaCobranca As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtTotalNovaRemessa As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtCriarCobranca As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgChkUsar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ChkTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtNumDocs As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtEstadoCobranca As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CmbMensagem As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtMandatoAtivo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents dgtNIF As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
