<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesDataPeriodo
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.dpInicial = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dpFinal = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.cmbUtilizador = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.chkLstModosPagamento = New Gizmox.WebGUI.Forms.CheckedListBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.ChkMostrarNumProcesso = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkMostraDocumentos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkMarcar = New Gizmox.WebGUI.Forms.CheckBox()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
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
        Me.BtImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImprimir.BackColor = System.Drawing.Color.White
        Me.BtImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImprimir.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimir.Location = New System.Drawing.Point(275, 378)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimir.TabIndex = 12
        Me.BtImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimir, "Imprimir")
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(3, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Data Inicial"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data Final"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dpInicial
        '
        Me.dpInicial.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.dpInicial.CustomFormat = "dd-MM-yyyy"
        Me.dpInicial.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpInicial.Location = New System.Drawing.Point(73, 31)
        Me.dpInicial.Name = "dpInicial"
        Me.dpInicial.Size = New System.Drawing.Size(209, 21)
        Me.dpInicial.TabIndex = 13
        '
        'dpFinal
        '
        Me.dpFinal.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.dpFinal.CustomFormat = "dd-MM-yyyy"
        Me.dpFinal.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpFinal.Location = New System.Drawing.Point(73, 63)
        Me.dpFinal.Name = "dpFinal"
        Me.dpFinal.Size = New System.Drawing.Size(209, 21)
        Me.dpFinal.TabIndex = 13
        '
        'cmbUtilizador
        '
        Me.cmbUtilizador.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilizador.FormattingEnabled = True
        Me.cmbUtilizador.Location = New System.Drawing.Point(73, 96)
        Me.cmbUtilizador.Name = "cmbUtilizador"
        Me.cmbUtilizador.Size = New System.Drawing.Size(209, 21)
        Me.cmbUtilizador.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(9, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Utilizador"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkLstModosPagamento
        '
        Me.chkLstModosPagamento.Location = New System.Drawing.Point(12, 168)
        Me.chkLstModosPagamento.Name = "chkLstModosPagamento"
        Me.chkLstModosPagamento.SelectionMode = Gizmox.WebGUI.Forms.SelectionMode.MultiExtended
        Me.chkLstModosPagamento.Size = New System.Drawing.Size(289, 148)
        Me.chkLstModosPagamento.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(37, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(143, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Modos de Pagamento"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkMostrarNumProcesso
        '
        Me.ChkMostrarNumProcesso.CustomTemplate = "TemporarioCheckBox"
        Me.ChkMostrarNumProcesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMostrarNumProcesso.ForeColor = System.Drawing.Color.Blue
        Me.ChkMostrarNumProcesso.Location = New System.Drawing.Point(9, 332)
        Me.ChkMostrarNumProcesso.Name = "ChkMostrarNumProcesso"
        Me.ChkMostrarNumProcesso.Size = New System.Drawing.Size(186, 17)
        Me.ChkMostrarNumProcesso.TabIndex = 9
        Me.ChkMostrarNumProcesso.Text = "Mostrar nº de processo"
        '
        'chkMostraDocumentos
        '
        Me.chkMostraDocumentos.CustomTemplate = "TemporarioCheckBox"
        Me.chkMostraDocumentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMostraDocumentos.ForeColor = System.Drawing.Color.Blue
        Me.chkMostraDocumentos.Location = New System.Drawing.Point(9, 359)
        Me.chkMostraDocumentos.Name = "chkMostraDocumentos"
        Me.chkMostraDocumentos.Size = New System.Drawing.Size(186, 17)
        Me.chkMostraDocumentos.TabIndex = 9
        Me.chkMostraDocumentos.Text = "Mostrar nº de documentos"
        '
        'chkMarcar
        '
        Me.chkMarcar.Checked = True
        Me.chkMarcar.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.chkMarcar.CustomTemplate = "TemporarioCheckBox"
        Me.chkMarcar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMarcar.ForeColor = System.Drawing.Color.Blue
        Me.chkMarcar.Location = New System.Drawing.Point(12, 140)
        Me.chkMarcar.Name = "chkMarcar"
        Me.chkMarcar.Size = New System.Drawing.Size(25, 17)
        Me.chkMarcar.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.chkMarcar, "Marcar/ Desmarcar todos")
        '
        'JOpcoesDataPeriodo
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.chkMarcar)
        Me.Controls.Add(Me.chkMostraDocumentos)
        Me.Controls.Add(Me.ChkMostrarNumProcesso)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkLstModosPagamento)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbUtilizador)
        Me.Controls.Add(Me.dpFinal)
        Me.Controls.Add(Me.dpInicial)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtImprimir)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(310, 412)
        Me.Text = "ESCOLHA O PERÍODO"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dpInicial As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dpFinal As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents cmbUtilizador As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkLstModosPagamento As Gizmox.WebGUI.Forms.CheckedListBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ChkMostrarNumProcesso As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkMostraDocumentos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkMarcar As Gizmox.WebGUI.Forms.CheckBox
End Class
