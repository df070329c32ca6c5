<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuUtilizadores
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.dg = New Gizmox.WebGUI.Forms.DataGridView()
        Me.colNomeFuncionario = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colCriarNC = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.colCriarFA = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.colCriarRE = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.colAnularNC = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.colAnularFAC = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.colAnularFA = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.colAnularRE = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.BtCriarDoc = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNome = New Gizmox.WebGUI.Forms.TextBox()
        Me.btnPesquisar = New Gizmox.WebGUI.Forms.Button()
        Me.cbMostrarTodos = New Gizmox.WebGUI.Forms.CheckBox()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dg
        '
        Me.dg.AllowDrag = False
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.AllowUserToOrderColumns = True
        Me.dg.AllowUserToResizeColumns = False
        Me.dg.AllowUserToResizeRows = False
        Me.dg.Anchor = CType(15, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.dg.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.colNomeFuncionario, Me.colCriarNC, Me.colCriarFA, Me.colCriarRE, Me.colAnularNC, Me.colAnularFAC, Me.colAnularFA, Me.colAnularRE})
        Me.dg.CustomTemplate = "TemporarioNovoStyle"
        Me.dg.Location = New System.Drawing.Point(10, 62)
        Me.dg.Name = "dg"
        Me.dg.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dg.Size = New System.Drawing.Size(882, 228)
        Me.dg.TabIndex = 0
        Me.dg.UseInternalPaging = False
        '
        'colNomeFuncionario
        '
        Me.colNomeFuncionario.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNomeFuncionario.DefaultCellStyle = DataGridViewCellStyle1
        Me.colNomeFuncionario.HeaderText = "Nome"
        Me.colNomeFuncionario.Name = "colNomeFuncionario"
        '
        'colCriarNC
        '
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = False
        Me.colCriarNC.DefaultCellStyle = DataGridViewCellStyle2
        Me.colCriarNC.HeaderText = "NC"
        Me.colCriarNC.Name = "colCriarNC"
        Me.colCriarNC.ToolTipText = "Para tipos de nota de crédito"
        Me.colCriarNC.Width = 35
        '
        'colCriarFA
        '
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = False
        Me.colCriarFA.DefaultCellStyle = DataGridViewCellStyle3
        Me.colCriarFA.HeaderText = "FA"
        Me.colCriarFA.Name = "colCriarFA"
        Me.colCriarFA.ToolTipText = "Para tipos de faturas"
        Me.colCriarFA.Width = 35
        '
        'colCriarRE
        '
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = False
        Me.colCriarRE.DefaultCellStyle = DataGridViewCellStyle4
        Me.colCriarRE.HeaderText = "RE"
        Me.colCriarRE.Name = "colCriarRE"
        Me.colCriarRE.ToolTipText = "Para tipos de recibos"
        Me.colCriarRE.Width = 35
        '
        'colAnularNC
        '
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.NullValue = False
        Me.colAnularNC.DefaultCellStyle = DataGridViewCellStyle5
        Me.colAnularNC.HeaderText = "NC"
        Me.colAnularNC.Name = "colAnularNC"
        Me.colAnularNC.ToolTipText = "Para tipos de nota de crédito"
        Me.colAnularNC.Width = 35
        '
        'colAnularFAC
        '
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = False
        Me.colAnularFAC.DefaultCellStyle = DataGridViewCellStyle6
        Me.colAnularFAC.HeaderText = "FAC"
        Me.colAnularFAC.Name = "colAnularFAC"
        Me.colAnularFAC.ToolTipText = "Para documentos internos, recibos de adiantamento, etc"
        Me.colAnularFAC.Width = 35
        '
        'colAnularFA
        '
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.NullValue = False
        Me.colAnularFA.DefaultCellStyle = DataGridViewCellStyle7
        Me.colAnularFA.HeaderText = "FA"
        Me.colAnularFA.Name = "colAnularFA"
        Me.colAnularFA.ToolTipText = "Para tipos de faturas"
        Me.colAnularFA.Width = 35
        '
        'colAnularRE
        '
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.NullValue = False
        Me.colAnularRE.DefaultCellStyle = DataGridViewCellStyle8
        Me.colAnularRE.HeaderText = "RE"
        Me.colAnularRE.Name = "colAnularRE"
        Me.colAnularRE.ToolTipText = "Para tipos de recibos"
        Me.colAnularRE.Width = 35
        '
        'BtCriarDoc
        '
        Me.BtCriarDoc.Anchor = CType(10, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtCriarDoc.BackColor = System.Drawing.Color.White
        Me.BtCriarDoc.CustomTemplate = "BtGravar_Style"
        Me.BtCriarDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCriarDoc.ForeColor = System.Drawing.Color.Blue
        Me.BtCriarDoc.Location = New System.Drawing.Point(866, 299)
        Me.BtCriarDoc.Name = "BtCriarDoc"
        Me.BtCriarDoc.Size = New System.Drawing.Size(26, 25)
        Me.BtCriarDoc.TabIndex = 12
        Me.BtCriarDoc.Text = "G"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(9, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label1.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Label1.BorderStyle = CType(1, Gizmox.WebGUI.Forms.BorderStyle)
        Me.Label1.Location = New System.Drawing.Point(647, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 23)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Criar"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType(9, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label2.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Label2.BorderStyle = CType(1, Gizmox.WebGUI.Forms.BorderStyle)
        Me.Label2.Location = New System.Drawing.Point(748, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 23)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Anular"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNome
        '
        Me.txtNome.AllowDrag = False
        Me.txtNome.Location = New System.Drawing.Point(10, 39)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(426, 20)
        Me.txtNome.TabIndex = 14
        '
        'btnPesquisar
        '
        Me.btnPesquisar.BackColor = System.Drawing.Color.White
        Me.btnPesquisar.CustomTemplate = "PesquisarCEdu"
        Me.btnPesquisar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPesquisar.ForeColor = System.Drawing.Color.Blue
        Me.btnPesquisar.Location = New System.Drawing.Point(451, 37)
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(26, 25)
        Me.btnPesquisar.TabIndex = 12
        Me.btnPesquisar.Text = "P"
        '
        'cbMostrarTodos
        '
        Me.cbMostrarTodos.CustomTemplate = "TemporarioCheckBox"
        Me.cbMostrarTodos.Location = New System.Drawing.Point(522, 41)
        Me.cbMostrarTodos.Name = "cbMostrarTodos"
        Me.cbMostrarTodos.Size = New System.Drawing.Size(114, 17)
        Me.cbMostrarTodos.TabIndex = 15
        Me.cbMostrarTodos.Text = "Mostrar todos"
        '
        'MenuUtilizadores
        '
        Me.Controls.Add(Me.cbMostrarTodos)
        Me.Controls.Add(Me.btnPesquisar)
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtCriarDoc)
        Me.Controls.Add(Me.dg)
        Me.Size = New System.Drawing.Size(902, 333)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dg As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents colNomeFuncionario As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCriarNC As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCriarFA As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCriarRE As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colAnularNC As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colAnularFAC As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colAnularFA As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colAnularRE As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents BtCriarDoc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNome As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btnPesquisar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cbMostrarTodos As Gizmox.WebGUI.Forms.CheckBox

End Class
