<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LContaCorrente
    Inherits MilaLia.Core.Web.UserControlBase

    'Control overrides dispose to clean up the component list.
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.LVLinhasCC = New Gizmox.WebGUI.Forms.ListView()
        Me.cData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDocumento = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDataFt = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cValor = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cAplicavel = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'LVLinhasCC
        '
        Me.LVLinhasCC.AutoGenerateColumns = True
        Me.LVLinhasCC.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cData, Me.cDocumento, Me.cDataFt, Me.cValor, Me.cAplicavel})
        Me.LVLinhasCC.CustomTemplate = "LVHeaderStyle"
        Me.LVLinhasCC.DataMember = Nothing
        Me.LVLinhasCC.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.LVLinhasCC.FullRowSelect = True
        Me.LVLinhasCC.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVLinhasCC.ItemsPerPage = 20
        Me.LVLinhasCC.Location = New System.Drawing.Point(5, 5)
        Me.LVLinhasCC.Name = "LVLinhasCC"
        Me.LVLinhasCC.ShowItemToolTips = False
        Me.LVLinhasCC.Size = New System.Drawing.Size(777, 169)
        Me.LVLinhasCC.TabIndex = 8
        '
        'cData
        '
        Me.cData.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cData.Image = Nothing
        Me.cData.Text = "Data"
        Me.cData.Width = 280
        '
        'cDocumento
        '
        Me.cDocumento.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cDocumento.Image = Nothing
        Me.cDocumento.Text = "Documento"
        Me.cDocumento.Width = 200
        '
        'cDataFt
        '
        Me.cDataFt.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cDataFt.Image = Nothing
        Me.cDataFt.Text = "Débito"
        Me.cDataFt.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cDataFt.Width = 100
        '
        'cValor
        '
        Me.cValor.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cValor.Image = Nothing
        Me.cValor.Text = "Crédito"
        Me.cValor.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cValor.Width = 80
        '
        'cAplicavel
        '
        Me.cAplicavel.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cAplicavel.Image = Nothing
        Me.cAplicavel.Text = "Saldo"
        Me.cAplicavel.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cAplicavel.Width = 100
        '
        'LContaCorrente
        '
        Me.Controls.Add(Me.LVLinhasCC)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(787, 179)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents LVLinhasCC As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDocumento As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDataFt As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cValor As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cAplicavel As Gizmox.WebGUI.Forms.ColumnHeader

End Class
