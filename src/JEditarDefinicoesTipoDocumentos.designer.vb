<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEditarDefinicoesTipoDocumentos
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btGravar = New Gizmox.WebGUI.Forms.Button()
        Me.txtMensagemMapa = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label14 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox3 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.chkEscondeDadosEmpresaMapa = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkMostraDebitoClienteMapa = New Gizmox.WebGUI.Forms.CheckBox()
        Dim GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
        GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        GroupBox2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        GroupBox2.ForeColor = System.Drawing.Color.Blue
        GroupBox2.Location = New System.Drawing.Point(3, 3)
        GroupBox2.Name = "gbDisciplinasTurma"
        GroupBox2.Size = New System.Drawing.Size(616, 151)
        GroupBox2.TabIndex = 0
        GroupBox2.TabStop = False
        GroupBox2.Text = "Disciplinas da Turma"
        '
        'btGravar
        '
        Me.btGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGravar.BackColor = System.Drawing.Color.White
        Me.btGravar.CustomTemplate = "BtGravar_Style"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(633, 265)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(26, 25)
        Me.btGravar.TabIndex = 12
        Me.btGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btGravar, "Guardar")
        '
        'txtMensagemMapa
        '
        Me.txtMensagemMapa.AllowDrag = False
        Me.txtMensagemMapa.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMensagemMapa.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMensagemMapa.Location = New System.Drawing.Point(136, 20)
        Me.txtMensagemMapa.MaxLength = 500
        Me.txtMensagemMapa.Multiline = True
        Me.txtMensagemMapa.Name = "txtMensagemMapa"
        Me.txtMensagemMapa.Size = New System.Drawing.Size(495, 64)
        Me.txtMensagemMapa.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.CustomTemplate = "TemporarioLegendas"
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(19, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(114, 17)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Mensagens"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkMostraDebitoClienteMapa)
        Me.GroupBox3.Controls.Add(Me.chkEscondeDadosEmpresaMapa)
        Me.GroupBox3.Controls.Add(Me.txtMensagemMapa)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox3.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox3.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(650, 159)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mapas"
        '
        'chkEscondeDadosEmpresaMapa
        '
        Me.chkEscondeDadosEmpresaMapa.CustomTemplate = "TemporarioCheckBox"
        Me.chkEscondeDadosEmpresaMapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscondeDadosEmpresaMapa.ForeColor = System.Drawing.Color.Blue
        Me.chkEscondeDadosEmpresaMapa.Location = New System.Drawing.Point(22, 100)
        Me.chkEscondeDadosEmpresaMapa.Name = "chkEscondeDadosEmpresaMapa"
        Me.chkEscondeDadosEmpresaMapa.Size = New System.Drawing.Size(264, 17)
        Me.chkEscondeDadosEmpresaMapa.TabIndex = 9
        Me.chkEscondeDadosEmpresaMapa.Text = "Esconde dados empresa no cabeçalho"
        '
        'chkMostraDebitoClienteMapa
        '
        Me.chkMostraDebitoClienteMapa.CustomTemplate = "TemporarioCheckBox"
        Me.chkMostraDebitoClienteMapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMostraDebitoClienteMapa.ForeColor = System.Drawing.Color.Blue
        Me.chkMostraDebitoClienteMapa.Location = New System.Drawing.Point(22, 126)
        Me.chkMostraDebitoClienteMapa.Name = "chkMostraDebitoClienteMapa"
        Me.chkMostraDebitoClienteMapa.Size = New System.Drawing.Size(224, 17)
        Me.chkMostraDebitoClienteMapa.TabIndex = 9
        Me.chkMostraDebitoClienteMapa.Text = "Mostra valor pendente do cliente"
        '
        'JEditarDefinicoesTipoDocumentos
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btGravar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(680, 303)
        Me.Text = "DEFINIÇÕES PARA TIPO DE DOCUMENTO"
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtMensagemMapa As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label14 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents GroupBox3 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents chkMostraDebitoClienteMapa As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkEscondeDadosEmpresaMapa As Gizmox.WebGUI.Forms.CheckBox

End Class
