' The project's own screen, missing from src (Faturacao.Web.ImportarPendentes): layout of the pending import
' (school year, debit and credit document types, Excel file, grid of the lines and total).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportarPendentes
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbAnoLetivo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbTipoDocDeb = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbTipoDocCred = New Gizmox.WebGUI.Forms.ComboBox()
        Me.btAdicionarTipoDoc = New Gizmox.WebGUI.Forms.Button()
        Me.BtImportar = New Gizmox.WebGUI.Forms.Button()
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.DGPendentes = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgChkCriar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNif = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIva = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTipo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.CmbAnoLetivo)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmbTipoDocDeb)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.CmbTipoDocCred)
        Me.Panel1.Controls.Add(Me.btAdicionarTipoDoc)
        Me.Panel1.Controls.Add(Me.BtImportar)
        Me.Panel1.Controls.Add(Me.ChkSelTodos)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(900, 70)
        Me.Panel1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Ano letivo"
        '
        'CmbAnoLetivo
        '
        Me.CmbAnoLetivo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbAnoLetivo.Location = New System.Drawing.Point(85, 10)
        Me.CmbAnoLetivo.Name = "CmbAnoLetivo"
        Me.CmbAnoLetivo.Size = New System.Drawing.Size(110, 21)
        Me.CmbAnoLetivo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(210, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Tipo doc. débito"
        '
        'cmbTipoDocDeb
        '
        Me.cmbTipoDocDeb.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDocDeb.Location = New System.Drawing.Point(310, 10)
        Me.cmbTipoDocDeb.Name = "cmbTipoDocDeb"
        Me.cmbTipoDocDeb.Size = New System.Drawing.Size(220, 21)
        Me.cmbTipoDocDeb.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(210, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Tipo doc. crédito"
        '
        'CmbTipoDocCred
        '
        Me.CmbTipoDocCred.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoDocCred.Location = New System.Drawing.Point(310, 38)
        Me.CmbTipoDocCred.Name = "CmbTipoDocCred"
        Me.CmbTipoDocCred.Size = New System.Drawing.Size(220, 21)
        Me.CmbTipoDocCred.TabIndex = 5
        '
        'btAdicionarTipoDoc
        '
        Me.btAdicionarTipoDoc.Location = New System.Drawing.Point(535, 8)
        Me.btAdicionarTipoDoc.Name = "btAdicionarTipoDoc"
        Me.btAdicionarTipoDoc.Size = New System.Drawing.Size(26, 25)
        Me.btAdicionarTipoDoc.TabIndex = 6
        Me.btAdicionarTipoDoc.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionarTipoDoc, "Tipos de documento de conta corrente")
        '
        'BtImportar
        '
        Me.BtImportar.Location = New System.Drawing.Point(580, 8)
        Me.BtImportar.Name = "BtImportar"
        Me.BtImportar.Size = New System.Drawing.Size(120, 25)
        Me.BtImportar.TabIndex = 7
        Me.BtImportar.Text = "Importar Excel"
        Me.ToolTip1.SetToolTip(Me.BtImportar, "Colunas: Processo, Nome, NIF, Morada, Código Postal, Localidade, País, IVA, Valor, Descrição, Tipo (D/C)")
        '
        'ChkSelTodos
        '
        Me.ChkSelTodos.Checked = True
        Me.ChkSelTodos.Location = New System.Drawing.Point(10, 40)
        Me.ChkSelTodos.Name = "ChkSelTodos"
        Me.ChkSelTodos.Size = New System.Drawing.Size(150, 20)
        Me.ChkSelTodos.TabIndex = 8
        Me.ChkSelTodos.Text = "Selecionar todos"
        '
        'DGPendentes
        '
        Me.DGPendentes.AllowUserToAddRows = False
        Me.DGPendentes.AllowUserToDeleteRows = False
        Me.DGPendentes.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgChkCriar, Me.dgtProcesso, Me.dgtNome, Me.dgtNif, Me.dgtValor, Me.dgtIva, Me.dgtDescricao, Me.dgtTipo})
        Me.DGPendentes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGPendentes.Location = New System.Drawing.Point(0, 70)
        Me.DGPendentes.Name = "DGPendentes"
        Me.DGPendentes.Size = New System.Drawing.Size(900, 390)
        Me.DGPendentes.TabIndex = 1
        '
        'dgChkCriar
        '
        Me.dgChkCriar.HeaderText = "Usar"
        Me.dgChkCriar.Name = "dgChkCriar"
        Me.dgChkCriar.ToolTipText = "Cria pendente se estiver selecionado"
        Me.dgChkCriar.Width = 50
        '
        'dgtProcesso
        '
        Me.dgtProcesso.HeaderText = "Processo"
        Me.dgtProcesso.Name = "dgtProcesso"
        Me.dgtProcesso.ReadOnly = True
        Me.dgtProcesso.Width = 70
        '
        'dgtNome
        '
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Width = 220
        '
        'dgtNif
        '
        Me.dgtNif.HeaderText = "NIF"
        Me.dgtNif.Name = "dgtNif"
        Me.dgtNif.ReadOnly = True
        Me.dgtNif.Width = 90
        '
        'dgtValor
        '
        Me.dgtValor.HeaderText = "Valor"
        Me.dgtValor.Name = "dgtValor"
        Me.dgtValor.ReadOnly = True
        Me.dgtValor.Width = 80
        '
        'dgtIva
        '
        Me.dgtIva.HeaderText = "IVA %"
        Me.dgtIva.Name = "dgtIva"
        Me.dgtIva.ReadOnly = True
        Me.dgtIva.Width = 50
        '
        'dgtDescricao
        '
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        Me.dgtDescricao.Width = 220
        '
        'dgtTipo
        '
        Me.dgtTipo.HeaderText = "Tipo"
        Me.dgtTipo.Name = "dgtTipo"
        Me.dgtTipo.ReadOnly = True
        Me.dgtTipo.Width = 40
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.TxtTotal)
        Me.Panel2.Controls.Add(Me.BtGravar)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 460)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(900, 35)
        Me.Panel2.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(660, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Total"
        '
        'TxtTotal
        '
        Me.TxtTotal.Location = New System.Drawing.Point(705, 7)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotal.TabIndex = 1
        '
        'BtGravar
        '
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Location = New System.Drawing.Point(815, 5)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 2
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Criar documentos pendentes")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Excel (*.xls;*.xlsx)|*.xls;*.xlsx"
        '
        'ImportarPendentes
        '
        Me.Controls.Add(Me.DGPendentes)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(900, 495)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbAnoLetivo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbTipoDocDeb As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbTipoDocCred As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents btAdicionarTipoDoc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtImportar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents DGPendentes As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgChkCriar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNif As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtValor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtIva As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTipo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
End Class
