<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JConfigTiposDocSeries
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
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
        Me.grpSerie = New Gizmox.WebGUI.Forms.GroupBox()
        Me.chkMostrarNaContaCorrente = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkEnviaPorEmail = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtTipoDoc = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtSerie = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.grpSerie.SuspendLayout()
        Me.SuspendLayout()
        '
        'btGravar
        '
        Me.btGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGravar.BackColor = System.Drawing.Color.White
        Me.btGravar.CustomTemplate = "BtGravar_Style"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(496, 222)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(26, 25)
        Me.btGravar.TabIndex = 4
        Me.btGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btGravar, "Guardar")
        '
        'grpSerie
        '
        Me.grpSerie.Controls.Add(Me.chkMostrarNaContaCorrente)
        Me.grpSerie.Controls.Add(Me.chkEnviaPorEmail)
        Me.grpSerie.Controls.Add(Me.Label2)
        Me.grpSerie.Controls.Add(Me.txtTipoDoc)
        Me.grpSerie.Controls.Add(Me.txtSerie)
        Me.grpSerie.Controls.Add(Me.Label4)
        Me.grpSerie.CustomTemplate = "TemporarioTitulo"
        Me.grpSerie.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.grpSerie.Location = New System.Drawing.Point(9, 9)
        Me.grpSerie.Name = "grpSerie"
        Me.grpSerie.Size = New System.Drawing.Size(513, 173)
        Me.grpSerie.TabIndex = 7
        Me.grpSerie.TabStop = False
        Me.grpSerie.Text = "Dados da série/tipo de documento"
        '
        'chkMostrarNaContaCorrente
        '
        Me.chkMostrarNaContaCorrente.CustomTemplate = "TemporarioCheckBox"
        Me.chkMostrarNaContaCorrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMostrarNaContaCorrente.ForeColor = System.Drawing.Color.Blue
        Me.chkMostrarNaContaCorrente.Location = New System.Drawing.Point(18, 123)
        Me.chkMostrarNaContaCorrente.Name = "chkMostrarNaContaCorrente"
        Me.chkMostrarNaContaCorrente.Size = New System.Drawing.Size(234, 17)
        Me.chkMostrarNaContaCorrente.TabIndex = 9
        Me.chkMostrarNaContaCorrente.Text = "Mostrar na conta corrente"
        '
        'chkEnviaPorEmail
        '
        Me.chkEnviaPorEmail.CustomTemplate = "TemporarioCheckBox"
        Me.chkEnviaPorEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnviaPorEmail.ForeColor = System.Drawing.Color.Blue
        Me.chkEnviaPorEmail.Location = New System.Drawing.Point(18, 96)
        Me.chkEnviaPorEmail.Name = "chkEnviaPorEmail"
        Me.chkEnviaPorEmail.Size = New System.Drawing.Size(234, 17)
        Me.chkEnviaPorEmail.TabIndex = 9
        Me.chkEnviaPorEmail.Text = "Permite envio por Email"
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(15, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Tipo Doc."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTipoDoc
        '
        Me.txtTipoDoc.AllowDrag = False
        Me.txtTipoDoc.CustomTemplate = "TemporarioTextBox"
        Me.txtTipoDoc.Enabled = False
        Me.txtTipoDoc.Location = New System.Drawing.Point(101, 58)
        Me.txtTipoDoc.MaxLength = 8
        Me.txtTipoDoc.Name = "txtTipoDoc"
        Me.txtTipoDoc.ReadOnly = True
        Me.txtTipoDoc.Size = New System.Drawing.Size(89, 20)
        Me.txtTipoDoc.TabIndex = 15
        '
        'txtSerie
        '
        Me.txtSerie.AllowDrag = False
        Me.txtSerie.CustomTemplate = "TemporarioTextBox"
        Me.txtSerie.Enabled = False
        Me.txtSerie.Location = New System.Drawing.Point(101, 27)
        Me.txtSerie.MaxLength = 8
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.ReadOnly = True
        Me.txtSerie.Size = New System.Drawing.Size(89, 20)
        Me.txtSerie.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(15, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 20)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Série"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JConfigTiposDocSeries
        '
        Me.Controls.Add(Me.grpSerie)
        Me.Controls.Add(Me.btGravar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(531, 256)
        Me.Text = "CONFIGURAÇÃO"
        Me.grpSerie.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents grpSerie As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents txtSerie As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtTipoDoc As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents chkEnviaPorEmail As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkMostrarNaContaCorrente As Gizmox.WebGUI.Forms.CheckBox
End Class
