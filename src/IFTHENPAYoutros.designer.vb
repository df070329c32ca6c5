<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IFTHENPAYoutros
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtImportarRelatorio = New Gizmox.WebGUI.Forms.Button()
        Me.Button1 = New Gizmox.WebGUI.Forms.Button()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.DpDataCobIni = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.gbFiltroDatas = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.dpDataCobFinal = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.TxtTotalRemessas = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTipo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSerie = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgcEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgcChecked = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.cbxSelectAll = New Gizmox.WebGUI.Forms.CheckBox()
        Me.gbFiltroDatas.SuspendLayout()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtImportarRelatorio
        '
        Me.BtImportarRelatorio.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImportarRelatorio.BackColor = System.Drawing.Color.White
        Me.BtImportarRelatorio.CustomTemplate = "BtSoTexto"
        Me.BtImportarRelatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImportarRelatorio.ForeColor = System.Drawing.Color.Blue
        Me.BtImportarRelatorio.Location = New System.Drawing.Point(850, 30)
        Me.BtImportarRelatorio.Name = "BtImportarRelatorio"
        Me.BtImportarRelatorio.Size = New System.Drawing.Size(137, 25)
        Me.BtImportarRelatorio.TabIndex = 12
        Me.BtImportarRelatorio.Text = "Carregar pagamentos"
        Me.ToolTip1.SetToolTip(Me.BtImportarRelatorio, "Carregar pagamentos")
        '
        'Button1
        '
        Me.Button1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.CustomTemplate = "BtSoTexto"
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Location = New System.Drawing.Point(854, 338)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(133, 25)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Emitir recibos"
        Me.ToolTip1.SetToolTip(Me.Button1, "Emitir recibos")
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
        'gbFiltroDatas
        '
        Me.gbFiltroDatas.Controls.Add(Me.Label7)
        Me.gbFiltroDatas.Controls.Add(Me.dpDataCobFinal)
        Me.gbFiltroDatas.Controls.Add(Me.Label6)
        Me.gbFiltroDatas.Controls.Add(Me.DpDataCobIni)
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
        'TxtTotalRemessas
        '
        Me.TxtTotalRemessas.AllowDrag = False
        Me.TxtTotalRemessas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotalRemessas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotalRemessas.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotalRemessas.Location = New System.Drawing.Point(835, 309)
        Me.TxtTotalRemessas.Name = "TxtTotalRemessas"
        Me.TxtTotalRemessas.ReadOnly = True
        Me.TxtTotalRemessas.Size = New System.Drawing.Size(103, 20)
        Me.TxtTotalRemessas.TabIndex = 1
        Me.TxtTotalRemessas.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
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
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DG.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DG.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DG.BackgroundColor = System.Drawing.Color.White
        Me.DG.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DG.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DG.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DG.ColumnHeadersHeight = 26
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDescricao, Me.DataGridViewTextBoxColumn5, Me.dgtTipo, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn3, Me.dgtSerie, Me.dgcEditar, Me.dgcChecked})
        Me.DG.CustomTemplate = "TemporarioNovoStyle"
        Me.DG.Location = New System.Drawing.Point(13, 70)
        Me.DG.Name = "DG"
        Me.DG.RowHeadersVisible = False
        Me.DG.RowHeadersWidth = 50
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DG.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DG.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DG.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DG.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DG.Size = New System.Drawing.Size(974, 236)
        Me.DG.TabIndex = 7
        Me.DG.UseInternalPaging = False
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtDescricao.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtDescricao.FillWeight = 400.0!
        Me.dgtDescricao.HeaderText = "Nome"
        Me.dgtDescricao.MinimumWidth = 100
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        Me.dgtDescricao.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtDescricao.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtDescricao.Width = 332
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "NIF"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'dgtTipo
        '
        Me.dgtTipo.HeaderText = "Documento"
        Me.dgtTipo.MinimumWidth = 50
        Me.dgtTipo.Name = "dgtTipo"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Referência MB"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "Data "
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 80
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 80
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Data Pagamento"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 120
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 120
        '
        'dgtSerie
        '
        Me.dgtSerie.FillWeight = 80.0!
        Me.dgtSerie.HeaderText = "Valor"
        Me.dgtSerie.MinimumWidth = 80
        Me.dgtSerie.Name = "dgtSerie"
        Me.dgtSerie.ReadOnly = True
        Me.dgtSerie.ToolTipText = "Série a usar por defeito"
        Me.dgtSerie.Width = 80
        '
        'dgcEditar
        '
        Me.dgcEditar.FillWeight = 20.0!
        Me.dgcEditar.HeaderText = " "
        Me.dgcEditar.MinimumWidth = 20
        Me.dgcEditar.Name = "dgcEditar"
        Me.dgcEditar.Width = 20
        '
        'dgcChecked
        '
        Me.dgcChecked.HeaderText = " "
        Me.dgcChecked.MinimumWidth = 20
        Me.dgcChecked.Name = "dgcChecked"
        Me.dgcChecked.Width = 20
        '
        'cbxSelectAll
        '
        Me.cbxSelectAll.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.cbxSelectAll.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbxSelectAll.Location = New System.Drawing.Point(947, 76)
        Me.cbxSelectAll.Name = "cbxSelectAll"
        Me.cbxSelectAll.Size = New System.Drawing.Size(16, 17)
        Me.cbxSelectAll.TabIndex = 16
        '
        'IFTHENPAYoutros
        '
        Me.Controls.Add(Me.cbxSelectAll)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtTotalRemessas)
        Me.Controls.Add(Me.gbFiltroDatas)
        Me.Controls.Add(Me.BtImportarRelatorio)
        Me.Size = New System.Drawing.Size(1001, 366)
        Me.gbFiltroDatas.ResumeLayout(False)
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Private WithEvents BtImportarRelatorio As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DpDataCobIni As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents gbFiltroDatas As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dpDataCobFinal As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents TxtTotalRemessas As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Private WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTipo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtSerie As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcChecked As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents Button1 As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn5 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cbxSelectAll As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgcEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
End Class
