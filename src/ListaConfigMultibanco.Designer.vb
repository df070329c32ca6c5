<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListaConfigMultibanco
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog
        Me.cTitulo = New Gizmox.WebGUI.Forms.ColumnHeader
        Me.LVDados = New Gizmox.WebGUI.Forms.ListView
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cTitulo
        '
        Me.cTitulo.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Near
        Me.cTitulo.Image = Nothing
        Me.cTitulo.Text = " "
        Me.cTitulo.Width = 488
        '
        'LVDados
        '
        Me.LVDados.AutoGenerateColumns = True
        Me.LVDados.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cTitulo})
        Me.LVDados.CustomTemplate = "LVHeaderStyle"
        Me.LVDados.DataMember = Nothing
        Me.LVDados.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LVDados.FullRowSelect = True
        Me.LVDados.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVDados.ItemsPerPage = 20
        Me.LVDados.Location = New System.Drawing.Point(0, 0)
        Me.LVDados.Name = "LVDados"
        Me.LVDados.ShowItemToolTips = True
        Me.LVDados.Size = New System.Drawing.Size(512, 199)
        Me.LVDados.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnGravar)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 199)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(512, 33)
        Me.Panel1.TabIndex = 9
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGravar.CustomTemplate = "BtSoTexto"
        Me.btnGravar.Location = New System.Drawing.Point(425, 5)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(75, 23)
        Me.btnGravar.TabIndex = 2
        Me.btnGravar.Text = "Guardar"
        '
        'ListaConfigMultibanco
        '
        Me.Controls.Add(Me.LVDados)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(512, 232)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents cTitulo As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents LVDados As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button

End Class
