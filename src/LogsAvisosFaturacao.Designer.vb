<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogsAvisosFaturacao
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.txtProcurar = New Gizmox.WebGUI.Forms.TextBox()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.cDescricao = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cUtilizador = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.LVLinhas = New Gizmox.WebGUI.Forms.ListView()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 422)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(894, 16)
        Me.Panel1.TabIndex = 2
        '
        'txtProcurar
        '
        Me.txtProcurar.AllowDrag = False
        Me.txtProcurar.CustomTemplate = "TemporarioTextBox"
        Me.txtProcurar.Location = New System.Drawing.Point(82, 6)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(124, 21)
        Me.txtProcurar.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtProcurar, "Utilize o caracter ; para fazer múltiplos filtros")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.txtProcurar)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(894, 32)
        Me.Panel2.TabIndex = 3
        '
        'cDescricao
        '
        Me.cDescricao.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cDescricao.Image = Nothing
        Me.cDescricao.Text = "Descrição"
        Me.cDescricao.Width = 254
        '
        'cUtilizador
        '
        Me.cUtilizador.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cUtilizador.Image = Nothing
        Me.cUtilizador.Text = "Utilizador"
        Me.cUtilizador.Width = 175
        '
        'colData
        '
        Me.colData.Image = Nothing
        Me.colData.Text = "Data"
        Me.colData.Width = 128
        '
        'LVLinhas
        '
        Me.LVLinhas.AutoGenerateColumns = True
        Me.LVLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.colData, Me.cDescricao, Me.cUtilizador})
        Me.LVLinhas.CustomTemplate = "LVHeaderStyle"
        Me.LVLinhas.DataMember = Nothing
        Me.LVLinhas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LVLinhas.FullRowSelect = True
        Me.LVLinhas.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.Clickable
        Me.LVLinhas.ItemsPerPage = 50
        Me.LVLinhas.Location = New System.Drawing.Point(0, 41)
        Me.LVLinhas.Name = "LVLinhas"
        Me.LVLinhas.ShowItemToolTips = False
        Me.LVLinhas.Size = New System.Drawing.Size(894, 381)
        Me.LVLinhas.TabIndex = 8
        Me.LVLinhas.UseInternalPaging = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(11, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Procurar"
        '
        'LogsAvisosFaturacao
        '
        Me.Controls.Add(Me.LVLinhas)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Size = New System.Drawing.Size(894, 438)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents txtProcurar As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents cDescricao As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cUtilizador As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents LVLinhas As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label

End Class
