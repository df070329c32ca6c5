Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ImportarPendentesAngola
    Inherits MilaLia.Core.Web.UserControlBase

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'NOTA: o seguinte procedimento é exigido pelo Web Form Designer
    'Pode ser modificado usando o Web Form Designer.  
    'Não o modifique usando o editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.BtImportar = New Gizmox.WebGUI.Forms.Button()
        Me.btAdicionarTipoDoc = New Gizmox.WebGUI.Forms.Button()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbAnoLetivo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.DGPendentes = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgChkCriar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTipo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.CmdTipoDocCred = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbTipoDocDeb = New Gizmox.WebGUI.Forms.ComboBox()
        DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.DGPendentes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        DataGridViewTextBoxColumn1.HeaderText = "Nome"
        DataGridViewTextBoxColumn1.MinimumWidth = 100
        DataGridViewTextBoxColumn1.Name = "dgtNome"
        DataGridViewTextBoxColumn1.ReadOnly = True

        'BtGravar

        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Right Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(765, 64)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(25, 25)
        Me.BtGravar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Criar documentos")

        'BtImportar

        '
        'BtImportar
        '
        Me.BtImportar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImportar.BackColor = System.Drawing.Color.White
        Me.BtImportar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImportar.ForeColor = System.Drawing.Color.Blue
        Me.BtImportar.Location = New System.Drawing.Point(770, 5)
        Me.BtImportar.Name = "BtImportar"
        Me.BtImportar.Size = New System.Drawing.Size(25, 25)
        Me.BtImportar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtImportar, "Importar de ficheiro Excel")

        '
        'btAdicionarTipoDoc
        '
        Me.btAdicionarTipoDoc.BackColor = System.Drawing.Color.White
        Me.btAdicionarTipoDoc.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionarTipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionarTipoDoc.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionarTipoDoc.Location = New System.Drawing.Point(588, 15)
        Me.btAdicionarTipoDoc.Name = "btAdicionarTipoDoc"
        Me.btAdicionarTipoDoc.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionarTipoDoc.TabIndex = 6
        Me.btAdicionarTipoDoc.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionarTipoDoc, "Adicionar tipo de documento de conta corrente")


        'TxtTotal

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

        'Label9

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

        'Panel1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BtGravar)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TxtTotal)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(5, 285)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(790, 89)
        Me.Panel1.TabIndex = 15

        'Label4

        '
        'Label4
        '
        Me.Label4.CustomTemplate = "LegendasFonteECor"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(17, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Ano Letivo"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight

        'CmbAnoLetivo

        '
        'CmbAnoLetivo
        '
        Me.CmbAnoLetivo.AllowDrag = False
        Me.CmbAnoLetivo.CustomTemplate = "TemporarioComboBox"
        Me.CmbAnoLetivo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbAnoLetivo.FormattingEnabled = True
        Me.CmbAnoLetivo.Location = New System.Drawing.Point(134, 12)
        Me.CmbAnoLetivo.Name = "CmbAnoLetivo"
        Me.CmbAnoLetivo.Size = New System.Drawing.Size(119, 21)
        Me.CmbAnoLetivo.TabIndex = 13

        'DGPendentes

        '
        'DGPendentes
        '
        Me.DGPendentes.AllowDrag = False
        Me.DGPendentes.AllowUserToAddRows = False
        Me.DGPendentes.AllowUserToDeleteRows = False
        Me.DGPendentes.AllowUserToResizeColumns = False
        Me.DGPendentes.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPendentes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGPendentes.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
        Or Gizmox.WebGUI.Forms.AnchorStyles.Right) _
        Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGPendentes.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGPendentes.BackgroundColor = System.Drawing.Color.White
        Me.DGPendentes.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGPendentes.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGPendentes.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPendentes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGPendentes.ColumnHeadersHeight = 26
        Me.DGPendentes.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgChkCriar, Me.dgtProcesso, DataGridViewTextBoxColumn1, Me.dgtTotal, Me.DataGridViewTextBoxColumn2, Me.dgtDescricao, Me.dgtTipo})
        Me.DGPendentes.CustomTemplate = "TemporarioNovoStyle"
        Me.DGPendentes.ItemsPerPage = 200
        Me.DGPendentes.Location = New System.Drawing.Point(20, 81)
        Me.DGPendentes.Name = "DGPendentes"
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPendentes.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DGPendentes.RowHeadersVisible = False
        Me.DGPendentes.RowHeadersWidth = 50
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGPendentes.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DGPendentes.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPendentes.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGPendentes.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGPendentes.Size = New System.Drawing.Size(744, 184)
        Me.DGPendentes.TabIndex = 0

        'dgChkCriar

        '
        'dgChkCriar
        '
        Me.dgChkCriar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkCriar.HeaderText = "Usar"
        Me.dgChkCriar.MinimumWidth = 50
        Me.dgChkCriar.Name = "dgChkCriar"
        Me.dgChkCriar.ToolTipText = "Cria pendente se estiver selecionado"
        Me.dgChkCriar.Width = 50

        'dgtProcesso

        '
        'dgtProcesso
        '
        Me.dgtProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtProcesso.HeaderText = "Processo"
        Me.dgtProcesso.MinimumWidth = 70
        Me.dgtProcesso.Name = "dgtProcesso"
        Me.dgtProcesso.ReadOnly = True
        Me.dgtProcesso.Width = 70

        'dgtTotal

        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtTotal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtTotal.HeaderText = "NIF"
        Me.dgtTotal.MinimumWidth = 70
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtTotal.Width = 70

        'DataGridViewTextBoxColumn2

        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = "Valor"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"

        'dgtDescricao

        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.MinimumWidth = 100
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True

        'dgtTipo

        '
        'dgtTipo
        '
        Me.dgtTipo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtTipo.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtTipo.HeaderText = "Tipo"
        Me.dgtTipo.MinimumWidth = 50
        Me.dgtTipo.Name = "dgtTipo"
        Me.dgtTipo.ReadOnly = True
        Me.dgtTipo.ToolTipText = "Tipo de movimento"
        Me.dgtTipo.Width = 50

        '
        'ChkSelTodos
        '
        Me.ChkSelTodos.Checked = True
        Me.ChkSelTodos.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.ChkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelTodos.Location = New System.Drawing.Point(20, 51)
        Me.ChkSelTodos.Name = "ChkSelTodos"
        Me.ChkSelTodos.Size = New System.Drawing.Size(128, 17)
        Me.ChkSelTodos.TabIndex = 9
        Me.ChkSelTodos.Text = "Seleccionar Todos"
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "LegendasFonteECor"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(307, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Tipo Doc. Crédito"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft

        'CmdTipoDocCred

        '
        'CmdTipoDocCred
        '
        Me.CmdTipoDocCred.AllowDrag = False
        Me.CmdTipoDocCred.CustomTemplate = "TemporarioComboBox"
        Me.CmdTipoDocCred.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmdTipoDocCred.DropDownWidth = 300
        Me.CmdTipoDocCred.FormattingEnabled = True
        Me.CmdTipoDocCred.Location = New System.Drawing.Point(440, 50)
        Me.CmdTipoDocCred.Name = "CmdTipoDocCred"
        Me.CmdTipoDocCred.Size = New System.Drawing.Size(119, 21)
        Me.CmdTipoDocCred.TabIndex = 13

        'Label2

        '
        'Label2
        '
        Me.Label2.CustomTemplate = "LegendasFonteECor"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(307, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Tipo Doc. Débito"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft

        'cmbTipoDocDeb

        '
        'cmbTipoDocDeb
        '
        Me.cmbTipoDocDeb.AllowDrag = False
        Me.cmbTipoDocDeb.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipoDocDeb.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDocDeb.DropDownWidth = 300
        Me.cmbTipoDocDeb.FormattingEnabled = True
        Me.cmbTipoDocDeb.Location = New System.Drawing.Point(440, 15)
        Me.cmbTipoDocDeb.Name = "cmbTipoDocDeb"
        Me.cmbTipoDocDeb.Size = New System.Drawing.Size(119, 21)
        Me.cmbTipoDocDeb.TabIndex = 13
        '
        'ImportarPendentesAngola
        '
        Me.Controls.Add(Me.btAdicionarTipoDoc)
        Me.Controls.Add(Me.cmbTipoDocDeb)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmdTipoDocCred)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChkSelTodos)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CmbAnoLetivo)
        Me.Controls.Add(Me.BtImportar)
        Me.Controls.Add(Me.DGPendentes)
        Me.Controls.Add(Me.Panel1)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(800, 379)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DGPendentes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbAnoLetivo As Gizmox.WebGUI.Forms.ComboBox
    Private WithEvents DGPendentes As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgChkCriar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtImportar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTipo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmdTipoDocCred As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbTipoDocDeb As Gizmox.WebGUI.Forms.ComboBox
    Private WithEvents btAdicionarTipoDoc As Gizmox.WebGUI.Forms.Button
End Class
