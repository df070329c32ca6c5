' A dialog that gathers email-sending options (number of copies, A5 format, logo) and passes them
' to a callback supplied by the caller. The two PopulateForm overloads pick the mode. Full mode
' also lets the user edit the sender, subject and body. Simple mode shows only the print options.
' A callback runs on send only if PopulateForm set it first. The document dictionary is only
' handed on to JMostraDocumentosEmail for viewing.
Imports Faturacao.ExternalServices.Domain

Public Class JConfirmaEnvioEmail

#Region "Campos "

    Private ConfirmFull As Action(Of String, String, String, Integer, Boolean, Boolean)
    Private Confirm As Action(Of Integer, Boolean, Boolean)
    ''' <summary>
    ''' Decides which callback the send button invokes and whether the email fields are validated.
    ''' </summary>
    Private FullMode As Boolean

#End Region

    Private Sub SetModeFull()
        gbEmail.Visible = True
        FullMode = True
        Me.Height = 357
    End Sub

    Private Sub SetModeSimple()
        gbEmail.Visible = False
        FullMode = False
        Me.Height = 116
    End Sub

    ''' <summary>
    ''' Documents grouped by string key, passed unchanged to the secondary viewing dialog.
    ''' </summary>
    Private _dcDocsCliente As New Dictionary(Of String, List(Of Documento))

    Public Sub PopulateForm(emailDe As String, assunto As String, corpoEmail As String, confirma As Action(Of String, String, String, Integer, Boolean, Boolean), dcDocsCliente As Dictionary(Of String, List(Of Documento)))
        txtDe.Text = emailDe
        txtAssunto.Text = assunto
        txtMensagem.Text = corpoEmail
        ConfirmFull = confirma

        PreencheComboVias()
        SetModeFull()
        _dcDocsCliente = dcDocsCliente

        ' Hides the second-copy checkbox when UsaInovar_SAGE is true for the session's school NIF.
        If Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            Chk2Via.Visible = False
        End If
    End Sub

    Public Sub PopulateForm(confirma As Action(Of Integer, Boolean, Boolean), dcDocsCliente As Dictionary(Of String, List(Of Documento)))
        Confirm = confirma
        PreencheComboVias()
        SetModeSimple()
        _dcDocsCliente = dcDocsCliente
        ' Simple mode has no document list to inspect, so the view button is hidden.
        btVerEmails.Visible = False

        If Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            Chk2Via.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The row IDs 1–3 become the Vias value sent to the callback.
    ''' </summary>
    Private Sub PreencheComboVias()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Valor", GetType(String))
        dt.AcceptChanges()
        dt.Rows.Add(1, "Original")
        dt.Rows.Add(2, "Duplicado")
        dt.Rows.Add(3, "Triplicado")
        dt.AcceptChanges()

        CmbVias.DataSource = dt
        CmbVias.DisplayMember = "Valor"
        CmbVias.ValueMember = "ID"
    End Sub

    Private Sub BtEnviarEmail_Click(sender As Object, e As EventArgs) Handles BtEnviarEmail.Click
        If CmbVias.SelectedItem Is Nothing Then
            MyMsg.W("Indique o nº de vias")
            Return
        End If
        Dim Vias As Integer = CInt(CmbVias.SelectedValue)
        ' A checked second-copy box overrides the combo and sends 0. For example, Duplicado (2)
        ' plus the checkbox gives 0.
        If Chk2Via.Checked Then
            Vias = 0
        End If

        ' Only full mode validates sender, subject and message. Any failure warns and returns
        ' without calling back.
        If FullMode Then
            If Not Utils.IsValidEmail(txtDe.Text) Then
                MyMsg.W("O E-Mail do emissor não é válido. Email: " & txtDe.Text)
                Return
            End If
            If String.IsNullOrEmpty(txtAssunto.Text) Then
                MyMsg.W("O campo assunto e de preenchimento obrigatorio")
                Return
            End If
            If String.IsNullOrEmpty(txtMensagem.Text) Then
                MyMsg.W("O campo mensagem e de preenchimento obrigatorio")
                Return
            End If
            If ConfirmFull IsNot Nothing Then
                Me.ConfirmFull(txtDe.Text, txtAssunto.Text, txtMensagem.Text, Vias, chkA5.Checked, chkComLogotipo.Checked)
            End If
        Else
            If Confirm IsNot Nothing Then
                Me.Confirm(Vias, chkA5.Checked, chkComLogotipo.Checked)
            End If
        End If
    End Sub

    Private Sub btVerEmails_Click(sender As Object, e As EventArgs) Handles btVerEmails.Click
        Dim f As New JMostraDocumentosEmail
        f.PopulateForm(_dcDocsCliente)
        f.ShowDialog()
    End Sub
End Class
