<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAlterarCodigoCliente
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
        Me.btGravar = New Gizmox.WebGUI.Forms.Button()
        Me.btProcurar = New Gizmox.WebGUI.Forms.Button()
        Me.lbAtual = New Gizmox.WebGUI.Forms.Label()
        Me.txtCodigoAtual = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtCodigoNovo = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNome = New Gizmox.WebGUI.Forms.TextBox()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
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
        'btGravar
        '
        Me.btGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGravar.BackColor = System.Drawing.Color.White
        Me.btGravar.CustomTemplate = "btGravar_Style"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(390, 116)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(26, 25)
        Me.btGravar.TabIndex = 12
        Me.btGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btGravar, "Gravar")
        '
        'btProcurar
        '
        Me.btProcurar.BackColor = System.Drawing.Color.White
        Me.btProcurar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcurar.ForeColor = System.Drawing.Color.Blue
        Me.btProcurar.Location = New System.Drawing.Point(205, 9)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(26, 25)
        Me.btProcurar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btProcurar, "Procurar")
        '
        'lbAtual
        '
        Me.lbAtual.CustomTemplate = "TemporarioLegendas"
        Me.lbAtual.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtual.ForeColor = System.Drawing.Color.Blue
        Me.lbAtual.Location = New System.Drawing.Point(28, 16)
        Me.lbAtual.Name = "lbAtual"
        Me.lbAtual.Size = New System.Drawing.Size(64, 13)
        Me.lbAtual.TabIndex = 0
        Me.lbAtual.Text = "Atual"
        Me.lbAtual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCodigoAtual
        '
        Me.txtCodigoAtual.AllowDrag = False
        Me.txtCodigoAtual.CustomTemplate = "TemporarioTextBox"
        Me.txtCodigoAtual.Location = New System.Drawing.Point(97, 12)
        Me.txtCodigoAtual.MaxLength = 4
        Me.txtCodigoAtual.Name = "txtCodigoAtual"
        Me.txtCodigoAtual.ReadOnly = True
        Me.txtCodigoAtual.Size = New System.Drawing.Size(94, 20)
        Me.txtCodigoAtual.TabIndex = 2
        '
        'txtCodigoNovo
        '
        Me.txtCodigoNovo.AllowDrag = False
        Me.txtCodigoNovo.CustomTemplate = "TemporarioTextBox"
        Me.txtCodigoNovo.Location = New System.Drawing.Point(97, 77)
        Me.txtCodigoNovo.MaxLength = 10
        Me.txtCodigoNovo.Name = "txtCodigoNovo"
        Me.txtCodigoNovo.Size = New System.Drawing.Size(94, 20)
        Me.txtCodigoNovo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(28, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código novo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(28, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Nome"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNome
        '
        Me.txtNome.AllowDrag = False
        Me.txtNome.CustomTemplate = "TemporarioTextBox"
        Me.txtNome.Location = New System.Drawing.Point(97, 38)
        Me.txtNome.MaxLength = 250
        Me.txtNome.Name = "txtNome"
        Me.txtNome.ReadOnly = True
        Me.txtNome.Size = New System.Drawing.Size(288, 20)
        Me.txtNome.TabIndex = 2
        '
        'JAlterarCodigoCliente
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodigoNovo)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.btGravar)
        Me.Controls.Add(Me.txtCodigoAtual)
        Me.Controls.Add(Me.lbAtual)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(425, 150)
        Me.Text = "ALTERAR CÓDIGO DO CLIENTE"
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents lbAtual As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCodigoAtual As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Private WithEvents btProcurar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtCodigoNovo As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNome As Gizmox.WebGUI.Forms.TextBox
End Class
