Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOcoesVia
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtConfirmar = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbVias = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Chk2Via = New Gizmox.WebGUI.Forms.CheckBox()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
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
        'BtConfirmar
        '
        Me.BtConfirmar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtConfirmar.BackColor = System.Drawing.Color.White
        Me.BtConfirmar.CustomTemplate = "BtOk_Style"
        Me.BtConfirmar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtConfirmar.ForeColor = System.Drawing.Color.Blue
        Me.BtConfirmar.Location = New System.Drawing.Point(314, 85)
        Me.BtConfirmar.Name = "BtConfirmar"
        Me.BtConfirmar.Size = New System.Drawing.Size(25, 25)
        Me.BtConfirmar.TabIndex = 6
        Me.BtConfirmar.Text = "O"
        Me.ToolTip1.SetToolTip(Me.BtConfirmar, "Confirmar")
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(14, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Nº de vias"
        '
        'CmbVias
        '
        Me.CmbVias.AllowDrag = False
        Me.CmbVias.CustomTemplate = "TemporarioComboBox"
        Me.CmbVias.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbVias.FormattingEnabled = True
        Me.CmbVias.Location = New System.Drawing.Point(89, 16)
        Me.CmbVias.Name = "CmbVias"
        Me.CmbVias.Size = New System.Drawing.Size(118, 21)
        Me.CmbVias.TabIndex = 1
        '
        'Chk2Via
        '
        Me.Chk2Via.CustomTemplate = "TemporarioCheckBox"
        Me.Chk2Via.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk2Via.ForeColor = System.Drawing.Color.Blue
        Me.Chk2Via.Location = New System.Drawing.Point(89, 51)
        Me.Chk2Via.Name = "Chk2Via"
        Me.Chk2Via.Size = New System.Drawing.Size(59, 17)
        Me.Chk2Via.TabIndex = 7
        Me.Chk2Via.Text = "2ª Via"
        '
        'JOcoesVia
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Chk2Via)
        Me.Controls.Add(Me.CmbVias)
        Me.Controls.Add(Me.BtConfirmar)
        Me.Controls.Add(Me.Label2)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(351, 119)
        Me.Text = "IMPRESSÃO"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtConfirmar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents CmbVias As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Chk2Via As Gizmox.WebGUI.Forms.CheckBox
End Class
