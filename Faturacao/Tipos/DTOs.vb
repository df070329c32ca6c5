' Tipos de dados do programa: Faturacao.DTOs (atividades extra dos alunos e os planos que lhes correspondem; linhas de lançamento
' tipo de vários produtos). Só os membros que os ecrãs (src/) usam.
Imports System.Collections.Generic
Imports Faturacao.DBASE.Models.Agenda

Namespace DTOs

    ''' <summary>Atividade extra em que um aluno está inscrito (dados que o programa da escola entrega).</summary>
    Public Class AtividadesExtraAluno
        Public Property ID As Integer
        Public Property FkAtividade As Integer
        Public Property DescricaoAtividade As String = ""
        Public Property IdAluno As Integer
        Public Property NumProcesso As String = ""
        Public Property NomeAluno As String = ""
        Public Property DataInicio As Date
        Public Property DataFim As Date

        Public Sub New()
        End Sub

        Public Sub New(ID As Integer, FkAtividade As Integer, DescricaoAtividade As String, IdAluno As Integer, NumProcesso As String,
                       NomeAluno As String, DataInicio As Date, DataFim As Date)
            Me.ID = ID
            Me.FkAtividade = FkAtividade
            Me.DescricaoAtividade = DescricaoAtividade
            Me.IdAluno = IdAluno
            Me.NumProcesso = NumProcesso
            Me.NomeAluno = NomeAluno
            Me.DataInicio = DataInicio
            Me.DataFim = DataFim
        End Sub
    End Class

    ''' <summary>Plano de pagamento associado a uma atividade extra.</summary>
    Public Class AtividadeExtraPlano
        Public Property FkAtividade As Integer
        Public Property FkPlano As Integer
        ''' <summary>Plano que estava associado antes da alteração (0 se não havia).</summary>
        Public Property FkPlanoAntigo As Integer
        Public Property DescricaoAtividade As String = ""

        Public Sub New()
        End Sub

        Public Sub New(FkAtividade As Integer, FkPlano As Integer, DescricaoAtividade As String)
            Me.FkAtividade = FkAtividade
            Me.FkPlano = FkPlano
            Me.DescricaoAtividade = DescricaoAtividade
        End Sub
    End Class

    ''' <summary>Uma atividade extra, o plano que lhe corresponde e os alunos inscritos.</summary>
    Public Class AtividadeExtraAlunosPlano
        Public Property FkAtividade As Integer
        Public Property DescricaoAtividade As String = ""
        Public Property FkPlano As Integer
        Public Property Alunos As New List(Of AtividadesExtraAluno)
    End Class

    ''' <summary>Linha de agenda de um lançamento tipo de vários produtos.</summary>
    Public Class LinhasAgendaTipoMultiProduto
        Public Property Pk_LinhasTipoMultiProduto As Integer
        Public Property LinhaAg As LinhaAgenda

        Public Sub New()
        End Sub

        Public Sub New(Pk_LinhasTipoMultiProduto As Integer, LinhaAg As LinhaAgenda)
            Me.Pk_LinhasTipoMultiProduto = Pk_LinhasTipoMultiProduto
            Me.LinhaAg = LinhaAg
        End Sub
    End Class

End Namespace
