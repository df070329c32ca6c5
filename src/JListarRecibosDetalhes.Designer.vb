<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JListarRecibosDetalhes
    Inherits MilaLia.Core.Web.FormBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando Windows Form Designer.  Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btOk = New Gizmox.WebGUI.Forms.Button()
        Me.DGLiquidacoes = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDataRecibo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEntidade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValorRecibo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValorRecebido = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValorPendente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDocOrig = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGLiquidacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgtDocumento
        '
        dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        dgtDocumento.DefaultCellStyle = DataGridViewCellStyle10
        dgtDocumento.HeaderText = "Documento"
        dgtDocumento.MinimumWidth = 100
        dgtDocumento.Name = "dgtDocumento"
        dgtDocumento.ReadOnly = True
        '
        'btOk
        '
        Me.btOk.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btOk.BackColor = System.Drawing.Color.White
        Me.btOk.CustomTemplate = "BtOk_Style"
        Me.btOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btOk.ForeColor = System.Drawing.Color.Blue
        Me.btOk.Location = New System.Drawing.Point(703, 340)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(26, 25)
        Me.btOk.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btOk, "Escolher")
        '
        'DGLiquidacoes
        '
        Me.DGLiquidacoes.AllowDrag = False
        Me.DGLiquidacoes.AllowUserToAddRows = False
        Me.DGLiquidacoes.AllowUserToDeleteRows = False
        Me.DGLiquidacoes.AllowUserToResizeColumns = False
        Me.DGLiquidacoes.AllowUserToResizeRows = False
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle23.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLiquidacoes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle23
        Me.DGLiquidacoes.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGLiquidacoes.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGLiquidacoes.BackgroundColor = System.Drawing.Color.White
        Me.DGLiquidacoes.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGLiquidacoes.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGLiquidacoes.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle24.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle24.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLiquidacoes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.DGLiquidacoes.ColumnHeadersHeight = 26
        Me.DGLiquidacoes.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {dgtDocumento, Me.dgtDataRecibo, Me.dgtEntidade, Me.dgtValorRecibo, Me.dgtValorRecebido, Me.dgtValorPendente, Me.dgtDocOrig})
        Me.DGLiquidacoes.CustomTemplate = "TemporarioNovoStyle"
        Me.DGLiquidacoes.ItemsPerPage = 30
        Me.DGLiquidacoes.Location = New System.Drawing.Point(9, 37)
        Me.DGLiquidacoes.Name = "DGLiquidacoes"
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle25.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle25.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLiquidacoes.RowHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.DGLiquidacoes.RowHeadersVisible = False
        Me.DGLiquidacoes.RowHeadersWidth = 50
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle26.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGLiquidacoes.RowsDefaultCellStyle = DataGridViewCellStyle26
        Me.DGLiquidacoes.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLiquidacoes.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGLiquidacoes.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGLiquidacoes.Size = New System.Drawing.Size(720, 288)
        Me.DGLiquidacoes.TabIndex = 0
        '
        'dgtDataRecibo
        '
        Me.dgtDataRecibo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle27.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle27.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDataRecibo.DefaultCellStyle = DataGridViewCellStyle27
        Me.dgtDataRecibo.HeaderText = "Data Recibo"
        Me.dgtDataRecibo.MinimumWidth = 95
        Me.dgtDataRecibo.Name = "dgtDataRecibo"
        Me.dgtDataRecibo.Width = 95
        '
        'dgtEntidade
        '
        Me.dgtEntidade.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEntidade.HeaderText = "Entidade"
        Me.dgtEntidade.MinimumWidth = 100
        Me.dgtEntidade.Name = "dgtEntidade"
        '
        'dgtValorRecibo
        '
        Me.dgtValorRecibo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle18.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle18.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtValorRecibo.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgtValorRecibo.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtValorRecibo.HeaderText = "Valor Recibo"
        Me.dgtValorRecibo.MinimumWidth = 100
        Me.dgtValorRecibo.Name = "dgtValorRecibo"
        Me.dgtValorRecibo.ReadOnly = True
        Me.dgtValorRecibo.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        '
        'dgtValorRecebido
        '
        Me.dgtValorRecebido.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtValorRecebido.HeaderText = "Recebido"
        Me.dgtValorRecebido.MinimumWidth = 100
        Me.dgtValorRecebido.Name = "dgtValorRecebido"
        '
        'dgtValorPendente
        '
        Me.dgtValorPendente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtValorPendente.HeaderText = "Pendente"
        Me.dgtValorPendente.MinimumWidth = 100
        Me.dgtValorPendente.Name = "dgtValorPendente"
        '
        'dgtDocOrig
        '
        Me.dgtDocOrig.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDocOrig.HeaderText = "Doc. orig"
        Me.dgtDocOrig.MinimumWidth = 110
        Me.dgtDocOrig.Name = "dgtDocOrig"
        Me.dgtDocOrig.Width = 110
        '
        'JListarRecibosDetalhes
        '
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.DGLiquidacoes)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(750, 374)
        Me.Text = "RECIBOS"
        CType(Me.DGLiquidacoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGLiquidacoes As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtDataRecibo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtValorRecibo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDocOrig As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btOk As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtEntidade As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtValorRecebido As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtValorPendente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
