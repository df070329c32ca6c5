' Displays a list of grouped remittance lines in a grid and sizes the control to fit them.
' PopulateForm loads the service access data, fills one row per line, tags each row with its
' source object, and then relabels the NIF column for the current school.
Imports System.Configuration
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Services.Agendas
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms

Public Class GrupoLinhaRemessaPend
    Private CnnIdent As String = ""
    Private LstAgrupada As List(Of LinhasRemessasBanc)
    Private ApiGenda As AgendaService

    Dim baseUrl As String = ""
    Dim DadosAcesso As AcessoServico
    ''' <summary>
    ''' Read when the field is initialised, so it keeps the width at construction and does not
    ''' follow later resizes.
    ''' </summary>
    Public LarguraLVpai As Integer = Me.Width


    Public Sub PopulateForm(ListaAgrupada As List(Of LinhasRemessasBanc))
        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        ApiGenda = New AgendaService
        Dim ApiServico As New AcessoAoServico(CnnIdent)
        DadosAcesso = ApiServico.Get(1)
        ' Substitutes an empty object so DadosAcesso is never Nothing after this point.
        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If
        LstAgrupada = ListaAgrupada
        DGListaRemessa.Rows.Clear()
        ' Rows are already cleared, so a Nothing list leaves an empty grid and skips the header
        ' rename.
        If LstAgrupada Is Nothing Then
            Me.Height = 42
            Exit Sub
        End If
        'Preenche lista
        Dim IconeMais As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.add)
        Dim IconeOKVerde As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.okVerde)
        For Each RP As LinhasRemessasBanc In LstAgrupada
            Dim indLinha As Integer = DGListaRemessa.Rows.Add(RP.NomeCliente, RP.NIF, RP.GetNomeDocOrigem, RP.Mandato, RP.IBAN, RP.SwiftBIC, RP.TotalDocumento.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
            ' The row keeps its source line so it can be recovered later.
            Me.DGListaRemessa.Rows(indLinha).Tag = RP
        Next
        ' One 50-pixel band per line plus one for the header, so 3 lines give 200.
        Me.Height = (LstAgrupada.Count + 1) * 50


        AlteraNomesControlos()

    End Sub

    Private Sub AlteraNomesControlos()

        Me.dgtNIF.HeaderText = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

    End Sub

    Public Event AtualizarLista()


    Private LinhaRemessaEscolhida As LinhasRemessasBanc
    Private Sub DGListaRemessa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGListaRemessa.CellContentClick

    End Sub

End Class
