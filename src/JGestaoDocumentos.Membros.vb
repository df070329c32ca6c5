' Membros de JGestaoDocumentos que o ecrã chama e que faltavam no src: o prefixo dos códigos dos
' tipos de documento de venda que o separador "Documentos de Venda" lista.
Imports System.Configuration

Partial Public Class JGestaoDocumentos

    ''' <summary>
    ''' Prefixo dos códigos dos tipos de documento de venda a listar (definição "CodDocSD_SE" do
    ''' App.config). Sem definição o prefixo é vazio e entram todos os tipos configurados.
    ''' </summary>
    Private ReadOnly Property CodDocSD_SE As String
        Get
            Return If(ConfigurationManager.AppSettings("CodDocSD_SE"), "").Trim
        End Get
    End Property

End Class
