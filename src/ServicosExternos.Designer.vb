<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ServicosExternos
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.ckbContabilidadePublica = New Gizmox.WebGUI.Forms.CheckBox()
        Me.ckbUsaProdutosExternos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtNIF = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.BtTestar = New Gizmox.WebGUI.Forms.Button()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtSecret = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtServidor = New Gizmox.WebGUI.Forms.TextBox()
        Me.pnlInovar = New Gizmox.WebGUI.Forms.Panel()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.txtSecretAlternativo = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtUrlFaturarAlt = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.txtUsername = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtPassword = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtUrlimprimir = New Gizmox.WebGUI.Forms.TextBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.pnlInovar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ckbContabilidadePublica
        '
        Me.ckbContabilidadePublica.AutoSize = True
        Me.ckbContabilidadePublica.CustomTemplate = "TemporarioCheckBox"
        Me.ckbContabilidadePublica.Location = New System.Drawing.Point(64, 103)
        Me.ckbContabilidadePublica.Name = "ckbContabilidadePublica"
        Me.ckbContabilidadePublica.Size = New System.Drawing.Size(146, 17)
        Me.ckbContabilidadePublica.TabIndex = 8
        Me.ckbContabilidadePublica.Text = "Usa contabilidade pública"
        '
        'ckbUsaProdutosExternos
        '
        Me.ckbUsaProdutosExternos.AutoSize = True
        Me.ckbUsaProdutosExternos.CustomTemplate = "TemporarioCheckBox"
        Me.ckbUsaProdutosExternos.Location = New System.Drawing.Point(64, 82)
        Me.ckbUsaProdutosExternos.Name = "ckbUsaProdutosExternos"
        Me.ckbUsaProdutosExternos.Size = New System.Drawing.Size(136, 17)
        Me.ckbUsaProdutosExternos.TabIndex = 7
        Me.ckbUsaProdutosExternos.Text = "Usa produtos externos"
        '
        'txtNIF
        '
        Me.txtNIF.AllowDrag = False
        Me.txtNIF.CustomTemplate = "TemporarioTextBox"
        Me.txtNIF.Location = New System.Drawing.Point(64, 55)
        Me.txtNIF.Name = "txtNIF"
        Me.txtNIF.Size = New System.Drawing.Size(347, 20)
        Me.txtNIF.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(10, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "NIF"
        '
        'BtTestar
        '
        Me.BtTestar.BackColor = System.Drawing.Color.White
        Me.BtTestar.CustomTemplate = "BtSoTexto"
        Me.BtTestar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtTestar.ForeColor = System.Drawing.Color.Blue
        Me.BtTestar.Location = New System.Drawing.Point(64, 132)
        Me.BtTestar.Name = "BtTestar"
        Me.BtTestar.Size = New System.Drawing.Size(136, 25)
        Me.BtTestar.TabIndex = 6
        Me.BtTestar.Text = "Testar"
        '
        'BtGravar
        '
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(209, 132)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 6
        Me.BtGravar.Text = "G"
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(10, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Secret"
        '
        'TxtSecret
        '
        Me.TxtSecret.AllowDrag = False
        Me.TxtSecret.CustomTemplate = "TemporarioTextBox"
        Me.TxtSecret.Location = New System.Drawing.Point(64, 29)
        Me.TxtSecret.Name = "TxtSecret"
        Me.TxtSecret.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSecret.Size = New System.Drawing.Size(347, 20)
        Me.TxtSecret.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Servidor"
        '
        'TxtServidor
        '
        Me.TxtServidor.AllowDrag = False
        Me.TxtServidor.CustomTemplate = "TemporarioTextBox"
        Me.TxtServidor.Location = New System.Drawing.Point(64, 3)
        Me.TxtServidor.Name = "TxtServidor"
        Me.TxtServidor.Size = New System.Drawing.Size(347, 20)
        Me.TxtServidor.TabIndex = 0
        Me.TxtServidor.Text = "https://faturacao.servidor.example/portugal"
        '
        'pnlInovar
        '
        Me.pnlInovar.Controls.Add(Me.Label8)
        Me.pnlInovar.Controls.Add(Me.txtSecretAlternativo)
        Me.pnlInovar.Controls.Add(Me.txtUrlFaturarAlt)
        Me.pnlInovar.Controls.Add(Me.Label6)
        Me.pnlInovar.Controls.Add(Me.txtUsername)
        Me.pnlInovar.Controls.Add(Me.Label5)
        Me.pnlInovar.Controls.Add(Me.Label4)
        Me.pnlInovar.Controls.Add(Me.txtPassword)
        Me.pnlInovar.Controls.Add(Me.Label3)
        Me.pnlInovar.Controls.Add(Me.txtUrlimprimir)
        Me.pnlInovar.Location = New System.Drawing.Point(0, 160)
        Me.pnlInovar.Name = "pnlInovar"
        Me.pnlInovar.Size = New System.Drawing.Size(444, 134)
        Me.pnlInovar.TabIndex = 9
        Me.pnlInovar.Visible = False
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(9, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(154, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Secret alternativo"
        '
        'txtSecretAlternativo
        '
        Me.txtSecretAlternativo.AllowDrag = False
        Me.txtSecretAlternativo.CustomTemplate = "TemporarioTextBox"
        Me.txtSecretAlternativo.Location = New System.Drawing.Point(166, 85)
        Me.txtSecretAlternativo.Name = "txtSecretAlternativo"
        Me.txtSecretAlternativo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSecretAlternativo.Size = New System.Drawing.Size(266, 20)
        Me.txtSecretAlternativo.TabIndex = 0
        '
        'txtUrlFaturarAlt
        '
        Me.txtUrlFaturarAlt.AllowDrag = False
        Me.txtUrlFaturarAlt.CustomTemplate = "TemporarioTextBox"
        Me.txtUrlFaturarAlt.Location = New System.Drawing.Point(166, 59)
        Me.txtUrlFaturarAlt.Name = "txtUrlFaturarAlt"
        Me.txtUrlFaturarAlt.Size = New System.Drawing.Size(266, 20)
        Me.txtUrlFaturarAlt.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(8, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(155, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "URL faturar alternativo"
        '
        'txtUsername
        '
        Me.txtUsername.AllowDrag = False
        Me.txtUsername.CustomTemplate = "TemporarioTextBox"
        Me.txtUsername.Location = New System.Drawing.Point(83, 33)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(117, 20)
        Me.txtUsername.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtUsername, "Dado alternativo para ligar uma API diferente")
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(10, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Username"
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(205, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.AllowDrag = False
        Me.txtPassword.CustomTemplate = "TemporarioTextBox"
        Me.txtPassword.Location = New System.Drawing.Point(278, 33)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(154, 20)
        Me.txtPassword.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtPassword, "Dado alternativo para ligar uma API diferente")
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(155, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "URL Imprimir alternativo"
        '
        'txtUrlimprimir
        '
        Me.txtUrlimprimir.AllowDrag = False
        Me.txtUrlimprimir.CustomTemplate = "TemporarioTextBox"
        Me.txtUrlimprimir.Location = New System.Drawing.Point(166, 5)
        Me.txtUrlimprimir.Name = "txtUrlimprimir"
        Me.txtUrlimprimir.Size = New System.Drawing.Size(266, 20)
        Me.txtUrlimprimir.TabIndex = 0
        '
        'ServicosExternos
        '
        Me.Controls.Add(Me.pnlInovar)
        Me.Controls.Add(Me.TxtServidor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtSecret)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.BtTestar)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtNIF)
        Me.Controls.Add(Me.ckbUsaProdutosExternos)
        Me.Controls.Add(Me.ckbContabilidadePublica)
        Me.Size = New System.Drawing.Size(487, 295)
        Me.pnlInovar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ckbContabilidadePublica As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents ckbUsaProdutosExternos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtTestar As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtSecret As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtServidor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents pnlInovar As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtUrlimprimir As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtUsername As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtPassword As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents txtUrlFaturarAlt As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtSecretAlternativo As Gizmox.WebGUI.Forms.TextBox
End Class
