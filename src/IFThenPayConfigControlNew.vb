' Edits an IfThenPay Multibanco configuration whose settings are stored as JSON inside a
' ConfigMultibanco record. PopulateForm must run first: it deserializes the JSON into _obj, keeps
' the record in _conf and fills the text boxes. Gravar then validates, copies the boxes back into
' _obj, reserializes it into _conf and saves. Calling Gravar before PopulateForm leaves _obj and
' _conf as Nothing.
Imports Faturacao.DBASE.Models.Multibanco
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.ExternalServices.Multibanco
Imports ServiceStack.Text

Public Class IFThenPayConfigControlNew
    Implements IConfigMultibancoControl


    Private _obj As IFTHENPAYConfigNew
    Private _conf As ConfigMultibanco
    Public Sub PopulateForm(conf As ConfigMultibanco)
        _obj = JsonSerializer.DeserializeFromString(Of IFTHENPAYConfigNew)(conf.JsonModel)
        _conf = conf

        ' When the stored JSON yields no object, a blank model is used so the boxes get its
        ' defaults.
        If _obj Is Nothing Then
            _obj = New IFTHENPAYConfigNew
        End If

        txtEntidade.Text = _obj.Entidade
        txtApiKey.Text = _obj.APIKey
        txtSubentidade.Text = _obj.Subentidade

        txtSubEntidade2.Text = _obj.Subentidade2
        txtEntidade2.Text = _obj.Entidade2

        ' The second entity pair is loaded here and saved by Gravar even while its panel is
        ' hidden.
        If SessionHelper.TipoUtilizadorInovar OrElse
           ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) Then
            pnlSubEnt2.Visible = True
        Else
            pnlSubEnt2.Visible = False
        End If


        chkAtivo.Checked = _conf.Ativo
    End Sub



    Public Function Gravar() As Boolean Implements IConfigMultibancoControl.Gravar
        ' Validation runs first, so a rejected form leaves _obj and _conf unchanged.
        If DadosValidos() = False Then
            Return False
        End If

        Dim svc As New ConfigMultibancoService

        _obj.Entidade = txtEntidade.Text
        _obj.APIKey = txtApiKey.Text
        _obj.Subentidade = txtSubentidade.Text

        _obj.Subentidade2 = txtSubEntidade2.Text
        _obj.Entidade2 = txtEntidade2.Text

        _conf.SerializeModel(_obj)
        _conf.Ativo = chkAtivo.Checked

        ' The returned ID stays on _conf, which any later Gravar call on this control reuses.
        _conf.ID = svc.SaveConfiguracao(_conf, Utils.DaNomeUtilizador)
        Return True
    End Function


    Public Function DadosValidos() As Boolean Implements IConfigMultibancoControl.DadosValidos
        ' An inactive configuration is saved without any field checks.
        If chkAtivo.Checked = False Then
            Return True
        End If

        Dim ent As String = txtEntidade.Text.Trim
        Dim subEnt As String = txtSubentidade.Text.Trim
        Dim apiKey As String = txtApiKey.Text.Trim

        If String.IsNullOrWhiteSpace(ent) Then
            MyMsg.W("O campo entidade é de preenchimento obrigatório")
            Return False
        End If

        If String.IsNullOrWhiteSpace(apiKey) Then
            MyMsg.W("O campo api key é de preenchimento obrigatório")
            Return False
        End If

        ' Trimmed length must be exactly 5: "1234" and "123456" both fail.
        If ent.Length > 5 OrElse ent.Length < 5 Then
            MyMsg.W("O campo entidade tem que ter 5 digitos.")
            Return False
        End If

        If String.IsNullOrWhiteSpace(subEnt) Then
            MyMsg.W("O campo subentidade é de preenchimento obrigatório")
            Return False
        End If

        ' "12" and "123" pass, while "1" and "1234" fail. Only the first entity pair is checked.
        If subEnt.Length < 2 OrElse subEnt.Length > 3 Then
            MyMsg.W("O campo subentidade tem que ter entre 2 e 3 digitos")
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Reflects the current checkbox state, not the saved Ativo value.
    ''' </summary>
    Public Function ServicoAtivo() As Boolean Implements IConfigMultibancoControl.ServicoAtivo
        Return chkAtivo.Checked
    End Function
End Class
