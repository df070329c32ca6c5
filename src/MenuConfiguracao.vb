' Hosts the billing configuration screen as a tabbed user control. PopulateForm must run first: it
' stores the connection string, school year, year list, student data and activity plans in fields,
' and copies several values into ApplicationHelper and SessionHelper. SetAccess then shows or
' hides each tab from permission flags. Each tab's child control is loaded only when that tab is
' selected, from those stored fields.
Imports MilaLia.Core
Imports TaskBarEx
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.Domain
Imports System.Linq
Imports Faturacao.DTOs
Imports System.Collections.Generic
Imports Faturacao.Services

Public Class MenuConfiguracao
    Inherits MilaLia.Core.Web.UserControlBase


    Private cnnUtilizadores As String
    Private cnnIdent As String
    Private UtilizadorInovar As Boolean
    Private EmailEscola As String
    Private ListaAnos As List(Of Integer)
    Private AnoLetivo As Integer
    Private _dcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno)
    ''' <summary>
    ''' Starts as an empty list, so the Produtos tab gets an empty list rather than Nothing if it is
    ''' selected before PopulateForm runs.
    ''' </summary>
    Private _lstAtividadesExtra As New List(Of AtividadeExtraAlunosPlano)
    Public Sub PopulateForm(ByVal _UtilizadorInovar As Boolean, _
                            ByVal _emailEscola As String, _
                            ByVal _ListaAnos As List(Of Integer), _
                            ByVal _AnoLetivo As Integer, _
                            ByVal dcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno), _
                            ByVal _cnnUtilizadores As String,
                            pkUtilizador As Integer, dadosEmail As DadosEmailAlunos,
                            ByVal taxaEurosMeticais As Double, ByVal lstAtividadesExtra As List(Of AtividadesExtraAluno))

        Dim oServ As New FaturacaoService
        ' Turns the activities passed in into activity plans for the given school year through the
        ' billing service, and keeps the result for the Produtos tab.
        _lstAtividadesExtra = oServ.GetPlanosAtividadesAluno(lstAtividadesExtra, _AnoLetivo)
        _dcIdAlunoDadosAnoLetivo = dcIdAlunoDadosAnoLetivo
        ApplicationHelper.VerificaTrocaNIFPorNumProcesso(SessionHelper.NIFEscola, dcIdAlunoDadosAnoLetivo)
        ' Holds fixed values compared with the session's school NIF; a school in this list sees
        ' the Multibanco tab even for a non-Inovar user.
        Dim listaEscolasVisivel As List(Of String) = {"506692663", "501670084", "5417150738", "999999001", "500731179"}.ToList
        TabNultibancoPage.Hide()
        ' Reads the Inovar flag already in the session, because this method writes the new value
        ' only further down.
        If SessionHelper.TipoUtilizadorInovar OrElse listaEscolasVisivel.Contains(SessionHelper.NIFEscola) Then
            TabNultibancoPage.Show()
        End If
        cnnUtilizadores = _cnnUtilizadores
        ' Writes the connection string, exchange rate, user key, email data, Inovar flag and
        ' school year to the shared helpers, where other code can read them.
        ApplicationHelper.CnnUtilizadores = _cnnUtilizadores
        ApplicationHelper.TaxaEuroMeticais = taxaEurosMeticais
        SessionHelper.PKUtilizador = pkUtilizador
        SessionHelper.DadosEmailAlunos = dadosEmail
        SessionHelper.TipoUtilizadorInovar = _UtilizadorInovar
        SessionHelper.AnoLetivoInteiro = _AnoLetivo
        cnnIdent = ApplicationHelper.CnnIdent
        UtilizadorInovar = _UtilizadorInovar
        EmailEscola = _emailEscola
        ListaAnos = _ListaAnos
        AnoLetivo = _AnoLetivo
        MenuUtilizadores1.PopulateForm(cnnUtilizadores)

        ' Ferramentas is loaded here, once, because selecting its tab later does nothing.
        If UtilizadorInovar Then
            TabFerramentas.Show()
            TabServicosExternos.Show()
            Ferramentas1.PopulateForm(EmailEscola, UtilizadorInovar, AnoLetivo, ListaAnos)
        Else
            TabFerramentas.Hide()
            TabServicosExternos.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Each flag sets one tab's Visible directly. Whichever of this method and PopulateForm runs
    ''' last decides the visibility of the Ferramentas, Serviços Externos and Multibanco tabs.
    ''' </summary>
    Public Sub SetAccess(ByVal canAccessUtilizadores As Boolean, _
                         ByVal canAccessProdutos As Boolean, _
                         ByVal canAccessDocumentosSeries As Boolean, _
                         ByVal canAccessComunicacoesAT As Boolean, _
                         ByVal canAccessEMAIL As Boolean, _
                         ByVal canAccessServicosExternos As Boolean, _
                         ByVal canAccessPlanos As Boolean, _
                         ByVal canAccessDadosFinanceiros As Boolean, _
                         ByVal canAccessFamilias As Boolean, _
                         ByVal canAccessConfGerais As Boolean, _
                         ByVal canAccessFeramentas As Boolean, ByVal canAccessIfThenPay As Boolean)

        TabUtilizadores.Visible = canAccessUtilizadores
        TabProdutos.Visible = canAccessProdutos
        TabDocumentosSeries.Visible = canAccessDocumentosSeries
        TabFerramentas.Visible = canAccessFeramentas
        TabComunicacaoAT.Visible = canAccessComunicacoesAT
        TabEMAIL.Visible = canAccessEMAIL
        TabServicosExternos.Visible = canAccessServicosExternos
        TabDadosFinanceiros.Visible = canAccessDadosFinanceiros
        TabPlanos.Visible = canAccessPlanos
        TabConfigGerais.Visible = canAccessConfGerais
        TabFamilias.Visible = canAccessFamilias
        TabNultibancoPage.Visible = canAccessIfThenPay

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabPages.SelectedIndexChanged

        ' A selected tab with an empty name stops the handler before any page is loaded.
        If tabPages.SelectedTab.Name = "" Then
            Exit Sub

        End If

        Dim selectedPage As String
        selectedPage = tabPages.SelectedTab.Name
        ' Each page is matched by its tab's Name and reloaded on every selection, so it shows
        ' current data. This relies on PopulateForm having set the fields it passes.
        Select Case selectedPage
            Case TabUtilizadores.Name
                MenuUtilizadores1.PopulateForm(cnnUtilizadores)

            Case TabProdutos.Name
                ListaProdutosCtrl1.PopulateForm(AnoLetivo, _dcIdAlunoDadosAnoLetivo, ListaAnos, _lstAtividadesExtra)



            Case TabDocumentosSeries.Name
                DocumentosSeries1.PopulateForm(UtilizadorInovar)

            Case TabFerramentas.Name
                ' Nothing is reloaded for Ferramentas; its content stays as PopulateForm left it.
                Return


            Case TabComunicacaoAT.Name
                ComunicacaoAT1.PopulateForm(ApplicationHelper.DadosAcesso)

            Case TabEMAIL.Name
                Email1.PopulateForm(EmailEscola, _dcIdAlunoDadosAnoLetivo)

            Case TabServicosExternos.Name
                ServicosExternos1.PopulateForm()

            Case TabDadosFinanceiros.Name
                DadosFinanceiros1.PopulateForm()
            Case TabPlanos.Name
                ListaPlanos1.PopulateForm(ListaAnos, AnoLetivo, _dcIdAlunoDadosAnoLetivo)
            Case TabConfigGerais.Name
                ConfiguracoesGerais1.PopulateForm(AnoLetivo, _dcIdAlunoDadosAnoLetivo, ListaAnos)

            Case TabFamilias.Name
                ' Familias receives the identity connection string that PopulateForm copied from
                ' ApplicationHelper, not the users connection string.
                FamiliasProdutos1.PopulateForm(cnnIdent)

            Case TabNultibancoPage.Name
                ListaConfigMultibanco1.PopulateForm()
        End Select
    End Sub

End Class
