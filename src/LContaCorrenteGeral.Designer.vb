<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LContaCorrenteGeral
    Inherits MilaLia.Core.Web.UserControlBase

    'Control overrides dispose to clean up the component list.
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.txtTotalDebito = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtTotalCredito = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtSaldo = New Gizmox.WebGUI.Forms.TextBox()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.LVLinhasCCAnoLetivo = New Gizmox.WebGUI.Forms.ListView()
        Me.cInfoAnoLetivo = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.Cdebito = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.Ccredito = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.Csaldo = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.BtRefrescar = New Gizmox.WebGUI.Forms.Button()
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTotalDebito
        '
        Me.txtTotalDebito.AllowDrag = False
        Me.txtTotalDebito.CustomTemplate = "TemporarioTextBox"
        Me.txtTotalDebito.Enabled = False
        Me.txtTotalDebito.Location = New System.Drawing.Point(9, 3)
        Me.txtTotalDebito.Name = "txtTotalDebito"
        Me.txtTotalDebito.ReadOnly = True
        Me.txtTotalDebito.Size = New System.Drawing.Size(86, 20)
        Me.txtTotalDebito.TabIndex = 2
        Me.txtTotalDebito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTotalDebito, "Procure por Nif ou nome")
        '
        'txtTotalCredito
        '
        Me.txtTotalCredito.AllowDrag = False
        Me.txtTotalCredito.CustomTemplate = "TemporarioTextBox"
        Me.txtTotalCredito.Enabled = False
        Me.txtTotalCredito.Location = New System.Drawing.Point(101, 3)
        Me.txtTotalCredito.Name = "txtTotalCredito"
        Me.txtTotalCredito.ReadOnly = True
        Me.txtTotalCredito.Size = New System.Drawing.Size(86, 20)
        Me.txtTotalCredito.TabIndex = 2
        Me.txtTotalCredito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTotalCredito, "Procure por Nif ou nome")
        '
        'txtSaldo
        '
        Me.txtSaldo.AllowDrag = False
        Me.txtSaldo.CustomTemplate = "TemporarioTextBox"
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Location = New System.Drawing.Point(193, 3)
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.ReadOnly = True
        Me.txtSaldo.Size = New System.Drawing.Size(86, 20)
        Me.txtSaldo.TabIndex = 2
        Me.txtSaldo.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtSaldo, "Procure por Nif ou nome")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LVLinhasCCAnoLetivo)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(777, 365)
        Me.Panel1.TabIndex = 1
        '
        'LVLinhasCCAnoLetivo
        '
        Me.LVLinhasCCAnoLetivo.AutoGenerateColumns = True
        Me.LVLinhasCCAnoLetivo.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cInfoAnoLetivo, Me.Cdebito, Me.Ccredito, Me.Csaldo})
        Me.LVLinhasCCAnoLetivo.CustomTemplate = "LVHeaderStyle"
        Me.LVLinhasCCAnoLetivo.DataMember = Nothing
        Me.LVLinhasCCAnoLetivo.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LVLinhasCCAnoLetivo.FullRowSelect = True
        Me.LVLinhasCCAnoLetivo.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVLinhasCCAnoLetivo.ItemsPerPage = 20
        Me.LVLinhasCCAnoLetivo.Location = New System.Drawing.Point(0, 31)
        Me.LVLinhasCCAnoLetivo.Name = "LVLinhasCCAnoLetivo"
        Me.LVLinhasCCAnoLetivo.ShowItemToolTips = False
        Me.LVLinhasCCAnoLetivo.Size = New System.Drawing.Size(777, 285)
        Me.LVLinhasCCAnoLetivo.TabIndex = 8
        '
        'cInfoAnoLetivo
        '
        Me.cInfoAnoLetivo.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cInfoAnoLetivo.Image = Nothing
        Me.cInfoAnoLetivo.Text = "Ano Letivo"
        Me.cInfoAnoLetivo.Width = 405
        '
        'Cdebito
        '
        Me.Cdebito.Image = Nothing
        Me.Cdebito.Text = "Débito"
        Me.Cdebito.Width = 100
        '
        'Ccredito
        '
        Me.Ccredito.Image = Nothing
        Me.Ccredito.Text = "Crédito"
        Me.Ccredito.Width = 80
        '
        'Csaldo
        '
        Me.Csaldo.Image = Nothing
        Me.Csaldo.Text = "Saldo"
        Me.Csaldo.Width = 100
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 316)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(777, 49)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtSaldo)
        Me.Panel3.Controls.Add(Me.txtTotalDebito)
        Me.Panel3.Controls.Add(Me.txtTotalCredito)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(495, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(282, 49)
        Me.Panel3.TabIndex = 3
        '
        'BtRefrescar
        '
        Me.BtRefrescar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtRefrescar.BackColor = System.Drawing.Color.White
        Me.BtRefrescar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRefrescar.ForeColor = System.Drawing.Color.Blue
        Me.BtRefrescar.Location = New System.Drawing.Point(748, 0)
        Me.BtRefrescar.Name = "BtRefrescar"
        Me.BtRefrescar.Size = New System.Drawing.Size(26, 25)
        Me.BtRefrescar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtRefrescar, "Atualizar")
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.BtRefrescar)
        Me.Panel4.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(777, 31)
        Me.Panel4.TabIndex = 9
        '
        'LContaCorrenteGeral
        '
        Me.Controls.Add(Me.Panel1)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(787, 375)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents LVLinhasCCAnoLetivo As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cInfoAnoLetivo As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents Cdebito As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents Ccredito As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents Csaldo As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents txtSaldo As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtTotalCredito As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtTotalDebito As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents BtRefrescar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel

End Class
