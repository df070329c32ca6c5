' The project's own screen, missing from src (Faturacao.Web.GrupoLinhaExtratoConta): layout of a client's
' detail panel in the current account statement.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrupoLinhaExtratoConta
    Inherits MilaLia.Core.Web.UserControlBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LVLinhas = New Gizmox.WebGUI.Forms.ListView()
        Me.cMargem = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDocumento = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDebito = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cCredito = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cSaldo = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cPendente = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cObs = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'LVLinhas
        '
        Me.LVLinhas.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LVLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cMargem, Me.cData, Me.cDocumento, Me.cDebito, Me.cCredito, Me.cSaldo, Me.cPendente, Me.cObs})
        Me.LVLinhas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LVLinhas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LVLinhas.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.LVLinhas.FullRowSelect = True
        Me.LVLinhas.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.None
        Me.LVLinhas.Location = New System.Drawing.Point(0, 0)
        Me.LVLinhas.Name = "LVLinhas"
        Me.LVLinhas.Scrollable = False
        Me.LVLinhas.ShowItemToolTips = True
        Me.LVLinhas.Size = New System.Drawing.Size(766, 186)
        Me.LVLinhas.TabIndex = 0
        '
        'cMargem
        '
        Me.cMargem.Text = ""
        Me.cMargem.Width = 20
        '
        'cData
        '
        Me.cData.Text = "Data"
        Me.cData.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cData.Width = 80
        '
        'cDocumento
        '
        Me.cDocumento.Text = "Documento"
        Me.cDocumento.Width = 200
        '
        'cDebito
        '
        Me.cDebito.Text = "Débito"
        Me.cDebito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cDebito.Width = 90
        '
        'cCredito
        '
        Me.cCredito.Text = "Crédito"
        Me.cCredito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cCredito.Width = 90
        '
        'cSaldo
        '
        Me.cSaldo.Text = "Saldo"
        Me.cSaldo.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cSaldo.Width = 90
        '
        'cPendente
        '
        Me.cPendente.Text = "Pendente"
        Me.cPendente.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cPendente.Width = 90
        '
        'cObs
        '
        Me.cObs.Text = "Observações"
        Me.cObs.Width = 100
        '
        'GrupoLinhaExtratoConta
        '
        Me.Controls.Add(Me.LVLinhas)
        Me.Size = New System.Drawing.Size(766, 186)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LVLinhas As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cMargem As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDocumento As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDebito As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cCredito As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cSaldo As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cPendente As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cObs As Gizmox.WebGUI.Forms.ColumnHeader
End Class
