' The project's own screen, missing from src (Faturacao.Web.JAtividadesExtra): layout of the list of
' students enrolled in extra activities.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAtividadesExtra
    Inherits MilaLia.Core.Web.FormBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DGAtividades = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtAtividade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNumProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAluno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTurma = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtInicio = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtFim = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.lblTotal = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGAtividades, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGAtividades
        '
        Me.DGAtividades.AllowUserToAddRows = False
        Me.DGAtividades.AllowUserToDeleteRows = False
        Me.DGAtividades.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAtividade, Me.dgtNumProcesso, Me.dgtAluno, Me.dgtTurma, Me.dgtInicio, Me.dgtFim})
        Me.DGAtividades.Location = New System.Drawing.Point(10, 10)
        Me.DGAtividades.Name = "DGAtividades"
        Me.DGAtividades.ReadOnly = True
        Me.DGAtividades.RowHeadersVisible = False
        Me.DGAtividades.Size = New System.Drawing.Size(700, 360)
        Me.DGAtividades.TabIndex = 0
        '
        'dgtAtividade
        '
        Me.dgtAtividade.HeaderText = "Atividade"
        Me.dgtAtividade.Name = "dgtAtividade"
        Me.dgtAtividade.Width = 200
        '
        'dgtNumProcesso
        '
        Me.dgtNumProcesso.HeaderText = "Nº Processo"
        Me.dgtNumProcesso.Name = "dgtNumProcesso"
        Me.dgtNumProcesso.Width = 80
        '
        'dgtAluno
        '
        Me.dgtAluno.HeaderText = "Aluno"
        Me.dgtAluno.Name = "dgtAluno"
        Me.dgtAluno.Width = 200
        '
        'dgtTurma
        '
        Me.dgtTurma.HeaderText = "Turma"
        Me.dgtTurma.Name = "dgtTurma"
        Me.dgtTurma.Width = 60
        '
        'dgtInicio
        '
        Me.dgtInicio.HeaderText = "Início"
        Me.dgtInicio.Name = "dgtInicio"
        Me.dgtInicio.Width = 75
        '
        'dgtFim
        '
        Me.dgtFim.HeaderText = "Fim"
        Me.dgtFim.Name = "dgtFim"
        Me.dgtFim.Width = 75
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(10, 378)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(700, 16)
        Me.lblTotal.TabIndex = 1
        '
        'JAtividadesExtra
        '
        Me.Controls.Add(Me.DGAtividades)
        Me.Controls.Add(Me.lblTotal)
        Me.Size = New System.Drawing.Size(725, 405)
        Me.Text = "Atividades extra"
        CType(Me.DGAtividades, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGAtividades As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtAtividade As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNumProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAluno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTurma As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtInicio As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtFim As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblTotal As Gizmox.WebGUI.Forms.Label
End Class
