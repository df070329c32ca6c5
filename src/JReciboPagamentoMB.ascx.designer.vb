Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JReciboPagamentoMB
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.cmbConta = New Gizmox.WebGUI.Forms.ComboBox()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbModoPag = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTipo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSerie = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.cmbSerie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbTipoDoc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtCheque = New Gizmox.WebGUI.Forms.TextBox()
        Me.pnlCheque = New Gizmox.WebGUI.Forms.Panel()
        Me.lblBancoCheque = New Gizmox.WebGUI.Forms.Label()
        Me.txtBancoCheque = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkAgrupar = New Gizmox.WebGUI.Forms.CheckBox()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCheque.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtGravar
        '
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(829, 410)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 12
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Criar recibo")
        '
        'cmbConta
        '
        Me.cmbConta.AllowDrag = False
        Me.cmbConta.CustomTemplate = "TemporarioComboBox"
        Me.cmbConta.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbConta.DropDownWidth = 300
        Me.cmbConta.FormattingEnabled = True
        Me.cmbConta.Location = New System.Drawing.Point(558, 414)
        Me.cmbConta.Name = "cmbConta"
        Me.cmbConta.Size = New System.Drawing.Size(89, 25)
        Me.cmbConta.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.cmbConta, "Conta")
        Me.cmbConta.Visible = False
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(748, 351)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(107, 20)
        Me.TxtTotal.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(687, 352)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 20)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Total"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbModoPag
        '
        Me.CmbModoPag.AllowDrag = False
        Me.CmbModoPag.CustomTemplate = "TemporarioComboBox"
        Me.CmbModoPag.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbModoPag.DropDownWidth = 254
        Me.CmbModoPag.FormattingEnabled = True
        Me.CmbModoPag.Location = New System.Drawing.Point(394, 414)
        Me.CmbModoPag.Name = "CmbModoPag"
        Me.CmbModoPag.Size = New System.Drawing.Size(154, 25)
        Me.CmbModoPag.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "LegendasFonteECor"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(276, 417)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Modo Pagamento"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "LegendasFonteECor"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(31, 414)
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
        Me.DpDataDoc.Location = New System.Drawing.Point(159, 414)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(89, 21)
        Me.DpDataDoc.TabIndex = 13
        '
        'DG
        '
        Me.DG.AllowDrag = False
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeColumns = False
        Me.DG.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DG.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DG.BackgroundColor = System.Drawing.Color.White
        Me.DG.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DG.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DG.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DG.ColumnHeadersHeight = 26
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDescricao, Me.DataGridViewTextBoxColumn5, Me.dgtTipo, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn3, Me.dgtSerie})
        Me.DG.CustomTemplate = "TemporarioNovoStyle"
        Me.DG.Location = New System.Drawing.Point(18, 10)
        Me.DG.Name = "DG"
        Me.DG.RowHeadersVisible = False
        Me.DG.RowHeadersWidth = 50
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DG.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DG.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DG.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DG.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DG.Size = New System.Drawing.Size(842, 338)
        Me.DG.TabIndex = 7
        Me.DG.UseInternalPaging = False
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtDescricao.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtDescricao.HeaderText = "Nome"
        Me.dgtDescricao.MinimumWidth = 100
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        Me.dgtDescricao.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtDescricao.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn5.HeaderText = "NIF"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 80
        '
        'dgtTipo
        '
        Me.dgtTipo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtTipo.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtTipo.HeaderText = "Documento"
        Me.dgtTipo.MinimumWidth = 50
        Me.dgtTipo.Name = "dgtTipo"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn2.HeaderText = "Referência MB"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn4.HeaderText = "Data "
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn3.HeaderText = "Data Pagamento"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 120
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 120
        '
        'dgtSerie
        '
        Me.dgtSerie.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtSerie.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtSerie.HeaderText = "Valor"
        Me.dgtSerie.MinimumWidth = 100
        Me.dgtSerie.Name = "dgtSerie"
        Me.dgtSerie.ReadOnly = True
        Me.dgtSerie.ToolTipText = "Série a usar por defeito"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.BackColor = System.Drawing.Color.White
        Me.DateTimePicker1.CustomFormat = "dd-MM-yyyy"
        Me.DateTimePicker1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.DateTimePicker1.ForeColor = System.Drawing.Color.Black
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(138, 18)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(0)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(89, 24)
        Me.DateTimePicker1.TabIndex = 13
        '
        'cmbSerie
        '
        Me.cmbSerie.AllowDrag = False
        Me.cmbSerie.CustomTemplate = "TemporarioComboBox"
        Me.cmbSerie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSerie.FormattingEnabled = True
        Me.cmbSerie.Location = New System.Drawing.Point(394, 379)
        Me.cmbSerie.Name = "cmbSerie"
        Me.cmbSerie.Size = New System.Drawing.Size(154, 25)
        Me.cmbSerie.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "LegendasFonteECor"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(276, 379)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 17)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Série"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "LegendasFonteECor"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(31, 379)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Tipo Doc."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTipoDoc
        '
        Me.cmbTipoDoc.AllowDrag = False
        Me.cmbTipoDoc.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipoDoc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDoc.DropDownWidth = 280
        Me.cmbTipoDoc.FormattingEnabled = True
        Me.cmbTipoDoc.Location = New System.Drawing.Point(118, 376)
        Me.cmbTipoDoc.Name = "cmbTipoDoc"
        Me.cmbTipoDoc.Size = New System.Drawing.Size(130, 25)
        Me.cmbTipoDoc.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(7, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Nº Cheque"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCheque
        '
        Me.txtCheque.AllowDrag = False
        Me.txtCheque.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtCheque.Location = New System.Drawing.Point(80, 5)
        Me.txtCheque.MaxLength = 50
        Me.txtCheque.Name = "txtCheque"
        Me.txtCheque.Size = New System.Drawing.Size(70, 20)
        Me.txtCheque.TabIndex = 13
        '
        'pnlCheque
        '
        Me.pnlCheque.Controls.Add(Me.lblBancoCheque)
        Me.pnlCheque.Controls.Add(Me.txtBancoCheque)
        Me.pnlCheque.Controls.Add(Me.Label4)
        Me.pnlCheque.Controls.Add(Me.txtCheque)
        Me.pnlCheque.Location = New System.Drawing.Point(656, 380)
        Me.pnlCheque.Name = "pnlCheque"
        Me.pnlCheque.Size = New System.Drawing.Size(163, 60)
        Me.pnlCheque.TabIndex = 21
        Me.pnlCheque.Visible = False
        '
        'lblBancoCheque
        '
        Me.lblBancoCheque.CustomTemplate = "TemporarioLegendas"
        Me.lblBancoCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBancoCheque.ForeColor = System.Drawing.Color.Blue
        Me.lblBancoCheque.Location = New System.Drawing.Point(7, 38)
        Me.lblBancoCheque.Name = "lblBancoCheque"
        Me.lblBancoCheque.Size = New System.Drawing.Size(63, 15)
        Me.lblBancoCheque.TabIndex = 8
        Me.lblBancoCheque.Text = "Banco"
        Me.lblBancoCheque.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBancoCheque.Visible = False
        '
        'txtBancoCheque
        '
        Me.txtBancoCheque.AllowDrag = False
        Me.txtBancoCheque.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtBancoCheque.Location = New System.Drawing.Point(80, 33)
        Me.txtBancoCheque.MaxLength = 50
        Me.txtBancoCheque.Name = "txtBancoCheque"
        Me.txtBancoCheque.Size = New System.Drawing.Size(70, 20)
        Me.txtBancoCheque.TabIndex = 13
        Me.txtBancoCheque.Visible = False
        '
        'chkAgrupar
        '
        Me.chkAgrupar.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAgrupar.Location = New System.Drawing.Point(34, 355)
        Me.chkAgrupar.Name = "chkAgrupar"
        Me.chkAgrupar.Size = New System.Drawing.Size(255, 17)
        Me.chkAgrupar.TabIndex = 16
        Me.chkAgrupar.Text = "Agrupar por cliente ao criar recibo"
        Me.chkAgrupar.Visible = False
        '
        'JReciboPagamentoMB
        '
        Me.Controls.Add(Me.chkAgrupar)
        Me.Controls.Add(Me.pnlCheque)
        Me.Controls.Add(Me.cmbTipoDoc)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbConta)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbSerie)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.DpDataDoc)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CmbModoPag)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtTotal)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(884, 456)
        Me.Text = "Documentos Por Liquidar"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCheque.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents CmbModoPag As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Private WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTipo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtSerie As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbSerie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbConta As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCheque As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents pnlCheque As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents txtBancoCheque As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblBancoCheque As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkAgrupar As Gizmox.WebGUI.Forms.CheckBox
End Class
