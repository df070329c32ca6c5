Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JMostraDocumentosEmail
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
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.btConfirmar = New Gizmox.WebGUI.Forms.Button()
        Me.DGEmails = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNIFent = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEmail = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btValidar = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DGEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btConfirmar
        '
        Me.btConfirmar.BackColor = System.Drawing.Color.White
        Me.btConfirmar.CustomTemplate = "BtSoTexto"
        Me.btConfirmar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btConfirmar.ForeColor = System.Drawing.Color.Blue
        Me.btConfirmar.Location = New System.Drawing.Point(709, 325)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.Size = New System.Drawing.Size(82, 25)
        Me.btConfirmar.TabIndex = 12
        Me.btConfirmar.Text = "Confirmar"
        '
        'DGEmails
        '
        Me.DGEmails.AllowDrag = False
        Me.DGEmails.AllowUserToAddRows = False
        Me.DGEmails.AllowUserToDeleteRows = False
        Me.DGEmails.AllowUserToResizeColumns = False
        Me.DGEmails.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGEmails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGEmails.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGEmails.BackgroundColor = System.Drawing.Color.White
        Me.DGEmails.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGEmails.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGEmails.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.Vertical
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGEmails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGEmails.ColumnHeadersHeight = 26
        Me.DGEmails.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDocumento, Me.DataGridViewTextBoxColumn13, Me.dgtNIFent, Me.dgtEmail, Me.DataGridViewTextBoxColumn1})
        Me.DGEmails.CustomTemplate = "TemporarioNovoStyle"
        Me.DGEmails.ItemsPerPage = 30
        Me.DGEmails.Location = New System.Drawing.Point(9, 18)
        Me.DGEmails.Name = "DGEmails"
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGEmails.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGEmails.RowHeadersVisible = False
        Me.DGEmails.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGEmails.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGEmails.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGEmails.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGEmails.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGEmails.Size = New System.Drawing.Size(782, 289)
        Me.DGEmails.TabIndex = 0
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.MinimumWidth = 90
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        Me.dgtDocumento.Width = 90
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn13.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.DataGridViewTextBoxColumn13.HeaderText = "Nome"
        Me.DataGridViewTextBoxColumn13.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn13.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn13.Width = 230
        '
        'dgtNIFent
        '
        Me.dgtNIFent.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNIFent.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtNIFent.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNIFent.HeaderText = "Contribuinte"
        Me.dgtNIFent.MinimumWidth = 90
        Me.dgtNIFent.Name = "dgtNIFent"
        Me.dgtNIFent.ReadOnly = True
        Me.dgtNIFent.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNIFent.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtNIFent.Width = 90
        '
        'dgtEmail
        '
        Me.dgtEmail.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtEmail.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtEmail.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtEmail.HeaderText = "E-mail"
        Me.dgtEmail.MinimumWidth = 240
        Me.dgtEmail.Name = "dgtEmail"
        Me.dgtEmail.ReadOnly = True
        Me.dgtEmail.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtEmail.Width = 310
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'btValidar
        '
        Me.btValidar.BackColor = System.Drawing.Color.White
        Me.btValidar.CustomTemplate = "BtSoTexto"
        Me.btValidar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btValidar.ForeColor = System.Drawing.Color.Blue
        Me.btValidar.Location = New System.Drawing.Point(618, 325)
        Me.btValidar.Name = "btValidar"
        Me.btValidar.Size = New System.Drawing.Size(82, 25)
        Me.btValidar.TabIndex = 12
        Me.btValidar.Text = "Validar"
        '
        'JMostraDocumentosEmail
        '
        Me.Controls.Add(Me.btValidar)
        Me.Controls.Add(Me.DGEmails)
        Me.Controls.Add(Me.btConfirmar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(800, 359)
        Me.Text = "Destinatários"
        CType(Me.DGEmails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btConfirmar As Button
    Private WithEvents DGEmails As DataGridView
    Private WithEvents DataGridViewTextBoxColumn13 As DataGridViewTextBoxColumn
    Private WithEvents dgtNIFent As DataGridViewTextBoxColumn
    Private WithEvents dgtEmail As DataGridViewTextBoxColumn
    Friend WithEvents dgtDocumento As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents btValidar As Button
End Class
