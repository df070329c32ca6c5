' Binds a Multibanco provider configuration to a form. PopulateForm reads the JSON model stored in
' a ConfigMultibanco into the text boxes. Gravar validates the input, copies the boxes back into
' the model, re-serializes it and saves the record. PopulateForm must run first, because Gravar
' and DadosValidos use the _obj and _conf it sets.
Imports Faturacao.DBASE.Models.Multibanco
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.ExternalServices.Multibanco
Imports Gizmox.WebGUI.Forms
Imports ServiceStack.Text

Public Class IZIpayConfigControl
    Implements IConfigMultibancoControl

    ''' <summary>
    ''' Deserialized provider settings, replaced on each PopulateForm call and updated in place by
    ''' Gravar.
    ''' </summary>
    Private _obj As IZIpayConfig
    Private _conf As ConfigMultibanco


    Public Sub PopulateForm(conf As ConfigMultibanco)
        _obj = JsonSerializer.DeserializeFromString(Of IZIpayConfig)(conf.JsonModel)
        _conf = conf
        ' If deserialization yields Nothing, a fresh object keeps the field reads below from
        ' failing.
        If (_obj Is Nothing) Then _obj = New IZIpayConfig
        txtEntidade.Text = _obj.Entidade
        txtAppId.Text = _obj.ClientId
        txtAppSecret.Text = _obj.ClientSecret
        txtSubEnt.Text = _obj.SubEntidade
        chkAtivo.Checked = _conf.Ativo
    End Sub


    Public Function Gravar() As Boolean Implements IConfigMultibancoControl.Gravar
        ' Invalid input returns before any field is copied, so _obj keeps its loaded values.
        If (Not DadosValidos()) Then Return False
        Dim dbService = New ConfigMultibancoService
        _obj.Entidade = txtEntidade.Text
        _obj.ClientId = txtAppId.Text
        _obj.ClientSecret = txtAppSecret.Text
        _obj.SubEntidade = txtSubEnt.Text

        _conf.SerializeModel(_obj)
        _conf.Ativo = chkAtivo.Checked
        ' The ID returned by the save is written back onto _conf.
        _conf.ID = dbService.SaveConfiguracao(_conf, Utils.DaNomeUtilizador)
        Return True
    End Function

    Public Function DadosValidos() As Boolean Implements IConfigMultibancoControl.DadosValidos
        ' An inactive service is accepted without checks. Otherwise fields are checked in order,
        ' and only the first empty one is reported.
        If (Not chkAtivo.Checked) Then Return True

        If (String.IsNullOrWhiteSpace(txtAppId.Text)) Then
            MyMsg.W($"{_conf.Servicename} - O AppId é de preenchimento obrigatório")
            Return False
        End If

        If (String.IsNullOrWhiteSpace(txtAppSecret.Text)) Then
            MyMsg.W($"{_conf.Servicename} - O campo AppSecret é de preenchimento obrigatório")
            Return False
        End If

        If (String.IsNullOrWhiteSpace(txtEntidade.Text)) Then
            MyMsg.W($"{_conf.Servicename} - O campo entidade é de preenchimento obrigatório")
            Return False
        End If

        If (String.IsNullOrWhiteSpace(txtSubEnt.Text)) Then
            MyMsg.W($"{_conf.Servicename} - O campo subentidade é de preenchimento obrigatório")
            Return False
        End If

        Return True
    End Function

    Public Function ServicoAtivo() As Boolean Implements IConfigMultibancoControl.ServicoAtivo
        Return chkAtivo.Checked
    End Function
End Class
