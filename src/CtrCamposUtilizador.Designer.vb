<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtrCamposUtilizador
    Inherits MilaLia.Core.Web.UserControlBase

    'CtrCamposUtilizador overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.btCriar = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNomeCampo = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtTipoDados = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtDescricao = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbTabela = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'OpenFileDialog1
        '
        '
        'btCriar
        '
        Me.btCriar.BackColor = System.Drawing.Color.White
        Me.btCriar.CustomTemplate = "BtSoTexto"
        Me.btCriar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCriar.ForeColor = System.Drawing.Color.Blue
        Me.btCriar.Location = New System.Drawing.Point(435, 147)
        Me.btCriar.Name = "btCriar"
        Me.btCriar.Size = New System.Drawing.Size(66, 25)
        Me.btCriar.TabIndex = 6
        Me.btCriar.Text = "Criar"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(18, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nome Campo"
        '
        'txtNomeCampo
        '
        Me.txtNomeCampo.AllowDrag = False
        Me.txtNomeCampo.CustomTemplate = "TemporarioTextBox"
        Me.txtNomeCampo.Location = New System.Drawing.Point(117, 18)
        Me.txtNomeCampo.MaxLength = 200
        Me.txtNomeCampo.Name = "txtNomeCampo"
        Me.txtNomeCampo.Size = New System.Drawing.Size(188, 20)
        Me.txtNomeCampo.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtNomeCampo, "Nome da coluna a ser criada na tabela.")
        '
        'txtTipoDados
        '
        Me.txtTipoDados.AllowDrag = False
        Me.txtTipoDados.CustomTemplate = "TemporarioTextBox"
        Me.txtTipoDados.Location = New System.Drawing.Point(117, 44)
        Me.txtTipoDados.MaxLength = 200
        Me.txtTipoDados.Name = "txtTipoDados"
        Me.txtTipoDados.Size = New System.Drawing.Size(106, 20)
        Me.txtTipoDados.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtTipoDados, "Tipo de dados SQL Por exemplo VARCHAR(50)")
        '
        'txtDescricao
        '
        Me.txtDescricao.AllowDrag = False
        Me.txtDescricao.CustomTemplate = "TemporarioTextBox"
        Me.txtDescricao.Location = New System.Drawing.Point(117, 70)
        Me.txtDescricao.MaxLength = 200
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(188, 20)
        Me.txtDescricao.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtDescricao, "Descrição do campo que vai aparecer nos menu")
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(18, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Tipo Dados"
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(18, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Descrição"
        '
        'cmbTabela
        '
        Me.cmbTabela.AllowDrag = False
        Me.cmbTabela.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color))
        Me.cmbTabela.CustomTemplate = "TemporarioComboBox"
        Me.cmbTabela.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTabela.FormattingEnabled = True
        Me.cmbTabela.Location = New System.Drawing.Point(117, 102)
        Me.cmbTabela.Name = "cmbTabela"
        Me.cmbTabela.Size = New System.Drawing.Size(126, 21)
        Me.cmbTabela.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(18, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Tabela"
        '
        'CtrCamposUtilizador
        '
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbTabela)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescricao)
        Me.Controls.Add(Me.txtTipoDados)
        Me.Controls.Add(Me.btCriar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNomeCampo)
        Me.Size = New System.Drawing.Size(514, 181)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Private WithEvents btCriar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNomeCampo As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtTipoDados As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtDescricao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbTabela As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
End Class
