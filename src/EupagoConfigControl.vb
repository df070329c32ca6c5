' Edits one Multibanco service configuration record through a form. PopulateForm turns the
' record's JSON model into an EupagoConfig and fills the text boxes and the active checkbox.
' Gravar validates, copies the boxes back into that object, serializes it into the same record and
' saves it. PopulateForm must run first, since Gravar and DadosValidos read _conf.
Imports ServiceStack.Text
Imports Faturacao.DBASE.Models.Multibanco
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.ExternalServices.Multibanco
Public Class EupagoConfigControl
    Implements IConfigMultibancoControl

    ''' <summary>
    ''' Settings object kept from PopulateForm; Gravar updates this same instance before serializing
    ''' it.
    ''' </summary>
    Private _obj As EupagoConfig
    Private _conf As ConfigMultibanco

    Public Sub PopulateForm(ByVal conf As ConfigMultibanco)

        '***:deserializar o objecto antes de preencher os controlos
        _obj = JsonSerializer.DeserializeFromString(Of EupagoConfig)(conf.JsonModel)
        _conf = conf

        ' When deserialization yields Nothing, start from a blank EupagoConfig so the form and
        ' Gravar still have an object.
        If (_obj Is Nothing) Then
            _obj = New EupagoConfig()
        End If

        Me.txtAPIkey.Text = _obj.APIKey
        Me.txtID.Text = _obj.ClientId
        Me.txtSecret.Text = _obj.ClientSecret
        Me.chkAtivo.Checked = _conf.Ativo
        Me.txtEntidade.Text = _obj.Entidade
    End Sub

    Public Function Gravar() As Boolean Implements IConfigMultibancoControl.Gravar

        If Not DadosValidos() Then
            Return False
        End If

        Dim dblService As ConfigMultibancoService = New ConfigMultibancoService()
        _obj.APIKey = Me.txtAPIkey.Text
        _obj.ClientId = Me.txtID.Text
        _obj.ClientSecret = Me.txtSecret.Text
        _obj.Entidade = Me.txtEntidade.Text
        ' The model must be in _conf before SaveConfiguracao stores it.
        _conf.SerializeModel(_obj)
        _conf.Ativo = Me.chkAtivo.Checked
        ' Whatever ID the service returns becomes the record's ID.
        _conf.ID = dblService.SaveConfiguracao(_conf, Utils.DaNomeUtilizador())

        Return True
    End Function

    Public Function DadosValidos() As Boolean Implements IConfigMultibancoControl.DadosValidos
        If Not Me.chkAtivo.Checked Then ' servico inactivo -> nao faz mais nada
            Return True
        End If

        ' The first empty box shows one warning and fails; whitespace-only text passes.
        If Me.txtAPIkey.Text = "" Then
            MyMsg.W(_conf.Servicename & " - Indique a APIkey", _conf.Servicename)
            Return False
        End If

        If Me.txtID.Text = "" Then
            MyMsg.W(_conf.Servicename & " - Indique o ID", _conf.Servicename)
            Return False
        End If

        If Me.txtSecret.Text = "" Then
            MyMsg.W(_conf.Servicename & " - Indique a secret", _conf.Servicename)
            Return False
        End If

        If Me.txtEntidade.Text = "" Then
            MyMsg.W(_conf.Servicename & " - Indique a entidade", _conf.Servicename)
            Return False
        End If

        Return True
    End Function

    Public Function ServicoAtivo() As Boolean Implements IConfigMultibancoControl.ServicoAtivo
        ' Reads the checkbox, not _conf.Ativo, so unsaved changes count.
        Return Me.chkAtivo.Checked
    End Function

End Class
