<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JCriarRemBancariaDocs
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
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.dgtNIF = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtCriarCobranca = New Gizmox.WebGUI.Forms.Button()
        Me.chkFiltrarFRST = New Gizmox.WebGUI.Forms.CheckBox()
        Me.cValor = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDataRemessa = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.DataGridViewImageColumn1 = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.DGListaDocumentos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtCliente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtMandatoAtivo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIBAN = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSwift = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEstadoCobranca = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkUsar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgImgVerDocs = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dtDataNovaCobranca = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtTotalNovaRemessa = New Gizmox.WebGUI.Forms.TextBox()
        Me.ChkTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtNumDocs = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.dpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.btProcDocsAlt = New Gizmox.WebGUI.Forms.Button()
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
        Me.BtCriarCobranca.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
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
        'chkFiltrarFRST
        '
        Me.chkFiltrarFRST.CustomTemplate = "TemporarioCheckBox"
        Me.chkFiltrarFRST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFiltrarFRST.ForeColor = System.Drawing.Color.Blue
        Me.chkFiltrarFRST.Location = New System.Drawing.Point(11, 73)
        Me.chkFiltrarFRST.Name = "chkFiltrarFRST"
        Me.chkFiltrarFRST.Size = New System.Drawing.Size(238, 17)
        Me.chkFiltrarFRST.TabIndex = 9
        Me.chkFiltrarFRST.Text = "Mostrar documentos 1º envio"
        Me.ToolTip1.SetToolTip(Me.chkFiltrarFRST, "Se tiver mais que um documento para o mesmo mandato, no primeiro envio só permite" & _
                " enviar um documento")
        '
        'cValor
        '
        Me.cValor.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cValor.Image = Nothing
        Me.cValor.Text = "Valor"
        Me.cValor.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cValor.Width = 80
        '
        'cDataRemessa
        '
        Me.cDataRemessa.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cDataRemessa.Image = Nothing
        Me.cDataRemessa.Text = "Data"
        Me.cDataRemessa.Width = 120
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn1.HeaderText = " "
        Me.DataGridViewImageColumn1.MinimumWidth = 25
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Width = 25
        '
        'OpenFileDialog1
        '
        '
        'DGListaDocumentos
        '
        Me.DGListaDocumentos.AllowDrag = False
        Me.DGListaDocumentos.AllowUserToAddRows = False
        Me.DGListaDocumentos.AllowUserToDeleteRows = False
        Me.DGListaDocumentos.AllowUserToResizeColumns = False
        Me.DGListaDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGListaDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DGListaDocumentos.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGListaDocumentos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGListaDocumentos.BackgroundColor = System.Drawing.Color.White
        Me.DGListaDocumentos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGListaDocumentos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGListaDocumentos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGListaDocumentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGListaDocumentos.ColumnHeadersHeight = 26
        Me.DGListaDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtCliente, Me.dgtNIF, Me.dgtDocumento, Me.dgtMandatoAtivo, Me.dgtIBAN, Me.dgtSwift, Me.dgtEstadoCobranca, Me.dgtTotal, Me.dgChkUsar, Me.dgImgVerDocs})
        Me.DGListaDocumentos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGListaDocumentos.ItemsPerPage = 100
        Me.DGListaDocumentos.Location = New System.Drawing.Point(5, 95)
        Me.DGListaDocumentos.Name = "DGListaDocumentos"
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGListaDocumentos.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGListaDocumentos.RowHeadersVisible = False
        Me.DGListaDocumentos.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGListaDocumentos.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGListaDocumentos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGListaDocumentos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGListaDocumentos.Size = New System.Drawing.Size(790, 210)
        Me.DGListaDocumentos.TabIndex = 0
        '
        'dgtCliente
        '
        Me.dgtCliente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.[Fill]
        Me.dgtCliente.HeaderText = "Cliente"
        Me.dgtCliente.MinimumWidth = 90
        Me.dgtCliente.Name = "dgtCliente"
        Me.dgtCliente.ReadOnly = True
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtDocumento.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtDocumento.HeaderText = "Doc."
        Me.dgtDocumento.MinimumWidth = 80
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        Me.dgtDocumento.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtDocumento.Width = 80
        '
        'dgtMandatoAtivo
        '
        Me.dgtMandatoAtivo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtMandatoAtivo.HeaderText = "Mand. Ativo"
        Me.dgtMandatoAtivo.MinimumWidth = 80
        Me.dgtMandatoAtivo.Name = "dgtMandatoAtivo"
        Me.dgtMandatoAtivo.ReadOnly = True
        Me.dgtMandatoAtivo.Width = 80
        '
        'dgtIBAN
        '
        Me.dgtIBAN.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtIBAN.DefaultCellStyle = DataGridViewCellStyle9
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
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtSwift.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtSwift.HeaderText = "BIC"
        Me.dgtSwift.MinimumWidth = 60
        Me.dgtSwift.Name = "dgtSwift"
        Me.dgtSwift.ReadOnly = True
        Me.dgtSwift.Width = 60
        '
        'dgtEstadoCobranca
        '
        Me.dgtEstadoCobranca.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtEstadoCobranca.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtEstadoCobranca.HeaderText = "Est."
        Me.dgtEstadoCobranca.MinimumWidth = 50
        Me.dgtEstadoCobranca.Name = "dgtEstadoCobranca"
        Me.dgtEstadoCobranca.ReadOnly = True
        Me.dgtEstadoCobranca.Width = 50
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 60
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.Width = 60
        '
        'dgChkUsar
        '
        Me.dgChkUsar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkUsar.HeaderText = " "
        Me.dgChkUsar.MinimumWidth = 25
        Me.dgChkUsar.Name = "dgChkUsar"
        Me.dgChkUsar.Width = 25
        '
        'dgImgVerDocs
        '
        Me.dgImgVerDocs.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgVerDocs.HeaderText = " "
        Me.dgImgVerDocs.MinimumWidth = 25
        Me.dgImgVerDocs.Name = "dgImgVerDocs"
        Me.dgImgVerDocs.Visible = False
        Me.dgImgVerDocs.Width = 25
        '
        'dtDataNovaCobranca
        '
        Me.dtDataNovaCobranca.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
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
        Me.Label2.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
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
        Me.txtTotalNovaRemessa.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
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
        Me.ChkTodos.Location = New System.Drawing.Point(665, 73)
        Me.ChkTodos.Name = "ChkTodos"
        Me.ChkTodos.Size = New System.Drawing.Size(125, 17)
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
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.dpDataFim)
        Me.GroupBox2.Controls.Add(Me.dpDataInicio)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox2.Location = New System.Drawing.Point(336, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(454, 58)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filtros"
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(229, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Data fim"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dpDataFim
        '
        Me.dpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.dpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataFim.Location = New System.Drawing.Point(296, 25)
        Me.dpDataFim.Name = "dpDataFim"
        Me.dpDataFim.Size = New System.Drawing.Size(119, 21)
        Me.dpDataFim.TabIndex = 9
        '
        'dpDataInicio
        '
        Me.dpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.dpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataInicio.Location = New System.Drawing.Point(93, 25)
        Me.dpDataInicio.Name = "dpDataInicio"
        Me.dpDataInicio.Size = New System.Drawing.Size(119, 21)
        Me.dpDataInicio.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Data inicio"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btProcDocsAlt
        '
        Me.btProcDocsAlt.BackColor = System.Drawing.Color.White
        Me.btProcDocsAlt.CustomTemplate = "BtSoTexto"
        Me.btProcDocsAlt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcDocsAlt.ForeColor = System.Drawing.Color.Blue
        Me.btProcDocsAlt.Location = New System.Drawing.Point(10, 361)
        Me.btProcDocsAlt.Name = "btProcDocsAlt"
        Me.btProcDocsAlt.Size = New System.Drawing.Size(329, 25)
        Me.btProcDocsAlt.TabIndex = 12
        Me.btProcDocsAlt.Text = "Procurar documentos com possíveis alterações"
        Me.btProcDocsAlt.Visible = False
        '
        'JCriarRemBancariaDocs
        '
        Me.Controls.Add(Me.btProcDocsAlt)
        Me.Controls.Add(Me.chkFiltrarFRST)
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
    Private WithEvents dgtIBAN As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtSwift As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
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
    Friend WithEvents dgtMandatoAtivo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents dgtNIF As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkFiltrarFRST As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgImgVerDocs As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btProcDocsAlt As Gizmox.WebGUI.Forms.Button
End Class
