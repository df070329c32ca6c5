<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrImportarResponsaveis
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Winform Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Winform Designer
    'It can be modified using the Winform Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.chkMarcar = New Gizmox.WebGUI.Forms.CheckBox
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog
        Me.btFicheiro = New Gizmox.WebGUI.Forms.Button
        Me.btCriarResp = New Gizmox.WebGUI.Forms.Button
        Me.txtFicheiro = New Gizmox.WebGUI.Forms.TextBox
        Me.DGDados = New Gizmox.WebGUI.Forms.DataGridView
        Me.dgtCodigo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtNomeResp = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtAluno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgChkSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel
        Me.dgtEmailResp = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        CType(Me.DGDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkMarcar
        '
        Me.chkMarcar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.chkMarcar.AutoSize = True
        Me.chkMarcar.CustomTemplate = "TemporarioCheckBox"
        Me.chkMarcar.ForeColor = System.Drawing.Color.Blue
        Me.chkMarcar.Location = New System.Drawing.Point(596, 43)
        Me.chkMarcar.Name = "chkMarcar"
        Me.chkMarcar.Size = New System.Drawing.Size(15, 14)
        Me.chkMarcar.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.chkMarcar, "Marcar/Desmarcar todos")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Theme = ""
        '
        'btFicheiro
        '
        Me.btFicheiro.BackColor = System.Drawing.Color.White
        Me.btFicheiro.CustomTemplate = "BtSoTexto"
        Me.btFicheiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btFicheiro.ForeColor = System.Drawing.Color.Blue
        Me.btFicheiro.Location = New System.Drawing.Point(15, 7)
        Me.btFicheiro.Name = "btFicheiro"
        Me.btFicheiro.Size = New System.Drawing.Size(63, 25)
        Me.btFicheiro.TabIndex = 12
        Me.btFicheiro.Text = "Ficheiro"
        '
        'btCriarResp
        '
        Me.btCriarResp.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btCriarResp.BackColor = System.Drawing.Color.White
        Me.btCriarResp.CustomTemplate = "BtSoTexto"
        Me.btCriarResp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCriarResp.ForeColor = System.Drawing.Color.Blue
        Me.btCriarResp.Location = New System.Drawing.Point(481, 8)
        Me.btCriarResp.Name = "btCriarResp"
        Me.btCriarResp.Size = New System.Drawing.Size(120, 25)
        Me.btCriarResp.TabIndex = 12
        Me.btCriarResp.Text = "Criar responsáveis"
        '
        'txtFicheiro
        '
        Me.txtFicheiro.AllowDrag = False
        Me.txtFicheiro.CustomTemplate = "TemporarioTextBox"
        Me.txtFicheiro.Location = New System.Drawing.Point(111, 10)
        Me.txtFicheiro.Name = "txtFicheiro"
        Me.txtFicheiro.ReadOnly = True
        Me.txtFicheiro.Size = New System.Drawing.Size(386, 20)
        Me.txtFicheiro.TabIndex = 1
        '
        'DGDados
        '
        Me.DGDados.AllowDrag = False
        Me.DGDados.AllowUserToAddRows = False
        Me.DGDados.AllowUserToDeleteRows = False
        Me.DGDados.AllowUserToResizeColumns = False
        Me.DGDados.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGDados.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGDados.BackgroundColor = System.Drawing.Color.White
        Me.DGDados.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDados.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGDados.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGDados.ColumnHeadersHeight = 26
        Me.DGDados.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtCodigo, Me.dgtNomeResp, Me.dgtAluno, Me.dgtProcesso, Me.dgtEmailResp, Me.dgChkSel, Me.DataGridViewTextBoxColumn1})
        Me.DGDados.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDados.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.DGDados.ItemsPerPage = 30
        Me.DGDados.Location = New System.Drawing.Point(0, 41)
        Me.DGDados.Name = "DGDados"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDados.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGDados.RowHeadersVisible = False
        Me.DGDados.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDados.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGDados.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDados.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGDados.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGDados.Size = New System.Drawing.Size(619, 316)
        Me.DGDados.TabIndex = 0
        '
        'dgtCodigo
        '
        Me.dgtCodigo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtCodigo.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtCodigo.HeaderText = "Código"
        Me.dgtCodigo.MinimumWidth = 50
        Me.dgtCodigo.Name = "dgtCodigo"
        Me.dgtCodigo.Width = 80
        '
        'dgtNomeResp
        '
        Me.dgtNomeResp.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNomeResp.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtNomeResp.HeaderText = "Nome do PN"
        Me.dgtNomeResp.MinimumWidth = 50
        Me.dgtNomeResp.Name = "dgtNomeResp"
        Me.dgtNomeResp.ReadOnly = True
        Me.dgtNomeResp.Width = 150
        '
        'dgtAluno
        '
        Me.dgtAluno.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtAluno.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtAluno.HeaderText = "Aluno"
        Me.dgtAluno.MinimumWidth = 50
        Me.dgtAluno.Name = "dgtAluno"
        Me.dgtAluno.ReadOnly = True
        Me.dgtAluno.Width = 150
        '
        'dgtProcesso
        '
        Me.dgtProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtProcesso.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtProcesso.HeaderText = "Processo"
        Me.dgtProcesso.MinimumWidth = 50
        Me.dgtProcesso.Name = "dgtProcesso"
        Me.dgtProcesso.ReadOnly = True
        Me.dgtProcesso.Width = 80
        '
        'dgChkSel
        '
        Me.dgChkSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.NullValue = False
        Me.dgChkSel.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgChkSel.HeaderText = " "
        Me.dgChkSel.MinimumWidth = 25
        Me.dgChkSel.Name = "dgChkSel"
        Me.dgChkSel.ToolTipText = "Selecionar"
        Me.dgChkSel.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btFicheiro)
        Me.Panel1.Controls.Add(Me.txtFicheiro)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(619, 41)
        Me.Panel1.TabIndex = 13
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btCriarResp)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 357)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(619, 41)
        Me.Panel2.TabIndex = 13
        '
        'dgtEmailResp
        '
        Me.dgtEmailResp.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEmailResp.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtEmailResp.HeaderText = "Email do Resp."
        Me.dgtEmailResp.MinimumWidth = 50
        Me.dgtEmailResp.Name = "dgtEmailResp"
        Me.dgtEmailResp.ReadOnly = True
        '
        'CtrImportarResponsaveis
        '
        Me.Controls.Add(Me.chkMarcar)
        Me.Controls.Add(Me.DGDados)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(619, 398)
        CType(Me.DGDados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Private WithEvents btFicheiro As Gizmox.WebGUI.Forms.Button
    Private WithEvents btCriarResp As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtFicheiro As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents DGDados As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents dgtCodigo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNomeResp As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAluno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkMarcar As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgtEmailResp As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn

End Class
