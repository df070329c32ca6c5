<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesEstatisticasVendasLiquid
    Inherits Milalia.Core.Web.FormBase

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
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtAno = New Gizmox.WebGUI.Forms.TextBox()
        Me.CmbMes = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbMapa = New Gizmox.WebGUI.Forms.ComboBox()
        Me.PnlMes = New Gizmox.WebGUI.Forms.Panel()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox
        gbDisciplinasTurma = New Gizmox.WebGUI.Forms.GroupBox()
        Me.PnlMes.SuspendLayout()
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
        Me.BtImprimir.Location = New System.Drawing.Point(421, 175)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimir.TabIndex = 12
        Me.BtImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimir, "Imprimir")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(15, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ano"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Mês"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAno
        '
        Me.txtAno.AllowDrag = False
        Me.txtAno.CustomTemplate = "TemporarioTextBox"
        Me.txtAno.Location = New System.Drawing.Point(59, 15)
        Me.txtAno.MaxLength = 4
        Me.txtAno.Name = "txtAno"
        Me.txtAno.Size = New System.Drawing.Size(76, 20)
        Me.txtAno.TabIndex = 2
        '
        'CmbMes
        '
        Me.CmbMes.AllowDrag = False
        Me.CmbMes.CustomTemplate = "TemporarioComboBox"
        Me.CmbMes.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbMes.FormattingEnabled = True
        Me.CmbMes.Location = New System.Drawing.Point(60, 13)
        Me.CmbMes.Name = "CmbMes"
        Me.CmbMes.Size = New System.Drawing.Size(128, 21)
        Me.CmbMes.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(9, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Mapa"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbMapa
        '
        Me.cmbMapa.AllowDrag = False
        Me.cmbMapa.CustomTemplate = "TemporarioComboBox"
        Me.cmbMapa.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbMapa.FormattingEnabled = True
        Me.cmbMapa.Location = New System.Drawing.Point(59, 82)
        Me.cmbMapa.Name = "cmbMapa"
        Me.cmbMapa.Size = New System.Drawing.Size(354, 21)
        Me.cmbMapa.TabIndex = 1
        '
        'PnlMes
        '
        Me.PnlMes.Controls.Add(Me.CmbMes)
        Me.PnlMes.Controls.Add(Me.Label2)
        Me.PnlMes.Location = New System.Drawing.Point(-1, 37)
        Me.PnlMes.Name = "PnlMes"
        Me.PnlMes.Size = New System.Drawing.Size(459, 45)
        Me.PnlMes.TabIndex = 13
        Me.PnlMes.Visible = False
        '
        'JOpcoesEstatisticasVendasLiquid
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.PnlMes)
        Me.Controls.Add(Me.cmbMapa)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtImprimir)
        Me.Controls.Add(Me.txtAno)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(456, 209)
        Me.Text = "ESTATISTICAS DE VENDAS"
        Me.PnlMes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAno As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents CmbMes As Gizmox.WebGUI.Forms.ComboBox
    Private WithEvents BtImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbMapa As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents PnlMes As Gizmox.WebGUI.Forms.Panel
End Class
