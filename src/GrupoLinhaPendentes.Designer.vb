<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrupoLinhaPendentes
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl1 overrides dispose to clean up the component list.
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
        Panel2 = New Gizmox.WebGUI.Forms.Panel()
        DGListaPendentes = New Gizmox.WebGUI.Forms.DataGridView()
        dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtSerie = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtDataVenc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtValorTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtValorPendente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Panel2.SuspendLayout()
        CType(DGListaPendentes, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Panel2
        ' 
        Panel2.Controls.Add(DGListaPendentes)
        Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Panel2.Location = New Drawing.Point(0, 0)
        Panel2.Name = "Panel2"
        Panel2.Size = New Drawing.Size(739, 186)
        Panel2.TabIndex = 2
        ' 
        ' DGListaPendentes
        ' 
        DGListaPendentes.AllowDrag = False
        DGListaPendentes.AllowUserToAddRows = False
        DGListaPendentes.AllowUserToDeleteRows = False
        DGListaPendentes.AllowUserToResizeColumns = False
        DGListaPendentes.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = Drawing.Color.FromArgb(240, 240, 240)
        DataGridViewCellStyle1.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DGListaPendentes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DGListaPendentes.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DGListaPendentes.BackgroundColor = Drawing.Color.White
        DGListaPendentes.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.Gainsboro)
        DGListaPendentes.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        DGListaPendentes.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New Drawing.Font("Tahoma", 8.25F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle2.ForeColor = Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        DGListaPendentes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        DGListaPendentes.ColumnHeadersHeight = 26
        DGListaPendentes.Columns.AddRange({dgtDocumento, dgtSerie, dgtDataDoc, dgtDataVenc, dgtValorTotal, dgtValorPendente, DataGridViewTextBoxColumn2, DataGridViewTextBoxColumn1})
        DGListaPendentes.CustomTemplate = "TemporarioNovoStyle"
        DGListaPendentes.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        DGListaPendentes.ItemsPerPage = 100
        DGListaPendentes.Location = New Drawing.Point(0, 0)
        DGListaPendentes.Name = "DGListaPendentes"
        DataGridViewCellStyle3.BackColor = Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New Drawing.Font("Tahoma", 8.0F)
        DataGridViewCellStyle3.ForeColor = Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = Drawing.Color.FromArgb(241, 181, 181)
        DataGridViewCellStyle3.SelectionForeColor = Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        DGListaPendentes.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        DGListaPendentes.RowHeadersVisible = False
        DGListaPendentes.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New Drawing.Font("Tahoma", 8.25F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle4.ForeColor = Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = Drawing.Color.FromArgb(192, 192, 255)
        DataGridViewCellStyle4.SelectionForeColor = Drawing.Color.DimGray
        DGListaPendentes.RowsDefaultCellStyle = DataGridViewCellStyle4
        DGListaPendentes.RowTemplate.DefaultCellStyle.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DGListaPendentes.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        DGListaPendentes.Size = New Drawing.Size(739, 186)
        DGListaPendentes.TabIndex = 0
        ' 
        ' dgtDocumento
        ' 
        dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        dgtDocumento.DefaultCellStyle = DataGridViewCellStyle5
        dgtDocumento.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        dgtDocumento.HeaderText = "Documento"
        dgtDocumento.MinimumWidth = 80
        dgtDocumento.Name = "dgtDocumento"
        dgtDocumento.ReadOnly = True
        dgtDocumento.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        dgtDocumento.Width = 129
        ' 
        ' dgtSerie
        ' 
        dgtSerie.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.FormatProvider = New Globalization.CultureInfo("pt-PT")
        dgtSerie.DefaultCellStyle = DataGridViewCellStyle6
        dgtSerie.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        dgtSerie.HeaderText = "Série"
        dgtSerie.MinimumWidth = 80
        dgtSerie.Name = "dgtSerie"
        dgtSerie.ReadOnly = True
        dgtSerie.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        dgtSerie.Width = 80
        ' 
        ' dgtDataDoc
        ' 
        dgtDataDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New Globalization.CultureInfo("pt-PT")
        dgtDataDoc.DefaultCellStyle = DataGridViewCellStyle7
        dgtDataDoc.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        dgtDataDoc.HeaderText = "Data Doc."
        dgtDataDoc.MinimumWidth = 100
        dgtDataDoc.Name = "dgtDataDoc"
        dgtDataDoc.ReadOnly = True
        dgtDataDoc.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        ' 
        ' dgtDataVenc
        ' 
        dgtDataVenc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New Globalization.CultureInfo("pt-PT")
        dgtDataVenc.DefaultCellStyle = DataGridViewCellStyle8
        dgtDataVenc.HeaderText = "Data Venc."
        dgtDataVenc.MinimumWidth = 100
        dgtDataVenc.Name = "dgtDataVenc"
        dgtDataVenc.ReadOnly = True
        ' 
        ' dgtValorTotal
        ' 
        dgtValorTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.FormatProvider = New Globalization.CultureInfo("pt-PT")
        dgtValorTotal.DefaultCellStyle = DataGridViewCellStyle9
        dgtValorTotal.HeaderText = "Valor Total"
        dgtValorTotal.MinimumWidth = 100
        dgtValorTotal.Name = "dgtValorTotal"
        ' 
        ' dgtValorPendente
        ' 
        dgtValorPendente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.FormatProvider = New Globalization.CultureInfo("pt-PT")
        dgtValorPendente.DefaultCellStyle = DataGridViewCellStyle10
        dgtValorPendente.HeaderText = "Valor Pendente"
        dgtValorPendente.MinimumWidth = 100
        dgtValorPendente.Name = "dgtValorPendente"
        ' 
        ' DataGridViewTextBoxColumn2
        ' 
        DataGridViewTextBoxColumn2.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle11
        DataGridViewTextBoxColumn2.HeaderText = "Email"
        DataGridViewTextBoxColumn2.MinimumWidth = 50
        DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        DataGridViewTextBoxColumn2.ReadOnly = True
        DataGridViewTextBoxColumn2.ToolTipText = "Destinatários"
        DataGridViewTextBoxColumn2.Width = 210
        ' 
        ' DataGridViewTextBoxColumn1
        ' 
        DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle12
        DataGridViewTextBoxColumn1.HeaderText = " "
        DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        ' 
        ' ToolTip1
        ' 
        ' 
        ' GrupoLinhaPendentes
        ' 
        Controls.Add(Panel2)
        Size = New Drawing.Size(800, 186)
        Panel2.ResumeLayout(False)
        CType(DGListaPendentes, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGListaPendentes As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtSerie As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDataVenc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtValorTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtValorPendente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
