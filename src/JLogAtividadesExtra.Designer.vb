' The project's own screen, missing from src (Faturacao.Web.JLogAtividadesExtra): layout of the extra
' activities log query (dates, list of entries).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JLogAtividadesExtra
    Inherits MilaLia.Core.Web.FormBase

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
        Me.lblDe = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.lblAte = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.BtFiltrar = New Gizmox.WebGUI.Forms.Button()
        Me.LVLogs = New Gizmox.WebGUI.Forms.ListView()
        Me.cData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cUtilizador = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cMenu = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cAcao = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDetalhes = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.lblInfo = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'lblDe
        '
        Me.lblDe.Location = New System.Drawing.Point(10, 12)
        Me.lblDe.Name = "lblDe"
        Me.lblDe.Size = New System.Drawing.Size(25, 16)
        Me.lblDe.TabIndex = 0
        Me.lblDe.Text = "De"
        '
        'DpDataInicio
        '
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Short
        Me.DpDataInicio.Location = New System.Drawing.Point(40, 10)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(110, 21)
        Me.DpDataInicio.TabIndex = 1
        '
        'lblAte
        '
        Me.lblAte.Location = New System.Drawing.Point(160, 12)
        Me.lblAte.Name = "lblAte"
        Me.lblAte.Size = New System.Drawing.Size(25, 16)
        Me.lblAte.TabIndex = 2
        Me.lblAte.Text = "Até"
        '
        'DpDataFim
        '
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Short
        Me.DpDataFim.Location = New System.Drawing.Point(190, 10)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(110, 21)
        Me.DpDataFim.TabIndex = 3
        '
        'BtFiltrar
        '
        Me.BtFiltrar.Location = New System.Drawing.Point(315, 8)
        Me.BtFiltrar.Name = "BtFiltrar"
        Me.BtFiltrar.Size = New System.Drawing.Size(80, 25)
        Me.BtFiltrar.TabIndex = 4
        Me.BtFiltrar.Text = "Filtrar"
        '
        'LVLogs
        '
        Me.LVLogs.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cData, Me.cUtilizador, Me.cMenu, Me.cAcao, Me.cDetalhes})
        Me.LVLogs.FullRowSelect = True
        Me.LVLogs.Location = New System.Drawing.Point(10, 40)
        Me.LVLogs.Name = "LVLogs"
        Me.LVLogs.ShowItemToolTips = True
        Me.LVLogs.Size = New System.Drawing.Size(760, 330)
        Me.LVLogs.TabIndex = 5
        '
        'cData
        '
        Me.cData.Text = "Data"
        Me.cData.Width = 110
        '
        'cUtilizador
        '
        Me.cUtilizador.Text = "Utilizador"
        Me.cUtilizador.Width = 110
        '
        'cMenu
        '
        Me.cMenu.Text = "Menu"
        Me.cMenu.Width = 150
        '
        'cAcao
        '
        Me.cAcao.Text = "Ação"
        Me.cAcao.Width = 150
        '
        'cDetalhes
        '
        Me.cDetalhes.Text = "Detalhes"
        Me.cDetalhes.Width = 230
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(10, 376)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(400, 16)
        Me.lblInfo.TabIndex = 6
        '
        'JLogAtividadesExtra
        '
        Me.Controls.Add(Me.lblDe)
        Me.Controls.Add(Me.DpDataInicio)
        Me.Controls.Add(Me.lblAte)
        Me.Controls.Add(Me.DpDataFim)
        Me.Controls.Add(Me.BtFiltrar)
        Me.Controls.Add(Me.LVLogs)
        Me.Controls.Add(Me.lblInfo)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(785, 400)
        Me.Text = "LOG DAS ATIVIDADES EXTRA"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDe As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents lblAte As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents BtFiltrar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents LVLogs As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cUtilizador As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cMenu As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cAcao As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDetalhes As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents lblInfo As Gizmox.WebGUI.Forms.Label
End Class
