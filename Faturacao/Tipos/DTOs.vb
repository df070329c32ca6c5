' The program's data types: Faturacao.DTOs (students' extra activities and their plans; lines of multi-product
' standard entries). Only the members the screens (src/) use.
Imports System.Collections.Generic
Imports Faturacao.DBASE.Models.Agenda

Namespace DTOs

    ''' <summary>Extra activity a student is enrolled in (data the school's program hands over).</summary>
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

    ''' <summary>Payment plan linked to an extra activity.</summary>
    Public Class AtividadeExtraPlano
        Public Property FkAtividade As Integer
        Public Property FkPlano As Integer
        ''' <summary>Plan linked before the change (0 if there was none).</summary>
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

    ''' <summary>An extra activity, its plan and the students enrolled.</summary>
    Public Class AtividadeExtraAlunosPlano
        Public Property FkAtividade As Integer
        Public Property DescricaoAtividade As String = ""
        Public Property FkPlano As Integer
        Public Property Alunos As New List(Of AtividadesExtraAluno)
    End Class

    ''' <summary>Agenda line of a multi-product standard entry.</summary>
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
