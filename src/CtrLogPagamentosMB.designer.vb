<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrLogPagamentosMB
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
        PanelFiltro = New Gizmox.WebGUI.Forms.Panel()
        LblDe = New Gizmox.WebGUI.Forms.Label()
        dtDe = New Gizmox.WebGUI.Forms.DateTimePicker()
        LblAte = New Gizmox.WebGUI.Forms.Label()
        dtAte = New Gizmox.WebGUI.Forms.DateTimePicker()
        btPesquisar = New Gizmox.WebGUI.Forms.Button()
        PanelGrid = New Gizmox.WebGUI.Forms.Panel()
        DGLogs = New Gizmox.WebGUI.Forms.DataGridView()
        dgtReferencia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtDtHrPagamento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtValor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtErro = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtCreatedOn = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtIDdoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtDescricaoDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        PanelFiltro.SuspendLayout()
        PanelGrid.SuspendLayout()
        CType(DGLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PanelFiltro
        ' 
        PanelFiltro.Controls.Add(LblDe)
        PanelFiltro.Controls.Add(dtDe)
        PanelFiltro.Controls.Add(LblAte)
        PanelFiltro.Controls.Add(dtAte)
        PanelFiltro.Controls.Add(btPesquisar)
        PanelFiltro.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        PanelFiltro.Location = New Point(0, 0)
        PanelFiltro.Name = "PanelFiltro"
        PanelFiltro.Size = New Size(741, 40)
        PanelFiltro.TabIndex = 0
        ' 
        ' LblDe
        ' 
        LblDe.CustomTemplate = "TemporarioLegendas"
        LblDe.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LblDe.ForeColor = Color.Blue
        LblDe.Location = New Point(5, 12)
        LblDe.Name = "LblDe"
        LblDe.Size = New Size(22, 17)
        LblDe.TabIndex = 0
        LblDe.Text = "De"
        ' 
        ' dtDe
        ' 
        dtDe.CustomFormat = "dd-MM-yyyy"
        dtDe.CustomTemplate = "TemporarioTextBox"
        dtDe.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        dtDe.Location = New Point(32, 8)
        dtDe.Name = "dtDe"
        dtDe.Size = New Size(100, 20)
        dtDe.TabIndex = 1
        ' 
        ' LblAte
        ' 
        LblAte.CustomTemplate = "TemporarioLegendas"
        LblAte.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LblAte.ForeColor = Color.Blue
        LblAte.Location = New Point(140, 12)
        LblAte.Name = "LblAte"
        LblAte.Size = New Size(28, 17)
        LblAte.TabIndex = 2
        LblAte.Text = "Até"
        ' 
        ' dtAte
        ' 
        dtAte.CustomFormat = "dd-MM-yyyy"
        dtAte.CustomTemplate = "TemporarioTextBox"
        dtAte.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        dtAte.Location = New Point(173, 8)
        dtAte.Name = "dtAte"
        dtAte.Size = New Size(100, 20)
        dtAte.TabIndex = 3
        ' 
        ' btPesquisar
        ' 
        btPesquisar.BackColor = Color.White
        btPesquisar.CustomTemplate = "BtSoTexto"
        btPesquisar.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btPesquisar.ForeColor = Color.Blue
        btPesquisar.Location = New Point(283, 7)
        btPesquisar.Name = "btPesquisar"
        btPesquisar.Size = New Size(80, 25)
        btPesquisar.TabIndex = 4
        btPesquisar.Text = "Pesquisar"
        ' 
        ' PanelGrid
        ' 
        PanelGrid.Controls.Add(DGLogs)
        PanelGrid.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        PanelGrid.Location = New Point(0, 40)
        PanelGrid.Name = "PanelGrid"
        PanelGrid.Size = New Size(741, 380)
        PanelGrid.TabIndex = 1
        ' 
        ' DGLogs
        ' 
        DGLogs.AllowDrag = False
        DGLogs.AllowUserToAddRows = False
        DGLogs.AllowUserToDeleteRows = False
        DGLogs.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = Color.FromArgb(CByte(240), CByte(240), CByte(240))
        DataGridViewCellStyle1.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DGLogs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DGLogs.AutoSizeRowsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DGLogs.BackgroundColor = Color.White
        DGLogs.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Color.DarkGray)
        DGLogs.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        DGLogs.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = SystemColors.Control
        DataGridViewCellStyle2.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle2.ForeColor = Color.Blue
        DataGridViewCellStyle2.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.True
        DGLogs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        DGLogs.ColumnHeadersHeight = 26
        DGLogs.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {dgtReferencia, dgtDtHrPagamento, dgtValor, dgtErro, dgtCreatedOn, dgtIDdoc, dgtDescricaoDoc})
        DGLogs.CustomTemplate = "TemporarioNovoStyle"
        DGLogs.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        DGLogs.ItemsPerPage = 200
        DGLogs.Location = New Point(0, 0)
        DGLogs.Name = "DGLogs"
        DGLogs.ReadOnly = True
        DGLogs.RowHeadersVisible = False
        DGLogs.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle3.ForeColor = Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = Color.FromArgb(CByte(192), CByte(192), CByte(255))
        DataGridViewCellStyle3.SelectionForeColor = Color.DimGray
        DGLogs.RowsDefaultCellStyle = DataGridViewCellStyle3
        DGLogs.RowTemplate.DefaultCellStyle.FormatProvider = New Globalization.CultureInfo("pt-PT")
        DGLogs.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        DGLogs.Size = New Size(741, 380)
        DGLogs.TabIndex = 0
        ' 
        ' dgtReferencia
        ' 
        dgtReferencia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtReferencia.DefaultCellStyle = DataGridViewCellStyle4
        dgtReferencia.HeaderText = "Referência"
        dgtReferencia.MinimumWidth = 70
        dgtReferencia.Name = "dgtReferencia"
        dgtReferencia.ReadOnly = True
        dgtReferencia.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        ' 
        ' dgtDtHrPagamento
        ' 
        dgtDtHrPagamento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtDtHrPagamento.DefaultCellStyle = DataGridViewCellStyle5
        dgtDtHrPagamento.HeaderText = "Data/Hora Pag."
        dgtDtHrPagamento.MinimumWidth = 70
        dgtDtHrPagamento.Name = "dgtDtHrPagamento"
        dgtDtHrPagamento.ReadOnly = True
        dgtDtHrPagamento.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        dgtDtHrPagamento.Width = 130
        ' 
        ' dgtValor
        ' 
        dgtValor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtValor.DefaultCellStyle = DataGridViewCellStyle6
        dgtValor.HeaderText = "Valor"
        dgtValor.MinimumWidth = 50
        dgtValor.Name = "dgtValor"
        dgtValor.ReadOnly = True
        dgtValor.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        dgtValor.Width = 70
        ' 
        ' dgtErro
        ' 
        dgtErro.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        dgtErro.DefaultCellStyle = DataGridViewCellStyle7
        dgtErro.HeaderText = "Erro"
        dgtErro.MinimumWidth = 100
        dgtErro.Name = "dgtErro"
        dgtErro.ReadOnly = True
        dgtErro.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        ' 
        ' dgtCreatedOn
        ' 
        dgtCreatedOn.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtCreatedOn.DefaultCellStyle = DataGridViewCellStyle8
        dgtCreatedOn.HeaderText = "Registado Em"
        dgtCreatedOn.MinimumWidth = 70
        dgtCreatedOn.Name = "dgtCreatedOn"
        dgtCreatedOn.ReadOnly = True
        dgtCreatedOn.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        dgtCreatedOn.Width = 110
        ' 
        ' dgtIDdoc
        ' 
        dgtIDdoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtIDdoc.DefaultCellStyle = DataGridViewCellStyle9
        dgtIDdoc.HeaderText = "ID Doc."
        dgtIDdoc.MinimumWidth = 70
        dgtIDdoc.Name = "dgtIDdoc"
        dgtIDdoc.ReadOnly = True
        dgtIDdoc.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        dgtIDdoc.Width = 90
        ' 
        ' dgtDescricaoDoc
        ' 
        dgtDescricaoDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtDescricaoDoc.DefaultCellStyle = DataGridViewCellStyle10
        dgtDescricaoDoc.HeaderText = "Documento"
        dgtDescricaoDoc.MinimumWidth = 100
        dgtDescricaoDoc.Name = "dgtDescricaoDoc"
        dgtDescricaoDoc.ReadOnly = True
        dgtDescricaoDoc.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        ' 
        ' CtrLogPagamentosMB
        ' 
        Controls.Add(PanelGrid)
        Controls.Add(PanelFiltro)
        Size = New Size(741, 420)
        PanelFiltro.ResumeLayout(False)
        PanelGrid.ResumeLayout(False)
        CType(DGLogs, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents PanelFiltro As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents LblDe As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dtDe As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents LblAte As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dtAte As Gizmox.WebGUI.Forms.DateTimePicker
    Private WithEvents btPesquisar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents PanelGrid As Gizmox.WebGUI.Forms.Panel
    Private WithEvents DGLogs As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtReferencia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDtHrPagamento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtValor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtErro As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtCreatedOn As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtIDdoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDescricaoDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn

End Class
