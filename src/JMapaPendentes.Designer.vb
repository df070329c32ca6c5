<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JMapaPendentes
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Me.BtImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.btnEnviarPorEmail = New Gizmox.WebGUI.Forms.Button()
        Me.btFiltrar = New Gizmox.WebGUI.Forms.Button()
        Me.BtExcel = New Gizmox.WebGUI.Forms.Button()
        Me.txtIgnorarValorMinimo = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.cNif = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cNome = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cTotalDoc = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cPendente = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.LVPendentes = New Gizmox.WebGUI.Forms.ListView()
        Me.cProcesso = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.txtTotalPendentes = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtValorTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.RbListagem = New Gizmox.WebGUI.Forms.RadioButton()
        Me.RdAgrupado = New Gizmox.WebGUI.Forms.RadioButton()
        Me.dtpDataAte = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.cbAll = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.dpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.chkPendentesPositivos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btOutrosMapas = New Gizmox.WebGUI.Forms.Button()
        Me.btExportaImportacao = New Gizmox.WebGUI.Forms.Button()
        Me.chkIgnorarValorMinimo = New Gizmox.WebGUI.Forms.CheckBox()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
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
        Me.BtImprimir.Location = New System.Drawing.Point(854, 366)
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
        Me.txtCliente.Location = New System.Drawing.Point(92, 12)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(258, 20)
        Me.txtCliente.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCliente, "Procure por Nif ou nome ou vários números de processo separador por espaço")
        '
        'btnEnviarPorEmail
        '
        Me.btnEnviarPorEmail.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnEnviarPorEmail.BackColor = System.Drawing.Color.White
        Me.btnEnviarPorEmail.CustomTemplate = "BtSoTexto"
        Me.btnEnviarPorEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnviarPorEmail.ForeColor = System.Drawing.Color.Blue
        Me.btnEnviarPorEmail.Location = New System.Drawing.Point(723, 366)
        Me.btnEnviarPorEmail.Name = "btnEnviarPorEmail"
        Me.btnEnviarPorEmail.Size = New System.Drawing.Size(118, 25)
        Me.btnEnviarPorEmail.TabIndex = 12
        Me.btnEnviarPorEmail.Text = "Enviar por email"
        Me.ToolTip1.SetToolTip(Me.btnEnviarPorEmail, "Enviar por email")
        '
        'btFiltrar
        '
        Me.btFiltrar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btFiltrar.BackColor = System.Drawing.Color.White
        Me.btFiltrar.CustomTemplate = "BtSoTexto"
        Me.btFiltrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btFiltrar.ForeColor = System.Drawing.Color.Blue
        Me.btFiltrar.Location = New System.Drawing.Point(826, 10)
        Me.btFiltrar.Name = "btFiltrar"
        Me.btFiltrar.Size = New System.Drawing.Size(54, 25)
        Me.btFiltrar.TabIndex = 12
        Me.btFiltrar.Text = "Filtrar"
        Me.ToolTip1.SetToolTip(Me.btFiltrar, "Filtrar documentos pendentes")
        '
        'BtExcel
        '
        Me.BtExcel.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtExcel.BackColor = System.Drawing.Color.White
        Me.BtExcel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtExcel.ForeColor = System.Drawing.Color.Blue
        Me.BtExcel.Location = New System.Drawing.Point(683, 366)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(25, 25)
        Me.BtExcel.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtExcel, "Exportar para ficheiro Excel")
        '
        'txtIgnorarValorMinimo
        '
        Me.txtIgnorarValorMinimo.AllowDrag = False
        Me.txtIgnorarValorMinimo.CustomTemplate = "TemporarioTextBox"
        Me.txtIgnorarValorMinimo.Location = New System.Drawing.Point(795, 38)
        Me.txtIgnorarValorMinimo.MaxLength = 9
        Me.txtIgnorarValorMinimo.Name = "txtIgnorarValorMinimo"
        Me.txtIgnorarValorMinimo.Size = New System.Drawing.Size(85, 20)
        Me.txtIgnorarValorMinimo.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtIgnorarValorMinimo, "Procure por Nif ou nome")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cNif
        '
        Me.cNif.ContentAlign = CType(0, Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment)
        Me.cNif.Text = "NIF"
        Me.cNif.Width = 83
        '
        'cNome
        '
        Me.cNome.ContentAlign = CType(0, Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment)
        Me.cNome.Text = "Nome"
        Me.cNome.Width = 235
        '
        'cTotalDoc
        '
        Me.cTotalDoc.Text = "Total"
        Me.cTotalDoc.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cTotalDoc.Width = 100
        '
        'cPendente
        '
        Me.cPendente.Text = "Pendente"
        Me.cPendente.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cPendente.Width = 100
        '
        'LVPendentes
        '
        Me.LVPendentes.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or (Gizmox.WebGUI.Forms.AnchorStyles.Left Or Gizmox.WebGUI.Forms.AnchorStyles.Right)), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.LVPendentes.CheckBoxes = True
        Me.LVPendentes.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cProcesso, Me.cNif, Me.cNome, Me.cTotalDoc, Me.cPendente})
        Me.LVPendentes.CustomTemplate = "LVHeaderStyle"
        Me.LVPendentes.DataMember = Nothing
        Me.LVPendentes.FullRowSelect = True
        Me.LVPendentes.ItemsPerPage = 200
        Me.LVPendentes.Location = New System.Drawing.Point(9, 66)
        Me.LVPendentes.Name = "LVPendentes"
        Me.LVPendentes.ShowItemToolTips = True
        Me.LVPendentes.Size = New System.Drawing.Size(871, 262)
        Me.LVPendentes.TabIndex = 8
        Me.LVPendentes.UseInternalPaging = True
        '
        'cProcesso
        '
        Me.cProcesso.Text = "Processo"
        Me.cProcesso.Width = 60
        '
        'txtTotalPendentes
        '
        Me.txtTotalPendentes.AllowDrag = False
        Me.txtTotalPendentes.CustomTemplate = "TemporarioTextBox"
        Me.txtTotalPendentes.Location = New System.Drawing.Point(523, 331)
        Me.txtTotalPendentes.Name = "txtTotalPendentes"
        Me.txtTotalPendentes.ReadOnly = True
        Me.txtTotalPendentes.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalPendentes.TabIndex = 2
        Me.txtTotalPendentes.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'txtValorTotal
        '
        Me.txtValorTotal.AllowDrag = False
        Me.txtValorTotal.CustomTemplate = "TemporarioTextBox"
        Me.txtValorTotal.Location = New System.Drawing.Point(424, 331)
        Me.txtValorTotal.Name = "txtValorTotal"
        Me.txtValorTotal.ReadOnly = True
        Me.txtValorTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtValorTotal.TabIndex = 2
        Me.txtValorTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RbListagem)
        Me.GroupBox1.Controls.Add(Me.RdAgrupado)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(9, 331)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(385, 60)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Opções de impressão"
        '
        'RbListagem
        '
        Me.RbListagem.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RbListagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbListagem.ForeColor = System.Drawing.Color.Blue
        Me.RbListagem.Location = New System.Drawing.Point(222, 26)
        Me.RbListagem.Name = "RbListagem"
        Me.RbListagem.Size = New System.Drawing.Size(169, 17)
        Me.RbListagem.TabIndex = 13
        Me.RbListagem.Text = "Listagem"
        '
        'RdAgrupado
        '
        Me.RdAgrupado.Checked = True
        Me.RdAgrupado.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdAgrupado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdAgrupado.ForeColor = System.Drawing.Color.Blue
        Me.RdAgrupado.Location = New System.Drawing.Point(18, 26)
        Me.RdAgrupado.Name = "RdAgrupado"
        Me.RdAgrupado.Size = New System.Drawing.Size(169, 17)
        Me.RdAgrupado.TabIndex = 13
        Me.RdAgrupado.Text = "Agrupar por Cliente"
        '
        'dtpDataAte
        '
        Me.dtpDataAte.CustomFormat = "dd-MM-yyyy"
        Me.dtpDataAte.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dtpDataAte.Location = New System.Drawing.Point(599, 12)
        Me.dtpDataAte.Name = "dtpDataAte"
        Me.dtpDataAte.Size = New System.Drawing.Size(108, 21)
        Me.dtpDataAte.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(540, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Até a data"
        '
        'cbAll
        '
        Me.cbAll.AutoSize = True
        Me.cbAll.Location = New System.Drawing.Point(12, 69)
        Me.cbAll.Name = "cbAll"
        Me.cbAll.Size = New System.Drawing.Size(15, 14)
        Me.cbAll.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(362, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Inicio"
        '
        'dpDataInicio
        '
        Me.dpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.dpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataInicio.Location = New System.Drawing.Point(421, 11)
        Me.dpDataInicio.Name = "dpDataInicio"
        Me.dpDataInicio.Size = New System.Drawing.Size(108, 21)
        Me.dpDataInicio.TabIndex = 14
        '
        'chkPendentesPositivos
        '
        Me.chkPendentesPositivos.CustomTemplate = "TemporarioCheckBox"
        Me.chkPendentesPositivos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPendentesPositivos.ForeColor = System.Drawing.Color.Blue
        Me.chkPendentesPositivos.Location = New System.Drawing.Point(365, 40)
        Me.chkPendentesPositivos.Name = "chkPendentesPositivos"
        Me.chkPendentesPositivos.Size = New System.Drawing.Size(246, 17)
        Me.chkPendentesPositivos.TabIndex = 9
        Me.chkPendentesPositivos.Text = "Apenas clientes com saldo devedor"
        '
        'btOutrosMapas
        '
        Me.btOutrosMapas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btOutrosMapas.BackColor = System.Drawing.Color.White
        Me.btOutrosMapas.CustomTemplate = "BtSoTexto"
        Me.btOutrosMapas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btOutrosMapas.ForeColor = System.Drawing.Color.Blue
        Me.btOutrosMapas.Location = New System.Drawing.Point(543, 366)
        Me.btOutrosMapas.Name = "btOutrosMapas"
        Me.btOutrosMapas.Size = New System.Drawing.Size(118, 25)
        Me.btOutrosMapas.TabIndex = 12
        Me.btOutrosMapas.Text = "Outros mapas"
        Me.btOutrosMapas.Visible = False
        '
        'btExportaImportacao
        '
        Me.btExportaImportacao.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btExportaImportacao.BackColor = System.Drawing.Color.White
        Me.btExportaImportacao.CustomTemplate = "BtSoTexto"
        Me.btExportaImportacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btExportaImportacao.ForeColor = System.Drawing.Color.Blue
        Me.btExportaImportacao.Location = New System.Drawing.Point(790, 331)
        Me.btExportaImportacao.Name = "btExportaImportacao"
        Me.btExportaImportacao.Size = New System.Drawing.Size(90, 25)
        Me.btExportaImportacao.TabIndex = 12
        Me.btExportaImportacao.Text = "Exporta"
        Me.btExportaImportacao.Visible = False
        '
        'chkIgnorarValorMinimo
        '
        Me.chkIgnorarValorMinimo.CustomTemplate = "TemporarioCheckBox"
        Me.chkIgnorarValorMinimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnorarValorMinimo.ForeColor = System.Drawing.Color.Blue
        Me.chkIgnorarValorMinimo.Location = New System.Drawing.Point(626, 40)
        Me.chkIgnorarValorMinimo.Name = "chkIgnorarValorMinimo"
        Me.chkIgnorarValorMinimo.Size = New System.Drawing.Size(166, 17)
        Me.chkIgnorarValorMinimo.TabIndex = 9
        Me.chkIgnorarValorMinimo.Text = "Ignorar valor mínimo"
        '
        'JMapaPendentes
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.txtIgnorarValorMinimo)
        Me.Controls.Add(Me.chkIgnorarValorMinimo)
        Me.Controls.Add(Me.btExportaImportacao)
        Me.Controls.Add(Me.btOutrosMapas)
        Me.Controls.Add(Me.chkPendentesPositivos)
        Me.Controls.Add(Me.dpDataInicio)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtExcel)
        Me.Controls.Add(Me.cbAll)
        Me.Controls.Add(Me.btFiltrar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpDataAte)
        Me.Controls.Add(Me.btnEnviarPorEmail)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtValorTotal)
        Me.Controls.Add(Me.txtTotalPendentes)
        Me.Controls.Add(Me.LVPendentes)
        Me.Controls.Add(Me.BtImprimir)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(889, 400)
        Me.Text = "PROCURE O CLIENTE"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cNif As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cNome As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cTotalDoc As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cPendente As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents LVPendentes As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents txtTotalPendentes As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtValorTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents RbListagem As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents RdAgrupado As Gizmox.WebGUI.Forms.RadioButton
    Private WithEvents btnEnviarPorEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dtpDataAte As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btFiltrar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cbAll As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents BtExcel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents chkPendentesPositivos As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btOutrosMapas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cProcesso As Gizmox.WebGUI.Forms.ColumnHeader
    Private WithEvents btExportaImportacao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkIgnorarValorMinimo As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtIgnorarValorMinimo As Gizmox.WebGUI.Forms.TextBox
End Class
