<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEscolherPlanos
    Inherits MilaLia.Core.Web.FormBase

    'Formulário de substituição de Dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: O código a seguir é exigido pelo Windows Form Designer
    'Você pode modificá-lo usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtOk = New Gizmox.WebGUI.Forms.Button()
        Me.txtProcurar = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.DGPlanos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkUsar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.chkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        CType(Me.DGPlanos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        GroupBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        GroupBox1.ForeColor = System.Drawing.Color.Blue
        GroupBox1.Location = New System.Drawing.Point(3, 3)
        GroupBox1.Name = "gbDisciplinasTurma"
        GroupBox1.Size = New System.Drawing.Size(616, 151)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Disciplinas da Turma"
        '
        'BtOk
        '
        Me.BtOk.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtOk.BackColor = System.Drawing.Color.White
        Me.BtOk.CustomTemplate = "BtOk_Style"
        Me.BtOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtOk.ForeColor = System.Drawing.Color.Blue
        Me.BtOk.Location = New System.Drawing.Point(417, 273)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(26, 25)
        Me.BtOk.TabIndex = 4
        Me.BtOk.Text = "O"
        Me.ToolTip1.SetToolTip(Me.BtOk, "Aplicar")
        '
        'txtProcurar
        '
        Me.txtProcurar.AllowDrag = False
        Me.txtProcurar.CustomTemplate = "TemporarioTextBox"
        Me.txtProcurar.Location = New System.Drawing.Point(100, 6)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(225, 20)
        Me.txtProcurar.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Procurar"
        '
        'DGPlanos
        '
        Me.DGPlanos.AllowDrag = False
        Me.DGPlanos.AllowUserToAddRows = False
        Me.DGPlanos.AllowUserToDeleteRows = False
        Me.DGPlanos.AllowUserToResizeColumns = False
        Me.DGPlanos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPlanos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGPlanos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGPlanos.BackgroundColor = System.Drawing.Color.White
        Me.DGPlanos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGPlanos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGPlanos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPlanos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGPlanos.ColumnHeadersHeight = 26
        Me.DGPlanos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDescricao, Me.dgChkUsar, Me.DataGridViewTextBoxColumn1})
        Me.DGPlanos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGPlanos.ItemsPerPage = 100
        Me.DGPlanos.Location = New System.Drawing.Point(13, 68)
        Me.DGPlanos.Name = "DGPlanos"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPlanos.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGPlanos.RowHeadersVisible = False
        Me.DGPlanos.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGPlanos.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGPlanos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPlanos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGPlanos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGPlanos.Size = New System.Drawing.Size(430, 192)
        Me.DGPlanos.TabIndex = 0
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.MinimumWidth = 200
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.Width = 300
        '
        'dgChkUsar
        '
        Me.dgChkUsar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkUsar.HeaderText = "Usar"
        Me.dgChkUsar.MinimumWidth = 50
        Me.dgChkUsar.Name = "dgChkUsar"
        Me.dgChkUsar.Width = 50
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 25
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'chkSelTodos
        '
        Me.chkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.chkSelTodos.Location = New System.Drawing.Point(339, 43)
        Me.chkSelTodos.Name = "chkSelTodos"
        Me.chkSelTodos.Size = New System.Drawing.Size(104, 19)
        Me.chkSelTodos.TabIndex = 9
        Me.chkSelTodos.Text = "Sel. Todos"
        Me.chkSelTodos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'JEscolherPlanos
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.txtProcurar)
        Me.Controls.Add(Me.chkSelTodos)
        Me.Controls.Add(Me.DGPlanos)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtOk)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(456, 307)
        Me.Text = "PLANOS"
        CType(Me.DGPlanos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtOk As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents DGPlanos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgChkUsar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtProcurar As Gizmox.WebGUI.Forms.TextBox
End Class
