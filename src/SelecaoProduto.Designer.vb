<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelecaoProduto
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmbProdutos As Gizmox.WebGUI.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbProdutos = New Gizmox.WebGUI.Forms.ComboBox
        Me.txtTextPesquisa = New Gizmox.WebGUI.Forms.TextBox
        Dim Label1 As Gizmox.WebGUI.Forms.Label = New Gizmox.WebGUI.Forms.Label
        Dim Label2 As Gizmox.WebGUI.Forms.Label = New Gizmox.WebGUI.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.CustomTemplate = "TemporarioLegendas"
        Label1.ForeColor = System.Drawing.Color.Blue
        Label1.Location = New System.Drawing.Point(0, 37)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(104, 13)
        Label1.TabIndex = 1
        Label1.Text = "Selecionar produto"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Label2.CustomTemplate = "TemporarioLegendas"
        Label2.ForeColor = System.Drawing.Color.Blue
        Label2.Location = New System.Drawing.Point(3, 12)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(104, 13)
        Label2.TabIndex = 1
        Label2.Text = "Filtrar"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbProdutos
        '
        Me.cmbProdutos.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.cmbProdutos.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbProdutos.FormattingEnabled = True
        Me.cmbProdutos.Location = New System.Drawing.Point(107, 34)
        Me.cmbProdutos.Name = "cmbProdutos"
        Me.cmbProdutos.Size = New System.Drawing.Size(337, 21)
        Me.cmbProdutos.TabIndex = 0
        '
        'txtTextPesquisa
        '
        Me.txtTextPesquisa.AllowDrag = False
        Me.txtTextPesquisa.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtTextPesquisa.CustomTemplate = "TemporarioTextBox"
        Me.txtTextPesquisa.Location = New System.Drawing.Point(107, 9)
        Me.txtTextPesquisa.Name = "txtTextPesquisa"
        Me.txtTextPesquisa.Size = New System.Drawing.Size(337, 20)
        Me.txtTextPesquisa.TabIndex = 9
        '
        'SelecaoProduto
        '
        Me.Controls.Add(Label2)
        Me.Controls.Add(Me.txtTextPesquisa)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.cmbProdutos)
        Me.Size = New System.Drawing.Size(447, 65)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtTextPesquisa As Gizmox.WebGUI.Forms.TextBox
End Class
