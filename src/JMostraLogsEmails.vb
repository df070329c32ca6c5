''' <summary>
''' Copies each generic email-log entry into a plain EnvioDeEmail record and passes the resulting
''' list to ConsultaDeLogsEmail1.PopulateForm.
''' </summary>
Public Class JMostraLogsEmails
   Inherits MilaLia.Core.Web.FormBase

   Public Sub PopulateForm(Avisos As List(Of Logs.Models.GenericLog(Of Logs.Models.EnvioDeEmail)))
      Dim lista As New List(Of Logs.Models.EnvioDeEmail)
      For Each _Email In Avisos
         ' A new record is built per entry, so the caller's objects are left unchanged; Data and
         ' IDUser come from the wrapper, the other fields from its Model.
         Dim Email As New Logs.Models.EnvioDeEmail
         Email.Data = _Email.Data
         Email.Documentos = _Email.Model.Documentos
         Email.EmailPara = _Email.Model.EmailPara
         Email.Erro = _Email.Model.Erro
         Email.Estado = _Email.Model.Estado
         Email.IDUser = _Email.IDUtilizador
         Email.NIF = _Email.Model.NIF
         Email.NomeCliente = _Email.Model.NomeCliente
         lista.Add(Email)
      Next
      ' If Avisos is empty, an empty list is still passed on.
      ConsultaDeLogsEmail1.PopulateForm(lista)
   End Sub
End Class
