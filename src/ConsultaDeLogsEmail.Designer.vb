<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConsultaDeLogsEmail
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
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btEnviarEmail = New Gizmox.WebGUI.Forms.Button()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.txtEmail = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtNome = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtDocumentos = New Gizmox.WebGUI.Forms.TextBox()
        Me.tbnFiltrar = New Gizmox.WebGUI.Forms.Button()
        Me.cmbEstado = New Gizmox.WebGUI.Forms.ComboBox()
        Me.PnlFiltroDatas = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.listaEmails1 = New Faturacao.Web.ListaEmails()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PnlFiltroDatas.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btEnviarEmail)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 391)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(894, 47)
        Me.Panel1.TabIndex = 2
        '
        'btEnviarEmail
        '
        Me.btEnviarEmail.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btEnviarEmail.BackColor = System.Drawing.Color.White
        Me.btEnviarEmail.CustomTemplate = "BtSoTexto"
        Me.btEnviarEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEnviarEmail.ForeColor = System.Drawing.Color.Blue
        Me.btEnviarEmail.Location = New System.Drawing.Point(859, 12)
        Me.btEnviarEmail.Name = "btEnviarEmail"
        Me.btEnviarEmail.Size = New System.Drawing.Size(26, 25)
        Me.btEnviarEmail.TabIndex = 12
        Me.btEnviarEmail.Text = "E"
        Me.ToolTip1.SetToolTip(Me.btEnviarEmail, "Enviar para e-mail")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtEmail)
        Me.Panel2.Controls.Add(Me.txtNome)
        Me.Panel2.Controls.Add(Me.txtDocumentos)
        Me.Panel2.Controls.Add(Me.tbnFiltrar)
        Me.Panel2.Controls.Add(Me.cmbEstado)
        Me.Panel2.Controls.Add(Me.PnlFiltroDatas)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(894, 56)
        Me.Panel2.TabIndex = 3
        '
        'txtEmail
        '
        Me.txtEmail.AllowDrag = False
        Me.txtEmail.CustomTemplate = "TemporarioTextBox"
        Me.txtEmail.Location = New System.Drawing.Point(231, 35)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(160, 21)
        Me.txtEmail.TabIndex = 9
        '
        'txtNome
        '
        Me.txtNome.AllowDrag = False
        Me.txtNome.CustomTemplate = "TemporarioTextBox"
        Me.txtNome.Location = New System.Drawing.Point(110, 35)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(120, 21)
        Me.txtNome.TabIndex = 9
        '
        'txtDocumentos
        '
        Me.txtDocumentos.AllowDrag = False
        Me.txtDocumentos.CustomTemplate = "TemporarioTextBox"
        Me.txtDocumentos.Location = New System.Drawing.Point(392, 35)
        Me.txtDocumentos.Name = "txtDocumentos"
        Me.txtDocumentos.Size = New System.Drawing.Size(120, 21)
        Me.txtDocumentos.TabIndex = 9
        '
        'tbnFiltrar
        '
        Me.tbnFiltrar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.tbnFiltrar.BackColor = System.Drawing.Color.White
        Me.tbnFiltrar.CustomTemplate = "BtSoTexto"
        Me.tbnFiltrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbnFiltrar.ForeColor = System.Drawing.Color.Blue
        Me.tbnFiltrar.Location = New System.Drawing.Point(786, 28)
        Me.tbnFiltrar.Name = "tbnFiltrar"
        Me.tbnFiltrar.Size = New System.Drawing.Size(85, 25)
        Me.tbnFiltrar.TabIndex = 6
        Me.tbnFiltrar.Text = "Filtrar"
        '
        'cmbEstado
        '
        Me.cmbEstado.CustomTemplate = "TemporarioComboBox"
        Me.cmbEstado.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstado.DropDownWidth = 90
        Me.cmbEstado.FormattingEnabled = True
        Me.cmbEstado.Location = New System.Drawing.Point(513, 35)
        Me.cmbEstado.Name = "cmbEstado"
        Me.cmbEstado.Size = New System.Drawing.Size(70, 21)
        Me.cmbEstado.TabIndex = 10
        '
        'PnlFiltroDatas
        '
        Me.PnlFiltroDatas.Controls.Add(Me.Label1)
        Me.PnlFiltroDatas.Controls.Add(Me.Label2)
        Me.PnlFiltroDatas.Controls.Add(Me.DpDataInicio)
        Me.PnlFiltroDatas.Controls.Add(Me.DpDataFim)
        Me.PnlFiltroDatas.Location = New System.Drawing.Point(0, 3)
        Me.PnlFiltroDatas.Name = "PnlFiltroDatas"
        Me.PnlFiltroDatas.Size = New System.Drawing.Size(315, 30)
        Me.PnlFiltroDatas.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(7, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Data início"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(166, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data fim"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Sunday
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataInicio.Location = New System.Drawing.Point(72, 5)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(91, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'DpDataFim
        '
        Me.DpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Sunday
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataFim.Location = New System.Drawing.Point(219, 5)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(87, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'listaEmails1
        '
        Me.listaEmails1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.listaEmails1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.listaEmails1.Location = New System.Drawing.Point(0, 57)
        Me.listaEmails1.Name = "Panel1"
        Me.listaEmails1.Size = New System.Drawing.Size(894, 334)
        Me.listaEmails1.TabIndex = 0
        '
        'ConsultaDeLogsEmail
        '
        Me.Controls.Add(Me.listaEmails1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Size = New System.Drawing.Size(894, 438)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.PnlFiltroDatas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents listaEmails1 As Faturacao.Web.ListaEmails
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents btEnviarEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PnlFiltroDatas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents txtDocumentos As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents tbnFiltrar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cmbEstado As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents txtEmail As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtNome As Gizmox.WebGUI.Forms.TextBox
End Class
