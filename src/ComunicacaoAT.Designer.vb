<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComunicacaoAT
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
        Me.ChkAno = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btExportarSaft = New Gizmox.WebGUI.Forms.Button()
        Me.DpFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.CmbMes = New Gizmox.WebGUI.Forms.ComboBox()
        Me.CmbTipo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'ChkAno
        '
        Me.ChkAno.AutoSize = True
        Me.ChkAno.CustomTemplate = "TemporarioCheckBox"
        Me.ChkAno.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAno.ForeColor = System.Drawing.Color.Blue
        Me.ChkAno.Location = New System.Drawing.Point(15, 114)
        Me.ChkAno.Name = "ChkAno"
        Me.ChkAno.Size = New System.Drawing.Size(105, 17)
        Me.ChkAno.TabIndex = 7
        Me.ChkAno.Text = "Ano Completo"
        '
        'btExportarSaft
        '
        Me.btExportarSaft.BackColor = System.Drawing.Color.White
        Me.btExportarSaft.CustomTemplate = "BtGravar_Style"
        Me.btExportarSaft.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btExportarSaft.ForeColor = System.Drawing.Color.Blue
        Me.btExportarSaft.Location = New System.Drawing.Point(378, 109)
        Me.btExportarSaft.Name = "btExportarSaft"
        Me.btExportarSaft.Size = New System.Drawing.Size(26, 25)
        Me.btExportarSaft.TabIndex = 6
        Me.btExportarSaft.Text = "G"
        '
        'DpFim
        '
        Me.DpFim.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.DpFim.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.DpFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.DpFim.CustomFormat = "dd-MM-yyyy"
        Me.DpFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpFim.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.DpFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpFim.Location = New System.Drawing.Point(82, 40)
        Me.DpFim.Name = "DpFim"
        Me.DpFim.Size = New System.Drawing.Size(130, 21)
        Me.DpFim.TabIndex = 4
        '
        'DpInicio
        '
        Me.DpInicio.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.DpInicio.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.DpInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.DpInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpInicio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.DpInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpInicio.Location = New System.Drawing.Point(82, 10)
        Me.DpInicio.Name = "DpInicio"
        Me.DpInicio.Size = New System.Drawing.Size(130, 21)
        Me.DpInicio.TabIndex = 3
        '
        'CmbMes
        '
        Me.CmbMes.AllowDrag = False
        Me.CmbMes.CustomTemplate = "TemporarioComboBox"
        Me.CmbMes.FormattingEnabled = True
        Me.CmbMes.Location = New System.Drawing.Point(269, 10)
        Me.CmbMes.Name = "CmbMes"
        Me.CmbMes.Size = New System.Drawing.Size(135, 21)
        Me.CmbMes.TabIndex = 2
        '
        'CmbTipo
        '
        Me.CmbTipo.AllowDrag = False
        Me.CmbTipo.CustomTemplate = "TemporarioComboBox"
        Me.CmbTipo.FormattingEnabled = True
        Me.CmbTipo.Location = New System.Drawing.Point(82, 70)
        Me.CmbTipo.Name = "CmbTipo"
        Me.CmbTipo.Size = New System.Drawing.Size(130, 21)
        Me.CmbTipo.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(40, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Tipo"
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(227, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Mês"
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(12, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Data final"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(4, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Data inicial"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComunicacaoAT
        '
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CmbTipo)
        Me.Controls.Add(Me.CmbMes)
        Me.Controls.Add(Me.DpInicio)
        Me.Controls.Add(Me.DpFim)
        Me.Controls.Add(Me.btExportarSaft)
        Me.Controls.Add(Me.ChkAno)
        Me.Size = New System.Drawing.Size(551, 556)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChkAno As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btExportarSaft As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DpFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents CmbMes As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbTipo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label

End Class
