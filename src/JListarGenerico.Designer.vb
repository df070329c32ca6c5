<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JListarGenerico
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.btOk = New Gizmox.WebGUI.Forms.Button
        Me.DGLista = New Gizmox.WebGUI.Forms.DataGridView
        Me.dgGeral = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel
        CType(Me.DGLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btOk
        '
        Me.btOk.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btOk.BackColor = System.Drawing.Color.White
        Me.btOk.CustomTemplate = "BtOk_Style"
        Me.btOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btOk.ForeColor = System.Drawing.Color.Blue
        Me.btOk.Location = New System.Drawing.Point(715, 7)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(26, 25)
        Me.btOk.TabIndex = 12
        '
        'DGLista
        '
        Me.DGLista.AllowDrag = False
        Me.DGLista.AllowUserToAddRows = False
        Me.DGLista.AllowUserToDeleteRows = False
        Me.DGLista.AllowUserToResizeColumns = False
        Me.DGLista.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        Me.DGLista.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGLista.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGLista.AutoSizeRowsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGLista.BackgroundColor = System.Drawing.Color.White
        Me.DGLista.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGLista.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGLista.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLista.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGLista.ColumnHeadersHeight = 26
        Me.DGLista.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgGeral})
        Me.DGLista.CustomTemplate = "TemporarioNovoStyle"
        Me.DGLista.ItemsPerPage = 200
        Me.DGLista.Location = New System.Drawing.Point(9, 9)
        Me.DGLista.Name = "DGLista"
        Me.DGLista.RowHeadersVisible = False
        Me.DGLista.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGLista.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGLista.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        Me.DGLista.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGLista.Size = New System.Drawing.Size(732, 327)
        Me.DGLista.TabIndex = 7
        '
        'dgGeral
        '
        Me.dgGeral.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT", True)
        Me.dgGeral.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgGeral.HeaderText = " "
        Me.dgGeral.MinimumWidth = 80
        Me.dgGeral.Name = "dgGeral"
        Me.dgGeral.ReadOnly = True
        Me.dgGeral.Width = 80
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btOk)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 336)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(750, 38)
        Me.Panel2.TabIndex = 14
        '
        'JListarGenerico
        '
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.DGLista)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Sizable
        Me.Size = New System.Drawing.Size(750, 374)
        CType(Me.DGLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents btOk As Gizmox.WebGUI.Forms.Button
    Private WithEvents DGLista As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgGeral As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
End Class
