Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrupoContaCorrente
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
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel
        Me.LVLinhas = New Gizmox.WebGUI.Forms.ListView
        Me.cData = New Gizmox.WebGUI.Forms.ColumnHeader
        Me.cDocumento = New Gizmox.WebGUI.Forms.ColumnHeader
        Me.cDebito = New Gizmox.WebGUI.Forms.ColumnHeader
        Me.cCredito = New Gizmox.WebGUI.Forms.ColumnHeader
        Me.cSaldo = New Gizmox.WebGUI.Forms.ColumnHeader
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LVLinhas)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(766, 186)
        Me.Panel2.TabIndex = 2
        '
        'LVLinhas
        '
        Me.LVLinhas.AutoGenerateColumns = True
        Me.LVLinhas.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LVLinhas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType((System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))), System.Drawing.Color))
        Me.LVLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cData, Me.cDocumento, Me.cDebito, Me.cCredito, Me.cSaldo})
        Me.LVLinhas.CustomTemplate = "NoStyler"
        Me.LVLinhas.DataMember = Nothing
        Me.LVLinhas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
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
        'cData
        '
        Me.cData.Image = Nothing
        Me.cData.Text = "Data"
        Me.cData.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cData.Width = 280
        '
        'cDocumento
        '
        Me.cDocumento.Image = Nothing
        Me.cDocumento.Text = "Documento"
        Me.cDocumento.Width = 200
        '
        'cDebito
        '
        Me.cDebito.Image = Nothing
        Me.cDebito.Text = "Débito"
        Me.cDebito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cDebito.Width = 100
        '
        'cCredito
        '
        Me.cCredito.Image = Nothing
        Me.cCredito.Text = "Crédito"
        Me.cCredito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cCredito.Width = 80
        '
        'cSaldo
        '
        Me.cSaldo.Image = Nothing
        Me.cSaldo.Text = "Saldo"
        Me.cSaldo.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cSaldo.Width = 100
        '
        'GrupoContaCorrente
        '
        Me.Controls.Add(Me.Panel2)
        Me.Size = New System.Drawing.Size(766, 186)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents LVLinhas As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDocumento As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDebito As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cCredito As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cSaldo As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip

End Class
