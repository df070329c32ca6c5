<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesReciclar
    Inherits MilaLia.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Gerenciador de Formulário Windows
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Gerenciador de Formulário Windows
    'Pode ser modificado usando o Gerenciador de Formulário Windows.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.txtUrlOrdemReciclar = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtUrlPrincipal = New Gizmox.WebGUI.Forms.TextBox()
        Me.btGravarAtual = New Gizmox.WebGUI.Forms.Button()
        Me.txtUrlReciclar = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.txtAppPool = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.btVerificar = New Gizmox.WebGUI.Forms.Button()
        Me.TabAtual = New Gizmox.WebGUI.Forms.TabPage()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.TabOutro = New Gizmox.WebGUI.Forms.TabPage()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.btGravarOutro = New Gizmox.WebGUI.Forms.Button()
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabAtual.SuspendLayout()
        Me.TabOutro.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtUrlOrdemReciclar
        '
        Me.txtUrlOrdemReciclar.AllowDrag = False
        Me.txtUrlOrdemReciclar.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtUrlOrdemReciclar.CustomTemplate = "TemporarioTextBox"
        Me.txtUrlOrdemReciclar.Location = New System.Drawing.Point(126, 17)
        Me.txtUrlOrdemReciclar.MaxLength = 500
        Me.txtUrlOrdemReciclar.Name = "txtUrlOrdemReciclar"
        Me.txtUrlOrdemReciclar.Size = New System.Drawing.Size(358, 20)
        Me.txtUrlOrdemReciclar.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtUrlOrdemReciclar, "Endereço que vai ser usado para executar o reciclar")
        '
        'txtUrlPrincipal
        '
        Me.txtUrlPrincipal.AllowDrag = False
        Me.txtUrlPrincipal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtUrlPrincipal.CustomTemplate = "TemporarioTextBox"
        Me.txtUrlPrincipal.Location = New System.Drawing.Point(126, 17)
        Me.txtUrlPrincipal.MaxLength = 500
        Me.txtUrlPrincipal.Name = "txtUrlPrincipal"
        Me.txtUrlPrincipal.ReadOnly = True
        Me.txtUrlPrincipal.Size = New System.Drawing.Size(358, 20)
        Me.txtUrlPrincipal.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtUrlPrincipal, "Endereço que vai ser usado para executar o reciclar")
        '
        'btGravarAtual
        '
        Me.btGravarAtual.BackColor = System.Drawing.Color.White
        Me.btGravarAtual.CustomTemplate = "BtOk_Style"
        Me.btGravarAtual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravarAtual.ForeColor = System.Drawing.Color.Blue
        Me.btGravarAtual.Location = New System.Drawing.Point(458, 146)
        Me.btGravarAtual.Name = "btGravarAtual"
        Me.btGravarAtual.Size = New System.Drawing.Size(26, 25)
        Me.btGravarAtual.TabIndex = 12
        Me.btGravarAtual.Text = "O"
        '
        'txtUrlReciclar
        '
        Me.txtUrlReciclar.AllowDrag = False
        Me.txtUrlReciclar.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtUrlReciclar.CustomTemplate = "TemporarioTextBox"
        Me.txtUrlReciclar.Location = New System.Drawing.Point(126, 71)
        Me.txtUrlReciclar.MaxLength = 500
        Me.txtUrlReciclar.Name = "txtUrlReciclar"
        Me.txtUrlReciclar.Size = New System.Drawing.Size(358, 20)
        Me.txtUrlReciclar.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(13, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "App. pool"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAppPool
        '
        Me.txtAppPool.AllowDrag = False
        Me.txtAppPool.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAppPool.CustomTemplate = "TemporarioTextBox"
        Me.txtAppPool.Location = New System.Drawing.Point(126, 103)
        Me.txtAppPool.MaxLength = 500
        Me.txtAppPool.Name = "txtAppPool"
        Me.txtAppPool.Size = New System.Drawing.Size(278, 20)
        Me.txtAppPool.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(10, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "URL reciclar"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btVerificar
        '
        Me.btVerificar.BackColor = System.Drawing.Color.White
        Me.btVerificar.CustomTemplate = "BtSoTexto"
        Me.btVerificar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btVerificar.ForeColor = System.Drawing.Color.Blue
        Me.btVerificar.Location = New System.Drawing.Point(407, 100)
        Me.btVerificar.Name = "btVerificar"
        Me.btVerificar.Size = New System.Drawing.Size(77, 25)
        Me.btVerificar.TabIndex = 12
        Me.btVerificar.Text = "Verificar"
        '
        'TabAtual
        '
        Me.TabAtual.Controls.Add(Me.Label4)
        Me.TabAtual.Controls.Add(Me.txtUrlPrincipal)
        Me.TabAtual.Controls.Add(Me.btGravarAtual)
        Me.TabAtual.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabAtual.Location = New System.Drawing.Point(4, 22)
        Me.TabAtual.Name = "TabAtual"
        Me.TabAtual.Size = New System.Drawing.Size(503, 183)
        Me.TabAtual.TabIndex = 0
        Me.TabAtual.Text = "Atual"
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(10, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "URL"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabOutro
        '
        Me.TabOutro.Controls.Add(Me.txtUrlOrdemReciclar)
        Me.TabOutro.Controls.Add(Me.Label3)
        Me.TabOutro.Controls.Add(Me.btGravarOutro)
        Me.TabOutro.Controls.Add(Me.Label2)
        Me.TabOutro.Controls.Add(Me.btVerificar)
        Me.TabOutro.Controls.Add(Me.Label1)
        Me.TabOutro.Controls.Add(Me.txtAppPool)
        Me.TabOutro.Controls.Add(Me.txtUrlReciclar)
        Me.TabOutro.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabOutro.Location = New System.Drawing.Point(0, 0)
        Me.TabOutro.Name = "TabOutro"
        Me.TabOutro.Size = New System.Drawing.Size(503, 183)
        Me.TabOutro.TabIndex = 1
        Me.TabOutro.Text = "Outro"
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(10, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "URL"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btGravarOutro
        '
        Me.btGravarOutro.BackColor = System.Drawing.Color.White
        Me.btGravarOutro.CustomTemplate = "BtOk_Style"
        Me.btGravarOutro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravarOutro.ForeColor = System.Drawing.Color.Blue
        Me.btGravarOutro.Location = New System.Drawing.Point(458, 146)
        Me.btGravarOutro.Name = "btGravarOutro"
        Me.btGravarOutro.Size = New System.Drawing.Size(26, 25)
        Me.btGravarOutro.TabIndex = 12
        Me.btGravarOutro.Text = "O"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabAtual)
        Me.TabControl1.Controls.Add(Me.TabOutro)
        Me.TabControl1.Location = New System.Drawing.Point(9, 9)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(511, 209)
        Me.TabControl1.TabIndex = 14
        '
        'JOpcoesReciclar
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TabControl1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(534, 235)
        Me.Text = "RECICLAR"
        Me.TabAtual.ResumeLayout(False)
        Me.TabOutro.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAppPool As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btGravarAtual As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtUrlReciclar As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btVerificar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TabAtual As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabOutro As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Private WithEvents btGravarOutro As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtUrlOrdemReciclar As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtUrlPrincipal As Gizmox.WebGUI.Forms.TextBox
End Class
