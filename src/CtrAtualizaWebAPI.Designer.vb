<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrAtualizaWebAPI
    Inherits MilaLia.Core.Web.UserControlBase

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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.txtVersao = New Gizmox.WebGUI.Forms.TextBox()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.txtData = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblData = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtCompilacao = New Gizmox.WebGUI.Forms.TextBox()
        Me.btFicheiro = New Gizmox.WebGUI.Forms.Button()
        Me.btEnviar = New Gizmox.WebGUI.Forms.Button()
        Me.txtFicheiro = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtLog = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtEndereco = New Gizmox.WebGUI.Forms.TextBox()
        Me.lbAviso = New Gizmox.WebGUI.Forms.Label()
        Me.txtUrlImprimir = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(13, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Versão"
        '
        'txtVersao
        '
        Me.txtVersao.AllowDrag = False
        Me.txtVersao.CustomTemplate = "TemporarioTextBox"
        Me.txtVersao.Location = New System.Drawing.Point(112, 94)
        Me.txtVersao.MaxLength = 200
        Me.txtVersao.Name = "txtVersao"
        Me.txtVersao.ReadOnly = True
        Me.txtVersao.Size = New System.Drawing.Size(146, 20)
        Me.txtVersao.TabIndex = 1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Theme = ""
        '
        'txtData
        '
        Me.txtData.AllowDrag = False
        Me.txtData.CustomTemplate = "TemporarioTextBox"
        Me.txtData.Location = New System.Drawing.Point(112, 120)
        Me.txtData.MaxLength = 200
        Me.txtData.Name = "txtData"
        Me.txtData.ReadOnly = True
        Me.txtData.Size = New System.Drawing.Size(146, 20)
        Me.txtData.TabIndex = 1
        '
        'lblData
        '
        Me.lblData.CustomTemplate = "TemporarioLegendas"
        Me.lblData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData.ForeColor = System.Drawing.Color.Blue
        Me.lblData.Location = New System.Drawing.Point(13, 123)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(96, 17)
        Me.lblData.TabIndex = 0
        Me.lblData.Text = "Data"
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(13, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Compilação"
        '
        'txtCompilacao
        '
        Me.txtCompilacao.AllowDrag = False
        Me.txtCompilacao.CustomTemplate = "TemporarioTextBox"
        Me.txtCompilacao.Location = New System.Drawing.Point(112, 146)
        Me.txtCompilacao.MaxLength = 200
        Me.txtCompilacao.Name = "txtCompilacao"
        Me.txtCompilacao.ReadOnly = True
        Me.txtCompilacao.Size = New System.Drawing.Size(146, 20)
        Me.txtCompilacao.TabIndex = 1
        '
        'btFicheiro
        '
        Me.btFicheiro.BackColor = System.Drawing.Color.White
        Me.btFicheiro.CustomTemplate = "BtSoTexto"
        Me.btFicheiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btFicheiro.ForeColor = System.Drawing.Color.Blue
        Me.btFicheiro.Location = New System.Drawing.Point(16, 66)
        Me.btFicheiro.Name = "btFicheiro"
        Me.btFicheiro.Size = New System.Drawing.Size(63, 25)
        Me.btFicheiro.TabIndex = 12
        Me.btFicheiro.Text = "Ficheiro"
        '
        'btEnviar
        '
        Me.btEnviar.BackColor = System.Drawing.Color.White
        Me.btEnviar.CustomTemplate = "BtSoTexto"
        Me.btEnviar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEnviar.ForeColor = System.Drawing.Color.Blue
        Me.btEnviar.Location = New System.Drawing.Point(16, 175)
        Me.btEnviar.Name = "btEnviar"
        Me.btEnviar.Size = New System.Drawing.Size(63, 25)
        Me.btEnviar.TabIndex = 12
        Me.btEnviar.Text = "Enviar"
        '
        'txtFicheiro
        '
        Me.txtFicheiro.AllowDrag = False
        Me.txtFicheiro.CustomTemplate = "TemporarioTextBox"
        Me.txtFicheiro.Location = New System.Drawing.Point(112, 69)
        Me.txtFicheiro.Name = "txtFicheiro"
        Me.txtFicheiro.ReadOnly = True
        Me.txtFicheiro.Size = New System.Drawing.Size(385, 20)
        Me.txtFicheiro.TabIndex = 1
        '
        'txtLog
        '
        Me.txtLog.AllowDrag = False
        Me.txtLog.CustomTemplate = "TemporarioTextBox"
        Me.txtLog.Location = New System.Drawing.Point(16, 203)
        Me.txtLog.MaxLength = 200
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Both
        Me.txtLog.Size = New System.Drawing.Size(481, 175)
        Me.txtLog.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(13, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Endereço"
        '
        'txtEndereco
        '
        Me.txtEndereco.AllowDrag = False
        Me.txtEndereco.CustomTemplate = "TemporarioTextBox"
        Me.txtEndereco.Location = New System.Drawing.Point(112, 9)
        Me.txtEndereco.Name = "txtEndereco"
        Me.txtEndereco.Size = New System.Drawing.Size(385, 20)
        Me.txtEndereco.TabIndex = 1
        '
        'lbAviso
        '
        Me.lbAviso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAviso.ForeColor = System.Drawing.Color.DarkOrange
        Me.lbAviso.Location = New System.Drawing.Point(104, 174)
        Me.lbAviso.Name = "lbAviso"
        Me.lbAviso.Size = New System.Drawing.Size(393, 26)
        Me.lbAviso.TabIndex = 3
        Me.lbAviso.Text = "Esta funcionalidade está só a funcionar para ligações ao Primavera"
        Me.lbAviso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUrlImprimir
        '
        Me.txtUrlImprimir.AllowDrag = False
        Me.txtUrlImprimir.CustomTemplate = "TemporarioTextBox"
        Me.txtUrlImprimir.Location = New System.Drawing.Point(112, 35)
        Me.txtUrlImprimir.Name = "txtUrlImprimir"
        Me.txtUrlImprimir.ReadOnly = True
        Me.txtUrlImprimir.Size = New System.Drawing.Size(385, 20)
        Me.txtUrlImprimir.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(13, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "URL Imprimir"
        '
        'CtrAtualizaWebAPI
        '
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUrlImprimir)
        Me.Controls.Add(Me.lbAviso)
        Me.Controls.Add(Me.txtEndereco)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.txtFicheiro)
        Me.Controls.Add(Me.btEnviar)
        Me.Controls.Add(Me.btFicheiro)
        Me.Controls.Add(Me.txtCompilacao)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblData)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtVersao)
        Me.Size = New System.Drawing.Size(515, 400)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtVersao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtData As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblData As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCompilacao As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btFicheiro As Gizmox.WebGUI.Forms.Button
    Private WithEvents btEnviar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtFicheiro As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtLog As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEndereco As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lbAviso As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtUrlImprimir As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label

End Class
