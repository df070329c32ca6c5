<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrupoLinhaRemessa
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
    Dim DataGridViewCellStyle22 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Me.dgtNIF = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
    Me.DGListaRemessa = New Gizmox.WebGUI.Forms.DataGridView()
    Me.dgtCliente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtMandato = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtIBAN = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtSwift = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtEstado = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtEstadoCobranca = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgImgRec = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
    Me.dgImgRemover = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
    Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
    Me.Panel2.SuspendLayout()
    CType(Me.DGListaRemessa, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'dgtNIF
    '
    Me.dgtNIF.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle22.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle22.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.dgtNIF.DefaultCellStyle = DataGridViewCellStyle22
    Me.dgtNIF.HeaderText = "NIF"
    Me.dgtNIF.MinimumWidth = 80
    Me.dgtNIF.Name = "dgtNIF"
    Me.dgtNIF.ReadOnly = True
    Me.dgtNIF.Width = 80
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.DGListaRemessa)
    Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
    Me.Panel2.Location = New System.Drawing.Point(0, 0)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(739, 186)
    Me.Panel2.TabIndex = 2
    '
    'DGListaRemessa
    '
    Me.DGListaRemessa.AllowDrag = False
    Me.DGListaRemessa.AllowUserToAddRows = False
    Me.DGListaRemessa.AllowUserToDeleteRows = False
    Me.DGListaRemessa.AllowUserToResizeColumns = False
    Me.DGListaRemessa.AllowUserToResizeRows = False
    DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.DGListaRemessa.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
    Me.DGListaRemessa.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
    Me.DGListaRemessa.BackgroundColor = System.Drawing.Color.White
    Me.DGListaRemessa.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
    Me.DGListaRemessa.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
    Me.DGListaRemessa.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
    DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
    DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
    Me.DGListaRemessa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
    Me.DGListaRemessa.ColumnHeadersHeight = 26
    Me.DGListaRemessa.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtCliente, Me.dgtNIF, Me.dgtDocumento, Me.dgtMandato, Me.dgtIBAN, Me.dgtSwift, Me.dgtEstado, Me.dgtEstadoCobranca, Me.dgtTotal, Me.dgImgRec, Me.dgImgRemover})
    Me.DGListaRemessa.CustomTemplate = "TemporarioNovoStyle"
    Me.DGListaRemessa.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
    Me.DGListaRemessa.ItemsPerPage = 150
    Me.DGListaRemessa.Location = New System.Drawing.Point(0, 0)
    Me.DGListaRemessa.Name = "DGListaRemessa"
    DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
    DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
    DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
    Me.DGListaRemessa.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
    Me.DGListaRemessa.RowHeadersVisible = False
    Me.DGListaRemessa.RowHeadersWidth = 50
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
    DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
    Me.DGListaRemessa.RowsDefaultCellStyle = DataGridViewCellStyle4
    Me.DGListaRemessa.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.DGListaRemessa.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
    Me.DGListaRemessa.Size = New System.Drawing.Size(739, 186)
    Me.DGListaRemessa.TabIndex = 0
    '
    'dgtCliente
    '
    Me.dgtCliente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    Me.dgtCliente.HeaderText = "Cliente"
    Me.dgtCliente.MinimumWidth = 90
    Me.dgtCliente.Name = "dgtCliente"
    Me.dgtCliente.ReadOnly = True
    Me.dgtCliente.Width = 230
    '
    'dgtDocumento
    '
    Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    DataGridViewCellStyle5.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
    Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle5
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
    DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.dgtMandato.DefaultCellStyle = DataGridViewCellStyle6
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
    DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.dgtIBAN.DefaultCellStyle = DataGridViewCellStyle7
    Me.dgtIBAN.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
    Me.dgtIBAN.HeaderText = "IBAN"
    Me.dgtIBAN.MinimumWidth = 90
    Me.dgtIBAN.Name = "dgtIBAN"
    Me.dgtIBAN.ReadOnly = True
    Me.dgtIBAN.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
    Me.dgtIBAN.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
    Me.dgtIBAN.Width = 90
    '
    'dgtSwift
    '
    Me.dgtSwift.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.dgtSwift.DefaultCellStyle = DataGridViewCellStyle8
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
    'dgtEstadoCobranca
    '
    Me.dgtEstadoCobranca.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    Me.dgtEstadoCobranca.HeaderText = "Estado"
    Me.dgtEstadoCobranca.MinimumWidth = 50
    Me.dgtEstadoCobranca.Name = "dgtEstadoCobranca"
    Me.dgtEstadoCobranca.ToolTipText = "Tipo de cobrança que foi emitido"
    Me.dgtEstadoCobranca.Width = 50
    '
    'dgtTotal
    '
    Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    Me.dgtTotal.HeaderText = "Total"
    Me.dgtTotal.MinimumWidth = 60
    Me.dgtTotal.Name = "dgtTotal"
    Me.dgtTotal.Width = 60
    '
    'dgImgRec
    '
    Me.dgImgRec.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    Me.dgImgRec.HeaderText = "Recibo"
    Me.dgImgRec.MinimumWidth = 50
    Me.dgImgRec.Name = "dgImgRec"
    Me.dgImgRec.Width = 50
    '
    'dgImgRemover
    '
    Me.dgImgRemover.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    Me.dgImgRemover.HeaderText = " "
    Me.dgImgRemover.MinimumWidth = 25
    Me.dgImgRemover.Name = "dgImgRemover"
    Me.dgImgRemover.Visible = False
    Me.dgImgRemover.Width = 25
    '
    'GrupoLinhaRemessa
    '
    Me.Controls.Add(Me.Panel2)
    Me.Size = New System.Drawing.Size(950, 186)
    Me.Panel2.ResumeLayout(False)
    CType(Me.DGListaRemessa, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

End Sub

    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGListaRemessa As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtCliente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtMandato As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtIBAN As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtSwift As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgRec As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEstado As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgRemover As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtEstadoCobranca As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNIF As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
