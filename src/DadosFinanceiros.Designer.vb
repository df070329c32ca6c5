<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DadosFinanceiros
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btGravarDadosFin = New Gizmox.WebGUI.Forms.Button()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.txtBIC = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtIBAN = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNomeCredor = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNumCredorSEPA = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtIdCredor = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.SuspendLayout()
        '
        'btGravarDadosFin
        '
        Me.btGravarDadosFin.BackColor = System.Drawing.Color.White
        Me.btGravarDadosFin.CustomTemplate = "BtGravar_Style"
        Me.btGravarDadosFin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravarDadosFin.ForeColor = System.Drawing.Color.Blue
        Me.btGravarDadosFin.Location = New System.Drawing.Point(404, 167)
        Me.btGravarDadosFin.Name = "btGravarDadosFin"
        Me.btGravarDadosFin.Size = New System.Drawing.Size(26, 25)
        Me.btGravarDadosFin.TabIndex = 6
        Me.btGravarDadosFin.Text = "G"
        '
        'Label11
        '
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(6, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "B.I.C"
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(6, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "IBAN"
        '
        'txtBIC
        '
        Me.txtBIC.AllowDrag = False
        Me.txtBIC.CustomTemplate = "TemporarioTextBox"
        Me.txtBIC.Location = New System.Drawing.Point(114, 97)
        Me.txtBIC.MaxLength = 35
        Me.txtBIC.Name = "txtBIC"
        Me.txtBIC.Size = New System.Drawing.Size(316, 20)
        Me.txtBIC.TabIndex = 0
        '
        'txtIBAN
        '
        Me.txtIBAN.AllowDrag = False
        Me.txtIBAN.CustomTemplate = "TemporarioTextBox"
        Me.txtIBAN.Location = New System.Drawing.Point(114, 71)
        Me.txtIBAN.MaxLength = 35
        Me.txtIBAN.Name = "txtIBAN"
        Me.txtIBAN.Size = New System.Drawing.Size(316, 20)
        Me.txtIBAN.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(6, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Nome Credor"
        '
        'txtNomeCredor
        '
        Me.txtNomeCredor.AllowDrag = False
        Me.txtNomeCredor.CustomTemplate = "TemporarioTextBox"
        Me.txtNomeCredor.Location = New System.Drawing.Point(114, 45)
        Me.txtNomeCredor.MaxLength = 35
        Me.txtNomeCredor.Name = "txtNomeCredor"
        Me.txtNomeCredor.Size = New System.Drawing.Size(316, 20)
        Me.txtNomeCredor.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(6, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Nº Credor SEPA"
        '
        'txtNumCredorSEPA
        '
        Me.txtNumCredorSEPA.AllowDrag = False
        Me.txtNumCredorSEPA.CustomTemplate = "TemporarioTextBox"
        Me.txtNumCredorSEPA.Location = New System.Drawing.Point(114, 19)
        Me.txtNumCredorSEPA.MaxLength = 35
        Me.txtNumCredorSEPA.Name = "txtNumCredorSEPA"
        Me.txtNumCredorSEPA.Size = New System.Drawing.Size(316, 20)
        Me.txtNumCredorSEPA.TabIndex = 0
        '
        'txtIdCredor
        '
        Me.txtIdCredor.AllowDrag = False
        Me.txtIdCredor.CustomTemplate = "TemporarioTextBox"
        Me.txtIdCredor.Location = New System.Drawing.Point(114, 126)
        Me.txtIdCredor.MaxLength = 35
        Me.txtIdCredor.Name = "txtIdCredor"
        Me.txtIdCredor.Size = New System.Drawing.Size(316, 20)
        Me.txtIdCredor.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtIdCredor, "Geralmente é o NIF associado à conta bancária. Confirmar se o nº de credor do sep" &
        "a está associado a este NIF")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ID Credor"
        '
        'DadosFinanceiros
        '
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtIdCredor)
        Me.Controls.Add(Me.txtNumCredorSEPA)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtNomeCredor)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtIBAN)
        Me.Controls.Add(Me.txtBIC)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btGravarDadosFin)
        Me.Size = New System.Drawing.Size(445, 376)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btGravarDadosFin As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtBIC As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtIBAN As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNomeCredor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNumCredorSEPA As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtIdCredor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label

End Class
