' Wraps per-user ASP.NET session state in typed shared properties, so callers never handle raw
' keys. Every public property goes through the private indexed SessionGet property, which reads or
' writes HttpContext.Current.Session under a fixed key that starts with "Faturacao_Session_". When
' a key is absent, the getter returns a default (False, empty string, 0 or Nothing), so reading
' before any assignment does not throw. Stored values are converted back with CBool, CInt,
' ToString or CType.
Imports System.Web

Public Class SessionHelper
    ''' <summary>
    ''' The session key is the index. Both accessors dereference HttpContext.Current.Session
    ''' directly, so a call needs a current HTTP request with session state enabled.
    ''' </summary>
    Private Shared Property SessionGet(key As String) As Object
        Get
            Return HttpContext.Current.Session(key)
        End Get

        Set(value As Object)
            HttpContext.Current.Session(key) = value
        End Set
    End Property

    Public Shared Property TipoUtilizadorInovar() As Boolean
        Get
            ' A missing key means the flag was never set in this session, so it reads as False
            ' instead of reaching CBool.
            If SessionGet("Faturacao_Session_TipoUtilizadorInovar") Is Nothing Then
                Return False
            Else
                 Return CBool(SessionGet("Faturacao_Session_TipoUtilizadorInovar"))
            End If
        End Get

        Set(value As Boolean)
            SessionGet("Faturacao_Session_TipoUtilizadorInovar") = value
        End Set
    End Property

    Public Shared Property TipoUtilizadorProgramaAdministrador() As Boolean
        Get
            If SessionGet("Faturacao_Session_TipoUtilizadorProgramaAdministrador") Is Nothing Then
                Return False
            Else
                Return CBool(SessionGet("Faturacao_Session_TipoUtilizadorProgramaAdministrador"))
            End If
        End Get

        Set(value As Boolean)
            SessionGet("Faturacao_Session_TipoUtilizadorProgramaAdministrador") = value
        End Set
    End Property

    Public Shared Property TipoUtilizadorServicos() As Boolean
        Get
            If SessionGet("Faturacao_Session_TipoUtilizadorServicos") Is Nothing Then
                Return False
            Else
                Return CBool(SessionGet("Faturacao_Session_TipoUtilizadorServicos"))
            End If
        End Get

        Set(value As Boolean)
            SessionGet("Faturacao_Session_TipoUtilizadorServicos") = value
        End Set
    End Property

    Public Shared Property NIFEscola() As String
        Get
            ' An unset value reads as "", so callers can compare strings without first checking
            ' for Nothing.
            If SessionGet("Faturacao_Session_NIFEscola") Is Nothing Then
                Return ""
            Else
                Return SessionGet("Faturacao_Session_NIFEscola").ToString()
            End If
        End Get

        Set(value As String)
            SessionGet("Faturacao_Session_NIFEscola") = value
        End Set
    End Property

    Public Shared Property PKUtilizador() As Integer
        Get
            ' When the key is absent this returns 0. A stored value is converted with CInt, so
            ' only content convertible to an integer can be read back.
            If SessionGet("Faturacao_Session_PKUtilizador") Is Nothing Then
                Return 0
            Else
                Return CInt(SessionGet("Faturacao_Session_PKUtilizador"))
            End If
        End Get

        Set(value As Integer)
            SessionGet("Faturacao_Session_PKUtilizador") = value
        End Set
    End Property

    Public Shared Property DadosEmailAlunos() As Faturacao.ExternalServices.Domain.DadosEmailAlunos
        Get
            If SessionGet("Faturacao_Session_DadosEmailAlunos") Is Nothing Then
                Return Nothing
            Else
                ' CType raises an InvalidCastException if a value of another type sits under this
                ' key. The setter here stores only this type or Nothing.
                Return CType(SessionGet("Faturacao_Session_DadosEmailAlunos"), Faturacao.ExternalServices.Domain.DadosEmailAlunos)
            End If
        End Get

        Set(value As Faturacao.ExternalServices.Domain.DadosEmailAlunos)
            SessionGet("Faturacao_Session_DadosEmailAlunos") = value
        End Set
    End Property

    ''' <summary>
    ''' As with PKUtilizador, an unset value reads as 0, so callers cannot tell "never set" from a
    ''' stored 0.
    ''' </summary>
    Public Shared Property AnoLetivoInteiro() As Integer
        Get
            If SessionGet("Faturacao_Session_AnoLetivoInteiro") Is Nothing Then
                Return 0
            Else
                Return CInt(SessionGet("Faturacao_Session_AnoLetivoInteiro"))
            End If
        End Get

        Set(value As Integer)
            SessionGet("Faturacao_Session_AnoLetivoInteiro") = value
        End Set
    End Property

End Class
