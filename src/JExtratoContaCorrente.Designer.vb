<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JExtratoContaCorrente
    Inherits MilaLia.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtSaldo = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtTotalCredito = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtTotalDebito = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtEnviarEmail = New Gizmox.WebGUI.Forms.Button()
        Me.BtAtualizarPesquisa = New Gizmox.WebGUI.Forms.Button()
        Me.chkMostrarRespPagamento = New Gizmox.WebGUI.Forms.CheckBox()
        Me.BtExcel = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.cNif = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cNome = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cTotalDebito = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cCredito = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.LVDocumentos = New Gizmox.WebGUI.Forms.ListView()
        Me.cSaldo = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cUsar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.CmbCliente = New Gizmox.WebGUI.Forms.ComboBox()
        Me.FlowLayoutPanel1 = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.ClientStorage1 = New Gizmox.WebGUI.Forms.Client.ClientStorage()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDisciplinasTurma
        '
        gbDisciplinasTurma.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        gbDisciplinasTurma.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        gbDisciplinasTurma.ForeColor = System.Drawing.Color.Blue
        gbDisciplinasTurma.Location = New System.Drawing.Point(3, 3)
        gbDisciplinasTurma.Name = "gbDisciplinasTurma"
        gbDisciplinasTurma.Size = New System.Drawing.Size(616, 151)
        gbDisciplinasTurma.TabIndex = 0
        gbDisciplinasTurma.TabStop = False
        gbDisciplinasTurma.Text = "Disciplinas da Turma"
        '
        'BtImprimir
        '
        Me.BtImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImprimir.BackColor = System.Drawing.Color.White
        Me.BtImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImprimir.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimir.Location = New System.Drawing.Point(715, 440)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimir.TabIndex = 12
        Me.BtImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimir, "Imprimir")
        '
        'txtCliente
        '
        Me.txtCliente.AllowDrag = False
        Me.txtCliente.CustomTemplate = "TemporarioTextBox"
        Me.txtCliente.Location = New System.Drawing.Point(3, 3)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(154, 20)
        Me.txtCliente.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCliente, "Procure por Nif ou nome")
        '
        'txtSaldo
        '
        Me.txtSaldo.AllowDrag = False
        Me.txtSaldo.CustomTemplate = "TemporarioTextBox"
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Location = New System.Drawing.Point(655, 414)
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.ReadOnly = True
        Me.txtSaldo.Size = New System.Drawing.Size(86, 20)
        Me.txtSaldo.TabIndex = 2
        Me.txtSaldo.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtSaldo, "Procure por Nif ou nome")
        '
        'txtTotalCredito
        '
        Me.txtTotalCredito.AllowDrag = False
        Me.txtTotalCredito.CustomTemplate = "TemporarioTextBox"
        Me.txtTotalCredito.Enabled = False
        Me.txtTotalCredito.Location = New System.Drawing.Point(563, 414)
        Me.txtTotalCredito.Name = "txtTotalCredito"
        Me.txtTotalCredito.ReadOnly = True
        Me.txtTotalCredito.Size = New System.Drawing.Size(86, 20)
        Me.txtTotalCredito.TabIndex = 2
        Me.txtTotalCredito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTotalCredito, "Procure por Nif ou nome")
        '
        'txtTotalDebito
        '
        Me.txtTotalDebito.AllowDrag = False
        Me.txtTotalDebito.CustomTemplate = "TemporarioTextBox"
        Me.txtTotalDebito.Enabled = False
        Me.txtTotalDebito.Location = New System.Drawing.Point(471, 414)
        Me.txtTotalDebito.Name = "txtTotalDebito"
        Me.txtTotalDebito.ReadOnly = True
        Me.txtTotalDebito.Size = New System.Drawing.Size(86, 20)
        Me.txtTotalDebito.TabIndex = 2
        Me.txtTotalDebito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTotalDebito, "Procure por Nif ou nome")
        '
        'BtEnviarEmail
        '
        Me.BtEnviarEmail.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtEnviarEmail.BackColor = System.Drawing.Color.White
        Me.BtEnviarEmail.CustomTemplate = "BtSoTexto"
        Me.BtEnviarEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtEnviarEmail.ForeColor = System.Drawing.Color.Blue
        Me.BtEnviarEmail.Location = New System.Drawing.Point(689, 440)
        Me.BtEnviarEmail.Name = "BtEnviarEmail"
        Me.BtEnviarEmail.Size = New System.Drawing.Size(26, 25)
        Me.BtEnviarEmail.TabIndex = 12
        Me.BtEnviarEmail.Text = "E"
        Me.ToolTip1.SetToolTip(Me.BtEnviarEmail, "Processamento de Emails")
        '
        'BtAtualizarPesquisa
        '
        Me.BtAtualizarPesquisa.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtAtualizarPesquisa.BackColor = System.Drawing.Color.White
        Me.BtAtualizarPesquisa.CustomTemplate = "BtSoTexto"
        Me.BtAtualizarPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtAtualizarPesquisa.ForeColor = System.Drawing.Color.Blue
        Me.BtAtualizarPesquisa.Location = New System.Drawing.Point(636, 18)
        Me.BtAtualizarPesquisa.Name = "BtAtualizarPesquisa"
        Me.BtAtualizarPesquisa.Size = New System.Drawing.Size(105, 25)
        Me.BtAtualizarPesquisa.TabIndex = 6
        Me.BtAtualizarPesquisa.Text = "Filtrar"
        Me.BtAtualizarPesquisa.TextImageRelation = Gizmox.WebGUI.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtAtualizarPesquisa, "Atualizar lista com os filtros de pesquisa")
        '
        'chkMostrarRespPagamento
        '
        Me.chkMostrarRespPagamento.CustomTemplate = "TemporarioCheckBox"
        Me.chkMostrarRespPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMostrarRespPagamento.ForeColor = System.Drawing.Color.Blue
        Me.chkMostrarRespPagamento.Location = New System.Drawing.Point(13, 17)
        Me.chkMostrarRespPagamento.Name = "chkMostrarRespPagamento"
        Me.chkMostrarRespPagamento.Size = New System.Drawing.Size(263, 25)
        Me.chkMostrarRespPagamento.TabIndex = 9
        Me.chkMostrarRespPagamento.Text = "Mostrar responsável pelo pagamento"
        Me.ToolTip1.SetToolTip(Me.chkMostrarRespPagamento, "Ao imprimir, incluir na descrição o responsável pelo pagamento caso exista essa " & _
        "informação no documento")
        '
        'BtExcel
        '
        Me.BtExcel.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtExcel.BackColor = System.Drawing.Color.White
        Me.BtExcel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtExcel.ForeColor = System.Drawing.Color.Blue
        Me.BtExcel.Location = New System.Drawing.Point(655, 441)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(25, 25)
        Me.BtExcel.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtExcel, "Exportar para ficheiro Excel")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(334, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cNif
        '
        Me.cNif.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cNif.Text = "NIF"
        Me.cNif.Width = 95
        '
        'cNome
        '
        Me.cNome.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cNome.Text = "Nome"
        Me.cNome.Width = 269
        '
        'cTotalDebito
        '
        Me.cTotalDebito.Text = "Débito"
        Me.cTotalDebito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cTotalDebito.Width = 112
        '
        'cCredito
        '
        Me.cCredito.Text = "Crédito"
        Me.cCredito.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cCredito.Width = 93
        '
        'LVDocumentos
        '
        Me.LVDocumentos.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.LVDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cNif, Me.cNome, Me.cTotalDebito, Me.cCredito, Me.cSaldo, Me.cUsar})
        Me.LVDocumentos.CustomTemplate = "LVHeaderStyle"
        Me.LVDocumentos.DataMember = Nothing
        Me.LVDocumentos.FullRowSelect = True
        Me.LVDocumentos.ItemsPerPage = 200
        Me.LVDocumentos.Location = New System.Drawing.Point(9, 54)
        Me.LVDocumentos.Name = "LVDocumentos"
        Me.LVDocumentos.ShowItemToolTips = True
        Me.LVDocumentos.Size = New System.Drawing.Size(732, 356)
        Me.LVDocumentos.TabIndex = 8
        Me.LVDocumentos.UseInternalPaging = True
        Me.LVDocumentos.WrapColumnHeaders = True
        '
        'cSaldo
        '
        Me.cSaldo.Text = "Saldo"
        Me.cSaldo.Width = 94
        '
        'cUsar
        '
        Me.cUsar.Text = ""
        Me.cUsar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.cUsar.Width = 30
        '
        'ChkSelTodos
        '
        Me.ChkSelTodos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.ChkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelTodos.Location = New System.Drawing.Point(698, 48)
        Me.ChkSelTodos.Name = "ChkSelTodos"
        Me.ChkSelTodos.Size = New System.Drawing.Size(17, 30)
        Me.ChkSelTodos.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(9, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data início"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(181, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Data fim"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataInicio.Location = New System.Drawing.Point(74, 19)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(100, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'DpDataFim
        '
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataFim.Location = New System.Drawing.Point(234, 19)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(100, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'CmbCliente
        '
        Me.CmbCliente.AllowDrag = False
        Me.CmbCliente.CustomTemplate = "TemporarioComboBox"
        Me.CmbCliente.DropDownWidth = 300
        Me.CmbCliente.FormattingEnabled = True
        Me.CmbCliente.Location = New System.Drawing.Point(160, 0)
        Me.CmbCliente.Name = "CmbCliente"
        Me.CmbCliente.Size = New System.Drawing.Size(155, 25)
        Me.CmbCliente.TabIndex = 1
        Me.CmbCliente.Visible = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.txtCliente)
        Me.FlowLayoutPanel1.Controls.Add(Me.CmbCliente)
        Me.FlowLayoutPanel1.FlowDirection = Gizmox.WebGUI.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(388, 18)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(237, 30)
        Me.FlowLayoutPanel1.TabIndex = 13
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkMostrarRespPagamento)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(9, 414)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(448, 52)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Opções impressão"
        '
        'ClientStorage1
        '
        Me.ClientStorage1.Description = ""
        Me.ClientStorage1.MajorVersion = CType(1, UShort)
        Me.ClientStorage1.MinorVersion = CType(0, UShort)
        '
        'JExtratoContaCorrente
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.BtExcel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.BtAtualizarPesquisa)
        Me.Controls.Add(Me.DpDataFim)
        Me.Controls.Add(Me.DpDataInicio)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ChkSelTodos)
        Me.Controls.Add(Me.BtEnviarEmail)
        Me.Controls.Add(Me.txtTotalDebito)
        Me.Controls.Add(Me.txtTotalCredito)
        Me.Controls.Add(Me.txtSaldo)
        Me.Controls.Add(Me.LVDocumentos)
        Me.Controls.Add(Me.BtImprimir)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(750, 474)
        Me.Text = "EXTRATO DE CONTA CORRENTE"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cNif As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cNome As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cTotalDebito As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cCredito As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents LVDocumentos As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cSaldo As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents txtSaldo As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtTotalCredito As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtTotalDebito As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtEnviarEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cUsar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Private WithEvents BtAtualizarPesquisa As Gizmox.WebGUI.Forms.Button
    Friend WithEvents CmbCliente As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel1 As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents chkMostrarRespPagamento As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Private WithEvents BtExcel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ClientStorage1 As Gizmox.WebGUI.Forms.Client.ClientStorage
End Class
