Imports Gizmox.WebGUI.Forms


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JErrosTotalLinhaAgendaDocumento
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.CmbAnoLetivo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.btAtualizar = New Gizmox.WebGUI.Forms.Button()
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btSugerirCorrecao = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.btGravar = New Gizmox.WebGUI.Forms.Button()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.DGDados = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtProduto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPreco = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDesconto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPrecoFinal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtData = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotaldoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSugerido = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgChkSelProd = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DGDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmbAnoLetivo
        '
        Me.CmbAnoLetivo.CustomTemplate = "TemporarioComboBox"
        Me.CmbAnoLetivo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbAnoLetivo.FormattingEnabled = True
        Me.CmbAnoLetivo.Location = New System.Drawing.Point(115, 9)
        Me.CmbAnoLetivo.Name = "CmbAnoLetivo"
        Me.CmbAnoLetivo.Size = New System.Drawing.Size(128, 21)
        Me.CmbAnoLetivo.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmbAnoLetivo, "Turmas")
        '
        'btAtualizar
        '
        Me.btAtualizar.BackColor = System.Drawing.Color.White
        Me.btAtualizar.CustomTemplate = "BtSoTexto"
        Me.btAtualizar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAtualizar.ForeColor = System.Drawing.Color.Blue
        Me.btAtualizar.Location = New System.Drawing.Point(255, 6)
        Me.btAtualizar.Name = "btAtualizar"
        Me.btAtualizar.Size = New System.Drawing.Size(90, 25)
        Me.btAtualizar.TabIndex = 12
        Me.btAtualizar.Tag = ""
        Me.btAtualizar.Text = "Atualizar"
        '
        'ChkSelTodos
        '
        Me.ChkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelTodos.Location = New System.Drawing.Point(752, 11)
        Me.ChkSelTodos.Name = "ChkSelTodos"
        Me.ChkSelTodos.Size = New System.Drawing.Size(128, 17)
        Me.ChkSelTodos.TabIndex = 9
        Me.ChkSelTodos.Text = "Seleccionar Todos"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btSugerirCorrecao)
        Me.Panel1.Controls.Add(Me.CmbAnoLetivo)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.btAtualizar)
        Me.Panel1.Controls.Add(Me.ChkSelTodos)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(900, 43)
        Me.Panel1.TabIndex = 13
        '
        'btSugerirCorrecao
        '
        Me.btSugerirCorrecao.BackColor = System.Drawing.Color.White
        Me.btSugerirCorrecao.CustomTemplate = "BtSoTexto"
        Me.btSugerirCorrecao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSugerirCorrecao.ForeColor = System.Drawing.Color.Blue
        Me.btSugerirCorrecao.Location = New System.Drawing.Point(380, 6)
        Me.btSugerirCorrecao.Name = "btSugerirCorrecao"
        Me.btSugerirCorrecao.Size = New System.Drawing.Size(121, 25)
        Me.btSugerirCorrecao.TabIndex = 12
        Me.btSugerirCorrecao.Tag = ""
        Me.btSugerirCorrecao.Text = "Sugerir correção"
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(16, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ano Letivo"
        '
        'btGravar
        '
        Me.btGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGravar.BackColor = System.Drawing.Color.White
        Me.btGravar.CustomTemplate = "BtSoTexto"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(566, 13)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(314, 25)
        Me.btGravar.TabIndex = 12
        Me.btGravar.Tag = ""
        Me.btGravar.Text = "Aplicar correção nos registos selecionados"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btGravar)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 416)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(900, 52)
        Me.Panel3.TabIndex = 15
        '
        'DGDados
        '
        Me.DGDados.AllowDrag = False
        Me.DGDados.AllowUserToAddRows = False
        Me.DGDados.AllowUserToDeleteRows = False
        Me.DGDados.AllowUserToResizeColumns = False
        Me.DGDados.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGDados.AutoSizeRowsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGDados.BackgroundColor = System.Drawing.Color.White
        Me.DGDados.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDados.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGDados.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGDados.ColumnHeadersHeight = 26
        Me.DGDados.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProduto, Me.dgtPreco, Me.dgtDesconto, Me.dgtPrecoFinal, Me.dgtData, Me.dgtDocumento, Me.dgtTotaldoc, Me.dgtSugerido, Me.dgImgImprimir, Me.dgChkSelProd, Me.DataGridViewTextBoxColumn1})
        Me.DGDados.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDados.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGDados.ItemsPerPage = 200
        Me.DGDados.Location = New System.Drawing.Point(0, 43)
        Me.DGDados.Name = "DGDados"
        Me.DGDados.RowHeadersVisible = False
        Me.DGDados.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDados.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGDados.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDados.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGDados.Size = New System.Drawing.Size(900, 373)
        Me.DGDados.TabIndex = 7
        '
        'dgtProduto
        '
        Me.dgtProduto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtProduto.HeaderText = "Produto"
        Me.dgtProduto.MinimumWidth = 65
        Me.dgtProduto.Name = "dgtProduto"
        Me.dgtProduto.ReadOnly = True
        Me.dgtProduto.Width = 175
        '
        'dgtPreco
        '
        Me.dgtPreco.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtPreco.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtPreco.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtPreco.HeaderText = "Preço base"
        Me.dgtPreco.MinimumWidth = 70
        Me.dgtPreco.Name = "dgtPreco"
        Me.dgtPreco.ReadOnly = True
        Me.dgtPreco.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtPreco.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtPreco.Width = 80
        '
        'dgtDesconto
        '
        Me.dgtDesconto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDesconto.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtDesconto.HeaderText = "Desc"
        Me.dgtDesconto.MinimumWidth = 40
        Me.dgtDesconto.Name = "dgtDesconto"
        Me.dgtDesconto.ReadOnly = True
        Me.dgtDesconto.ToolTipText = "Desconto"
        Me.dgtDesconto.Width = 45
        '
        'dgtPrecoFinal
        '
        Me.dgtPrecoFinal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtPrecoFinal.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtPrecoFinal.HeaderText = "Preço Final"
        Me.dgtPrecoFinal.MinimumWidth = 80
        Me.dgtPrecoFinal.Name = "dgtPrecoFinal"
        Me.dgtPrecoFinal.ReadOnly = True
        Me.dgtPrecoFinal.Width = 80
        '
        'dgtData
        '
        Me.dgtData.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtData.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtData.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtData.HeaderText = "Data Doc."
        Me.dgtData.MinimumWidth = 80
        Me.dgtData.Name = "dgtData"
        Me.dgtData.ReadOnly = True
        Me.dgtData.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtData.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtData.Width = 80
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.MinimumWidth = 60
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        Me.dgtDocumento.Width = 180
        '
        'dgtTotaldoc
        '
        Me.dgtTotaldoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtTotaldoc.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtTotaldoc.HeaderText = "Total Doc."
        Me.dgtTotaldoc.MinimumWidth = 80
        Me.dgtTotaldoc.Name = "dgtTotaldoc"
        Me.dgtTotaldoc.ReadOnly = True
        Me.dgtTotaldoc.Width = 80
        '
        'dgtSugerido
        '
        Me.dgtSugerido.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtSugerido.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtSugerido.HeaderText = "Sugerido"
        Me.dgtSugerido.MinimumWidth = 80
        Me.dgtSugerido.Name = "dgtSugerido"
        Me.dgtSugerido.Width = 80
        '
        'dgImgImprimir
        '
        Me.dgImgImprimir.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgImprimir.HeaderText = " "
        Me.dgImgImprimir.MinimumWidth = 25
        Me.dgImgImprimir.Name = "dgImgImprimir"
        Me.dgImgImprimir.Width = 25
        '
        'dgChkSelProd
        '
        Me.dgChkSelProd.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkSelProd.HeaderText = " "
        Me.dgChkSelProd.MinimumWidth = 30
        Me.dgChkSelProd.Name = "dgChkSelProd"
        Me.dgChkSelProd.ToolTipText = "Selecionar"
        Me.dgChkSelProd.Width = 30
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'JErrosTotalLinhaAgendaDocumento
        '
        Me.Controls.Add(Me.DGDados)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(900, 468)
        Me.Text = "PRODUTOS COM TOTAL DIFERENTE DO DOCUMENTO"
        Me.Panel1.ResumeLayout(false)
        Me.Panel3.ResumeLayout(false)
        CType(Me.DGDados,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents btAtualizar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents DGDados As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtData As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtProduto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPreco As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDesconto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtPrecoFinal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkSelProd As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTotaldoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CmbAnoLetivo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btSugerirCorrecao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtSugerido As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
End Class
