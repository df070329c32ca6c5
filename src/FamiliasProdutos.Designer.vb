<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FamiliasProdutos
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
        Me.dgSubFamilias = New Gizmox.WebGUI.Forms.DataGridView()
        Me.colSubFamilia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colSFDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colApagarSub = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.SplitContainer1 = New Gizmox.WebGUI.Forms.SplitContainer()
        Me.btnAddFamilia = New Gizmox.WebGUI.Forms.Button()
        Me.dgFamilias = New Gizmox.WebGUI.Forms.DataGridView()
        Me.colFamilia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.btnbAddSubFamilia = New Gizmox.WebGUI.Forms.Button()
        Me.dgcEditarFamilias = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgcEditarSubFamilia = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        CType(Me.dgSubFamilias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFamilias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgSubFamilias
        '
        Me.dgSubFamilias.AllowDrag = False
        Me.dgSubFamilias.AllowUserToAddRows = False
        Me.dgSubFamilias.AllowUserToDeleteRows = False
        Me.dgSubFamilias.AllowUserToResizeColumns = False
        Me.dgSubFamilias.AllowUserToResizeRows = False
        Me.dgSubFamilias.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSubFamilias.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.colSubFamilia, Me.colSFDescricao, Me.dgcEditarSubFamilia, Me.colApagarSub})
        Me.dgSubFamilias.CustomTemplate = "TemporarioNovoStyle"
        Me.dgSubFamilias.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.dgSubFamilias.Location = New System.Drawing.Point(0, 0)
        Me.dgSubFamilias.Name = "dgSubFamilias"
        Me.dgSubFamilias.ReadOnly = True
        Me.dgSubFamilias.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgSubFamilias.Size = New System.Drawing.Size(410, 402)
        Me.dgSubFamilias.TabIndex = 0
        '
        'colSubFamilia
        '
        Me.colSubFamilia.HeaderText = "Sub Família"
        Me.colSubFamilia.Name = "colSubFamilia"
        Me.colSubFamilia.ReadOnly = True
        '
        'colSFDescricao
        '
        Me.colSFDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colSFDescricao.HeaderText = "Descrição"
        Me.colSFDescricao.Name = "colSFDescricao"
        Me.colSFDescricao.ReadOnly = True
        '
        'colApagarSub
        '
        Me.colApagarSub.HeaderText = " "
        Me.colApagarSub.Name = "colApagarSub"
        Me.colApagarSub.ReadOnly = True
        Me.colApagarSub.Width = 25
        '
        'SplitContainer1
        '
        Me.SplitContainer1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.SplitContainer1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAddFamilia)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgFamilias)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnbAddSubFamilia)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgSubFamilias)
        Me.SplitContainer1.Size = New System.Drawing.Size(798, 402)
        Me.SplitContainer1.SplitterDistance = 384
        Me.SplitContainer1.TabIndex = 10
        '
        'btnAddFamilia
        '
        Me.btnAddFamilia.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnAddFamilia.BackColor = System.Drawing.Color.White
        Me.btnAddFamilia.CustomTemplate = "BtAdicionar_Style"
        Me.btnAddFamilia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddFamilia.ForeColor = System.Drawing.Color.Blue
        Me.btnAddFamilia.Location = New System.Drawing.Point(343, 0)
        Me.btnAddFamilia.Name = "btnAddFamilia"
        Me.btnAddFamilia.Size = New System.Drawing.Size(25, 25)
        Me.btnAddFamilia.TabIndex = 6
        Me.btnAddFamilia.Text = "+"
        '
        'dgFamilias
        '
        Me.dgFamilias.AllowDrag = False
        Me.dgFamilias.AllowUserToAddRows = False
        Me.dgFamilias.AllowUserToDeleteRows = False
        Me.dgFamilias.AllowUserToOrderColumns = True
        Me.dgFamilias.AllowUserToResizeColumns = False
        Me.dgFamilias.AllowUserToResizeRows = False
        Me.dgFamilias.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.dgFamilias.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFamilias.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.colFamilia, Me.colDescricao, Me.dgcEditarFamilias, Me.colApagar})
        Me.dgFamilias.CustomTemplate = "TemporarioNovoStyle"
        Me.dgFamilias.Location = New System.Drawing.Point(0, 0)
        Me.dgFamilias.Name = "dgFamilias"
        Me.dgFamilias.ReadOnly = True
        Me.dgFamilias.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgFamilias.Size = New System.Drawing.Size(368, 402)
        Me.dgFamilias.TabIndex = 0
        '
        'colFamilia
        '
        Me.colFamilia.HeaderText = "Família"
        Me.colFamilia.Name = "colFamilia"
        Me.colFamilia.ReadOnly = True
        '
        'colDescricao
        '
        Me.colDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDescricao.HeaderText = "Descricao"
        Me.colDescricao.Name = "colDescricao"
        Me.colDescricao.ReadOnly = True
        '
        'colApagar
        '
        Me.colApagar.HeaderText = "  "
        Me.colApagar.Name = "colApagar"
        Me.colApagar.ReadOnly = True
        Me.colApagar.Width = 25
        '
        'btnbAddSubFamilia
        '
        Me.btnbAddSubFamilia.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnbAddSubFamilia.BackColor = System.Drawing.Color.White
        Me.btnbAddSubFamilia.CustomTemplate = "BtAdicionar_Style"
        Me.btnbAddSubFamilia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnbAddSubFamilia.ForeColor = System.Drawing.Color.Blue
        Me.btnbAddSubFamilia.Location = New System.Drawing.Point(384, 0)
        Me.btnbAddSubFamilia.Name = "btnbAddSubFamilia"
        Me.btnbAddSubFamilia.Size = New System.Drawing.Size(25, 25)
        Me.btnbAddSubFamilia.TabIndex = 6
        Me.btnbAddSubFamilia.Text = "+"
        '
        'dgcEditarFamilias
        '
        Me.dgcEditarFamilias.HeaderText = " "
        Me.dgcEditarFamilias.Name = "dgcEditarFamilias"
        Me.dgcEditarFamilias.ReadOnly = True
        Me.dgcEditarFamilias.Width = 25
        '
        'dgcEditarSubFamilia
        '
        Me.dgcEditarSubFamilia.HeaderText = " "
        Me.dgcEditarSubFamilia.Name = "dgcEditarSubFamilia"
        Me.dgcEditarSubFamilia.ReadOnly = True
        Me.dgcEditarSubFamilia.Width = 25
        '
        'FamiliasProdutos
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Size = New System.Drawing.Size(798, 402)
        CType(Me.dgSubFamilias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFamilias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgSubFamilias As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents colSubFamilia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSFDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As Gizmox.WebGUI.Forms.SplitContainer
    Friend WithEvents colApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents colDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFamilia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgFamilias As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents btnAddFamilia As Gizmox.WebGUI.Forms.Button
    Friend WithEvents colApagarSub As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btnbAddSubFamilia As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgcEditarSubFamilia As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgcEditarFamilias As Gizmox.WebGUI.Forms.DataGridViewImageColumn
End Class
