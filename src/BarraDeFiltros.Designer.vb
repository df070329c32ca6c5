<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarraDeFiltros
    Inherits MilaLia.Core.Web.UserControlBase

    'BarraDeFiltros overrides dispose to clean up the component list.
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
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.txtTextPesquisa = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.tbnFiltrar = New Gizmox.WebGUI.Forms.Button()
        Me.cmbEstado = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.PnlFiltroDatas = New Gizmox.WebGUI.Forms.Panel()
        Me.PnlFiltroDatas.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(7, 18)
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
        Me.Label2.Location = New System.Drawing.Point(166, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data fim"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataInicio.Location = New System.Drawing.Point(72, 15)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(91, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'DpDataFim
        '
        Me.DpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataFim.Location = New System.Drawing.Point(219, 15)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(87, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'txtTextPesquisa
        '
        Me.txtTextPesquisa.AllowDrag = False
        Me.txtTextPesquisa.CustomTemplate = "TemporarioTextBox"
        Me.txtTextPesquisa.Location = New System.Drawing.Point(411, 16)
        Me.txtTextPesquisa.Name = "txtTextPesquisa"
        Me.txtTextPesquisa.Size = New System.Drawing.Size(104, 20)
        Me.txtTextPesquisa.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(315, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "NIF/documento"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbnFiltrar
        '
        Me.tbnFiltrar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.tbnFiltrar.BackColor = System.Drawing.Color.White
        Me.tbnFiltrar.CustomTemplate = "BtSoTexto"
        Me.tbnFiltrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbnFiltrar.ForeColor = System.Drawing.Color.Blue
        Me.tbnFiltrar.Location = New System.Drawing.Point(702, 13)
        Me.tbnFiltrar.Name = "tbnFiltrar"
        Me.tbnFiltrar.Size = New System.Drawing.Size(85, 25)
        Me.tbnFiltrar.TabIndex = 6
        Me.tbnFiltrar.Text = "Filtrar"
        '
        'cmbEstado
        '
        Me.cmbEstado.CustomTemplate = "TemporarioComboBox"
        Me.cmbEstado.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstado.FormattingEnabled = True
        Me.cmbEstado.Location = New System.Drawing.Point(589, 15)
        Me.cmbEstado.Name = "cmbEstado"
        Me.cmbEstado.Size = New System.Drawing.Size(98, 21)
        Me.cmbEstado.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(531, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Estado"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlFiltroDatas
        '
        Me.PnlFiltroDatas.Controls.Add(Me.Label1)
        Me.PnlFiltroDatas.Controls.Add(Me.Label2)
        Me.PnlFiltroDatas.Controls.Add(Me.DpDataInicio)
        Me.PnlFiltroDatas.Controls.Add(Me.DpDataFim)
        Me.PnlFiltroDatas.Location = New System.Drawing.Point(0, 0)
        Me.PnlFiltroDatas.Name = "PnlFiltroDatas"
        Me.PnlFiltroDatas.Size = New System.Drawing.Size(315, 50)
        Me.PnlFiltroDatas.TabIndex = 13
        '
        'BarraDeFiltros
        '
        Me.Controls.Add(Me.PnlFiltroDatas)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbEstado)
        Me.Controls.Add(Me.tbnFiltrar)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTextPesquisa)
        Me.Size = New System.Drawing.Size(801, 50)
        Me.PnlFiltroDatas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents txtTextPesquisa As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Private WithEvents tbnFiltrar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cmbEstado As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PnlFiltroDatas As Gizmox.WebGUI.Forms.Panel

End Class
