<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JDadosDocumento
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
    Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
    Me.Label4 = New Gizmox.WebGUI.Forms.Label()
    Me.Label7 = New Gizmox.WebGUI.Forms.Label()
    Me.Label8 = New Gizmox.WebGUI.Forms.Label()
    Me.Label9 = New Gizmox.WebGUI.Forms.Label()
    Me.Label3 = New Gizmox.WebGUI.Forms.Label()
    Me.Label1 = New Gizmox.WebGUI.Forms.Label()
    Me.Label2 = New Gizmox.WebGUI.Forms.Label()
    Me.txtIDDoc = New Gizmox.WebGUI.Forms.TextBox()
    Me.Label5 = New Gizmox.WebGUI.Forms.Label()
    Me.Label6 = New Gizmox.WebGUI.Forms.Label()
    Me.Label10 = New Gizmox.WebGUI.Forms.Label()
    Me.Label11 = New Gizmox.WebGUI.Forms.Label()
    Me.Label12 = New Gizmox.WebGUI.Forms.Label()
    Me.chkAnulado = New Gizmox.WebGUI.Forms.CheckBox()
    Me.txtDataDoc = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtNomeCli = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtNIF = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtCodEnt = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtTipoDoc = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtSerie = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtNumero = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtValor = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtModoPag = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtDataVenc = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtDataGravacao = New Gizmox.WebGUI.Forms.TextBox()
    Me.txtIdAgenda = New Gizmox.WebGUI.Forms.TextBox()
    Me.Label13 = New Gizmox.WebGUI.Forms.Label()
    Me.txtTipoDocExterno = New Gizmox.WebGUI.Forms.TextBox()
    Me.Label14 = New Gizmox.WebGUI.Forms.Label()
    Me.txtDataAtualizacao = New Gizmox.WebGUI.Forms.TextBox()
    Me.Label15 = New Gizmox.WebGUI.Forms.Label()
    Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox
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
    'BtGravar
    '
    Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.BtGravar.BackColor = System.Drawing.Color.White
    Me.BtGravar.CustomTemplate = "BtOk_Style"
    Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BtGravar.ForeColor = System.Drawing.Color.Blue
    Me.BtGravar.Location = New System.Drawing.Point(456, 284)
    Me.BtGravar.Name = "BtGravar"
    Me.BtGravar.Size = New System.Drawing.Size(26, 25)
    Me.BtGravar.TabIndex = 6
    Me.BtGravar.Text = "A"
    Me.ToolTip1.SetToolTip(Me.BtGravar, "Aplicar")
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.CustomTemplate = "TemporarioLegendas"
    Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.Blue
    Me.Label4.Location = New System.Drawing.Point(14, 270)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(38, 13)
    Me.Label4.TabIndex = 0
    Me.Label4.Text = "Modo pag."
    Me.ToolTip1.SetToolTip(Me.Label4, "Modo de pagamento")
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.CustomTemplate = "TemporarioLegendas"
    Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.ForeColor = System.Drawing.Color.Blue
    Me.Label7.Location = New System.Drawing.Point(14, 140)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(38, 13)
    Me.Label7.TabIndex = 0
    Me.Label7.Text = "Cod. Ent"
    Me.ToolTip1.SetToolTip(Me.Label7, "Código entidade")
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.CustomTemplate = "TemporarioLegendas"
    Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.ForeColor = System.Drawing.Color.Blue
    Me.Label8.Location = New System.Drawing.Point(14, 36)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(38, 13)
    Me.Label8.TabIndex = 0
    Me.Label8.Text = "Data Doc."
    Me.ToolTip1.SetToolTip(Me.Label8, "Data de documento")
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.CustomTemplate = "TemporarioLegendas"
    Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label9.ForeColor = System.Drawing.Color.Blue
    Me.Label9.Location = New System.Drawing.Point(204, 36)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(38, 13)
    Me.Label9.TabIndex = 0
    Me.Label9.Text = "Data Venc."
    Me.ToolTip1.SetToolTip(Me.Label9, "Data de vencimento")
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.CustomTemplate = "TemporarioLegendas"
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.Color.Blue
    Me.Label3.Location = New System.Drawing.Point(14, 62)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(38, 13)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "Data grav."
    Me.ToolTip1.SetToolTip(Me.Label3, "Data de gravação")
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.CustomTemplate = "TemporarioLegendas"
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Blue
    Me.Label1.Location = New System.Drawing.Point(14, 88)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(38, 13)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Nome"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.CustomTemplate = "TemporarioLegendas"
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.Blue
    Me.Label2.Location = New System.Drawing.Point(14, 10)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(38, 13)
    Me.Label2.TabIndex = 0
    Me.Label2.Text = "IdDoc"
    '
    'txtIDDoc
    '
    Me.txtIDDoc.AllowDrag = False
    Me.txtIDDoc.CustomTemplate = "TemporarioTextBox"
    Me.txtIDDoc.Location = New System.Drawing.Point(89, 7)
    Me.txtIDDoc.Name = "txtIDDoc"
    Me.txtIDDoc.Size = New System.Drawing.Size(313, 20)
    Me.txtIDDoc.TabIndex = 2
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.CustomTemplate = "TemporarioLegendas"
    Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.Blue
    Me.Label5.Location = New System.Drawing.Point(14, 244)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(38, 13)
    Me.Label5.TabIndex = 0
    Me.Label5.Text = "Valor"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.CustomTemplate = "TemporarioLegendas"
    Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.Blue
    Me.Label6.Location = New System.Drawing.Point(14, 114)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(38, 13)
    Me.Label6.TabIndex = 0
    Me.Label6.Text = "NIF"
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.CustomTemplate = "TemporarioLegendas"
    Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label10.ForeColor = System.Drawing.Color.Blue
    Me.Label10.Location = New System.Drawing.Point(14, 192)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(38, 13)
    Me.Label10.TabIndex = 0
    Me.Label10.Text = "Série"
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.CustomTemplate = "TemporarioLegendas"
    Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label11.ForeColor = System.Drawing.Color.Blue
    Me.Label11.Location = New System.Drawing.Point(14, 166)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(38, 13)
    Me.Label11.TabIndex = 0
    Me.Label11.Text = "Tipo Doc."
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.CustomTemplate = "TemporarioLegendas"
    Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label12.ForeColor = System.Drawing.Color.Blue
    Me.Label12.Location = New System.Drawing.Point(14, 218)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(38, 13)
    Me.Label12.TabIndex = 0
    Me.Label12.Text = "Número"
    '
    'chkAnulado
    '
    Me.chkAnulado.CustomTemplate = "TemporarioCheckBox"
    Me.chkAnulado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkAnulado.ForeColor = System.Drawing.Color.Blue
    Me.chkAnulado.Location = New System.Drawing.Point(331, 218)
    Me.chkAnulado.Name = "chkAnulado"
    Me.chkAnulado.Size = New System.Drawing.Size(116, 17)
    Me.chkAnulado.TabIndex = 9
    Me.chkAnulado.Text = "Anulado"
    '
    'txtDataDoc
    '
    Me.txtDataDoc.AllowDrag = False
    Me.txtDataDoc.CustomTemplate = "TemporarioTextBox"
    Me.txtDataDoc.Location = New System.Drawing.Point(89, 33)
    Me.txtDataDoc.Name = "txtDataDoc"
    Me.txtDataDoc.Size = New System.Drawing.Size(103, 20)
    Me.txtDataDoc.TabIndex = 2
    '
    'txtNomeCli
    '
    Me.txtNomeCli.AllowDrag = False
    Me.txtNomeCli.CustomTemplate = "TemporarioTextBox"
    Me.txtNomeCli.Location = New System.Drawing.Point(89, 85)
    Me.txtNomeCli.Name = "txtNomeCli"
    Me.txtNomeCli.Size = New System.Drawing.Size(313, 20)
    Me.txtNomeCli.TabIndex = 2
    '
    'txtNIF
    '
    Me.txtNIF.AllowDrag = False
    Me.txtNIF.CustomTemplate = "TemporarioTextBox"
    Me.txtNIF.Location = New System.Drawing.Point(89, 111)
    Me.txtNIF.Name = "txtNIF"
    Me.txtNIF.Size = New System.Drawing.Size(103, 20)
    Me.txtNIF.TabIndex = 2
    '
    'txtCodEnt
    '
    Me.txtCodEnt.AllowDrag = False
    Me.txtCodEnt.CustomTemplate = "TemporarioTextBox"
    Me.txtCodEnt.Location = New System.Drawing.Point(89, 137)
    Me.txtCodEnt.Name = "txtCodEnt"
    Me.txtCodEnt.Size = New System.Drawing.Size(103, 20)
    Me.txtCodEnt.TabIndex = 2
    '
    'txtTipoDoc
    '
    Me.txtTipoDoc.AllowDrag = False
    Me.txtTipoDoc.CustomTemplate = "TemporarioTextBox"
    Me.txtTipoDoc.Location = New System.Drawing.Point(89, 163)
    Me.txtTipoDoc.Name = "txtTipoDoc"
    Me.txtTipoDoc.Size = New System.Drawing.Size(103, 20)
    Me.txtTipoDoc.TabIndex = 2
    '
    'txtSerie
    '
    Me.txtSerie.AllowDrag = False
    Me.txtSerie.CustomTemplate = "TemporarioTextBox"
    Me.txtSerie.Location = New System.Drawing.Point(89, 189)
    Me.txtSerie.Name = "txtSerie"
    Me.txtSerie.Size = New System.Drawing.Size(103, 20)
    Me.txtSerie.TabIndex = 2
    '
    'txtNumero
    '
    Me.txtNumero.AllowDrag = False
    Me.txtNumero.CustomTemplate = "TemporarioTextBox"
    Me.txtNumero.Location = New System.Drawing.Point(89, 215)
    Me.txtNumero.Name = "txtNumero"
    Me.txtNumero.Size = New System.Drawing.Size(103, 20)
    Me.txtNumero.TabIndex = 2
    '
    'txtValor
    '
    Me.txtValor.AllowDrag = False
    Me.txtValor.CustomTemplate = "TemporarioTextBox"
    Me.txtValor.Location = New System.Drawing.Point(89, 241)
    Me.txtValor.Name = "txtValor"
    Me.txtValor.Size = New System.Drawing.Size(103, 20)
    Me.txtValor.TabIndex = 2
    '
    'txtModoPag
    '
    Me.txtModoPag.AllowDrag = False
    Me.txtModoPag.CustomTemplate = "TemporarioTextBox"
    Me.txtModoPag.Location = New System.Drawing.Point(89, 267)
    Me.txtModoPag.Name = "txtModoPag"
    Me.txtModoPag.Size = New System.Drawing.Size(103, 20)
    Me.txtModoPag.TabIndex = 2
    '
    'txtDataVenc
    '
    Me.txtDataVenc.AllowDrag = False
    Me.txtDataVenc.CustomTemplate = "TemporarioTextBox"
    Me.txtDataVenc.Location = New System.Drawing.Point(299, 33)
    Me.txtDataVenc.Name = "txtDataVenc"
    Me.txtDataVenc.Size = New System.Drawing.Size(103, 20)
    Me.txtDataVenc.TabIndex = 2
    '
    'txtDataGravacao
    '
    Me.txtDataGravacao.AllowDrag = False
    Me.txtDataGravacao.CustomTemplate = "TemporarioTextBox"
    Me.txtDataGravacao.Location = New System.Drawing.Point(89, 59)
    Me.txtDataGravacao.Name = "txtDataGravacao"
    Me.txtDataGravacao.Size = New System.Drawing.Size(103, 20)
    Me.txtDataGravacao.TabIndex = 2
    '
    'txtIdAgenda
    '
    Me.txtIdAgenda.AllowDrag = False
    Me.txtIdAgenda.CustomTemplate = "TemporarioTextBox"
    Me.txtIdAgenda.Location = New System.Drawing.Point(331, 111)
    Me.txtIdAgenda.Name = "txtIdAgenda"
    Me.txtIdAgenda.Size = New System.Drawing.Size(103, 20)
    Me.txtIdAgenda.TabIndex = 2
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.CustomTemplate = "TemporarioLegendas"
    Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label13.ForeColor = System.Drawing.Color.Blue
    Me.Label13.Location = New System.Drawing.Point(212, 114)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(38, 13)
    Me.Label13.TabIndex = 0
    Me.Label13.Text = "IdAgenda"
    '
    'txtTipoDocExterno
    '
    Me.txtTipoDocExterno.AllowDrag = False
    Me.txtTipoDocExterno.CustomTemplate = "TemporarioTextBox"
    Me.txtTipoDocExterno.Location = New System.Drawing.Point(331, 163)
    Me.txtTipoDocExterno.Name = "txtTipoDocExterno"
    Me.txtTipoDocExterno.Size = New System.Drawing.Size(103, 20)
    Me.txtTipoDocExterno.TabIndex = 2
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.CustomTemplate = "TemporarioLegendas"
    Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label14.ForeColor = System.Drawing.Color.Blue
    Me.Label14.Location = New System.Drawing.Point(212, 166)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(38, 13)
    Me.Label14.TabIndex = 0
    Me.Label14.Text = "Tipo Doc. Externo"
    '
    'txtDataAtualizacao
    '
    Me.txtDataAtualizacao.AllowDrag = False
    Me.txtDataAtualizacao.CustomTemplate = "TemporarioTextBox"
    Me.txtDataAtualizacao.Location = New System.Drawing.Point(299, 59)
    Me.txtDataAtualizacao.Name = "txtDataAtualizacao"
    Me.txtDataAtualizacao.Size = New System.Drawing.Size(103, 20)
    Me.txtDataAtualizacao.TabIndex = 2
    Me.ToolTip1.SetToolTip(Me.txtDataAtualizacao, "Data de atualização")
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.CustomTemplate = "TemporarioLegendas"
    Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label15.ForeColor = System.Drawing.Color.Blue
    Me.Label15.Location = New System.Drawing.Point(204, 62)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(38, 13)
    Me.Label15.TabIndex = 0
    Me.Label15.Text = "Data Atualiz."
    '
    'JDadosDocumento
    '
    Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
    Me.Controls.Add(Me.Label15)
    Me.Controls.Add(Me.txtDataAtualizacao)
    Me.Controls.Add(Me.Label14)
    Me.Controls.Add(Me.txtTipoDocExterno)
    Me.Controls.Add(Me.Label13)
    Me.Controls.Add(Me.txtIdAgenda)
    Me.Controls.Add(Me.txtDataGravacao)
    Me.Controls.Add(Me.txtDataVenc)
    Me.Controls.Add(Me.txtModoPag)
    Me.Controls.Add(Me.txtValor)
    Me.Controls.Add(Me.txtNumero)
    Me.Controls.Add(Me.txtSerie)
    Me.Controls.Add(Me.txtTipoDoc)
    Me.Controls.Add(Me.txtCodEnt)
    Me.Controls.Add(Me.txtNIF)
    Me.Controls.Add(Me.txtNomeCli)
    Me.Controls.Add(Me.txtDataDoc)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.chkAnulado)
    Me.Controls.Add(Me.Label12)
    Me.Controls.Add(Me.Label11)
    Me.Controls.Add(Me.Label10)
    Me.Controls.Add(Me.Label9)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.txtIDDoc)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.BtGravar)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.CustomTemplate = "PopUpMove"
    Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
    Me.Size = New System.Drawing.Size(496, 318)
    Me.Text = "EDITAR DADOS DO DOCUMENTO"
    Me.ResumeLayout(False)

End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtIDDoc As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkAnulado As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtDataDoc As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtNomeCli As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtCodEnt As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtTipoDoc As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtSerie As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtNumero As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtValor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtModoPag As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtDataVenc As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtDataGravacao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtIdAgenda As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtTipoDocExterno As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label14 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtDataAtualizacao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label15 As Gizmox.WebGUI.Forms.Label
End Class
