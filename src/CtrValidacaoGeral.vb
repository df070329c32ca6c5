''' <summary>
''' Shows a validation's error messages in a grid, one row per message, with each row's Tag holding
''' that same text. PopulateForm stores the validation, then refills the grid between turning the
''' dirty warnings off and back on.
''' </summary>
Public Class CtrValidacaoGeral
    Inherits MilaLia.Core.Web.UserControlBase

    Public Event GravouDados(ByVal Msg As String, ByVal Documento As String, ByVal Total As Double, ByVal Id As String)

    Public Sub PopulateForm(Validacao As Web.Services.ValidacoesService.Validacao)
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        _Validacao = Validacao
        PreencheGrid()
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    ''' <summary>
    ''' Needs _Validacao already set, so PopulateForm assigns it first.
    ''' </summary>
    Private Sub PreencheGrid()

        ' Clearing first makes repeated calls replace the rows; an empty error list leaves the
        ' grid empty.
        DGValidacao.Rows.Clear()
        Dim Index As Integer
        For Each Erro As String In _Validacao.ListaErros
            Index = DGValidacao.Rows.Add(Erro)
            DGValidacao.Rows(Index).Tag = Erro
        Next
    End Sub


#Region "Propriedades"

    Private dirtyWarning As New WarningOnDirty

    Private _Validacao As Web.Services.ValidacoesService.Validacao
#End Region
#Region "Metodos"
    Private Sub CtrValidacaoGeral_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

#End Region

End Class
