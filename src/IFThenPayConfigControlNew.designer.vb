<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IFThenPayConfigControlNew
    Inherits Gizmox.WebGUI.Forms.UserControl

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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtApiKey = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkAtivo = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtSubentidade = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtEntidade = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.pnlSubEnt2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtSubEntidade2 = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.txtEntidade2 = New Gizmox.WebGUI.Forms.TextBox()
        Me.pnlSubEnt2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Location = New System.Drawing.Point(5, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Chave backOffice"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtApiKey
        '
        Me.txtApiKey.AllowDrag = False
        Me.txtApiKey.Location = New System.Drawing.Point(115, 72)
        Me.txtApiKey.Name = "txtApiKey"
        Me.txtApiKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtApiKey.Size = New System.Drawing.Size(146, 20)
        Me.txtApiKey.TabIndex = 1
        '
        'chkAtivo
        '
        Me.chkAtivo.AutoSize = True
        Me.chkAtivo.CustomTemplate = "TemporarioCheckBox"
        Me.chkAtivo.Location = New System.Drawing.Point(173, 104)
        Me.chkAtivo.Name = "chkAtivo"
        Me.chkAtivo.Size = New System.Drawing.Size(88, 17)
        Me.chkAtivo.TabIndex = 3
        Me.chkAtivo.Text = "Serviço ativo"
        '
        'txtSubentidade
        '
        Me.txtSubentidade.AllowDrag = False
        Me.txtSubentidade.Location = New System.Drawing.Point(115, 44)
        Me.txtSubentidade.Name = "txtSubentidade"
        Me.txtSubentidade.Size = New System.Drawing.Size(146, 20)
        Me.txtSubentidade.TabIndex = 1
        '
        'txtEntidade
        '
        Me.txtEntidade.AllowDrag = False
        Me.txtEntidade.Location = New System.Drawing.Point(115, 12)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(146, 20)
        Me.txtEntidade.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Subentidade"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Location = New System.Drawing.Point(8, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Entidade"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlSubEnt2
        '
        Me.pnlSubEnt2.Controls.Add(Me.txtEntidade2)
        Me.pnlSubEnt2.Controls.Add(Me.Label5)
        Me.pnlSubEnt2.Controls.Add(Me.Label4)
        Me.pnlSubEnt2.Controls.Add(Me.txtSubEntidade2)
        Me.pnlSubEnt2.Location = New System.Drawing.Point(279, 0)
        Me.pnlSubEnt2.Name = "pnlSubEnt2"
        Me.pnlSubEnt2.Size = New System.Drawing.Size(233, 88)
        Me.pnlSubEnt2.TabIndex = 4
        Me.pnlSubEnt2.Visible = False
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Location = New System.Drawing.Point(12, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Subentidade 2"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSubEntidade2
        '
        Me.txtSubEntidade2.AllowDrag = False
        Me.txtSubEntidade2.Location = New System.Drawing.Point(133, 39)
        Me.txtSubEntidade2.MaxLength = 5
        Me.txtSubEntidade2.Name = "txtSubEntidade2"
        Me.txtSubEntidade2.Size = New System.Drawing.Size(88, 20)
        Me.txtSubEntidade2.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Location = New System.Drawing.Point(12, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Entidade 2"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEntidade2
        '
        Me.txtEntidade2.AllowDrag = False
        Me.txtEntidade2.Location = New System.Drawing.Point(133, 10)
        Me.txtEntidade2.MaxLength = 5
        Me.txtEntidade2.Name = "txtEntidade2"
        Me.txtEntidade2.Size = New System.Drawing.Size(88, 20)
        Me.txtEntidade2.TabIndex = 1
        '
        'IFThenPayConfigControlNew
        '
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DimGray)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Controls.Add(Me.pnlSubEnt2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtApiKey)
        Me.Controls.Add(Me.txtEntidade)
        Me.Controls.Add(Me.chkAtivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSubentidade)
        Me.Controls.Add(Me.Label2)
        Me.Size = New System.Drawing.Size(512, 135)
        Me.pnlSubEnt2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSubentidade As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtEntidade As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkAtivo As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtApiKey As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents pnlSubEnt2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtSubEntidade2 As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtEntidade2 As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label

End Class
