<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrupoLinhaAgenda
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox Designer
    'It can be modified using the Gizmox Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.LVLinhas = New Gizmox.WebGUI.Forms.ListView()
        Me.ColumnHeader1 = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDescricao = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.ColumnHeader3 = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.ColumnHeader4 = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDesc = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.ColumnHeader5 = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.ColumnHeader6 = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cFaturar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cEditar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.ColumnHeader9 = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cImprimir = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LVLinhas)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(766, 186)
        Me.Panel2.TabIndex = 2
        '
        'LVLinhas
        '
        Me.LVLinhas.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LVLinhas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer)))
        Me.LVLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.ColumnHeader1, Me.cDescricao, Me.ColumnHeader3, Me.ColumnHeader4, Me.cDesc, Me.ColumnHeader5, Me.ColumnHeader6, Me.cFaturar, Me.cEditar, Me.ColumnHeader9, Me.cImprimir})
        Me.LVLinhas.CustomTemplate = "NoStyler"
        Me.LVLinhas.DataMember = Nothing
        Me.LVLinhas.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.LVLinhas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LVLinhas.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.LVLinhas.FullRowSelect = True
        Me.LVLinhas.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.None
        Me.LVLinhas.ItemsPerPage = 30
        Me.LVLinhas.Location = New System.Drawing.Point(0, 0)
        Me.LVLinhas.Name = "LVLinhas"
        Me.LVLinhas.Scrollable = False
        Me.LVLinhas.ShowItemToolTips = True
        Me.LVLinhas.Size = New System.Drawing.Size(766, 186)
        Me.LVLinhas.TabIndex = 3
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Produto"
        Me.ColumnHeader1.Width = 120
        '
        'cDescricao
        '
        Me.cDescricao.Text = "Descricao"
        Me.cDescricao.Width = 400
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Data Faturação"
        Me.ColumnHeader3.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Valor"
        Me.ColumnHeader4.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 80
        '
        'cDesc
        '
        Me.cDesc.Text = "Desc%"
        Me.cDesc.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cDesc.Width = 55
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Apliável Até"
        Me.ColumnHeader5.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Fatura"
        Me.ColumnHeader6.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 67
        '
        'cFaturar
        '
        Me.cFaturar.Text = ""
        Me.cFaturar.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cFaturar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.cFaturar.Width = 25
        '
        'cEditar
        '
        Me.cEditar.Text = ""
        Me.cEditar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.cEditar.Width = 25
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = ""
        Me.ColumnHeader9.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.ColumnHeader9.Width = 25
        '
        'cImprimir
        '
        Me.cImprimir.Text = ""
        Me.cImprimir.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.cImprimir.Width = 25
        '
        'GrupoLinhaAgenda
        '
        Me.Controls.Add(Me.Panel2)
        Me.Size = New System.Drawing.Size(766, 186)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents LVLinhas As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents ColumnHeader1 As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDescricao As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cFaturar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents cEditar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cImprimir As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDesc As Gizmox.WebGUI.Forms.ColumnHeader
End Class
