<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CobrancasBancarias
    Inherits MilaLia.Core.Web.UserControlBase

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer 
    Private components As System.ComponentModel.IContainer
    ' NOTE: The following procedure is required by the Control Designer 
    ' It can be modified using the Control Designer.  
    ' Do not modify it using the code editor. 
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtImportarRelatorio = New Gizmox.WebGUI.Forms.Button()
        Me.BtCriarCobranca = New Gizmox.WebGUI.Forms.Button()
        Me.btReCobrarInvalidas = New Gizmox.WebGUI.Forms.Button()
        Me.btNovasCobrancas = New Gizmox.WebGUI.Forms.Button()
        Me.btExcel = New Gizmox.WebGUI.Forms.Button()
        Me.cData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDocumento = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDataCobranca = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cEstado = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cTotal = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cReferencia = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cSEPA = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cImportar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cReExportar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.LVRemessa = New Gizmox.WebGUI.Forms.ListView()
        Me.cRejeitado = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.TxtTotalRemessas = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.TabRemessas = New Gizmox.WebGUI.Forms.TabPage()
        Me.btRecibos = New Gizmox.WebGUI.Forms.Button()
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabNovasCobrancas = New Gizmox.WebGUI.Forms.TabPage()
        Me.dtDataNovaCobranca = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtTotalNovaRemessa = New Gizmox.WebGUI.Forms.TextBox()
        Me.DGListaDocumentos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtCliente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtMandato = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIBAN = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSwift = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEstado = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.CmbEstados = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbMensagem = New Gizmox.WebGUI.Forms.ComboBox()
        Me.DpDataCobIni = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.dpDataCobFinal = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.txtMandato = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox()
        DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.TabRemessas.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabNovasCobrancas.SuspendLayout()
        CType(Me.DGListaDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        DataGridViewTextBoxColumn1.HeaderText = "NIF"
        DataGridViewTextBoxColumn1.MinimumWidth = 80
        DataGridViewTextBoxColumn1.Name = "dgtNIF"
        DataGridViewTextBoxColumn1.ReadOnly = True
        DataGridViewTextBoxColumn1.Width = 80
        '
        'BtImportarRelatorio
        '
        Me.BtImportarRelatorio.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImportarRelatorio.BackColor = System.Drawing.Color.White
        Me.BtImportarRelatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImportarRelatorio.ForeColor = System.Drawing.Color.Blue
        Me.BtImportarRelatorio.Location = New System.Drawing.Point(769, 2)
        Me.BtImportarRelatorio.Name = "BtImportarRelatorio"
        Me.BtImportarRelatorio.Size = New System.Drawing.Size(26, 25)
        Me.BtImportarRelatorio.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtImportarRelatorio, "Importar Relatórios. Ficheiro Zip com os relatórios")
        '
        'BtCriarCobranca
        '
        Me.BtCriarCobranca.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtCriarCobranca.BackColor = System.Drawing.Color.White
        Me.BtCriarCobranca.CustomTemplate = "BtGravar_Style"
        Me.BtCriarCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCriarCobranca.ForeColor = System.Drawing.Color.Blue
        Me.BtCriarCobranca.Location = New System.Drawing.Point(756, 10)
        Me.BtCriarCobranca.Name = "BtCriarCobranca"
        Me.BtCriarCobranca.Size = New System.Drawing.Size(26, 25)
        Me.BtCriarCobranca.TabIndex = 12
        Me.BtCriarCobranca.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtCriarCobranca, "Criar Cobrança")
        '
        'btReCobrarInvalidas
        '
        Me.btReCobrarInvalidas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btReCobrarInvalidas.BackColor = System.Drawing.Color.White
        Me.btReCobrarInvalidas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btReCobrarInvalidas.ForeColor = System.Drawing.Color.Blue
        Me.btReCobrarInvalidas.Location = New System.Drawing.Point(743, 2)
        Me.btReCobrarInvalidas.Name = "btReCobrarInvalidas"
        Me.btReCobrarInvalidas.Size = New System.Drawing.Size(26, 25)
        Me.btReCobrarInvalidas.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btReCobrarInvalidas, "Recobrar documentos rejeitados")
        '
        'btNovasCobrancas
        '
        Me.btNovasCobrancas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btNovasCobrancas.BackColor = System.Drawing.Color.White
        Me.btNovasCobrancas.CustomTemplate = "BtAdicionar_Style"
        Me.btNovasCobrancas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btNovasCobrancas.ForeColor = System.Drawing.Color.Blue
        Me.btNovasCobrancas.Location = New System.Drawing.Point(717, 2)
        Me.btNovasCobrancas.Name = "btNovasCobrancas"
        Me.btNovasCobrancas.Size = New System.Drawing.Size(26, 25)
        Me.btNovasCobrancas.TabIndex = 12
        Me.btNovasCobrancas.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btNovasCobrancas, "Novas Cobranças")
        '
        'btExcel
        '
        Me.btExcel.BackColor = System.Drawing.Color.White
        Me.btExcel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btExcel.ForeColor = System.Drawing.Color.Blue
        Me.btExcel.Location = New System.Drawing.Point(674, 2)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(25, 25)
        Me.btExcel.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btExcel, "Exportar para ficheiro Excel")
        '
        'cData
        '
        Me.cData.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Center
        Me.cData.Image = Nothing
        Me.cData.Text = "Data"
        Me.cData.Width = 78
        '
        'cDocumento
        '
        Me.cDocumento.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Center
        Me.cDocumento.Image = Nothing
        Me.cDocumento.Text = "Documento"
        Me.cDocumento.Width = 87
        '
        'cDataCobranca
        '
        Me.cDataCobranca.Image = Nothing
        Me.cDataCobranca.Text = "Data Cobrança"
        Me.cDataCobranca.Width = 93
        '
        'cEstado
        '
        Me.cEstado.Image = Nothing
        Me.cEstado.Text = "Estado"
        Me.cEstado.Width = 150
        '
        'cTotal
        '
        Me.cTotal.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Center
        Me.cTotal.Image = Nothing
        Me.cTotal.Text = "Valor"
        Me.cTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cTotal.Width = 64
        '
        'cReferencia
        '
        Me.cReferencia.Image = Nothing
        Me.cReferencia.Text = "Referência"
        Me.cReferencia.Width = 140
        '
        'cSEPA
        '
        Me.cSEPA.Image = Nothing
        Me.cSEPA.Text = ""
        Me.cSEPA.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cSEPA.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.cSEPA.Width = 25
        '
        'cImportar
        '
        Me.cImportar.Image = Nothing
        Me.cImportar.Text = ""
        Me.cImportar.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cImportar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.cImportar.Width = 25
        '
        'cReExportar
        '
        Me.cReExportar.Image = Nothing
        Me.cReExportar.Text = ""
        Me.cReExportar.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cReExportar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.cReExportar.Width = 25
        '
        'LVRemessa
        '
        Me.LVRemessa.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.LVRemessa.AutoGenerateColumns = True
        Me.LVRemessa.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cData, Me.cDocumento, Me.cDataCobranca, Me.cEstado, Me.cRejeitado, Me.cTotal, Me.cReferencia, Me.cSEPA, Me.cImportar, Me.cReExportar})
        Me.LVRemessa.CustomTemplate = "LVHeaderStyle"
        Me.LVRemessa.DataMember = Nothing
        Me.LVRemessa.FullRowSelect = True
        Me.LVRemessa.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVRemessa.ItemsPerPage = 200
        Me.LVRemessa.Location = New System.Drawing.Point(3, 0)
        Me.LVRemessa.Name = "LVRemessa"
        Me.LVRemessa.ShowItemToolTips = False
        Me.LVRemessa.Size = New System.Drawing.Size(777, 207)
        Me.LVRemessa.TabIndex = 8
        Me.LVRemessa.UseInternalPaging = True
        '
        'cRejeitado
        '
        Me.cRejeitado.Image = Nothing
        Me.cRejeitado.Text = "Rejeitado"
        Me.cRejeitado.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cRejeitado.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.cRejeitado.Width = 64
        '
        'TxtTotalRemessas
        '
        Me.TxtTotalRemessas.AllowDrag = False
        Me.TxtTotalRemessas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotalRemessas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotalRemessas.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotalRemessas.Location = New System.Drawing.Point(679, 210)
        Me.TxtTotalRemessas.Name = "TxtTotalRemessas"
        Me.TxtTotalRemessas.ReadOnly = True
        Me.TxtTotalRemessas.Size = New System.Drawing.Size(103, 20)
        Me.TxtTotalRemessas.TabIndex = 1
        Me.TxtTotalRemessas.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.[Right]
        '
        'Label3
        '
        Me.Label3.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label3.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(616, 210)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Total"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabRemessas
        '
        Me.TabRemessas.Controls.Add(Me.btRecibos)
        Me.TabRemessas.Controls.Add(Me.LVRemessa)
        Me.TabRemessas.Controls.Add(Me.TxtTotalRemessas)
        Me.TabRemessas.Controls.Add(Me.Label3)
        Me.TabRemessas.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.TabRemessas.Location = New System.Drawing.Point(4, 22)
        Me.TabRemessas.Name = "TabRemessas"
        Me.TabRemessas.Size = New System.Drawing.Size(782, 240)
        Me.TabRemessas.TabIndex = 0
        Me.TabRemessas.Text = "Cobranças"
        '
        'btRecibos
        '
        Me.btRecibos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btRecibos.BackColor = System.Drawing.Color.White
        Me.btRecibos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRecibos.ForeColor = System.Drawing.Color.Blue
        Me.btRecibos.Location = New System.Drawing.Point(476, 210)
        Me.btRecibos.Name = "btRecibos"
        Me.btRecibos.Size = New System.Drawing.Size(87, 25)
        Me.btRecibos.TabIndex = 12
        Me.btRecibos.Text = "Recibos"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabRemessas)
        Me.TabControl1.Controls.Add(Me.TabNovasCobrancas)
        Me.TabControl1.Location = New System.Drawing.Point(5, 95)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(790, 266)
        Me.TabControl1.TabIndex = 14
        '
        'TabNovasCobrancas
        '
        Me.TabNovasCobrancas.Controls.Add(Me.BtCriarCobranca)
        Me.TabNovasCobrancas.Controls.Add(Me.dtDataNovaCobranca)
        Me.TabNovasCobrancas.Controls.Add(Me.Label4)
        Me.TabNovasCobrancas.Controls.Add(Me.Label2)
        Me.TabNovasCobrancas.Controls.Add(Me.txtTotalNovaRemessa)
        Me.TabNovasCobrancas.Controls.Add(Me.DGListaDocumentos)
        Me.TabNovasCobrancas.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.TabNovasCobrancas.Location = New System.Drawing.Point(0, 0)
        Me.TabNovasCobrancas.Name = "TabNovasCobrancas"
        Me.TabNovasCobrancas.Size = New System.Drawing.Size(782, 240)
        Me.TabNovasCobrancas.TabIndex = 1
        Me.TabNovasCobrancas.Text = "Novas Cobranças"
        '
        'dtDataNovaCobranca
        '
        Me.dtDataNovaCobranca.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dtDataNovaCobranca.CustomFormat = "dd-MM-yyyy"
        Me.dtDataNovaCobranca.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dtDataNovaCobranca.Location = New System.Drawing.Point(101, 10)
        Me.dtDataNovaCobranca.Name = "dtDataNovaCobranca"
        Me.dtDataNovaCobranca.Size = New System.Drawing.Size(119, 21)
        Me.dtDataNovaCobranca.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(4, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 20)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Data Cobrança"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label2.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(616, 266)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Total"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTotalNovaRemessa
        '
        Me.txtTotalNovaRemessa.AllowDrag = False
        Me.txtTotalNovaRemessa.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtTotalNovaRemessa.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtTotalNovaRemessa.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtTotalNovaRemessa.Location = New System.Drawing.Point(679, 266)
        Me.txtTotalNovaRemessa.Name = "txtTotalNovaRemessa"
        Me.txtTotalNovaRemessa.ReadOnly = True
        Me.txtTotalNovaRemessa.Size = New System.Drawing.Size(103, 20)
        Me.txtTotalNovaRemessa.TabIndex = 1
        Me.txtTotalNovaRemessa.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.[Right]
        '
        'DGListaDocumentos
        '
        Me.DGListaDocumentos.AllowDrag = False
        Me.DGListaDocumentos.AllowUserToAddRows = False
        Me.DGListaDocumentos.AllowUserToDeleteRows = False
        Me.DGListaDocumentos.AllowUserToResizeColumns = False
        Me.DGListaDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGListaDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DGListaDocumentos.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGListaDocumentos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGListaDocumentos.BackgroundColor = System.Drawing.Color.White
        Me.DGListaDocumentos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGListaDocumentos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGListaDocumentos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGListaDocumentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGListaDocumentos.ColumnHeadersHeight = 26
        Me.DGListaDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtCliente, DataGridViewTextBoxColumn1, Me.dgtDocumento, Me.dgtMandato, Me.dgtIBAN, Me.dgtSwift, Me.dgtEstado, Me.dgtTotal})
        Me.DGListaDocumentos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGListaDocumentos.ItemsPerPage = 30
        Me.DGListaDocumentos.Location = New System.Drawing.Point(3, 55)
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
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGListaDocumentos.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DGListaDocumentos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGListaDocumentos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGListaDocumentos.Size = New System.Drawing.Size(779, 204)
        Me.DGListaDocumentos.TabIndex = 0
        Me.DGListaDocumentos.UseInternalPaging = False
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
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtDocumento.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.MinimumWidth = 80
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        Me.dgtDocumento.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtDocumento.Width = 80
        '
        'dgtMandato
        '
        Me.dgtMandato.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtMandato.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtMandato.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtMandato.HeaderText = "Mandato"
        Me.dgtMandato.MinimumWidth = 80
        Me.dgtMandato.Name = "dgtMandato"
        Me.dgtMandato.ReadOnly = True
        Me.dgtMandato.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtMandato.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtMandato.Width = 80
        '
        'dgtIBAN
        '
        Me.dgtIBAN.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtIBAN.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtIBAN.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtIBAN.HeaderText = "IBAN"
        Me.dgtIBAN.MinimumWidth = 100
        Me.dgtIBAN.Name = "dgtIBAN"
        Me.dgtIBAN.ReadOnly = True
        Me.dgtIBAN.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtIBAN.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtSwift
        '
        Me.dgtSwift.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtSwift.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtSwift.HeaderText = "Swift-BIC"
        Me.dgtSwift.MinimumWidth = 70
        Me.dgtSwift.Name = "dgtSwift"
        Me.dgtSwift.ReadOnly = True
        Me.dgtSwift.Width = 70
        '
        'dgtEstado
        '
        Me.dgtEstado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEstado.HeaderText = "Mensagem"
        Me.dgtEstado.MinimumWidth = 100
        Me.dgtEstado.Name = "dgtEstado"
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 60
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.Width = 60
        '
        'OpenFileDialog1
        '
        '
        'CmbEstados
        '
        Me.CmbEstados.AllowDrag = False
        Me.CmbEstados.CustomTemplate = "TemporarioComboBox"
        Me.CmbEstados.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbEstados.FormattingEnabled = True
        Me.CmbEstados.Location = New System.Drawing.Point(84, 4)
        Me.CmbEstados.Name = "CmbEstados"
        Me.CmbEstados.Size = New System.Drawing.Size(233, 21)
        Me.CmbEstados.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(9, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Estados"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(339, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Mensagem"
        '
        'CmbMensagem
        '
        Me.CmbMensagem.AllowDrag = False
        Me.CmbMensagem.CustomTemplate = "TemporarioComboBox"
        Me.CmbMensagem.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbMensagem.DropDownWidth = 546
        Me.CmbMensagem.FormattingEnabled = True
        Me.CmbMensagem.Location = New System.Drawing.Point(419, 4)
        Me.CmbMensagem.Name = "CmbMensagem"
        Me.CmbMensagem.Size = New System.Drawing.Size(246, 21)
        Me.CmbMensagem.TabIndex = 2
        '
        'DpDataCobIni
        '
        Me.DpDataCobIni.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataCobIni.CustomFormat = "dd-MM-yyyy"
        Me.DpDataCobIni.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataCobIni.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataCobIni.Location = New System.Drawing.Point(79, 20)
        Me.DpDataCobIni.Name = "DpDataCobIni"
        Me.DpDataCobIni.Size = New System.Drawing.Size(86, 21)
        Me.DpDataCobIni.TabIndex = 12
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.dpDataCobFinal)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.DpDataCobIni)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(5, 33)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(322, 48)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Data de Cobrança"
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
        'dpDataCobFinal
        '
        Me.dpDataCobFinal.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dpDataCobFinal.CustomFormat = "dd-MM-yyyy"
        Me.dpDataCobFinal.CustomTemplate = "TemporarioDateTimePicker"
        Me.dpDataCobFinal.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataCobFinal.Location = New System.Drawing.Point(229, 20)
        Me.dpDataCobFinal.Name = "dpDataCobFinal"
        Me.dpDataCobFinal.Size = New System.Drawing.Size(83, 21)
        Me.dpDataCobFinal.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(339, 57)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Mandato Nº"
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(511, 57)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Cliente"
        '
        'txtMandato
        '
        Me.txtMandato.AllowDrag = False
        Me.txtMandato.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMandato.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMandato.Location = New System.Drawing.Point(419, 54)
        Me.txtMandato.Name = "txtMandato"
        Me.txtMandato.Size = New System.Drawing.Size(80, 20)
        Me.txtMandato.TabIndex = 1
        '
        'txtCliente
        '
        Me.txtCliente.AllowDrag = False
        Me.txtCliente.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtCliente.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtCliente.Location = New System.Drawing.Point(575, 54)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(220, 20)
        Me.txtCliente.TabIndex = 1
        '
        'CobrancasBancarias
        '
        Me.Controls.Add(Me.btExcel)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.txtMandato)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btNovasCobrancas)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btReCobrarInvalidas)
        Me.Controls.Add(Me.CmbMensagem)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtImportarRelatorio)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CmbEstados)
        Me.Controls.Add(Me.TabControl1)
        Me.Size = New System.Drawing.Size(804, 366)
        Me.TabRemessas.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabNovasCobrancas.ResumeLayout(False)
        CType(Me.DGListaDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents cData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDocumento As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDataCobranca As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cEstado As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cTotal As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cReferencia As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cSEPA As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cImportar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cReExportar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents LVRemessa As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents TxtTotalRemessas As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TabRemessas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents CmbEstados As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cRejeitado As Gizmox.WebGUI.Forms.ColumnHeader
    Private WithEvents BtImportarRelatorio As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbMensagem As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents TabNovasCobrancas As Gizmox.WebGUI.Forms.TabPage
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
    Private WithEvents btReCobrarInvalidas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DpDataCobIni As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dpDataCobFinal As Gizmox.WebGUI.Forms.DateTimePicker
    Private WithEvents btNovasCobrancas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMandato As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btRecibos As Gizmox.WebGUI.Forms.Button
    Private WithEvents btExcel As Gizmox.WebGUI.Forms.Button

End Class
