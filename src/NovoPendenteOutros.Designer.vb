<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NovoPendenteOutros
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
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
        Me.BtProcesso = New Gizmox.WebGUI.Forms.Button()
        Me.CmbTipoDoc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.lblCli = New Gizmox.WebGUI.Forms.Label()
        Me.txtNIF = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtCriarDoc = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DGLinhasDoc = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgTDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIncidencia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIva = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        CType(Me.DGLinhasDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'BtProcesso
        Me.BtProcesso.BackColor = System.Drawing.Color.White
        Me.BtProcesso.CustomTemplate = "BtSoTexto"
        Me.BtProcesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtProcesso.ForeColor = System.Drawing.Color.Blue
        Me.BtProcesso.Location = New System.Drawing.Point(372, 8)
        Me.BtProcesso.Name = "BtProcesso"
        Me.BtProcesso.Size = New System.Drawing.Size(26, 20)
        Me.BtProcesso.TabIndex = 6
        Me.BtProcesso.Text = "..."
        'CmbTipoDoc
        Me.CmbTipoDoc.AllowDrag = False
        Me.CmbTipoDoc.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.CmbTipoDoc.CustomTemplate = "TemporarioComboBox"
        Me.CmbTipoDoc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoDoc.DropDownWidth = 250
        Me.CmbTipoDoc.FormattingEnabled = True
        Me.CmbTipoDoc.Location = New System.Drawing.Point(539, 34)
        Me.CmbTipoDoc.Name = "CmbTipoDoc"
        Me.CmbTipoDoc.Size = New System.Drawing.Size(179, 21)
        Me.CmbTipoDoc.TabIndex = 16
        'Label5
        Me.Label5.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(410, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Tipo de documento"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblCli
        Me.lblCli.CustomTemplate = "TemporarioLegendas"
        Me.lblCli.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCli.ForeColor = System.Drawing.Color.Blue
        Me.lblCli.Location = New System.Drawing.Point(10, 37)
        Me.lblCli.Name = "lblCli"
        Me.lblCli.Size = New System.Drawing.Size(69, 13)
        Me.lblCli.TabIndex = 3
        Me.lblCli.Text = "NIF"
        Me.lblCli.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'txtNIF
        Me.txtNIF.AllowDrag = False
        Me.txtNIF.CustomTemplate = "TemporarioTextBox"
        Me.txtNIF.Location = New System.Drawing.Point(82, 34)
        Me.txtNIF.MaxLength = 100
        Me.txtNIF.Name = "txtNIF"
        Me.txtNIF.ReadOnly = True
        Me.txtNIF.Size = New System.Drawing.Size(105, 20)
        Me.txtNIF.TabIndex = 4
        'TxtCliente
        Me.TxtCliente.AllowDrag = False
        Me.TxtCliente.CustomTemplate = "TemporarioTextBox"
        Me.TxtCliente.Location = New System.Drawing.Point(82, 8)
        Me.TxtCliente.MaxLength = 100
        Me.TxtCliente.Name = "TxtCliente"
        Me.TxtCliente.ReadOnly = True
        Me.TxtCliente.Size = New System.Drawing.Size(274, 20)
        Me.TxtCliente.TabIndex = 4
        'btAdicionar
        Me.btAdicionar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btAdicionar.BackColor = System.Drawing.Color.White
        Me.btAdicionar.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionar.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionar.Location = New System.Drawing.Point(692, 73)
        Me.btAdicionar.Name = "btAdicionar"
        Me.btAdicionar.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionar.TabIndex = 6
        Me.btAdicionar.Text = "+"
        'Label3
        Me.Label3.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label3.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(578, 282)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Total"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxtTotal
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(618, 278)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotal.TabIndex = 13
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        'BtCriarDoc
        Me.BtCriarDoc.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.BtCriarDoc.BackColor = System.Drawing.Color.White
        Me.BtCriarDoc.CustomTemplate = "BtGravar_Style"
        Me.BtCriarDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCriarDoc.ForeColor = System.Drawing.Color.Blue
        Me.BtCriarDoc.Location = New System.Drawing.Point(691, 304)
        Me.BtCriarDoc.Name = "BtCriarDoc"
        Me.BtCriarDoc.Size = New System.Drawing.Size(26, 25)
        Me.BtCriarDoc.TabIndex = 12
        Me.BtCriarDoc.Text = "G"
        'Label2
        Me.Label2.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(410, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Data do documento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label1
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(10, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'DpDataDoc
        Me.DpDataDoc.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DpDataDoc.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.DpDataDoc.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataDoc.CustomFormat = "dd-MM-yyyy"
        Me.DpDataDoc.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.DpDataDoc.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataDoc.Location = New System.Drawing.Point(539, 8)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(106, 21)
        Me.DpDataDoc.TabIndex = 2
        'DGLinhasDoc
        Me.DGLinhasDoc.AllowDrag = False
        Me.DGLinhasDoc.AllowUserToAddRows = False
        Me.DGLinhasDoc.AllowUserToDeleteRows = False
        Me.DGLinhasDoc.AllowUserToResizeColumns = False
        Me.DGLinhasDoc.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLinhasDoc.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGLinhasDoc.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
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
        Me.DGLinhasDoc.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgTDescricao, Me.dgtIncidencia, Me.dgtIva, Me.dgtTotal, Me.dgImgEditar, Me.dgImgApagar})
        Me.DGLinhasDoc.CustomTemplate = "TemporarioNovoStyle"
        Me.DGLinhasDoc.ItemsPerPage = 30
        Me.DGLinhasDoc.Location = New System.Drawing.Point(9, 73)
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
        Me.DGLinhasDoc.Size = New System.Drawing.Size(709, 202)
        Me.DGLinhasDoc.TabIndex = 0
        Me.DGLinhasDoc.UseInternalPaging = False
        'dgTDescricao
        Me.dgTDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgTDescricao.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgTDescricao.HeaderText = "Descrição"
        Me.dgTDescricao.MinimumWidth = 80
        Me.dgTDescricao.Name = "dgTDescricao"
        'dgtIncidencia
        Me.dgtIncidencia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtIncidencia.HeaderText = "Incidência"
        Me.dgtIncidencia.MinimumWidth = 70
        Me.dgtIncidencia.Name = "dgtIncidencia"
        Me.dgtIncidencia.Width = 70
        'dgtIva
        Me.dgtIva.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtIva.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtIva.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtIva.HeaderText = "Iva"
        Me.dgtIva.MinimumWidth = 50
        Me.dgtIva.Name = "dgtIva"
        Me.dgtIva.ReadOnly = True
        Me.dgtIva.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtIva.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtIva.Width = 50
        'dgtTotal
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 80
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.Width = 80
        'dgImgEditar
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.Width = 25
        'dgImgApagar
        Me.dgImgApagar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgApagar.HeaderText = " "
        Me.dgImgApagar.MinimumWidth = 25
        Me.dgImgApagar.Name = "dgImgApagar"
        Me.dgImgApagar.Width = 25
        'NovoPendenteOutros
        Me.Controls.Add(Me.DpDataDoc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtCriarDoc)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btAdicionar)
        Me.Controls.Add(Me.TxtCliente)
        Me.Controls.Add(Me.txtNIF)
        Me.Controls.Add(Me.lblCli)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CmbTipoDoc)
        Me.Controls.Add(Me.BtProcesso)
        Me.Controls.Add(Me.DGLinhasDoc)
        Me.Size = New System.Drawing.Size(730, 339)
        CType(Me.DGLinhasDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents BtProcesso As Gizmox.WebGUI.Forms.Button
    Friend WithEvents CmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblCli As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtCliente As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtCriarDoc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Private WithEvents DGLinhasDoc As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgTDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtIncidencia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtIva As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgImgApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
End Class
