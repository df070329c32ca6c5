<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConsultaDeLogs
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

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.txtProcurar = New Gizmox.WebGUI.Forms.TextBox()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.tbnFiltrar = New Gizmox.WebGUI.Forms.Button()
        Me.PnlFiltroDatas = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.cDescricao = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cUtilizador = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cFaturar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.LVLinhas = New Gizmox.WebGUI.Forms.ListView()
        Me.cMenu = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.Panel2.SuspendLayout()
        Me.PnlFiltroDatas.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 391)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(894, 47)
        Me.Panel1.TabIndex = 2
        '
        'txtProcurar
        '
        Me.txtProcurar.AllowDrag = False
        Me.txtProcurar.CustomTemplate = "TemporarioTextBox"
        Me.txtProcurar.Location = New System.Drawing.Point(72, 35)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(158, 21)
        Me.txtProcurar.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtProcurar, "Utilize o caracter ; para fazer múltiplos filtros")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.txtProcurar)
        Me.Panel2.Controls.Add(Me.tbnFiltrar)
        Me.Panel2.Controls.Add(Me.PnlFiltroDatas)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(894, 56)
        Me.Panel2.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(16, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Procurar"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.DpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Monday
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataInicio.Location = New System.Drawing.Point(72, 5)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(91, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'DpDataFim
        '
        Me.DpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Monday
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataFim.Location = New System.Drawing.Point(219, 5)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(87, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'cDescricao
        '
        Me.cDescricao.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cDescricao.Image = Nothing
        Me.cDescricao.Text = "Descrição"
        Me.cDescricao.Width = 254
        '
        'cUtilizador
        '
        Me.cUtilizador.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cUtilizador.Image = Nothing
        Me.cUtilizador.Text = "Utilizador"
        Me.cUtilizador.Width = 175
        '
        'colData
        '
        Me.colData.Image = Nothing
        Me.colData.Text = "Data"
        Me.colData.Width = 128
        '
        'cFaturar
        '
        Me.cFaturar.Image = Nothing
        Me.cFaturar.Text = ""
        Me.cFaturar.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cFaturar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Image
        Me.cFaturar.Width = 25
        '
        'LVLinhas
        '
        Me.LVLinhas.AutoGenerateColumns = True
        Me.LVLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.colData, Me.cDescricao, Me.cUtilizador, Me.cMenu, Me.cFaturar})
        Me.LVLinhas.CustomTemplate = "LVHeaderStyle"
        Me.LVLinhas.DataMember = Nothing
        Me.LVLinhas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LVLinhas.FullRowSelect = True
        Me.LVLinhas.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVLinhas.ItemsPerPage = 50
        Me.LVLinhas.Location = New System.Drawing.Point(0, 56)
        Me.LVLinhas.Name = "LVLinhas"
        Me.LVLinhas.ShowItemToolTips = True
        Me.LVLinhas.Size = New System.Drawing.Size(894, 335)
        Me.LVLinhas.TabIndex = 8
        Me.LVLinhas.UseInternalPaging = True
        '
        'cMenu
        '
        Me.cMenu.Image = Nothing
        Me.cMenu.Text = "Menu"
        Me.cMenu.Width = 150
        '
        'ConsultaDeLogs
        '
        Me.Controls.Add(Me.LVLinhas)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Size = New System.Drawing.Size(894, 438)
        Me.Panel2.ResumeLayout(False)
        Me.PnlFiltroDatas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PnlFiltroDatas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Private WithEvents tbnFiltrar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtProcurar As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents cDescricao As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cUtilizador As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cFaturar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents LVLinhas As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cMenu As Gizmox.WebGUI.Forms.ColumnHeader

End Class
