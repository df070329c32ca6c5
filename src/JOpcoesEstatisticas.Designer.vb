<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesEstatisticas
    Inherits MilaLia.Core.Web.FormBase

    'Fará um Form sobrepor o método Dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Necessário pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbMapa = New Gizmox.WebGUI.Forms.ComboBox()
        Me.ckbImprimirAnulados = New Gizmox.WebGUI.Forms.CheckBox()
        Me.dpFinal = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dpInicial = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.chkLstTiposDoc = New Gizmox.WebGUI.Forms.CheckedListBox()
        Me.chkMarcarTipos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkExcel = New Gizmox.WebGUI.Forms.CheckBox()
        gbDisciplinasTurma = New Gizmox.WebGUI.Forms.GroupBox()
        Me.SuspendLayout()
        '
        'gbDisciplinasTurma
        '
        gbDisciplinasTurma.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        gbDisciplinasTurma.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        gbDisciplinasTurma.ForeColor = System.Drawing.Color.Blue
        gbDisciplinasTurma.Location = New System.Drawing.Point(3, 3)
        gbDisciplinasTurma.Name = "gbDisciplinasTurma"
        gbDisciplinasTurma.Size = New System.Drawing.Size(616, 151)
        gbDisciplinasTurma.TabIndex = 0
        gbDisciplinasTurma.TabStop = False
        gbDisciplinasTurma.Text = "Disciplinas da Turma"
        '
        'BtImprimir
        '
        Me.BtImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Right Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImprimir.BackColor = System.Drawing.Color.White
        Me.BtImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImprimir.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimir.Location = New System.Drawing.Point(447, 202)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimir.TabIndex = 12
        Me.BtImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimir, "Imprimir")
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(22, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Mapa"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbMapa
        '
        Me.cmbMapa.AllowDrag = False
        Me.cmbMapa.CustomTemplate = "TemporarioComboBox"
        Me.cmbMapa.FormattingEnabled = True
        Me.cmbMapa.Location = New System.Drawing.Point(111, 108)
        Me.cmbMapa.Name = "cmbMapa"
        Me.cmbMapa.Size = New System.Drawing.Size(128, 21)
        Me.cmbMapa.TabIndex = 1
        '
        'ckbImprimirAnulados
        '
        Me.ckbImprimirAnulados.AutoSize = True
        Me.ckbImprimirAnulados.CustomTemplate = "TemporarioCheckBox"
        Me.ckbImprimirAnulados.ForeColor = System.Drawing.Color.Blue
        Me.ckbImprimirAnulados.Location = New System.Drawing.Point(111, 145)
        Me.ckbImprimirAnulados.Name = "ckbImprimirAnulados"
        Me.ckbImprimirAnulados.Size = New System.Drawing.Size(162, 17)
        Me.ckbImprimirAnulados.TabIndex = 13
        Me.ckbImprimirAnulados.Text = "Incluir documentos anulados"
        '
        'dpFinal
        '
        Me.dpFinal.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dpFinal.CustomFormat = "dd-MM-yyyy"
        Me.dpFinal.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.dpFinal.Location = New System.Drawing.Point(111, 74)
        Me.dpFinal.Name = "dpFinal"
        Me.dpFinal.Size = New System.Drawing.Size(128, 21)
        Me.dpFinal.TabIndex = 13
        '
        'dpInicial
        '
        Me.dpInicial.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dpInicial.CustomFormat = "dd-MM-yyyy"
        Me.dpInicial.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.dpInicial.Location = New System.Drawing.Point(111, 42)
        Me.dpInicial.Name = "dpInicial"
        Me.dpInicial.Size = New System.Drawing.Size(128, 21)
        Me.dpInicial.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(38, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data Final"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(35, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Data Inicial"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkLstTiposDoc
        '
        Me.chkLstTiposDoc.Location = New System.Drawing.Point(297, 42)
        Me.chkLstTiposDoc.Name = "chkLstTiposDoc"
        Me.chkLstTiposDoc.SelectionMode = Gizmox.WebGUI.Forms.SelectionMode.MultiExtended
        Me.chkLstTiposDoc.Size = New System.Drawing.Size(176, 116)
        Me.chkLstTiposDoc.TabIndex = 16
        '
        'chkMarcarTipos
        '
        Me.chkMarcarTipos.CustomTemplate = "TemporarioCheckBox"
        Me.chkMarcarTipos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMarcarTipos.ForeColor = System.Drawing.Color.Blue
        Me.chkMarcarTipos.Location = New System.Drawing.Point(297, 9)
        Me.chkMarcarTipos.Name = "chkMarcarTipos"
        Me.chkMarcarTipos.Size = New System.Drawing.Size(176, 17)
        Me.chkMarcarTipos.TabIndex = 9
        Me.chkMarcarTipos.Text = "Marcar/Desmarcar todos"
        '
        'chkExcel
        '
        Me.chkExcel.AutoSize = True
        Me.chkExcel.CustomTemplate = "TemporarioCheckBox"
        Me.chkExcel.ForeColor = System.Drawing.Color.Blue
        Me.chkExcel.Location = New System.Drawing.Point(111, 187)
        Me.chkExcel.Name = "chkExcel"
        Me.chkExcel.Size = New System.Drawing.Size(121, 17)
        Me.chkExcel.TabIndex = 13
        Me.chkExcel.Text = "Exportar para excel"
        Me.chkExcel.Visible = False
        '
        'JOpcoesEstatisticas
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.chkExcel)
        Me.Controls.Add(Me.chkMarcarTipos)
        Me.Controls.Add(Me.chkLstTiposDoc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dpInicial)
        Me.Controls.Add(Me.dpFinal)
        Me.Controls.Add(Me.ckbImprimirAnulados)
        Me.Controls.Add(Me.cmbMapa)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtImprimir)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(493, 236)
        Me.Text = "ESTATISTICAS DE VENDAS"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbMapa As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents ckbImprimirAnulados As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dpFinal As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dpInicial As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkLstTiposDoc As Gizmox.WebGUI.Forms.CheckedListBox
    Friend WithEvents chkMarcarTipos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkExcel As Gizmox.WebGUI.Forms.CheckBox
End Class
