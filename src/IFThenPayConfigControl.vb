' Loads and saves two payment-service settings for one connection identifier. IFTHENPAY settings
' are an IFTHENPAYConfig read and written through the V2 config API, and IZI PAY settings are
' fields on the AcessoServico record with id 1. PopulateForm must run first because it creates the
' API objects and records that btnGravar_Click later changes and saves. The save handler checks
' the form, refuses to have both services active, then writes the IFTHENPAY record and then the
' access record.
Option Strict On
Option Explicit On
Option Infer Off

Imports Faturacao.API.V1

Public Class IFThenPayConfigControl
    Private ConnectionStringIdent As String
    Private sCofigITP As API.V2.IFTHENPAYConfigAPI
    Private config As IFTHENPAYConfig

    Private _apiAcesso As AcessoAoServico
    Private _acesso As AcessoServico

    Public Sub PopulateForm(conIdent As String)
        ConnectionStringIdent = conIdent
        sCofigITP = New API.V2.IFTHENPAYConfigAPI(conIdent)
        config = sCofigITP.Get()
        _apiAcesso = New AcessoAoServico(conIdent)
        ' The IZI PAY fields always come from the access record with id 1.
        _acesso = _apiAcesso.Get(1)
        ' When Get returns Nothing, a blank inactive record is built so the form and a later save
        ' have an object to fill.
        If config Is Nothing Then
            config = New IFTHENPAYConfig With {
                .Ativo = False,
                .Enidade = "",
                .APIKEY = "",
                .Subentidade = ""
            }
        End If

        txtEntidade.Text = config.Enidade
        txtApiKey.Text = config.APIKEY
        txtSubentidade.Text = config.Subentidade
        cbxAtivo.Checked = config.Ativo

        ' ****** IZI PAY
        txtIZIAppId.Text = _acesso.IZIappId
        txtIZIAppSecret.Text = _acesso.IZIappSecret
        chkIZIpayAtivo.Checked = _acesso.IZIativo
        txtEntidadeIZI.Text = _acesso.IZIentidade
        txtSubEntIZI.Text = _acesso.IZIsubEntidade
    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        Dim _entidade As String = txtEntidade.Text.Trim()
        Dim _subentidade As String = txtSubentidade.Text.Trim()
        Dim _apikey As String = txtApiKey.Text.Trim()
        ' At most one of the two services may be active at a time.
        If cbxAtivo.Checked AndAlso chkIZIpayAtivo.Checked Then
            MyMsg.W("Só pode ter um serviço ativo")
            Return
        End If
        ' Only the active service's fields are checked, so an inactive service's fields are saved
        ' as typed, even when empty.
        If cbxAtivo.Checked Then
            If String.IsNullOrWhiteSpace(_entidade) Then
                MyMsg.W("O campo entidade é de preenchimento obrigatório")
                Return
            End If
            If String.IsNullOrWhiteSpace(_apikey) Then
                MyMsg.W("O campo api key é de preenchimento obrigatório")
                Return
            End If

            ' The paired bounds accept a length of exactly 5: "1234" (4) fails the first bound and
            ' "123456" (6) fails the second.
            If (_entidade.Length <= 5 AndAlso _entidade.Length >= 5) = False Then
                MyMsg.W("O campo entidade tem que ter 5 digitos.")
                Return
            End If

            If String.IsNullOrWhiteSpace(_subentidade) Then
                MyMsg.W("O campo subentidade é de preenchimento obrigatório")
                Return
            End If


            ' Lengths 2 and 3 pass, so "12" and "123" are accepted while "1" and "1234" are
            ' rejected.
            If (_subentidade.Length >= 2 AndAlso _subentidade.Length <= 3) = False Then
                MyMsg.W("O campo subentidade tem que ter entre 2 e 3 digitos")
                Return
            End If
        Else
            If chkIZIpayAtivo.Checked Then
                ' The IZI PAY fields are not trimmed, so whitespace-only input fails here but
                ' surrounding spaces are saved.
                If String.IsNullOrWhiteSpace(txtIZIAppId.Text) Then
                    MyMsg.W("O AppId é de preenchimento obrigatório")
                    Return
                End If

                If String.IsNullOrWhiteSpace(txtIZIAppSecret.Text) Then
                    MyMsg.W("O campo AppSecret é de preenchimento obrigatório")
                    Return
                End If

                If String.IsNullOrWhiteSpace(txtEntidadeIZI.Text) Then
                    MyMsg.W("O campo entidade é de preenchimento obrigatório")
                    Return
                End If

                If String.IsNullOrWhiteSpace(txtSubEntIZI.Text) Then
                    MyMsg.W("O campo subentidade é de preenchimento obrigatório")
                    Return
                End If
            End If
        End If
        config.Enidade = _entidade
        config.Subentidade = _subentidade
        config.Ativo = cbxAtivo.Checked
        config.APIKEY = _apikey
        ' The returned object replaces config, so a later click saves what Save returned.
        config = sCofigITP.Save(config)

        '*** IZI PAY
        _acesso.IZIativo = chkIZIpayAtivo.Checked
        _acesso.IZIappId = txtIZIAppId.Text
        _acesso.IZIappSecret = txtIZIAppSecret.Text
        _acesso.IZIentidade = txtEntidadeIZI.Text
        _acesso.IZIsubEntidade = txtSubEntIZI.Text
        _apiAcesso.Save(_acesso)

        ' This message appears only after both saves have run.
        MyMsg.W("Dados gravados com sucesso")

    End Sub

End Class
