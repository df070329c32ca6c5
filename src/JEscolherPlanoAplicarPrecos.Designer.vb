<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEscolherPlanoAplicarPrecos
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
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.DGPlanos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtNomePlano = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.chkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkAplicarNasAgendas = New Gizmox.WebGUI.Forms.CheckBox()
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
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(352, 273)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 4
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
        '
        'DGPlanos
        '
        Me.DGPlanos.AllowDrag = False
        Me.DGPlanos.AllowUserToAddRows = False
        Me.DGPlanos.AllowUserToDeleteRows = False
        Me.DGPlanos.AllowUserToResizeColumns = False
        Me.DGPlanos.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPlanos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DGPlanos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGPlanos.BackgroundColor = System.Drawing.Color.White
        Me.DGPlanos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGPlanos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGPlanos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.[None]
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPlanos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DGPlanos.ColumnHeadersHeight = 26
        Me.DGPlanos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtNomePlano, Me.dgChkSel, Me.DataGridViewTextBoxColumn1})
        Me.DGPlanos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGPlanos.ItemsPerPage = 30
        Me.DGPlanos.Location = New System.Drawing.Point(13, 68)
        Me.DGPlanos.Name = "DGPlanos"
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPlanos.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGPlanos.RowHeadersVisible = False
        Me.DGPlanos.RowHeadersWidth = 50
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGPlanos.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGPlanos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPlanos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGPlanos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGPlanos.Size = New System.Drawing.Size(365, 192)
        Me.DGPlanos.TabIndex = 0
        Me.DGPlanos.UseInternalPaging = False
        '
        'dgtNomePlano
        '
        Me.dgtNomePlano.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNomePlano.HeaderText = "Nome"
        Me.dgtNomePlano.MinimumWidth = 230
        Me.dgtNomePlano.Name = "dgtNomePlano"
        Me.dgtNomePlano.ReadOnly = True
        Me.dgtNomePlano.Width = 270
        '
        'dgChkSel
        '
        Me.dgChkSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkSel.HeaderText = " "
        Me.dgChkSel.MinimumWidth = 25
        Me.dgChkSel.Name = "dgChkSel"
        Me.dgChkSel.Width = 25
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
        Me.chkSelTodos.Checked = True
        Me.chkSelTodos.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.chkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.chkSelTodos.Location = New System.Drawing.Point(352, 72)
        Me.chkSelTodos.Name = "chkSelTodos"
        Me.chkSelTodos.Size = New System.Drawing.Size(20, 22)
        Me.chkSelTodos.TabIndex = 9
        Me.chkSelTodos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAplicarNasAgendas
        '
        Me.chkAplicarNasAgendas.Checked = True
        Me.chkAplicarNasAgendas.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.chkAplicarNasAgendas.CustomTemplate = "TemporarioCheckBox"
        Me.chkAplicarNasAgendas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAplicarNasAgendas.ForeColor = System.Drawing.Color.Blue
        Me.chkAplicarNasAgendas.Location = New System.Drawing.Point(13, 9)
        Me.chkAplicarNasAgendas.Name = "chkAplicarNasAgendas"
        Me.chkAplicarNasAgendas.Size = New System.Drawing.Size(365, 26)
        Me.chkAplicarNasAgendas.TabIndex = 9
        Me.chkAplicarNasAgendas.Text = "Aplicar alterações  nas agendas com estes planos"
        '
        'JEscolherPlanoAplicarPrecos
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.chkAplicarNasAgendas)
        Me.Controls.Add(Me.chkSelTodos)
        Me.Controls.Add(Me.DGPlanos)
        Me.Controls.Add(Me.BtGravar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(391, 307)
        Me.Text = "ATUALIZAR PREÇOS DOS PLANOS"
        CType(Me.DGPlanos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Private WithEvents DGPlanos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtNomePlano As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkAplicarNasAgendas As Gizmox.WebGUI.Forms.CheckBox
End Class
