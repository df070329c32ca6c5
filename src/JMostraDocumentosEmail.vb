' Shows the documents about to be emailed, one grid row per document with its description,
' customer name, tax number and email addresses. PopulateForm must be called first: it stores the
' per-customer dictionary, relabels the tax number column and fills the grid, tagging each row
' with its Documento. The validate button rereads the email cells, which the user may have edited,
' checks every address and lists any problems in a JAvisos dialog.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Web

Public Class JMostraDocumentosEmail

    'contains documents grouped by customer
    Private _dcDocsCliente As New Dictionary(Of String, List(Of Documento))

    Public Sub PopulateForm(ByVal dcDocsCliente As Dictionary(Of String, List(Of Documento)))
        _dcDocsCliente = dcDocsCliente
        AlteraNomesControlos()
        PreencheGrid()
    End Sub

    Private Sub AlteraNomesControlos()
        Dim txt = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtNIFent.HeaderText = txt
    End Sub

    Private Sub PreencheGrid()
        For Each docAndamento In _dcDocsCliente.Keys
            Dim listDocumentos = _dcDocsCliente(docAndamento)

            For Each doc In listDocumentos
                Dim descr As String = doc.DescricaoDoc
                ' Documents without their own description fall back to type, series and number,
                ' e.g. type "FT", series "A", number 12 gives "FT A/12".
                If String.IsNullOrEmpty(descr) Then
                    descr = doc.TipoDocExterno & " " & doc.Serie & "/" & doc.Numero
                End If

                Dim email As String = doc.Cliente.Email
                ' A non-empty address list replaces the single Email, joined with "; " so
                ' EmailsValidos can split it back.
                If doc.Cliente.ListaEmails IsNot Nothing AndAlso doc.Cliente.ListaEmails.Count > 0 Then
                    email = String.Join("; ", doc.Cliente.ListaEmails)
                End If

                Dim rowIndex As Integer = DGEmails.Rows.Add(descr,
                                                      doc.Cliente.Nome,
                                                      doc.Cliente.Nif,
                                                      email)

                DGEmails.Rows(rowIndex).Tag = doc 'para pde ter acesso ao clidocs na funo OK
            Next
        Next
    End Sub

    Private Sub btConfirmar_Click(sender As Object, e As EventArgs) Handles btConfirmar.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Validates all emails in the list.
    ''' </summary>
    ''' <returns></returns>
    Private Function EmailsValidos() As Boolean

        Dim Cliente As String = "Nif"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            Cliente = "" 'para a APEE no ficheiro EXCEL temos o código de cliente e não o NIF
        End If

        Dim warnings As New List(Of String)

        For Each dgRows As DataGridViewRow In DGEmails.Rows

            Dim doc = TryCast(dgRows.Tag, Documento)

            Dim ntContribuinte = doc.Cliente.Nif

            Dim emails As String = dgRows.Cells(dgtEmail.Index).Value

            Dim arrEmail = If(String.IsNullOrEmpty(emails), New String() {}, emails.Split({"; "}, StringSplitOptions.None))

            ' An empty cell adds one warning and skips the per-address check.
            If arrEmail.Length = 0 Then warnings.Add("O Cliente " & Cliente & " " & ntContribuinte & " não tem um email definido") : Continue For

            For Each email As String In arrEmail
                If Utils.IsValidEmail(email) = False Then
                    warnings.Add("O Cliente " & Cliente & " " & ntContribuinte & " não tem um email válido. E-mail: " & email)
                End If
            Next

        Next

        If warnings.Count > 0 Then
            Dim j As New JAvisos
            j.PopulateForm(warnings)
            j.ShowDialog()
        End If

        ' True only when no warning was raised; ShowDialog has returned by then.
        Return warnings.Count = 0
    End Function

    Private Sub btValidar_Click(sender As Object, e As EventArgs) Handles btValidar.Click
        If EmailsValidos() = True Then
            MyMsg.W("Todos os e-mails parecem ser válidos")
        End If
    End Sub
End Class
