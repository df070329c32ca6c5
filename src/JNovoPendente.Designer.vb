' The project's own screen, missing from src (Faturacao.Web.JNovoPendente): layout of the new pending
' document window (client, type, date, lines and total).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JNovoPendente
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.lblCliente = New Gizmox.WebGUI.Forms.Label()
        Me.lblTipoDoc = New Gizmox.WebGUI.Forms.Label()
        Me.CmbTipoDoc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblData = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.btRemover = New Gizmox.WebGUI.Forms.Button()
        Me.LVLinhas = New Gizmox.WebGUI.Forms.ListView()
        Me.cDescricao = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cQuantidade = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cValor = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cIva = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cTotal = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.lblTotal = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCliente
        '
        Me.lblCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.ForeColor = System.Drawing.Color.Blue
        Me.lblCliente.Location = New System.Drawing.Point(10, 10)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(540, 16)
        Me.lblCliente.TabIndex = 0
        Me.lblCliente.Text = "Cliente"
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.Location = New System.Drawing.Point(10, 38)
        Me.lblTipoDoc.Name = "lblTipoDoc"
        Me.lblTipoDoc.Size = New System.Drawing.Size(60, 16)
        Me.lblTipoDoc.TabIndex = 1
        Me.lblTipoDoc.Text = "Tipo"
        '
        'CmbTipoDoc
        '
        Me.CmbTipoDoc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoDoc.Location = New System.Drawing.Point(75, 36)
        Me.CmbTipoDoc.Name = "CmbTipoDoc"
        Me.CmbTipoDoc.Size = New System.Drawing.Size(260, 21)
        Me.CmbTipoDoc.TabIndex = 2
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(350, 38)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(40, 16)
        Me.lblData.TabIndex = 3
        Me.lblData.Text = "Data"
        '
        'DpDataDoc
        '
        Me.DpDataDoc.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Short
        Me.DpDataDoc.Location = New System.Drawing.Point(395, 36)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(110, 21)
        Me.DpDataDoc.TabIndex = 4
        '
        'btAdicionar
        '
        Me.btAdicionar.Location = New System.Drawing.Point(10, 64)
        Me.btAdicionar.Name = "btAdicionar"
        Me.btAdicionar.Size = New System.Drawing.Size(26, 25)
        Me.btAdicionar.TabIndex = 5
        Me.btAdicionar.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionar, "Adicionar linha")
        '
        'btRemover
        '
        Me.btRemover.Location = New System.Drawing.Point(40, 64)
        Me.btRemover.Name = "btRemover"
        Me.btRemover.Size = New System.Drawing.Size(26, 25)
        Me.btRemover.TabIndex = 6
        Me.btRemover.Text = "-"
        Me.ToolTip1.SetToolTip(Me.btRemover, "Remover a linha selecionada")
        '
        'LVLinhas
        '
        Me.LVLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cDescricao, Me.cQuantidade, Me.cValor, Me.cIva, Me.cTotal})
        Me.LVLinhas.FullRowSelect = True
        Me.LVLinhas.Location = New System.Drawing.Point(10, 94)
        Me.LVLinhas.Name = "LVLinhas"
        Me.LVLinhas.Size = New System.Drawing.Size(540, 180)
        Me.LVLinhas.TabIndex = 7
        '
        'cDescricao
        '
        Me.cDescricao.Text = "Descrição"
        Me.cDescricao.Width = 250
        '
        'cQuantidade
        '
        Me.cQuantidade.Text = "Qtd."
        Me.cQuantidade.Width = 50
        '
        'cValor
        '
        Me.cValor.Text = "Valor"
        Me.cValor.Width = 80
        '
        'cIva
        '
        Me.cIva.Text = "IVA %"
        Me.cIva.Width = 60
        '
        'cTotal
        '
        Me.cTotal.Text = "Total"
        Me.cTotal.Width = 80
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(340, 286)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(40, 16)
        Me.lblTotal.TabIndex = 8
        Me.lblTotal.Text = "Total"
        '
        'TxtTotal
        '
        Me.TxtTotal.Location = New System.Drawing.Point(385, 283)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotal.TabIndex = 9
        '
        'BtGravar
        '
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Location = New System.Drawing.Point(524, 281)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 10
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Criar documento pendente")
        '
        'JNovoPendente
        '
        Me.Controls.Add(Me.lblCliente)
        Me.Controls.Add(Me.lblTipoDoc)
        Me.Controls.Add(Me.CmbTipoDoc)
        Me.Controls.Add(Me.lblData)
        Me.Controls.Add(Me.DpDataDoc)
        Me.Controls.Add(Me.btAdicionar)
        Me.Controls.Add(Me.btRemover)
        Me.Controls.Add(Me.LVLinhas)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.BtGravar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(565, 320)
        Me.Text = "NOVO DOCUMENTO PENDENTE"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents lblCliente As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblTipoDoc As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblData As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btRemover As Gizmox.WebGUI.Forms.Button
    Friend WithEvents LVLinhas As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cDescricao As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cQuantidade As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cValor As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cIva As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cTotal As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents lblTotal As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
End Class
