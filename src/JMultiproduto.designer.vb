<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JMultiproduto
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
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.DGLinhas = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtReferencia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgProcurar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIva = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValorUnitario = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtQuant = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDesconto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValorTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btGravar = New Gizmox.WebGUI.Forms.Button()
        Me.dpData = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.btGuardarLancamento = New Gizmox.WebGUI.Forms.Button()
        Me.btLancamentosGravados = New Gizmox.WebGUI.Forms.Button()
        Me.lblNomeLanctipo = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGLinhas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'btAdicionar
        '
        Me.btAdicionar.BackColor = System.Drawing.Color.White
        Me.btAdicionar.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionar.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionar.Location = New System.Drawing.Point(801, 5)
        Me.btAdicionar.Name = "btAdicionar"
        Me.btAdicionar.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionar.TabIndex = 6
        Me.btAdicionar.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionar, "Nova linha")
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
        Me.DGLinhas.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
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
        Me.DGLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtReferencia, Me.dgImgProcurar, Me.dgtDescricao, Me.dgtIva, Me.dgtValorUnitario, Me.dgtQuant, Me.dgtDesconto, Me.dgtValorTotal, Me.dgImgApagar, Me.DataGridViewTextBoxColumn1})
        Me.DGLinhas.CustomTemplate = "TemporarioNovoStyle"
        Me.DGLinhas.ItemsPerPage = 30
        Me.DGLinhas.Location = New System.Drawing.Point(5, 5)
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
        Me.DGLinhas.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGLinhas.Size = New System.Drawing.Size(822, 326)
        Me.DGLinhas.TabIndex = 0
        Me.DGLinhas.UseInternalPaging = False
        '
        'dgtReferencia
        '
        Me.dgtReferencia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtReferencia.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtReferencia.HeaderText = "Referência"
        Me.dgtReferencia.MinimumWidth = 50
        Me.dgtReferencia.Name = "dgtReferencia"
        Me.dgtReferencia.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtReferencia.Width = 90
        '
        'dgImgProcurar
        '
        Me.dgImgProcurar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = Nothing
        Me.dgImgProcurar.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgImgProcurar.HeaderText = " "
        Me.dgImgProcurar.MinimumWidth = 25
        Me.dgImgProcurar.Name = "dgImgProcurar"
        Me.dgImgProcurar.Width = 25
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.MinimumWidth = 50
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.Width = 325
        '
        'dgtIva
        '
        Me.dgtIva.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtIva.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtIva.HeaderText = "IVA"
        Me.dgtIva.MinimumWidth = 20
        Me.dgtIva.Name = "dgtIva"
        Me.dgtIva.ReadOnly = True
        Me.dgtIva.Width = 50
        '
        'dgtValorUnitario
        '
        Me.dgtValorUnitario.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtValorUnitario.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtValorUnitario.HeaderText = "Valor unitário"
        Me.dgtValorUnitario.MinimumWidth = 50
        Me.dgtValorUnitario.Name = "dgtValorUnitario"
        Me.dgtValorUnitario.ReadOnly = True
        Me.dgtValorUnitario.Width = 80
        '
        'dgtQuant
        '
        Me.dgtQuant.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle10.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtQuant.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtQuant.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtQuant.HeaderText = "Quant."
        Me.dgtQuant.MinimumWidth = 50
        Me.dgtQuant.Name = "dgtQuant"
        Me.dgtQuant.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtQuant.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtQuant.Width = 50
        '
        'dgtDesconto
        '
        Me.dgtDesconto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle11.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtDesconto.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtDesconto.HeaderText = "Desc."
        Me.dgtDesconto.MinimumWidth = 50
        Me.dgtDesconto.Name = "dgtDesconto"
        Me.dgtDesconto.Width = 50
        '
        'dgtValorTotal
        '
        Me.dgtValorTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtValorTotal.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtValorTotal.HeaderText = "Total"
        Me.dgtValorTotal.MinimumWidth = 50
        Me.dgtValorTotal.Name = "dgtValorTotal"
        Me.dgtValorTotal.ReadOnly = True
        Me.dgtValorTotal.Width = 80
        '
        'dgImgApagar
        '
        Me.dgImgApagar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.NullValue = Nothing
        Me.dgImgApagar.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgImgApagar.HeaderText = " "
        Me.dgImgApagar.MinimumWidth = 25
        Me.dgImgApagar.Name = "dgImgApagar"
        Me.dgImgApagar.ToolTipText = "Apagar"
        Me.dgImgApagar.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'btGravar
        '
        Me.btGravar.BackColor = System.Drawing.Color.White
        Me.btGravar.CustomTemplate = "BtGravar_Style"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(801, 335)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(26, 25)
        Me.btGravar.TabIndex = 12
        Me.btGravar.Text = "G"
        '
        'dpData
        '
        Me.dpData.CustomFormat = "dd-MM-yyyy"
        Me.dpData.CustomTemplate = "TemporarioDateTimePicker"
        Me.dpData.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpData.Location = New System.Drawing.Point(556, 337)
        Me.dpData.Name = "dpData"
        Me.dpData.Size = New System.Drawing.Size(89, 21)
        Me.dpData.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(421, 339)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 17)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Data de faturação"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btGuardarLancamento
        '
        Me.btGuardarLancamento.BackColor = System.Drawing.Color.White
        Me.btGuardarLancamento.CustomTemplate = "BtSoTexto"
        Me.btGuardarLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGuardarLancamento.ForeColor = System.Drawing.Color.Blue
        Me.btGuardarLancamento.Location = New System.Drawing.Point(5, 339)
        Me.btGuardarLancamento.Name = "btGuardarLancamento"
        Me.btGuardarLancamento.Size = New System.Drawing.Size(148, 25)
        Me.btGuardarLancamento.TabIndex = 12
        Me.btGuardarLancamento.Text = "Guardar lançamento"
        Me.btGuardarLancamento.Visible = False
        '
        'btLancamentosGravados
        '
        Me.btLancamentosGravados.BackColor = System.Drawing.Color.White
        Me.btLancamentosGravados.CustomTemplate = "BtSoTexto"
        Me.btLancamentosGravados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLancamentosGravados.ForeColor = System.Drawing.Color.Blue
        Me.btLancamentosGravados.Location = New System.Drawing.Point(166, 339)
        Me.btLancamentosGravados.Name = "btLancamentosGravados"
        Me.btLancamentosGravados.Size = New System.Drawing.Size(148, 25)
        Me.btLancamentosGravados.TabIndex = 12
        Me.btLancamentosGravados.Text = "Lançamentos gravados"
        Me.btLancamentosGravados.Visible = False
        '
        'lblNomeLanctipo
        '
        Me.lblNomeLanctipo.CustomTemplate = "TemporarioLegendas"
        Me.lblNomeLanctipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeLanctipo.ForeColor = System.Drawing.Color.Blue
        Me.lblNomeLanctipo.Location = New System.Drawing.Point(5, 371)
        Me.lblNomeLanctipo.Name = "lblNomeLanctipo"
        Me.lblNomeLanctipo.Size = New System.Drawing.Size(699, 17)
        Me.lblNomeLanctipo.TabIndex = 8
        Me.lblNomeLanctipo.Text = "info"
        Me.lblNomeLanctipo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JMultiproduto
        '
        Me.Controls.Add(Me.lblNomeLanctipo)
        Me.Controls.Add(Me.btLancamentosGravados)
        Me.Controls.Add(Me.btGuardarLancamento)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.dpData)
        Me.Controls.Add(Me.btAdicionar)
        Me.Controls.Add(Me.btGravar)
        Me.Controls.Add(Me.DGLinhas)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(837, 398)
        Me.Text = "MULTIPRODUTO"
        CType(Me.DGLinhas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGLinhas As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtIva As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtValorUnitario As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtQuant As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDesconto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtReferencia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtValorTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dpData As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgImgProcurar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btGuardarLancamento As Gizmox.WebGUI.Forms.Button
    Private WithEvents btLancamentosGravados As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblNomeLanctipo As Gizmox.WebGUI.Forms.Label
End Class
