<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JResultadosRecibos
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtEnviarEmail = New Gizmox.WebGUI.Forms.Button()
        Me.DGResultados = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgTDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgStatus = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.TxtAvisos = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtDe = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtMensagem = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtAssunto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtPara = New Gizmox.WebGUI.Forms.TextBox()
        Me.btAdicionarDestinatarios = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DGResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtEnviarEmail
        '
        Me.BtEnviarEmail.BackColor = System.Drawing.Color.White
        Me.BtEnviarEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtEnviarEmail.ForeColor = System.Drawing.Color.Blue
        Me.BtEnviarEmail.Location = New System.Drawing.Point(501, 426)
        Me.BtEnviarEmail.Name = "BtEnviarEmail"
        Me.BtEnviarEmail.Size = New System.Drawing.Size(26, 25)
        Me.BtEnviarEmail.TabIndex = 12
        Me.BtEnviarEmail.Text = "E"
        Me.ToolTip1.SetToolTip(Me.BtEnviarEmail, "Enviar Documentos de venda para Email")
        '
        'DGResultados
        '
        Me.DGResultados.AllowDrag = False
        Me.DGResultados.AllowUserToAddRows = False
        Me.DGResultados.AllowUserToDeleteRows = False
        Me.DGResultados.AllowUserToResizeColumns = False
        Me.DGResultados.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGResultados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGResultados.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGResultados.BackgroundColor = System.Drawing.Color.White
        Me.DGResultados.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGResultados.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGResultados.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGResultados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGResultados.ColumnHeadersHeight = 26
        Me.DGResultados.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgTDocumento, Me.dgtTotal, Me.dgImgStatus, Me.dgImgImprimir})
        Me.DGResultados.CustomTemplate = "TemporarioNovoStyle"
        Me.DGResultados.ItemsPerPage = 30
        Me.DGResultados.Location = New System.Drawing.Point(8, 19)
        Me.DGResultados.Name = "DGResultados"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGResultados.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGResultados.RowHeadersVisible = False
        Me.DGResultados.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGResultados.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGResultados.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGResultados.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGResultados.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGResultados.Size = New System.Drawing.Size(519, 105)
        Me.DGResultados.TabIndex = 0
        Me.DGResultados.UseInternalPaging = False
        '
        'dgTDocumento
        '
        Me.dgTDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgTDocumento.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgTDocumento.HeaderText = "Documento"
        Me.dgTDocumento.MinimumWidth = 80
        Me.dgTDocumento.Name = "dgTDocumento"
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 80
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.Width = 80
        '
        'dgImgStatus
        '
        Me.dgImgStatus.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgStatus.HeaderText = " "
        Me.dgImgStatus.MinimumWidth = 25
        Me.dgImgStatus.Name = "dgImgStatus"
        Me.dgImgStatus.Width = 25
        '
        'dgImgImprimir
        '
        Me.dgImgImprimir.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgImprimir.HeaderText = " "
        Me.dgImgImprimir.MinimumWidth = 25
        Me.dgImgImprimir.Name = "dgImgImprimir"
        Me.dgImgImprimir.Width = 25
        '
        'TxtAvisos
        '
        Me.TxtAvisos.AllowDrag = False
        Me.TxtAvisos.CustomTemplate = "TemporarioTextBox"
        Me.TxtAvisos.Location = New System.Drawing.Point(8, 168)
        Me.TxtAvisos.Multiline = True
        Me.TxtAvisos.Name = "TxtAvisos"
        Me.TxtAvisos.ReadOnly = True
        Me.TxtAvisos.Size = New System.Drawing.Size(519, 47)
        Me.TxtAvisos.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "LegendasLetrasMaiores"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(11, 143)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Avisos"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(13, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "De"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(13, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Mensagem"
        '
        'txtDe
        '
        Me.txtDe.AllowDrag = False
        Me.txtDe.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtDe.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtDe.Location = New System.Drawing.Point(95, 24)
        Me.txtDe.Name = "txtDe"
        Me.txtDe.Size = New System.Drawing.Size(274, 20)
        Me.txtDe.TabIndex = 1
        '
        'txtMensagem
        '
        Me.txtMensagem.AllowDrag = False
        Me.txtMensagem.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMensagem.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMensagem.Location = New System.Drawing.Point(95, 127)
        Me.txtMensagem.Multiline = True
        Me.txtMensagem.Name = "txtMensagem"
        Me.txtMensagem.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMensagem.Size = New System.Drawing.Size(404, 60)
        Me.txtMensagem.TabIndex = 1
        '
        'txtAssunto
        '
        Me.txtAssunto.AllowDrag = False
        Me.txtAssunto.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAssunto.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssunto.Location = New System.Drawing.Point(95, 101)
        Me.txtAssunto.Name = "txtAssunto"
        Me.txtAssunto.Size = New System.Drawing.Size(274, 20)
        Me.txtAssunto.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(13, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Assunto"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btAdicionarDestinatarios)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtPara)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtDe)
        Me.GroupBox1.Controls.Add(Me.txtMensagem)
        Me.GroupBox1.Controls.Add(Me.txtAssunto)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(8, 218)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(519, 196)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Email"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(13, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Para"
        '
        'TxtPara
        '
        Me.TxtPara.AllowDrag = False
        Me.TxtPara.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtPara.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtPara.Location = New System.Drawing.Point(95, 50)
        Me.TxtPara.Name = "TxtPara"
        Me.TxtPara.Size = New System.Drawing.Size(274, 20)
        Me.TxtPara.TabIndex = 1
        '
        'btAdicionarDestinatarios
        '
        Me.btAdicionarDestinatarios.BackColor = System.Drawing.Color.White
        Me.btAdicionarDestinatarios.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionarDestinatarios.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionarDestinatarios.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionarDestinatarios.Location = New System.Drawing.Point(372, 47)
        Me.btAdicionarDestinatarios.Name = "btAdicionarDestinatarios"
        Me.btAdicionarDestinatarios.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionarDestinatarios.TabIndex = 6
        Me.btAdicionarDestinatarios.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionarDestinatarios, "Adicionar Destinatários")
        '
        'JResultadosRecibos
        '
        Me.Controls.Add(Me.BtEnviarEmail)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtAvisos)
        Me.Controls.Add(Me.DGResultados)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(542, 468)
        Me.Text = "RESULTADO"
        CType(Me.DGResultados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGResultados As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgImgStatus As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtAvisos As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgImgImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtDe As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtMensagem As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtAssunto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Private WithEvents BtEnviarEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TxtPara As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btAdicionarDestinatarios As Gizmox.WebGUI.Forms.Button

End Class
