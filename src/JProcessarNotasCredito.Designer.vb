<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JProcessarNotasCredito
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.DGLinhas = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEntidade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtRespFinanceiro = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkProcessar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.txtObs = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbSerie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.lblValor = New Gizmox.WebGUI.Forms.Label()
        Me.txtValor = New Gizmox.WebGUI.Forms.TextBox()
        Me.cmbTipoDocumento = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.lbErrosSeries = New Gizmox.WebGUI.Forms.Label()
        Me.btConfigurarSeries = New Gizmox.WebGUI.Forms.Button()
        Me.pnlSeriesInvalidas = New Gizmox.WebGUI.Forms.Panel()
        Me.chkMarcarDesmarcar = New Gizmox.WebGUI.Forms.CheckBox()
        Me.cmbNome = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbResp = New Gizmox.WebGUI.Forms.ComboBox()
        CType(Me.DGLinhas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSeriesInvalidas.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtGravar
        '
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(906, 360)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 12
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Gravar")
        '
        'DGLinhas
        '
        Me.DGLinhas.AllowDrag = False
        Me.DGLinhas.AllowUserToAddRows = False
        Me.DGLinhas.AllowUserToDeleteRows = False
        Me.DGLinhas.AllowUserToResizeColumns = False
        Me.DGLinhas.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLinhas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGLinhas.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGLinhas.BackgroundColor = System.Drawing.Color.White
        Me.DGLinhas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGLinhas.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGLinhas.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLinhas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGLinhas.ColumnHeadersHeight = 26
        Me.DGLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDocumento, Me.dgtEntidade, Me.dgtNome, Me.dgtRespFinanceiro, Me.dgTDescricao, Me.dgtTotal, Me.dgChkProcessar, Me.DataGridViewTextBoxColumn1})
        Me.DGLinhas.CustomTemplate = "TemporarioNovoStyle"
        Me.DGLinhas.ItemsPerPage = 30
        Me.DGLinhas.Location = New System.Drawing.Point(5, 102)
        Me.DGLinhas.Name = "DGLinhas"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLinhas.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGLinhas.RowHeadersVisible = False
        Me.DGLinhas.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGLinhas.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGLinhas.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLinhas.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGLinhas.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGLinhas.Size = New System.Drawing.Size(927, 214)
        Me.DGLinhas.TabIndex = 0
        Me.DGLinhas.UseInternalPaging = False
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.MinimumWidth = 80
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        Me.dgtDocumento.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtDocumento.Width = 80
        '
        'dgtEntidade
        '
        Me.dgtEntidade.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEntidade.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtEntidade.HeaderText = "Entidade"
        Me.dgtEntidade.MinimumWidth = 50
        Me.dgtEntidade.Name = "dgtEntidade"
        Me.dgtEntidade.ReadOnly = True
        Me.dgtEntidade.Width = 70
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Width = 190
        '
        'dgtRespFinanceiro
        '
        Me.dgtRespFinanceiro.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtRespFinanceiro.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtRespFinanceiro.HeaderText = "Resp. Financeiro"
        Me.dgtRespFinanceiro.MinimumWidth = 50
        Me.dgtRespFinanceiro.Name = "dgtRespFinanceiro"
        Me.dgtRespFinanceiro.ReadOnly = True
        Me.dgtRespFinanceiro.Width = 190
        '
        'dgTDescricao
        '
        Me.dgTDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgTDescricao.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgTDescricao.HeaderText = "Descrição"
        Me.dgTDescricao.MinimumWidth = 80
        Me.dgTDescricao.Name = "dgTDescricao"
        Me.dgTDescricao.ReadOnly = True
        Me.dgTDescricao.Width = 208
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle10.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 80
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Width = 80
        '
        'dgChkProcessar
        '
        Me.dgChkProcessar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.NullValue = False
        Me.dgChkProcessar.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgChkProcessar.HeaderText = " "
        Me.dgChkProcessar.MinimumWidth = 25
        Me.dgChkProcessar.Name = "dgChkProcessar"
        Me.dgChkProcessar.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'txtObs
        '
        Me.txtObs.AllowDrag = False
        Me.txtObs.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtObs.Location = New System.Drawing.Point(101, 41)
        Me.txtObs.MaxLength = 255
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(439, 20)
        Me.txtObs.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(8, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 17)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Observações"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(265, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 21)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Serie"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSerie
        '
        Me.cmbSerie.AllowDrag = False
        Me.cmbSerie.CustomTemplate = "TemporarioComboBox"
        Me.cmbSerie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSerie.FormattingEnabled = True
        Me.cmbSerie.Location = New System.Drawing.Point(341, 5)
        Me.cmbSerie.Name = "cmbSerie"
        Me.cmbSerie.Size = New System.Drawing.Size(129, 21)
        Me.cmbSerie.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(489, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 21)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Data do documento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DpDataDoc
        '
        Me.DpDataDoc.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.DpDataDoc.CustomFormat = "dd-MM-yyyy"
        Me.DpDataDoc.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.DpDataDoc.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataDoc.Location = New System.Drawing.Point(623, 5)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(104, 21)
        Me.DpDataDoc.TabIndex = 2
        '
        'lblValor
        '
        Me.lblValor.CustomTemplate = "TemporarioLegendas"
        Me.lblValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValor.ForeColor = System.Drawing.Color.Blue
        Me.lblValor.Location = New System.Drawing.Point(8, 67)
        Me.lblValor.Name = "lblValor"
        Me.lblValor.Size = New System.Drawing.Size(90, 21)
        Me.lblValor.TabIndex = 3
        Me.lblValor.Text = "Valor"
        Me.lblValor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtValor
        '
        Me.txtValor.AllowDrag = False
        Me.txtValor.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtValor.Location = New System.Drawing.Point(101, 67)
        Me.txtValor.MaxLength = 8
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(70, 20)
        Me.txtValor.TabIndex = 13
        '
        'cmbTipoDocumento
        '
        Me.cmbTipoDocumento.AllowDrag = False
        Me.cmbTipoDocumento.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipoDocumento.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDocumento.FormattingEnabled = True
        Me.cmbTipoDocumento.Location = New System.Drawing.Point(101, 5)
        Me.cmbTipoDocumento.Name = "cmbTipoDocumento"
        Me.cmbTipoDocumento.Size = New System.Drawing.Size(150, 21)
        Me.cmbTipoDocumento.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(8, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Tipo Doc."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.pnlSeriesInvalidas.Location = New System.Drawing.Point(5, 331)
        Me.pnlSeriesInvalidas.Name = "pnlSeriesInvalidas"
        Me.pnlSeriesInvalidas.Size = New System.Drawing.Size(512, 55)
        Me.pnlSeriesInvalidas.TabIndex = 19
        Me.pnlSeriesInvalidas.Visible = False
        '
        'chkMarcarDesmarcar
        '
        Me.chkMarcarDesmarcar.CustomTemplate = "TemporarioCheckBox"
        Me.chkMarcarDesmarcar.ForeColor = System.Drawing.Color.Blue
        Me.chkMarcarDesmarcar.Location = New System.Drawing.Point(827, 108)
        Me.chkMarcarDesmarcar.Name = "chkMarcarDesmarcar"
        Me.chkMarcarDesmarcar.Size = New System.Drawing.Size(18, 17)
        Me.chkMarcarDesmarcar.TabIndex = 13
        '
        'cmbNome
        '
        Me.cmbNome.AllowDrag = False
        Me.cmbNome.CustomTemplate = "TemporarioComboBox"
        Me.cmbNome.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbNome.DropDownWidth = 350
        Me.cmbNome.FormattingEnabled = True
        Me.cmbNome.Location = New System.Drawing.Point(669, 40)
        Me.cmbNome.Name = "cmbNome"
        Me.cmbNome.Size = New System.Drawing.Size(263, 21)
        Me.cmbNome.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(552, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(117, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Nome"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(552, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Resp. financeiro"
        '
        'cmbResp
        '
        Me.cmbResp.AllowDrag = False
        Me.cmbResp.CustomTemplate = "TemporarioComboBox"
        Me.cmbResp.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbResp.DropDownWidth = 350
        Me.cmbResp.FormattingEnabled = True
        Me.cmbResp.Location = New System.Drawing.Point(669, 68)
        Me.cmbResp.Name = "cmbResp"
        Me.cmbResp.Size = New System.Drawing.Size(263, 21)
        Me.cmbResp.TabIndex = 1
        '
        'JProcessarNotasCredito
        '
        Me.Controls.Add(Me.cmbResp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbNome)
        Me.Controls.Add(Me.chkMarcarDesmarcar)
        Me.Controls.Add(Me.pnlSeriesInvalidas)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbTipoDocumento)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.lblValor)
        Me.Controls.Add(Me.DpDataDoc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbSerie)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtObs)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.DGLinhas)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(937, 391)
        Me.Text = "Criar notas de crédito"
        CType(Me.DGLinhas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSeriesInvalidas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGLinhas As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgTDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkProcessar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtEntidade As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtObs As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbSerie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents lblValor As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtValor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents cmbTipoDocumento As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lbErrosSeries As Gizmox.WebGUI.Forms.Label
    Private WithEvents btConfigurarSeries As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlSeriesInvalidas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkMarcarDesmarcar As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgtRespFinanceiro As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbNome As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbResp As Gizmox.WebGUI.Forms.ComboBox
End Class
