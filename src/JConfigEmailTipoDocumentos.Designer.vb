<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JConfigEmailTipoDocumentos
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
        Me.cmbTipo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.txtAssunto = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblAssunto = New Gizmox.WebGUI.Forms.Label()
        Me.lbMsgDocs = New Gizmox.WebGUI.Forms.Label()
        Me.txtEmailMsg = New Gizmox.WebGUI.Forms.TextBox()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox
        gbDisciplinasTurma = New Gizmox.WebGUI.Forms.GroupBox()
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
        Me.btGravar.CustomTemplate = "BtGravar_Style"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(502, 265)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(26, 25)
        Me.btGravar.TabIndex = 12
        Me.btGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btGravar, "Guardar")
        '
        'cmbTipo
        '
        Me.cmbTipo.AllowDrag = False
        Me.cmbTipo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color))
        Me.cmbTipo.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.DropDownWidth = 226
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Location = New System.Drawing.Point(113, 9)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(126, 21)
        Me.cmbTipo.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(19, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 21)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Tipo"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkOrange
        Me.Label9.Location = New System.Drawing.Point(110, 226)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(418, 18)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "O limite máximo para as mensagens de email são de 300 caracteres"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAssunto
        '
        Me.txtAssunto.AllowDrag = False
        Me.txtAssunto.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color))
        Me.txtAssunto.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssunto.Location = New System.Drawing.Point(113, 65)
        Me.txtAssunto.Name = "txtAssunto"
        Me.txtAssunto.Size = New System.Drawing.Size(272, 20)
        Me.txtAssunto.TabIndex = 0
        '
        'lblAssunto
        '
        Me.lblAssunto.CustomTemplate = "TemporarioLegendas"
        Me.lblAssunto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssunto.ForeColor = System.Drawing.Color.Blue
        Me.lblAssunto.Location = New System.Drawing.Point(16, 67)
        Me.lblAssunto.Name = "lblAssunto"
        Me.lblAssunto.Size = New System.Drawing.Size(94, 17)
        Me.lblAssunto.TabIndex = 0
        Me.lblAssunto.Text = "Assunto"
        Me.lblAssunto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbMsgDocs
        '
        Me.lbMsgDocs.CustomTemplate = "TemporarioLegendas"
        Me.lbMsgDocs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMsgDocs.ForeColor = System.Drawing.Color.Blue
        Me.lbMsgDocs.Location = New System.Drawing.Point(16, 93)
        Me.lbMsgDocs.Name = "lbMsgDocs"
        Me.lbMsgDocs.Size = New System.Drawing.Size(94, 18)
        Me.lbMsgDocs.TabIndex = 0
        Me.lbMsgDocs.Text = "Mensagem"
        Me.lbMsgDocs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailMsg
        '
        Me.txtEmailMsg.AllowDrag = False
        Me.txtEmailMsg.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color))
        Me.txtEmailMsg.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtEmailMsg.Location = New System.Drawing.Point(113, 92)
        Me.txtEmailMsg.MaxLength = 300
        Me.txtEmailMsg.Multiline = True
        Me.txtEmailMsg.Name = "txtEmailMsg"
        Me.txtEmailMsg.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtEmailMsg.Size = New System.Drawing.Size(415, 121)
        Me.txtEmailMsg.TabIndex = 1
        '
        'JConfigEmailTipoDocumentos
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.txtEmailMsg)
        Me.Controls.Add(Me.lbMsgDocs)
        Me.Controls.Add(Me.lblAssunto)
        Me.Controls.Add(Me.txtAssunto)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmbTipo)
        Me.Controls.Add(Me.btGravar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(557, 303)
        Me.Text = "MENSAGENS PARA EMAIL"
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cmbTipo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAssunto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblAssunto As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lbMsgDocs As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEmailMsg As Gizmox.WebGUI.Forms.TextBox
End Class
