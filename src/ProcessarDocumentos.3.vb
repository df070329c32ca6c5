Option Strict On

Imports MilaLia.Core
Imports MilaLia.Core.Web
Imports MilaLia.Reporting
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.Services

Partial Public Class ProcessarDocumentos
    Inherits UserControlBase
    Implements ISecure


    Partial Public Class InfoProcessar

        ''' <summary>
        ''' One student's row when billing schedule lines are turned into documents: display text,
        ''' amounts, and the schedule line with its id.
        ''' </summary>
        Private _NomeAluno As String
        Private _AnoTurma As String
        Private _NomeResp As String
        Private _DebitoDireto As String

        Private _ValorInicial As Double
        Private _ValorFinal As Double

        Private _Desconto As Double
        Private _IdAluno As Int32

        ''' <summary>
        ''' AgendaId is stored apart from Linha, and nothing here checks that the two match.
        ''' </summary>
        Private _AgendaId As Int32
        Private _Linha As LinhaAgenda

        ''' <summary>
        ''' All properties store the value exactly as given, with no validation, trimming or Nothing
        ''' check.
        ''' </summary>
        Public Property NomeAluno As String
            Get
                Return _NomeAluno
            End Get
            Set(value As String)
                _NomeAluno = value
            End Set
        End Property

        Public Property AnoTurma As String
            Get
                Return _AnoTurma
            End Get
            Set(value As String)
                _AnoTurma = value
            End Set
        End Property

        Public Property NomeResp As String
            Get
                Return _NomeResp
            End Get
            Set(value As String)
                _NomeResp = value
            End Set
        End Property

        Public Property DebitoDireto As String
            Get
                Return _DebitoDireto
            End Get
            Set(value As String)
                _DebitoDireto = value
            End Set
        End Property

        ''' <summary>
        ''' The amounts are Double, so decimal values such as 0.1 are not exact. Round them before
        ''' comparing or totalling.
        ''' </summary>
        Public Property ValorInicial As Double
            Get
                Return _ValorInicial
            End Get
            Set(value As Double)
                _ValorInicial = value
            End Set
        End Property

        Public Property ValorFinal As Double
            Get
                Return _ValorFinal
            End Get
            Set(value As Double)
                _ValorFinal = value
            End Set
        End Property

        Public Property Desconto As Double
            Get
                Return _Desconto
            End Get
            Set(value As Double)
                _Desconto = value
            End Set
        End Property

        Public Property IdAluno As Int32
            Get
                Return _IdAluno
            End Get
            Set(value As Int32)
                _IdAluno = value
            End Set
        End Property

        Public Property AgendaId As Int32
            Get
                Return _AgendaId
            End Get
            Set(value As Int32)
                _AgendaId = value
            End Set
        End Property

        ''' <summary>
        ''' Linha may be Nothing, because the constructor accepts whatever it is passed.
        ''' </summary>
        Public Property Linha As LinhaAgenda
            Get
                Return _Linha
            End Get
            Set(value As LinhaAgenda)
                _Linha = value
            End Set
        End Property

        ''' <summary>
        ''' Every argument is copied straight into its property, and numpProc goes into NumProcesso.
        ''' </summary>
        Public Sub New(ByVal numpProc As Int32,
                       ByVal nomeAluno As String,
                       ByVal anoTurma As String,
                       ByVal nomeResp As String,
                       ByVal debitoDireto As String,
                       ByVal valorInicial As Double,
                       ByVal valorFinal As Double,
                       ByVal desconto As Double,
                       ByVal idAluno As Int32,
                       ByVal agendaId As Int32,
                       ByVal linha As LinhaAgenda)

            Me.NumProcesso = numpProc
            Me.Linha = linha

            Me.NomeAluno = nomeAluno
            Me.AnoTurma = anoTurma
            Me.NomeResp = nomeResp
            Me.DebitoDireto = debitoDireto

            Me.ValorInicial = valorInicial
            Me.ValorFinal = valorFinal

            Me.Desconto = desconto
            Me.IdAluno = idAluno
            Me.AgendaId = agendaId

        End Sub
    End Class

End Class
