<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuVendas
    Inherits Gizmox.WebGUI.Forms.UserControl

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
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabProcAgendas = New Gizmox.WebGUI.Forms.TabPage()
        Me.ProcessarDocumentos1 = New Faturacao.Web.ProcessarDocumentos()
        Me.EmitirDocumentosVenda1 = New Faturacao.Web.EmitirDocumentosVenda()
        Me.UCMarcarMultas1 = New Faturacao.Web.UCMarcarMultas()
        Me.TabVendas = New Gizmox.WebGUI.Forms.TabPage()
        Me.TabPageMultas = New Gizmox.WebGUI.Forms.TabPage()
        Me.TabPageAlunos = New Gizmox.WebGUI.Forms.TabPage()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btnSelecionarAluno = New Gizmox.WebGUI.Forms.Button()
        Me.lblAlunoSeleciopnado = New Gizmox.WebGUI.Forms.Label()
        Me.TabControlAlunos = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabPageAlunosFaturacao = New Gizmox.WebGUI.Forms.TabPage()
        Me.ControloFaturacaoAluno = New Faturacao.Web.LAgenda()
        Me.TabPageAlunosContaCorrente = New Gizmox.WebGUI.Forms.TabPage()
        Me.ControloContaCorrenteAluno = New Faturacao.Web.LContaCorrenteGeral()
        Me.TabConsulta = New Gizmox.WebGUI.Forms.TabPage()
        Me.TabControl2 = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabMapas = New Gizmox.WebGUI.Forms.TabPage()
        Me.ListaMapasCtrl1 = New Faturacao.Web.ListaMapasCtrl()
        Me.TabEstatistica = New Gizmox.WebGUI.Forms.TabPage()
        Me.AnaliseVendasLiquidacao1 = New Faturacao.Web.AnaliseVendasLiquidacao()
        Me.TabUtilitarios = New Gizmox.WebGUI.Forms.TabPage()
        Me.tabPageRegistoDeEmails = New Gizmox.WebGUI.Forms.TabPage()
        Me.logsEmails = New Faturacao.Web.ConsultaDeLogsEmail()
        Me.TabPageAuxilios = New Gizmox.WebGUI.Forms.TabPage()
        Me.TabPageValidacoes = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrValidacoes1 = New Faturacao.Web.CtrValidacoes()
        Me.btProcurarDocumentosDuplicados = New Gizmox.WebGUI.Forms.Button()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabProcAgendas.SuspendLayout()
        Me.TabVendas.SuspendLayout()
        Me.TabPageMultas.SuspendLayout()
        Me.TabPageAlunos.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TabControlAlunos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlAlunos.SuspendLayout()
        Me.TabPageAlunosFaturacao.SuspendLayout()
        Me.TabPageAlunosContaCorrente.SuspendLayout()
        Me.TabConsulta.SuspendLayout()
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        Me.TabMapas.SuspendLayout()
        Me.TabEstatistica.SuspendLayout()
        Me.tabPageRegistoDeEmails.SuspendLayout()
        Me.TabPageAuxilios.SuspendLayout()
        Me.TabPageValidacoes.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabProcAgendas)
        Me.TabControl1.Controls.Add(Me.TabVendas)
        Me.TabControl1.Controls.Add(Me.TabPageMultas)
        Me.TabControl1.Controls.Add(Me.TabPageAlunos)
        Me.TabControl1.Controls.Add(Me.TabConsulta)
        Me.TabControl1.Controls.Add(Me.TabUtilitarios)
        Me.TabControl1.Controls.Add(Me.tabPageRegistoDeEmails)
        Me.TabControl1.Controls.Add(Me.TabPageAuxilios)
        Me.TabControl1.Controls.Add(Me.TabPageValidacoes)
        Me.TabControl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(902, 607)
        Me.TabControl1.TabIndex = 0
        '
        'TabProcAgendas
        '
        Me.TabProcAgendas.Controls.Add(Me.ProcessarDocumentos1)
        Me.TabProcAgendas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabProcAgendas.Location = New System.Drawing.Point(4, 22)
        Me.TabProcAgendas.Name = "TabProcAgendas"
        Me.TabProcAgendas.Size = New System.Drawing.Size(894, 581)
        Me.TabProcAgendas.TabIndex = 0
        Me.TabProcAgendas.Text = "Processamento (Agendas)"
        '
        'ProcessarDocumentos1
        '
        Me.ProcessarDocumentos1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ProcessarDocumentos1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ProcessarDocumentos1.DockPadding.All = 5
        Me.ProcessarDocumentos1.Location = New System.Drawing.Point(0, 0)
        Me.ProcessarDocumentos1.Name = "ProcessarDocumentos1"
        Me.ProcessarDocumentos1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ProcessarDocumentos1.Size = New System.Drawing.Size(894, 581)
        Me.ProcessarDocumentos1.TabIndex = 0
        '
        'EmitirDocumentosVenda1
        '
        Me.EmitirDocumentosVenda1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.EmitirDocumentosVenda1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.EmitirDocumentosVenda1.DockPadding.All = 5
        Me.EmitirDocumentosVenda1.Location = New System.Drawing.Point(0, 0)
        Me.EmitirDocumentosVenda1.Name = "EmitirDocumentosVenda1"
        Me.EmitirDocumentosVenda1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.EmitirDocumentosVenda1.Size = New System.Drawing.Size(894, 581)
        Me.EmitirDocumentosVenda1.TabIndex = 0
        '
        'TabVendas
        '
        Me.TabVendas.Controls.Add(Me.EmitirDocumentosVenda1)
        Me.TabVendas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabVendas.Location = New System.Drawing.Point(4, 22)
        Me.TabVendas.Name = "TabVendas"
        Me.TabVendas.Size = New System.Drawing.Size(894, 581)
        Me.TabVendas.TabIndex = 1
        Me.TabVendas.Text = "Vendas (Outros)"
        '
        'UCMarcarMultas1
        '
        Me.UCMarcarMultas1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.UCMarcarMultas1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.UCMarcarMultas1.DockPadding.All = 5
        Me.UCMarcarMultas1.Location = New System.Drawing.Point(0, 0)
        Me.UCMarcarMultas1.Name = "UCMarcarMultas1"
        Me.UCMarcarMultas1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.UCMarcarMultas1.Size = New System.Drawing.Size(894, 581)
        Me.UCMarcarMultas1.TabIndex = 0
        '
        'TabPageMultas
        '
        Me.TabPageMultas.Controls.Add(Me.UCMarcarMultas1)
        Me.TabPageMultas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageMultas.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMultas.Name = "TabPageMultas"
        Me.TabPageMultas.Size = New System.Drawing.Size(894, 581)
        Me.TabPageMultas.TabIndex = 2
        Me.TabPageMultas.Text = "Multas"
        '
        'TabPageAlunos
        '
        Me.TabPageAlunos.Controls.Add(Me.Panel1)
        Me.TabPageAlunos.Controls.Add(Me.TabControlAlunos)
        Me.TabPageAlunos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageAlunos.Location = New System.Drawing.Point(0, 0)
        Me.TabPageAlunos.Name = "TabPageAlunos"
        Me.TabPageAlunos.Size = New System.Drawing.Size(894, 581)
        Me.TabPageAlunos.TabIndex = 3
        Me.TabPageAlunos.Text = "Alunos"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSelecionarAluno)
        Me.Panel1.Controls.Add(Me.lblAlunoSeleciopnado)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(894, 38)
        Me.Panel1.TabIndex = 1
        '
        'btnSelecionarAluno
        '
        Me.btnSelecionarAluno.Location = New System.Drawing.Point(4, 7)
        Me.btnSelecionarAluno.Name = "btnSelecionarAluno"
        Me.btnSelecionarAluno.Size = New System.Drawing.Size(107, 23)
        Me.btnSelecionarAluno.TabIndex = 1
        Me.btnSelecionarAluno.Text = "Selecionar aluno"
        '
        'lblAlunoSeleciopnado
        '
        Me.lblAlunoSeleciopnado.AutoSize = True
        Me.lblAlunoSeleciopnado.Location = New System.Drawing.Point(130, 12)
        Me.lblAlunoSeleciopnado.Name = "lblAlunoSeleciopnado"
        Me.lblAlunoSeleciopnado.Size = New System.Drawing.Size(38, 13)
        Me.lblAlunoSeleciopnado.TabIndex = 0
        Me.lblAlunoSeleciopnado.Text = "Aluno:"
        '
        'TabControlAlunos
        '
        Me.TabControlAlunos.Controls.Add(Me.TabPageAlunosFaturacao)
        Me.TabControlAlunos.Controls.Add(Me.TabPageAlunosContaCorrente)
        Me.TabControlAlunos.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.TabControlAlunos.Location = New System.Drawing.Point(0, 38)
        Me.TabControlAlunos.Name = "TabControlAlunos"
        Me.TabControlAlunos.SelectedIndex = 0
        Me.TabControlAlunos.Size = New System.Drawing.Size(894, 543)
        Me.TabControlAlunos.TabIndex = 0
        '
        'TabPageAlunosFaturacao
        '
        Me.TabPageAlunosFaturacao.Controls.Add(Me.ControloFaturacaoAluno)
        Me.TabPageAlunosFaturacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageAlunosFaturacao.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAlunosFaturacao.Name = "TabPageAlunosFaturacao"
        Me.TabPageAlunosFaturacao.Size = New System.Drawing.Size(886, 517)
        Me.TabPageAlunosFaturacao.TabIndex = 0
        Me.TabPageAlunosFaturacao.Text = "Faturação"
        '
        'ControloFaturacaoAluno
        '
        Me.ControloFaturacaoAluno.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ControloFaturacaoAluno.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ControloFaturacaoAluno.DockPadding.All = 5
        Me.ControloFaturacaoAluno.Location = New System.Drawing.Point(0, 0)
        Me.ControloFaturacaoAluno.Name = "ControloFaturacaoAluno"
        Me.ControloFaturacaoAluno.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ControloFaturacaoAluno.Size = New System.Drawing.Size(894, 581)
        Me.ControloFaturacaoAluno.TabIndex = 0
        '
        'TabPageAlunosContaCorrente
        '
        Me.TabPageAlunosContaCorrente.Controls.Add(Me.ControloContaCorrenteAluno)
        Me.TabPageAlunosContaCorrente.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageAlunosContaCorrente.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAlunosContaCorrente.Name = "TabPageAlunosContaCorrente"
        Me.TabPageAlunosContaCorrente.Size = New System.Drawing.Size(886, 517)
        Me.TabPageAlunosContaCorrente.TabIndex = 0
        Me.TabPageAlunosContaCorrente.Text = "Conta Corrente"
        '
        'ControloContaCorrenteAluno
        '
        Me.ControloContaCorrenteAluno.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ControloContaCorrenteAluno.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ControloContaCorrenteAluno.DockPadding.All = 5
        Me.ControloContaCorrenteAluno.Location = New System.Drawing.Point(0, 0)
        Me.ControloContaCorrenteAluno.Name = "ControloContaCorrenteAluno"
        Me.ControloContaCorrenteAluno.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ControloContaCorrenteAluno.Size = New System.Drawing.Size(894, 581)
        Me.ControloContaCorrenteAluno.TabIndex = 0
        '
        'TabConsulta
        '
        Me.TabConsulta.Controls.Add(Me.TabControl2)
        Me.TabConsulta.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabConsulta.Location = New System.Drawing.Point(0, 0)
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Size = New System.Drawing.Size(894, 581)
        Me.TabConsulta.TabIndex = 3
        Me.TabConsulta.Text = "Consulta"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabMapas)
        Me.TabControl2.Controls.Add(Me.TabEstatistica)
        Me.TabControl2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(894, 581)
        Me.TabControl2.TabIndex = 1
        '
        'TabMapas
        '
        Me.TabMapas.Controls.Add(Me.ListaMapasCtrl1)
        Me.TabMapas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabMapas.Location = New System.Drawing.Point(4, 22)
        Me.TabMapas.Name = "TabMapas"
        Me.TabMapas.Size = New System.Drawing.Size(886, 555)
        Me.TabMapas.TabIndex = 0
        Me.TabMapas.Text = "Mapas"
        '
        'ListaMapasCtrl1
        '
        Me.ListaMapasCtrl1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ListaMapasCtrl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaMapasCtrl1.DockPadding.All = 5
        Me.ListaMapasCtrl1.Location = New System.Drawing.Point(3, 3)
        Me.ListaMapasCtrl1.Name = "ListaMapasCtrl1"
        Me.ListaMapasCtrl1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ListaMapasCtrl1.Size = New System.Drawing.Size(880, 549)
        Me.ListaMapasCtrl1.TabIndex = 0
        '
        'TabEstatistica
        '
        Me.TabEstatistica.Controls.Add(Me.AnaliseVendasLiquidacao1)
        Me.TabEstatistica.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabEstatistica.Location = New System.Drawing.Point(4, 22)
        Me.TabEstatistica.Name = "TabEstatistica"
        Me.TabEstatistica.Size = New System.Drawing.Size(886, 555)
        Me.TabEstatistica.TabIndex = 1
        Me.TabEstatistica.Text = "Estatistica"
        '
        'AnaliseVendasLiquidacao1
        '
        Me.AnaliseVendasLiquidacao1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.AnaliseVendasLiquidacao1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AnaliseVendasLiquidacao1.DockPadding.All = 5
        Me.AnaliseVendasLiquidacao1.Location = New System.Drawing.Point(3, 3)
        Me.AnaliseVendasLiquidacao1.Name = "AnaliseVendasLiquidacao1"
        Me.AnaliseVendasLiquidacao1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.AnaliseVendasLiquidacao1.Size = New System.Drawing.Size(880, 549)
        Me.AnaliseVendasLiquidacao1.TabIndex = 0
        '
        'TabUtilitarios
        '
        Me.TabUtilitarios.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabUtilitarios.Location = New System.Drawing.Point(0, 0)
        Me.TabUtilitarios.Name = "TabUtilitarios"
        Me.TabUtilitarios.Size = New System.Drawing.Size(894, 581)
        Me.TabUtilitarios.TabIndex = 4
        Me.TabUtilitarios.Text = "Utilitários"
        '
        'tabPageRegistoDeEmails
        '
        Me.tabPageRegistoDeEmails.Controls.Add(Me.logsEmails)
        Me.tabPageRegistoDeEmails.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tabPageRegistoDeEmails.Location = New System.Drawing.Point(0, 0)
        Me.tabPageRegistoDeEmails.Name = "tabPageRegistoDeEmails"
        Me.tabPageRegistoDeEmails.Size = New System.Drawing.Size(894, 581)
        Me.tabPageRegistoDeEmails.TabIndex = 5
        Me.tabPageRegistoDeEmails.Text = "Registo de envio de emails"
        '
        'logsEmails
        '
        Me.logsEmails.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.logsEmails.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.logsEmails.Location = New System.Drawing.Point(0, 0)
        Me.logsEmails.Name = "logsEmails"
        Me.logsEmails.Size = New System.Drawing.Size(894, 581)
        Me.logsEmails.TabIndex = 0
        '
        'TabPageAuxilios
        '
        Me.TabPageAuxilios.Controls.Add(Me.btProcurarDocumentosDuplicados)
        Me.TabPageAuxilios.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageAuxilios.Location = New System.Drawing.Point(0, 0)
        Me.TabPageAuxilios.Name = "TabPageAuxilios"
        Me.TabPageAuxilios.Size = New System.Drawing.Size(894, 581)
        Me.TabPageAuxilios.TabIndex = 6
        Me.TabPageAuxilios.Text = "Auxilios"
        '
        'btProcurarDocumentosDuplicados
        '
        Me.btProcurarDocumentosDuplicados.BackColor = System.Drawing.Color.White
        Me.btProcurarDocumentosDuplicados.CustomTemplate = "BtSoTexto"
        Me.btProcurarDocumentosDuplicados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcurarDocumentosDuplicados.ForeColor = System.Drawing.Color.Blue
        Me.btProcurarDocumentosDuplicados.Location = New System.Drawing.Point(10, 10)
        Me.btProcurarDocumentosDuplicados.Name = "btProcurarDocumentosDuplicados"
        Me.btProcurarDocumentosDuplicados.Size = New System.Drawing.Size(233, 30)
        Me.btProcurarDocumentosDuplicados.TabIndex = 0
        Me.btProcurarDocumentosDuplicados.Text = "Procurar documentos duplicados"
        '
        'CtrValidacoes1
        '
        Me.CtrValidacoes1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.CtrValidacoes1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrValidacoes1.DockPadding.All = 5
        Me.CtrValidacoes1.Location = New System.Drawing.Point(0, 0)
        Me.CtrValidacoes1.Name = "CtrValidacoes1"
        Me.CtrValidacoes1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.CtrValidacoes1.Size = New System.Drawing.Size(894, 581)
        Me.CtrValidacoes1.TabIndex = 0
        '
        'TabPageValidacoes
        '
        Me.TabPageValidacoes.Controls.Add(Me.CtrValidacoes1)
        Me.TabPageValidacoes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageValidacoes.Location = New System.Drawing.Point(0, 0)
        Me.TabPageValidacoes.Name = "TabPageValidacoes"
        Me.TabPageValidacoes.Size = New System.Drawing.Size(894, 581)
        Me.TabPageValidacoes.TabIndex = 7
        Me.TabPageValidacoes.Text = "Validações"
        '
        'MenuVendas
        '
        Me.Controls.Add(Me.TabControl1)
        Me.Size = New System.Drawing.Size(902, 607)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabProcAgendas.ResumeLayout(False)
        Me.TabVendas.ResumeLayout(False)
        Me.TabPageMultas.ResumeLayout(False)
        Me.TabPageAlunos.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.TabControlAlunos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlAlunos.ResumeLayout(False)
        Me.TabPageAlunosFaturacao.ResumeLayout(False)
        Me.TabPageAlunosContaCorrente.ResumeLayout(False)
        Me.TabConsulta.ResumeLayout(False)
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.TabMapas.ResumeLayout(False)
        Me.TabEstatistica.ResumeLayout(False)
        Me.tabPageRegistoDeEmails.ResumeLayout(False)
        Me.TabPageAuxilios.ResumeLayout(False)
        Me.TabPageValidacoes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabProcAgendas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents EmitirDocumentosVenda1 As Faturacao.Web.EmitirDocumentosVenda
    Friend WithEvents TabVendas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabConsulta As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabUtilitarios As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabControl2 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabMapas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabEstatistica As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabPageAlunos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabControlAlunos As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabPageAlunosFaturacao As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabPageAlunosContaCorrente As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ControloContaCorrenteAluno As Faturacao.Web.LContaCorrenteGeral
    Friend WithEvents ControloFaturacaoAluno As Faturacao.Web.LAgenda
    Friend WithEvents ProcessarDocumentos1 As Faturacao.Web.ProcessarDocumentos
    Friend WithEvents ListaMapasCtrl1 As Faturacao.Web.ListaMapasCtrl
    Friend WithEvents AnaliseVendasLiquidacao1 As Faturacao.Web.AnaliseVendasLiquidacao
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btnSelecionarAluno As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblAlunoSeleciopnado As Gizmox.WebGUI.Forms.Label
    Friend WithEvents tabPageRegistoDeEmails As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents logsEmails As Faturacao.Web.ConsultaDeLogsEmail
    Friend WithEvents TabPageAuxilios As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents btProcurarDocumentosDuplicados As Gizmox.WebGUI.Forms.Button
    Friend WithEvents CtrValidacoes1 As Faturacao.Web.CtrValidacoes
    Friend WithEvents TabPageValidacoes As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabPageMultas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents UCMarcarMultas1 As Faturacao.Web.UCMarcarMultas

End Class
