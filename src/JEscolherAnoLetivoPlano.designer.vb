Imports System.Drawing
Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEscolherAnoLetivoPlano
    Inherits MilaLia.Core.Web.FormBase

    Friend WithEvents CmbAnoLetivo As ComboBox
    Private WithEvents BtGravar As Button
    Friend WithEvents Label1 As Label
    Private WithEvents DGPlanos As DataGridView
    Friend WithEvents dgtNomePlano As DataGridViewTextBoxColumn
    Friend WithEvents dgChkCopiar As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents chkSelTodos As CheckBox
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
        Dim GroupBox2 As GroupBox
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.ToolTip1 = New ToolTip()
        Me.BtGravar = New Button()
        Me.CmbAnoLetivo = New ComboBox()
        Me.Label1 = New Label()
        Me.DGPlanos = New DataGridView()
        Me.dgtNomePlano = New DataGridViewTextBoxColumn()
        Me.dgChkCopiar = New DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New DataGridViewTextBoxColumn()
        Me.chkSelTodos = New CheckBox()
        GroupBox2 = New GroupBox()
        CType(Me.DGPlanos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Dock = DockStyle.Top
        GroupBox2.FlatStyle = FlatStyle.Flat
        GroupBox2.ForeColor = Color.Blue
        GroupBox2.Location = New Point(3, 3)
        GroupBox2.Name = "gbDisciplinasTurma"
        GroupBox2.Size = New Size(616, 151)
        GroupBox2.TabIndex = 0
        GroupBox2.TabStop = False
        GroupBox2.Text = "Disciplinas da Turma"
        ' 
        ' BtGravar
        ' 
        Me.BtGravar.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.BtGravar.BackColor = Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.BtGravar.ForeColor = Color.Blue
        Me.BtGravar.Location = New Point(352, 273)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New Size(26, 25)
        Me.BtGravar.TabIndex = 4
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
        ' 
        ' CmbAnoLetivo
        ' 
        Me.CmbAnoLetivo.AllowDrag = False
        Me.CmbAnoLetivo.BorderColor = New BorderColor(Color.FromArgb(CByte(192), CByte(192), CByte(255)))
        Me.CmbAnoLetivo.CustomTemplate = "TemporarioComboBox"
        Me.CmbAnoLetivo.FormattingEnabled = True
        Me.CmbAnoLetivo.Location = New Point(144, 6)
        Me.CmbAnoLetivo.Name = "CmbAnoLetivo"
        Me.CmbAnoLetivo.Size = New Size(108, 21)
        Me.CmbAnoLetivo.TabIndex = 2
        ' 
        ' Label1
        ' 
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.Label1.ForeColor = Color.Blue
        Me.Label1.Location = New Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New Size(134, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Ano letivo de destino"
        ' 
        ' DGPlanos
        ' 
        Me.DGPlanos.AllowDrag = False
        Me.DGPlanos.AllowUserToAddRows = False
        Me.DGPlanos.AllowUserToDeleteRows = False
        Me.DGPlanos.AllowUserToResizeColumns = False
        Me.DGPlanos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = Color.FromArgb(CByte(240), CByte(240), CByte(240))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPlanos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGPlanos.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGPlanos.BackgroundColor = Color.White
        Me.DGPlanos.BorderColor = New BorderColor(Color.Gainsboro)
        Me.DGPlanos.BorderStyle = BorderStyle.Fixed3D
        Me.DGPlanos.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = SystemColors.Control
        DataGridViewCellStyle2.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle2.ForeColor = Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = DataGridViewTriState.True
        Me.DGPlanos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGPlanos.ColumnHeadersHeight = 26
        Me.DGPlanos.Columns.AddRange(New DataGridViewColumn() {Me.dgtNomePlano, Me.dgChkCopiar, Me.DataGridViewTextBoxColumn1})
        Me.DGPlanos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGPlanos.ItemsPerPage = 30
        Me.DGPlanos.Location = New Point(13, 68)
        Me.DGPlanos.Name = "DGPlanos"
        DataGridViewCellStyle3.BackColor = SystemColors.Control
        DataGridViewCellStyle3.Font = New Font("Tahoma", 8.0F)
        DataGridViewCellStyle3.ForeColor = Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = Color.FromArgb(CByte(241), CByte(181), CByte(181))
        DataGridViewCellStyle3.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = DataGridViewTriState.True
        Me.DGPlanos.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGPlanos.RowHeadersVisible = False
        Me.DGPlanos.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle4.ForeColor = Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = Color.FromArgb(CByte(192), CByte(192), CByte(255))
        DataGridViewCellStyle4.SelectionForeColor = Color.DimGray
        Me.DGPlanos.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGPlanos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPlanos.ScrollBars = ScrollBars.Vertical
        Me.DGPlanos.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
        Me.DGPlanos.Size = New Size(365, 192)
        Me.DGPlanos.TabIndex = 0
        Me.DGPlanos.UseInternalPaging = False
        ' 
        ' dgtNomePlano
        ' 
        Me.dgtNomePlano.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Me.dgtNomePlano.HeaderText = "Nome"
        Me.dgtNomePlano.MinimumWidth = 230
        Me.dgtNomePlano.Name = "dgtNomePlano"
        Me.dgtNomePlano.ReadOnly = True
        Me.dgtNomePlano.Width = 230
        ' 
        ' dgChkCopiar
        ' 
        Me.dgChkCopiar.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Me.dgChkCopiar.HeaderText = "Copiar"
        Me.dgChkCopiar.MinimumWidth = 50
        Me.dgChkCopiar.Name = "dgChkCopiar"
        Me.dgChkCopiar.Width = 50
        ' 
        ' DataGridViewTextBoxColumn1
        ' 
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 25
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        ' 
        ' chkSelTodos
        ' 
        Me.chkSelTodos.Checked = True
        Me.chkSelTodos.CheckState = CheckState.Checked
        Me.chkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelTodos.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Me.chkSelTodos.ForeColor = Color.Blue
        Me.chkSelTodos.Location = New Point(274, 39)
        Me.chkSelTodos.Name = "chkSelTodos"
        Me.chkSelTodos.Size = New Size(104, 26)
        Me.chkSelTodos.TabIndex = 9
        Me.chkSelTodos.Text = "Sel. Todos"
        Me.chkSelTodos.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' JEscolherAnoLetivoPlano
        ' 
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(Me.chkSelTodos)
        Me.Controls.Add(Me.DGPlanos)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.CmbAnoLetivo)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Size = New Size(391, 307)
        Me.Text = "ANO LETIVO DE DESTINO DO PLANO"
        CType(Me.DGPlanos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As ToolTip
End Class
