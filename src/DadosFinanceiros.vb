' Loads one creditor's financial details (name, SEPA creditor number, IBAN, BIC, id) into text
' boxes and saves edits back through Faturacao's creditor API. PopulateForm builds the API object
' from the configured connection string and fills the form. The save button validates the fields,
' copies them into the shared DadosCredor field and saves it.
Imports System.Configuration
Imports Faturacao.API
Imports MilaLia.Core

Public Class DadosFinanceiros
    Inherits MilaLia.Core.Web.UserControlBase

    Private DadosCredor As BE.DadosCredor = New BE.DadosCredor
    Private APICredor As Faturacao.API.V2.DadosDoCredor

    ''' <summary>
    ''' Must run before the save button is used, because it creates the APICredor object the click
    ''' handler calls.
    ''' </summary>
    Public Sub PopulateForm()
        Dim IdentificacaoCnnStr As String = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        APICredor = New API.V2.DadosDoCredor(IdentificacaoCnnStr)

        PreencheDadosCredor()
    End Sub

    Private Sub btGravarDadosFin_Click(sender As Object, e As EventArgs) Handles btGravarDadosFin.Click

        ' Checks stop at the first failure, showing one warning and saving nothing; a name of
        ' spaces passes, but a blank-only SEPA number does not.
        If txtNomeCredor.Text = "" Then
            MyMsg.W("O nome do credor não está preenchido")
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(txtNumCredorSEPA.Text) Then
            MyMsg.W("O Nº de identificação de credor é Inválido")
            Exit Sub
        End If
        If Utils.IsValidIBAN(txtIBAN.Text) = False Then
            MyMsg.W("IBAN Inválido")
            Exit Sub
        End If
        If Utils.IsValidSwift(txtBIC.Text) = False Then
            MyMsg.W("B.I.C Inválido")
            Exit Sub
        End If

        DadosCredor.NomeCredor = txtNomeCredor.Text
        DadosCredor.NumSEPA = txtNumCredorSEPA.Text
        DadosCredor.IBAN = txtIBAN.Text
        DadosCredor.BIC = txtBIC.Text
        DadosCredor.IdCredor = txtIdCredor.Text

        ' The record returned by Save replaces the field, so a later save sends what the API
        ' handed back.
        DadosCredor = APICredor.Save(DadosCredor)
        MyMsg.W("Gravado com sucesso")

    End Sub

    Private Sub PreencheDadosCredor()
        ' Always asks for record 1; if none exists, a new empty BE.DadosCredor supplies the box
        ' values instead.
        DadosCredor = APICredor.Get(1)
        If (DadosCredor Is Nothing) Then
            DadosCredor = New BE.DadosCredor
        End If
        txtNomeCredor.Text = DadosCredor.NomeCredor
        txtNumCredorSEPA.Text = DadosCredor.NumSEPA
        txtIBAN.Text = DadosCredor.IBAN
        txtBIC.Text = DadosCredor.BIC
        txtIdCredor.Text = DadosCredor.IdCredor
    End Sub

End Class
