Imports System.Data.SqlClient
Imports MilaLia.Core.DAL
Imports Gizmox.WebGUI.Forms.ClientExtenders
Imports Gizmox.WebGUI.Forms

Partial Class ProcessarDocumentos
    Inherits MilaLia.Core.Web.UserControlBase
    Implements ISecure

    Private WithEvents DGDocumentosProcessar As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtProduto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPreco As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPrecoFinal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btProcessar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents dgTDataFat As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTDesconto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtIVA As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtAluno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTurma As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgRespPagamto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtFatura As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkProcessar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbAno As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbTurma As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbPlano As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbProduto As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents TxtProcesso As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtProcesso As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TxtTotalRegistos As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtPreco As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtPrecoFinal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtNumeroProcessar As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtAtualizarPesquisa As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents BtAvisos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents RdProcNao As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents RdProcSim As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label14 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents PnlProcessamento As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtDocumentosCriados As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtDebitoDireto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkApenasDD As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btReparar As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtExcel As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAvisosFaturacao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkOrdenarPorNumProc As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkExcluirDD As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btNotasCredito As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAnularDocumentos As Gizmox.WebGUI.Forms.Button

End Class
