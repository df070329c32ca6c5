' The project's own screen, missing from src (Faturacao.Web.JImportarRequisicoes): layout of the requisition
' import window (month, invoicing date, lines to post and warnings).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JImportarRequisicoes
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
        Me.lblAnoLetivo = New Gizmox.WebGUI.Forms.Label()
        Me.lblMes = New Gizmox.WebGUI.Forms.Label()
        Me.CmbMes = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblDataFaturacao = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataFaturacao = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.BtObter = New Gizmox.WebGUI.Forms.Button()
        Me.LVLinhas = New Gizmox.WebGUI.Forms.ListView()
        Me.cProcesso = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cNome = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cProduto = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cValor = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cMensagem = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.lblResumo = New Gizmox.WebGUI.Forms.Label()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'lblAnoLetivo
        '
        Me.lblAnoLetivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnoLetivo.Location = New System.Drawing.Point(10, 10)
        Me.lblAnoLetivo.Name = "lblAnoLetivo"
        Me.lblAnoLetivo.Size = New System.Drawing.Size(200, 16)
        Me.lblAnoLetivo.TabIndex = 0
        '
        'lblMes
        '
        Me.lblMes.Location = New System.Drawing.Point(10, 36)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(35, 16)
        Me.lblMes.TabIndex = 1
        Me.lblMes.Text = "Mês"
        '
        'CmbMes
        '
        Me.CmbMes.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbMes.Location = New System.Drawing.Point(50, 34)
        Me.CmbMes.Name = "CmbMes"
        Me.CmbMes.Size = New System.Drawing.Size(150, 21)
        Me.CmbMes.TabIndex = 2
        '
        'lblDataFaturacao
        '
        Me.lblDataFaturacao.Location = New System.Drawing.Point(215, 36)
        Me.lblDataFaturacao.Name = "lblDataFaturacao"
        Me.lblDataFaturacao.Size = New System.Drawing.Size(100, 16)
        Me.lblDataFaturacao.TabIndex = 3
        Me.lblDataFaturacao.Text = "Data de faturação"
        '
        'DpDataFaturacao
        '
        Me.DpDataFaturacao.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Short
        Me.DpDataFaturacao.Location = New System.Drawing.Point(320, 34)
        Me.DpDataFaturacao.Name = "DpDataFaturacao"
        Me.DpDataFaturacao.Size = New System.Drawing.Size(110, 21)
        Me.DpDataFaturacao.TabIndex = 4
        '
        'BtObter
        '
        Me.BtObter.Location = New System.Drawing.Point(445, 32)
        Me.BtObter.Name = "BtObter"
        Me.BtObter.Size = New System.Drawing.Size(130, 25)
        Me.BtObter.TabIndex = 5
        Me.BtObter.Text = "Obter requisições"
        '
        'LVLinhas
        '
        Me.LVLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cProcesso, Me.cNome, Me.cProduto, Me.cData, Me.cValor, Me.cMensagem})
        Me.LVLinhas.FullRowSelect = True
        Me.LVLinhas.Location = New System.Drawing.Point(10, 64)
        Me.LVLinhas.Name = "LVLinhas"
        Me.LVLinhas.ShowItemToolTips = True
        Me.LVLinhas.Size = New System.Drawing.Size(860, 320)
        Me.LVLinhas.TabIndex = 6
        '
        'cProcesso
        '
        Me.cProcesso.Text = "Processo"
        Me.cProcesso.Width = 70
        '
        'cNome
        '
        Me.cNome.Text = "Aluno"
        Me.cNome.Width = 200
        '
        'cProduto
        '
        Me.cProduto.Text = "Produto"
        Me.cProduto.Width = 200
        '
        'cData
        '
        Me.cData.Text = "Data"
        Me.cData.Width = 80
        '
        'cValor
        '
        Me.cValor.Text = "Valor"
        Me.cValor.Width = 70
        '
        'cMensagem
        '
        Me.cMensagem.Text = "Aviso"
        Me.cMensagem.Width = 230
        '
        'lblResumo
        '
        Me.lblResumo.Location = New System.Drawing.Point(10, 394)
        Me.lblResumo.Name = "lblResumo"
        Me.lblResumo.Size = New System.Drawing.Size(500, 16)
        Me.lblResumo.TabIndex = 7
        '
        'BtGravar
        '
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Location = New System.Drawing.Point(844, 390)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 8
        Me.BtGravar.Text = "G"
        '
        'JImportarRequisicoes
        '
        Me.Controls.Add(Me.lblAnoLetivo)
        Me.Controls.Add(Me.lblMes)
        Me.Controls.Add(Me.CmbMes)
        Me.Controls.Add(Me.lblDataFaturacao)
        Me.Controls.Add(Me.DpDataFaturacao)
        Me.Controls.Add(Me.BtObter)
        Me.Controls.Add(Me.LVLinhas)
        Me.Controls.Add(Me.lblResumo)
        Me.Controls.Add(Me.BtGravar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(885, 425)
        Me.Text = "IMPORTAR REQUISIÇÕES"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAnoLetivo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblMes As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbMes As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblDataFaturacao As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataFaturacao As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents BtObter As Gizmox.WebGUI.Forms.Button
    Friend WithEvents LVLinhas As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cProcesso As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cNome As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cProduto As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cValor As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cMensagem As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents lblResumo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
End Class
