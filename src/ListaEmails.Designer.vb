<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListaEmails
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.ChkTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.DGRegistos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtData = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEmail = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEstado = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtErro = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkSelRegisto = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgImgRemover = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        CType(Me.DGRegistos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChkTodos
        '
        Me.ChkTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkTodos.Location = New System.Drawing.Point(734, 6)
        Me.ChkTodos.Name = "ChkTodos"
        Me.ChkTodos.Size = New System.Drawing.Size(29, 17)
        Me.ChkTodos.TabIndex = 9
        Me.ChkTodos.Text = " "
        Me.ToolTip1.SetToolTip(Me.ChkTodos, "Selecionar todos")
        '
        'DGRegistos
        '
        Me.DGRegistos.AllowDrag = False
        Me.DGRegistos.AllowUserToAddRows = False
        Me.DGRegistos.AllowUserToDeleteRows = False
        Me.DGRegistos.AllowUserToResizeColumns = False
        Me.DGRegistos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGRegistos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGRegistos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGRegistos.BackgroundColor = System.Drawing.Color.White
        Me.DGRegistos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGRegistos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGRegistos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGRegistos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGRegistos.ColumnHeadersHeight = 26
        Me.DGRegistos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtData, Me.dgtNome, Me.dgtEmail, Me.DataGridViewTextBoxColumn1, Me.dgImgEstado, Me.dgtErro, Me.dgChkSelRegisto, Me.dgImgRemover})
        Me.DGRegistos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGRegistos.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.DGRegistos.ItemsPerPage = 100
        Me.DGRegistos.Location = New System.Drawing.Point(0, 0)
        Me.DGRegistos.Name = "DGRegistos"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGRegistos.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGRegistos.RowHeadersVisible = False
        Me.DGRegistos.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGRegistos.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGRegistos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGRegistos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGRegistos.Size = New System.Drawing.Size(772, 325)
        Me.DGRegistos.TabIndex = 0
        '
        'dgtData
        '
        Me.dgtData.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtData.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtData.HeaderText = "Data"
        Me.dgtData.MinimumWidth = 110
        Me.dgtData.Name = "dgtData"
        Me.dgtData.ReadOnly = True
        Me.dgtData.Width = 110
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 120
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.Width = 120
        '
        'dgtEmail
        '
        Me.dgtEmail.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEmail.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtEmail.HeaderText = "Email"
        Me.dgtEmail.MinimumWidth = 160
        Me.dgtEmail.Name = "dgtEmail"
        Me.dgtEmail.ReadOnly = True
        Me.dgtEmail.Width = 160
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn1.HeaderText = "Documentos"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 120
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 120
        '
        'dgImgEstado
        '
        Me.dgImgEstado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.NullValue = Nothing
        Me.dgImgEstado.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgImgEstado.HeaderText = "Estado"
        Me.dgImgEstado.MinimumWidth = 70
        Me.dgImgEstado.Name = "dgImgEstado"
        Me.dgImgEstado.Width = 70
        '
        'dgtErro
        '
        Me.dgtErro.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtErro.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtErro.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtErro.HeaderText = "Erro"
        Me.dgtErro.MinimumWidth = 150
        Me.dgtErro.Name = "dgtErro"
        Me.dgtErro.ReadOnly = True
        Me.dgtErro.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtErro.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtErro.Width = 150
        '
        'dgChkSelRegisto
        '
        Me.dgChkSelRegisto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.NullValue = False
        Me.dgChkSelRegisto.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgChkSelRegisto.HeaderText = " "
        Me.dgChkSelRegisto.MinimumWidth = 25
        Me.dgChkSelRegisto.Name = "dgChkSelRegisto"
        Me.dgChkSelRegisto.Width = 25
        '
        'dgImgRemover
        '
        Me.dgImgRemover.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.NullValue = Nothing
        Me.dgImgRemover.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgImgRemover.HeaderText = " "
        Me.dgImgRemover.MinimumWidth = 25
        Me.dgImgRemover.Name = "dgImgRemover"
        Me.dgImgRemover.ReadOnly = True
        '
        'ListaEmails
        '
        Me.Controls.Add(Me.ChkTodos)
        Me.Controls.Add(Me.DGRegistos)
        Me.Size = New System.Drawing.Size(772, 325)
        CType(Me.DGRegistos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGRegistos As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtErro As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtData As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEmail As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgRemover As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkSelRegisto As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ChkTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgImgEstado As Gizmox.WebGUI.Forms.DataGridViewImageColumn

End Class
