<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesDocsEmitidos
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.BtImprimir = New Gizmox.WebGUI.Forms.Button
        Me.btProcurar = New Gizmox.WebGUI.Forms.Button
        Me.lblCliente = New Gizmox.WebGUI.Forms.Label
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox
        Me.DtInicio = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.DtFim = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.Label3 = New Gizmox.WebGUI.Forms.Label
        Me.Label4 = New Gizmox.WebGUI.Forms.Label
        Me.ckbImprimir = New Gizmox.WebGUI.Forms.CheckBox
        Me.chkExcel = New Gizmox.WebGUI.Forms.CheckBox
        Dim GroupBox1 As Global.Gizmox.WebGUI.Forms.GroupBox = New Global.Gizmox.WebGUI.Forms.GroupBox
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        GroupBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        GroupBox1.ForeColor = System.Drawing.Color.Blue
        GroupBox1.Location = New System.Drawing.Point(3, 3)
        GroupBox1.Name = "gbDisciplinasTurma"
        GroupBox1.Size = New System.Drawing.Size(616, 151)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Disciplinas da Turma"
        '
        'BtImprimir
        '
        Me.BtImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImprimir.BackColor = System.Drawing.Color.White
        Me.BtImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImprimir.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimir.Location = New System.Drawing.Point(416, 138)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimir.TabIndex = 12
        Me.BtImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimir, "Imprimir")
        '
        'btProcurar
        '
        Me.btProcurar.BackColor = System.Drawing.Color.White
        Me.btProcurar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcurar.ForeColor = System.Drawing.Color.Blue
        Me.btProcurar.Location = New System.Drawing.Point(403, 10)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(26, 25)
        Me.btProcurar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btProcurar, "Procurar")
        '
        'lblCliente
        '
        Me.lblCliente.CustomTemplate = "TemporarioLegendas"
        Me.lblCliente.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.ForeColor = System.Drawing.Color.Blue
        Me.lblCliente.Location = New System.Drawing.Point(28, 16)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(64, 13)
        Me.lblCliente.TabIndex = 0
        Me.lblCliente.Text = "Cliente"
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCliente
        '
        Me.txtCliente.AllowDrag = False
        Me.txtCliente.CustomTemplate = "TemporarioTextBox"
        Me.txtCliente.Location = New System.Drawing.Point(109, 12)
        Me.txtCliente.MaxLength = 4
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New System.Drawing.Size(291, 20)
        Me.txtCliente.TabIndex = 2
        '
        'DtInicio
        '
        Me.DtInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DtInicio.CustomFormat = "dd-MM-yyyy"
        Me.DtInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DtInicio.Location = New System.Drawing.Point(109, 44)
        Me.DtInicio.Name = "DtInicio"
        Me.DtInicio.Size = New System.Drawing.Size(96, 21)
        Me.DtInicio.TabIndex = 13
        '
        'DtFim
        '
        Me.DtFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DtFim.CustomFormat = "dd-MM-yyyy"
        Me.DtFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DtFim.Location = New System.Drawing.Point(109, 74)
        Me.DtFim.Name = "DtFim"
        Me.DtFim.Size = New System.Drawing.Size(96, 21)
        Me.DtFim.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(28, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Data Inicial"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(28, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Data Final"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ckbImprimir
        '
        Me.ckbImprimir.AutoSize = True
        Me.ckbImprimir.CustomTemplate = "TemporarioCheckBox"
        Me.ckbImprimir.ForeColor = System.Drawing.Color.Blue
        Me.ckbImprimir.Location = New System.Drawing.Point(109, 107)
        Me.ckbImprimir.Name = "ckbImprimir"
        Me.ckbImprimir.Size = New System.Drawing.Size(162, 17)
        Me.ckbImprimir.TabIndex = 15
        Me.ckbImprimir.Text = "Incluir documentos anulados"
        '
        'chkExcel
        '
        Me.chkExcel.AutoSize = True
        Me.chkExcel.CustomTemplate = "TemporarioCheckBox"
        Me.chkExcel.ForeColor = System.Drawing.Color.Blue
        Me.chkExcel.Location = New System.Drawing.Point(109, 138)
        Me.chkExcel.Name = "chkExcel"
        Me.chkExcel.Size = New System.Drawing.Size(121, 17)
        Me.chkExcel.TabIndex = 13
        Me.chkExcel.Text = "Exportar para excel"
        Me.chkExcel.Visible = False
        '
        'JOpcoesDocsEmitidos
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.chkExcel)
        Me.Controls.Add(Me.ckbImprimir)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DtFim)
        Me.Controls.Add(Me.DtInicio)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.BtImprimir)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.lblCliente)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(451, 172)
        Me.Text = "PROCURE O CLIENTE"
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents lblCliente As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtImprimir As Gizmox.WebGUI.Forms.Button
    Private WithEvents btProcurar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DtInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DtFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ckbImprimir As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkExcel As Gizmox.WebGUI.Forms.CheckBox
End Class
