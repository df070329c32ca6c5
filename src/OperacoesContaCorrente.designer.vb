<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OperacoesContaCorrente
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Gizmox WebGUI Designer
    ' It can be modified using the Gizmox WebGUI Designer. 
    ' Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtProcCliente = New Gizmox.WebGUI.Forms.Button()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.BtRefrescar = New Gizmox.WebGUI.Forms.Button()
        Me.CmbConta = New Gizmox.WebGUI.Forms.ComboBox()
        Me.TxtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.pnlCheque = New Gizmox.WebGUI.Forms.Panel()
        Me.lblBancoCheque = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtBancoCheque = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtCheque = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.pnlConta = New Gizmox.WebGUI.Forms.Panel()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbTipoDoc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.cbSerie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblModoPag = New Gizmox.WebGUI.Forms.Label()
        Me.CmbModoPag = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblNIF = New Gizmox.WebGUI.Forms.Label()
        Me.txtNIF = New Gizmox.WebGUI.Forms.TextBox()
        Me.DGPendentes = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgChkRegularizar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPendente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtContribuinte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTValorAPagar = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.btNovoPendente = New Gizmox.WebGUI.Forms.Button()
        dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlCheque.SuspendLayout()
        Me.pnlConta.SuspendLayout()
        CType(Me.DGPendentes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgtDocumento
        '
        dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        dgtDocumento.DefaultCellStyle = DataGridViewCellStyle7
        dgtDocumento.HeaderText = "Documento"
        dgtDocumento.MinimumWidth = 90
        dgtDocumento.Name = "dgtDocumento"
        dgtDocumento.ReadOnly = True
        dgtDocumento.Width = 90
        '
        'BtProcCliente
        '
        Me.BtProcCliente.BackColor = System.Drawing.Color.White
        Me.BtProcCliente.CustomTemplate = "BtSoTexto"
        Me.BtProcCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtProcCliente.ForeColor = System.Drawing.Color.Blue
        Me.BtProcCliente.Location = New System.Drawing.Point(424, 54)
        Me.BtProcCliente.Name = "BtProcCliente"
        Me.BtProcCliente.Size = New System.Drawing.Size(26, 20)
        Me.BtProcCliente.TabIndex = 6
        Me.BtProcCliente.Text = "..."
        Me.ToolTip1.SetToolTip(Me.BtProcCliente, "Procurar Cliente")
        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(765, 36)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(25, 25)
        Me.BtGravar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Gravar e imprimir documento")
        '
        'BtRefrescar
        '
        Me.BtRefrescar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtRefrescar.BackColor = System.Drawing.Color.White
        Me.BtRefrescar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRefrescar.ForeColor = System.Drawing.Color.Blue
        Me.BtRefrescar.Location = New System.Drawing.Point(765, 5)
        Me.BtRefrescar.Name = "BtRefrescar"
        Me.BtRefrescar.Size = New System.Drawing.Size(25, 25)
        Me.BtRefrescar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtRefrescar, "Atualiza lista de pendentes")
        '
        'CmbConta
        '
        Me.CmbConta.AllowDrag = False
        Me.CmbConta.CustomTemplate = "TemporarioComboBox"
        Me.CmbConta.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbConta.DropDownWidth = 300
        Me.CmbConta.FormattingEnabled = True
        Me.CmbConta.Location = New System.Drawing.Point(81, 3)
        Me.CmbConta.Name = "CmbConta"
        Me.CmbConta.Size = New System.Drawing.Size(119, 21)
        Me.CmbConta.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.CmbConta, "Conta")
        '
        'TxtCliente
        '
        Me.TxtCliente.AllowDrag = False
        Me.TxtCliente.CustomTemplate = "TemporarioTextBox"
        Me.TxtCliente.Location = New System.Drawing.Point(113, 54)
        Me.TxtCliente.Name = "TxtCliente"
        Me.TxtCliente.ReadOnly = True
        Me.TxtCliente.Size = New System.Drawing.Size(308, 20)
        Me.TxtCliente.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(19, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Cliente"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(721, 3)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(69, 20)
        Me.TxtTotal.TabIndex = 9
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label9.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(644, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label9.Size = New System.Drawing.Size(74, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Total"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.BtGravar)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TxtTotal)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(5, 336)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(790, 61)
        Me.Panel1.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Label1.Location = New System.Drawing.Point(2, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "NOTA: LINHAS PERTENCENTES A AGENDAS TÊM QUE SER PROCESSADAS NA AGENDA"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.pnlCheque)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.DpDataDoc)
        Me.GroupBox1.Controls.Add(Me.pnlConta)
        Me.GroupBox1.Controls.Add(Me.cmbTipoDoc)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbSerie)
        Me.GroupBox1.Controls.Add(Me.lblModoPag)
        Me.GroupBox1.Controls.Add(Me.CmbModoPag)
        Me.GroupBox1.Controls.Add(Me.lblNIF)
        Me.GroupBox1.Controls.Add(Me.txtNIF)
        Me.GroupBox1.Controls.Add(Me.BtProcCliente)
        Me.GroupBox1.Controls.Add(Me.TxtCliente)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(10, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 145)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Documento"
        '
        'pnlCheque
        '
        Me.pnlCheque.Controls.Add(Me.lblBancoCheque)
        Me.pnlCheque.Controls.Add(Me.Label4)
        Me.pnlCheque.Controls.Add(Me.txtBancoCheque)
        Me.pnlCheque.Controls.Add(Me.txtCheque)
        Me.pnlCheque.Location = New System.Drawing.Point(332, 114)
        Me.pnlCheque.Name = "pnlCheque"
        Me.pnlCheque.Size = New System.Drawing.Size(415, 25)
        Me.pnlCheque.TabIndex = 21
        Me.pnlCheque.Visible = False
        '
        'lblBancoCheque
        '
        Me.lblBancoCheque.CustomTemplate = "TemporarioLegendas"
        Me.lblBancoCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBancoCheque.ForeColor = System.Drawing.Color.Blue
        Me.lblBancoCheque.Location = New System.Drawing.Point(10, 5)
        Me.lblBancoCheque.Name = "lblBancoCheque"
        Me.lblBancoCheque.Size = New System.Drawing.Size(63, 15)
        Me.lblBancoCheque.TabIndex = 8
        Me.lblBancoCheque.Text = "Banco"
        Me.lblBancoCheque.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBancoCheque.Visible = False
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(207, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Nº Cheque"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBancoCheque
        '
        Me.txtBancoCheque.AllowDrag = False
        Me.txtBancoCheque.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtBancoCheque.Location = New System.Drawing.Point(92, 3)
        Me.txtBancoCheque.MaxLength = 50
        Me.txtBancoCheque.Name = "txtBancoCheque"
        Me.txtBancoCheque.Size = New System.Drawing.Size(112, 20)
        Me.txtBancoCheque.TabIndex = 13
        Me.txtBancoCheque.Visible = False
        '
        'txtCheque
        '
        Me.txtCheque.AllowDrag = False
        Me.txtCheque.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtCheque.Location = New System.Drawing.Point(280, 3)
        Me.txtCheque.MaxLength = 50
        Me.txtCheque.Name = "txtCheque"
        Me.txtCheque.Size = New System.Drawing.Size(119, 20)
        Me.txtCheque.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(207, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 17)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Data do documento"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DpDataDoc
        '
        Me.DpDataDoc.CustomFormat = "dd-MM-yyyy"
        Me.DpDataDoc.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataDoc.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataDoc.Location = New System.Drawing.Point(332, 80)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(89, 21)
        Me.DpDataDoc.TabIndex = 13
        '
        'pnlConta
        '
        Me.pnlConta.Controls.Add(Me.Label3)
        Me.pnlConta.Controls.Add(Me.CmbConta)
        Me.pnlConta.Location = New System.Drawing.Point(531, 82)
        Me.pnlConta.Name = "pnlConta"
        Me.pnlConta.Size = New System.Drawing.Size(200, 27)
        Me.pnlConta.TabIndex = 14
        Me.pnlConta.Visible = False
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(11, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 21)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Conta"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTipoDoc
        '
        Me.cmbTipoDoc.AllowDrag = False
        Me.cmbTipoDoc.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipoDoc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDoc.FormattingEnabled = True
        Me.cmbTipoDoc.Location = New System.Drawing.Point(113, 28)
        Me.cmbTipoDoc.Name = "cmbTipoDoc"
        Me.cmbTipoDoc.Size = New System.Drawing.Size(308, 21)
        Me.cmbTipoDoc.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(19, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Tipo Doc."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(484, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Série"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbSerie
        '
        Me.cbSerie.AllowDrag = False
        Me.cbSerie.CustomTemplate = "TemporarioComboBox"
        Me.cbSerie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cbSerie.FormattingEnabled = True
        Me.cbSerie.Location = New System.Drawing.Point(612, 58)
        Me.cbSerie.Name = "cbSerie"
        Me.cbSerie.Size = New System.Drawing.Size(119, 21)
        Me.cbSerie.TabIndex = 13
        '
        'lblModoPag
        '
        Me.lblModoPag.AutoSize = True
        Me.lblModoPag.CustomTemplate = "TemporarioLegendas"
        Me.lblModoPag.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModoPag.ForeColor = System.Drawing.Color.Blue
        Me.lblModoPag.Location = New System.Drawing.Point(495, 32)
        Me.lblModoPag.Name = "lblModoPag"
        Me.lblModoPag.Size = New System.Drawing.Size(58, 13)
        Me.lblModoPag.TabIndex = 8
        Me.lblModoPag.Text = "Modo de Pagamento"
        Me.lblModoPag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbModoPag
        '
        Me.CmbModoPag.AllowDrag = False
        Me.CmbModoPag.CustomTemplate = "TemporarioComboBox"
        Me.CmbModoPag.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbModoPag.DropDownWidth = 219
        Me.CmbModoPag.FormattingEnabled = True
        Me.CmbModoPag.Location = New System.Drawing.Point(612, 29)
        Me.CmbModoPag.Name = "CmbModoPag"
        Me.CmbModoPag.Size = New System.Drawing.Size(119, 21)
        Me.CmbModoPag.TabIndex = 13
        '
        'lblNIF
        '
        Me.lblNIF.CustomTemplate = "TemporarioLegendas"
        Me.lblNIF.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNIF.ForeColor = System.Drawing.Color.Blue
        Me.lblNIF.Location = New System.Drawing.Point(19, 82)
        Me.lblNIF.Name = "lblNIF"
        Me.lblNIF.Size = New System.Drawing.Size(91, 18)
        Me.lblNIF.TabIndex = 8
        Me.lblNIF.Text = "Nº Contribuinte"
        Me.lblNIF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNIF
        '
        Me.txtNIF.AllowDrag = False
        Me.txtNIF.CustomTemplate = "TemporarioTextBox"
        Me.txtNIF.Location = New System.Drawing.Point(113, 80)
        Me.txtNIF.Name = "txtNIF"
        Me.txtNIF.ReadOnly = True
        Me.txtNIF.Size = New System.Drawing.Size(85, 20)
        Me.txtNIF.TabIndex = 9
        '
        'DGPendentes
        '
        Me.DGPendentes.AllowDrag = False
        Me.DGPendentes.AllowUserToAddRows = False
        Me.DGPendentes.AllowUserToDeleteRows = False
        Me.DGPendentes.AllowUserToResizeColumns = False
        Me.DGPendentes.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPendentes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DGPendentes.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGPendentes.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGPendentes.BackgroundColor = System.Drawing.Color.White
        Me.DGPendentes.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGPendentes.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGPendentes.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.[None]
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPendentes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DGPendentes.ColumnHeadersHeight = 26
        Me.DGPendentes.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgChkRegularizar, Me.dgtDataDoc, dgtDocumento, Me.dgtTotal, Me.dgtPendente, Me.dgtContribuinte, Me.dgTValorAPagar, Me.dgImgEditar})
        Me.DGPendentes.CustomTemplate = "TemporarioNovoStyle"
        Me.DGPendentes.ItemsPerPage = 30
        Me.DGPendentes.Location = New System.Drawing.Point(25, 192)
        Me.DGPendentes.Name = "DGPendentes"
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPendentes.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DGPendentes.RowHeadersVisible = False
        Me.DGPendentes.RowHeadersWidth = 50
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGPendentes.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.DGPendentes.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPendentes.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGPendentes.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGPendentes.Size = New System.Drawing.Size(770, 147)
        Me.DGPendentes.TabIndex = 0
        Me.DGPendentes.UseInternalPaging = False
        '
        'dgChkRegularizar
        '
        Me.dgChkRegularizar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.NullValue = False
        Me.dgChkRegularizar.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgChkRegularizar.HeaderText = "Reg."
        Me.dgChkRegularizar.MinimumWidth = 50
        Me.dgChkRegularizar.Name = "dgChkRegularizar"
        Me.dgChkRegularizar.ToolTipText = "Regularizar"
        Me.dgChkRegularizar.Width = 50
        '
        'dgtDataDoc
        '
        Me.dgtDataDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDataDoc.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtDataDoc.HeaderText = "Data Doc."
        Me.dgtDataDoc.MinimumWidth = 90
        Me.dgtDataDoc.Name = "dgtDataDoc"
        Me.dgtDataDoc.ReadOnly = True
        Me.dgtDataDoc.Width = 90
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle14.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtTotal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 70
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtTotal.Width = 70
        '
        'dgtPendente
        '
        Me.dgtPendente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtPendente.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgtPendente.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtPendente.HeaderText = "Pendente"
        Me.dgtPendente.MinimumWidth = 70
        Me.dgtPendente.Name = "dgtPendente"
        Me.dgtPendente.ReadOnly = True
        Me.dgtPendente.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtPendente.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtPendente.Width = 70
        '
        'dgtContribuinte
        '
        Me.dgtContribuinte.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle16.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtContribuinte.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgtContribuinte.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtContribuinte.HeaderText = "Contribuinte"
        Me.dgtContribuinte.MinimumWidth = 100
        Me.dgtContribuinte.Name = "dgtContribuinte"
        Me.dgtContribuinte.ReadOnly = True
        Me.dgtContribuinte.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtContribuinte.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgTValorAPagar
        '
        Me.dgTValorAPagar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle17.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgTValorAPagar.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgTValorAPagar.HeaderText = "A pagar"
        Me.dgTValorAPagar.MinimumWidth = 70
        Me.dgTValorAPagar.Name = "dgTValorAPagar"
        Me.dgTValorAPagar.ReadOnly = True
        Me.dgTValorAPagar.Width = 70
        '
        'dgImgEditar
        '
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle18.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.NullValue = Nothing
        Me.dgImgEditar.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.Width = 25
        '
        'btNovoPendente
        '
        Me.btNovoPendente.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btNovoPendente.BackColor = System.Drawing.Color.White
        Me.btNovoPendente.CustomTemplate = "BtAdicionar_Style"
        Me.btNovoPendente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btNovoPendente.ForeColor = System.Drawing.Color.Blue
        Me.btNovoPendente.Location = New System.Drawing.Point(765, 197)
        Me.btNovoPendente.Name = "btNovoPendente"
        Me.btNovoPendente.Size = New System.Drawing.Size(25, 25)
        Me.btNovoPendente.TabIndex = 6
        Me.btNovoPendente.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btNovoPendente, "Novo Documento Pendente")
        '
        'OperacoesContaCorrente
        '
        Me.Controls.Add(Me.btNovoPendente)
        Me.Controls.Add(Me.BtRefrescar)
        Me.Controls.Add(Me.DGPendentes)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(800, 402)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlCheque.ResumeLayout(False)
        Me.pnlConta.ResumeLayout(False)
        CType(Me.DGPendentes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents TxtCliente As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtProcCliente As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents lblNIF As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblModoPag As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbModoPag As Gizmox.WebGUI.Forms.ComboBox
    Private WithEvents DGPendentes As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgChkRegularizar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPendente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtContribuinte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTValorAPagar As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtRefrescar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cbSerie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlConta As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbConta As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents pnlCheque As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCheque As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtBancoCheque As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblBancoCheque As Gizmox.WebGUI.Forms.Label
    Private WithEvents btNovoPendente As Gizmox.WebGUI.Forms.Button

End Class
