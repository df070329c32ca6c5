<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAvisosFaturacao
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
        Me.btRefrescar = New Gizmox.WebGUI.Forms.Button()
        Me.txtProcurar = New Gizmox.WebGUI.Forms.TextBox()
        Me.btImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.btnEnviarEmail = New Gizmox.WebGUI.Forms.Button()
        Me.txtOutrasNotasInfo = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.chkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtMensagem = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.txtAssunto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.txtDE = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabPage1 = New Gizmox.WebGUI.Forms.TabPage()
        Me.LVDados = New Gizmox.WebGUI.Forms.ListView()
        Me.colNumProcesso = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colAluno = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colResponsavel = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colEmail = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colTotal = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cSelecionar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cImprimir = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.chkNaoEnviados = New Gizmox.WebGUI.Forms.CheckBox()
        Me.TabPage2 = New Gizmox.WebGUI.Forms.TabPage()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.TabPageHistorico = New Gizmox.WebGUI.Forms.TabPage()
        Me.LogsAvisosFaturacao1 = New Faturacao.Web.LogsAvisosFaturacao()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPageHistorico.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btRefrescar
        '
        Me.btRefrescar.BackColor = System.Drawing.Color.White
        Me.btRefrescar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRefrescar.ForeColor = System.Drawing.Color.Blue
        Me.btRefrescar.Location = New System.Drawing.Point(884, 4)
        Me.btRefrescar.Name = "btRefrescar"
        Me.btRefrescar.Size = New System.Drawing.Size(26, 25)
        Me.btRefrescar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btRefrescar, "Atualizar")
        '
        'txtProcurar
        '
        Me.txtProcurar.AllowDrag = False
        Me.txtProcurar.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtProcurar.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtProcurar.Location = New System.Drawing.Point(83, 6)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(124, 20)
        Me.txtProcurar.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtProcurar, "Procure por nome ou Nº de processo")
        '
        'btImprimir
        '
        Me.btImprimir.BackColor = System.Drawing.Color.White
        Me.btImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btImprimir.ForeColor = System.Drawing.Color.Blue
        Me.btImprimir.Location = New System.Drawing.Point(849, 4)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(26, 25)
        Me.btImprimir.TabIndex = 12
        Me.btImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.btImprimir, "Imprimir selecionados")
        '
        'btnEnviarEmail
        '
        Me.btnEnviarEmail.BackColor = System.Drawing.Color.White
        Me.btnEnviarEmail.CustomTemplate = "BtSoTexto"
        Me.btnEnviarEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnviarEmail.ForeColor = System.Drawing.Color.Blue
        Me.btnEnviarEmail.Location = New System.Drawing.Point(813, 4)
        Me.btnEnviarEmail.Name = "btnEnviarEmail"
        Me.btnEnviarEmail.Size = New System.Drawing.Size(26, 25)
        Me.btnEnviarEmail.TabIndex = 12
        Me.btnEnviarEmail.Text = "E"
        Me.ToolTip1.SetToolTip(Me.btnEnviarEmail, "Enviar para email")
        '
        'txtOutrasNotasInfo
        '
        Me.txtOutrasNotasInfo.AllowDrag = False
        Me.txtOutrasNotasInfo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtOutrasNotasInfo.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtOutrasNotasInfo.Location = New System.Drawing.Point(101, 288)
        Me.txtOutrasNotasInfo.MaxLength = 200
        Me.txtOutrasNotasInfo.Multiline = True
        Me.txtOutrasNotasInfo.Name = "txtOutrasNotasInfo"
        Me.txtOutrasNotasInfo.Size = New System.Drawing.Size(539, 72)
        Me.txtOutrasNotasInfo.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtOutrasNotasInfo, "Outros dados informativos tal como por exemplo o Iban, observações, etc")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(11, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Procurar"
        '
        'chkSelTodos
        '
        Me.chkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.chkSelTodos.Location = New System.Drawing.Point(775, 9)
        Me.chkSelTodos.Name = "chkSelTodos"
        Me.chkSelTodos.Size = New System.Drawing.Size(128, 17)
        Me.chkSelTodos.TabIndex = 9
        Me.chkSelTodos.Text = "Seleccionar Todos"
        '
        'txtMensagem
        '
        Me.txtMensagem.AllowDrag = False
        Me.txtMensagem.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMensagem.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMensagem.Location = New System.Drawing.Point(101, 86)
        Me.txtMensagem.MaxLength = 300
        Me.txtMensagem.Multiline = True
        Me.txtMensagem.Name = "txtMensagem"
        Me.txtMensagem.Size = New System.Drawing.Size(539, 185)
        Me.txtMensagem.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(7, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 20)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Mensagem"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAssunto
        '
        Me.txtAssunto.AllowDrag = False
        Me.txtAssunto.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAssunto.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssunto.Location = New System.Drawing.Point(101, 45)
        Me.txtAssunto.MaxLength = 255
        Me.txtAssunto.Name = "txtAssunto"
        Me.txtAssunto.Size = New System.Drawing.Size(311, 20)
        Me.txtAssunto.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(7, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 20)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Assunto"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDE
        '
        Me.txtDE.AllowDrag = False
        Me.txtDE.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtDE.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtDE.Location = New System.Drawing.Point(101, 19)
        Me.txtDE.Name = "txtDE"
        Me.txtDE.Size = New System.Drawing.Size(311, 20)
        Me.txtDE.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(7, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 20)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "De"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPageHistorico)
        Me.TabControl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(919, 404)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LVDados)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(911, 378)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Produtos"
        '
        'LVDados
        '
        Me.LVDados.AutoGenerateColumns = True
        Me.LVDados.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.colNumProcesso, Me.colAluno, Me.colResponsavel, Me.colEmail, Me.colTotal, Me.cSelecionar, Me.cImprimir})
        Me.LVDados.CustomTemplate = "LVHeaderStyle"
        Me.LVDados.DataMember = Nothing
        Me.LVDados.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LVDados.FullRowSelect = True
        Me.LVDados.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVDados.ItemsPerPage = 20
        Me.LVDados.Location = New System.Drawing.Point(0, 32)
        Me.LVDados.Name = "LVDados"
        Me.LVDados.ShowItemToolTips = True
        Me.LVDados.Size = New System.Drawing.Size(911, 346)
        Me.LVDados.TabIndex = 8
        '
        'colNumProcesso
        '
        Me.colNumProcesso.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.colNumProcesso.Image = CType(Nothing, Gizmox.WebGUI.Common.Resources.ResourceHandle)
        Me.colNumProcesso.Text = "Nº Processo"
        Me.colNumProcesso.Width = 85
        '
        'colAluno
        '
        Me.colAluno.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.colAluno.Image = CType(Nothing, Gizmox.WebGUI.Common.Resources.ResourceHandle)
        Me.colAluno.Text = "Aluno"
        Me.colAluno.Width = 223
        '
        'colResponsavel
        '
        Me.colResponsavel.Image = CType(Nothing, Gizmox.WebGUI.Common.Resources.ResourceHandle)
        Me.colResponsavel.Text = "Responsável"
        Me.colResponsavel.Width = 227
        '
        'colEmail
        '
        Me.colEmail.Image = CType(Nothing, Gizmox.WebGUI.Common.Resources.ResourceHandle)
        Me.colEmail.Text = "Email de envio"
        Me.colEmail.Width = 214
        '
        'colTotal
        '
        Me.colTotal.Image = CType(Nothing, Gizmox.WebGUI.Common.Resources.ResourceHandle)
        Me.colTotal.Text = "Total"
        Me.colTotal.Width = 86
        '
        'cSelecionar
        '
        Me.cSelecionar.Image = CType(Nothing, Gizmox.WebGUI.Common.Resources.ResourceHandle)
        Me.cSelecionar.Text = ""
        Me.cSelecionar.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cSelecionar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.[CheckBox]
        Me.cSelecionar.Width = 25
        '
        'cImprimir
        '
        Me.cImprimir.Image = CType(Nothing, Gizmox.WebGUI.Common.Resources.ResourceHandle)
        Me.cImprimir.Text = ""
        Me.cImprimir.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cImprimir.Type = Gizmox.WebGUI.Forms.ListViewColumnType.[CheckBox]
        Me.cImprimir.Width = 25
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkNaoEnviados)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtProcurar)
        Me.Panel1.Controls.Add(Me.chkSelTodos)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(905, 32)
        Me.Panel1.TabIndex = 14
        '
        'chkNaoEnviados
        '
        Me.chkNaoEnviados.CustomTemplate = "TemporarioCheckBox"
        Me.chkNaoEnviados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNaoEnviados.ForeColor = System.Drawing.Color.Blue
        Me.chkNaoEnviados.Location = New System.Drawing.Point(245, 9)
        Me.chkNaoEnviados.Name = "chkNaoEnviados"
        Me.chkNaoEnviados.Size = New System.Drawing.Size(200, 17)
        Me.chkNaoEnviados.TabIndex = 9
        Me.chkNaoEnviados.Text = "Produtos não enviados"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.txtOutrasNotasInfo)
        Me.TabPage2.Controls.Add(Me.txtMensagem)
        Me.TabPage2.Controls.Add(Me.txtDE)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.txtAssunto)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(911, 378)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Opções"
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(7, 287)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 73)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Outras" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "notas" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "informativas"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageHistorico
        '
        Me.TabPageHistorico.Controls.Add(Me.LogsAvisosFaturacao1)
        Me.TabPageHistorico.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageHistorico.Location = New System.Drawing.Point(0, 0)
        Me.TabPageHistorico.Name = "TabPageHistorico"
        Me.TabPageHistorico.Size = New System.Drawing.Size(911, 378)
        Me.TabPageHistorico.TabIndex = 2
        Me.TabPageHistorico.Text = "Histórico de envio"
        '
        'LogsAvisosFaturacao1
        '
        Me.LogsAvisosFaturacao1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.[Inherit]
        Me.LogsAvisosFaturacao1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LogsAvisosFaturacao1.Location = New System.Drawing.Point(0, 0)
        Me.LogsAvisosFaturacao1.Name = "LogsAvisosFaturacao1"
        Me.LogsAvisosFaturacao1.Size = New System.Drawing.Size(911, 378)
        Me.LogsAvisosFaturacao1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btRefrescar)
        Me.Panel2.Controls.Add(Me.btImprimir)
        Me.Panel2.Controls.Add(Me.btnEnviarEmail)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 404)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(919, 31)
        Me.Panel2.TabIndex = 15
        '
        'JAvisosFaturacao
        '
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(919, 435)
        Me.Text = "AVISOS DE FATURAÇÃO"
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPageHistorico.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents btRefrescar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtProcurar As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btImprimir As Gizmox.WebGUI.Forms.Button
    Private WithEvents btnEnviarEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtMensagem As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAssunto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtDE As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabPage1 As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents TabPage2 As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents LVDados As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents colNumProcesso As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colAluno As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colResponsavel As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colEmail As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cSelecionar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cImprimir As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents TabPageHistorico As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents LogsAvisosFaturacao1 As Faturacao.Web.LogsAvisosFaturacao
    Friend WithEvents colTotal As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents chkNaoEnviados As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtOutrasNotasInfo As Gizmox.WebGUI.Forms.TextBox
End Class
