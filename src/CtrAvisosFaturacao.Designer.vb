<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrAvisosFaturacao
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Control Designer
    ' It can be modified using the Control Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.DGDados = New Gizmox.WebGUI.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataFat = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDias = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNumEnvios = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel2.SuspendLayout()
        CType(Me.DGDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DGDados)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(766, 186)
        Me.Panel2.TabIndex = 2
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
        Me.DGDados.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGDados.BackgroundColor = System.Drawing.Color.White
        Me.DGDados.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDados.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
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
        Me.DGDados.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.dgtDataFat, Me.dgtDescricao, Me.dgtDias, Me.dgtValor, Me.dgtNumEnvios, Me.DataGridViewTextBoxColumn2})
        Me.DGDados.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDados.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGDados.ItemsPerPage = 30
        Me.DGDados.Location = New System.Drawing.Point(0, 0)
        Me.DGDados.Name = "DGDados"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDados.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGDados.RowHeadersVisible = False
        Me.DGDados.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDados.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGDados.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDados.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGDados.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGDados.Size = New System.Drawing.Size(895, 186)
        Me.DGDados.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.MinimumWidth = 80
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        Me.dgtDescricao.Width = 450
        '
        'dgtDataFat
        '
        Me.dgtDataFat.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDataFat.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtDataFat.HeaderText = "Data faturação"
        Me.dgtDataFat.MinimumWidth = 100
        Me.dgtDataFat.Name = "dgtDataFat"
        Me.dgtDataFat.ReadOnly = True
        Me.dgtDataFat.ToolTipText = "Data prevista para faturar"
        Me.dgtDataFat.Width = 130
        '
        'dgtDias
        '
        Me.dgtDias.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDias.HeaderText = "Dias"
        Me.dgtDias.MinimumWidth = 50
        Me.dgtDias.Name = "dgtDias"
        Me.dgtDias.ReadOnly = True
        Me.dgtDias.Width = 70
        '
        'dgtValor
        '
        Me.dgtValor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtValor.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtValor.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtValor.HeaderText = "Valor"
        Me.dgtValor.MinimumWidth = 90
        Me.dgtValor.Name = "dgtValor"
        Me.dgtValor.ReadOnly = True
        Me.dgtValor.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtValor.Width = 90
        '
        'dgtNumEnvios
        '
        Me.dgtNumEnvios.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNumEnvios.HeaderText = "Nº Envios"
        Me.dgtNumEnvios.MinimumWidth = 70
        Me.dgtNumEnvios.Name = "dgtNumEnvios"
        Me.dgtNumEnvios.ToolTipText = "Número de vezes enviada por e-mail"
        Me.dgtNumEnvios.Width = 70
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = " "
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 15
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 15
        '
        'CtrAvisosFaturacao
        '
        Me.Controls.Add(Me.Panel2)
        Me.Size = New System.Drawing.Size(895, 186)
        Me.Panel2.ResumeLayout(False)
        CType(Me.DGDados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGDados As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDataFat As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDias As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtValor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNumEnvios As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
