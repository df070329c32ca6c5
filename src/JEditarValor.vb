' Lets the user edit the amount to pay on one pending document. PopulateForm must run first: it
' stores the document, reads which document types are credits and picks the validator. Save checks
' the typed amount against the outstanding balance, then writes it back, raises GravouDados and
' closes.
Imports MilaLia.Core.Data

Public Class JEditarValor
  Inherits MilaLia.Core.Web.FormBase

  Public Event GravouDados(ByVal Pendente As Faturacao.ExternalServices.Domain.DocumentosPendentes)
  Private Pendente As Faturacao.ExternalServices.Domain.DocumentosPendentes
  Private dirtyWarning As New MilaLia.Core.Data.Utils.WarningOnDirty()
  Private _acesso As AcessoServico
  Private _tipoNegativos As New List(Of String)

  Sub PopulateForm(ByVal Pendente As Faturacao.ExternalServices.Domain.DocumentosPendentes)
    dirtyWarning.SetOriginalWarningControlTemplate()
    ' Warnings stay off while the box is filled, so the loaded value doesn't mark the form dirty.
    dirtyWarning.SetWarningsToEnableTo(False)
    '
    Dim oParaSer As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
    _acesso = oParaSer.Get(1)
    '
    Me.Pendente = Pendente
    '
    Me._tipoNegativos = _acesso.TipoDocsCC.FindAll(Function(x) x.Natureza = "C").Select(Function(x) x.Documento).ToList()

    If _tipoNegativos.Contains(Pendente.TipoDoc) OrElse Pendente.ValorAPagar < 0 Then
      TxtValor.Validator = MilaLia.Core.Data.Utils.PositiveNegativeDecimal()
    Else
      TxtValor.Validator = MilaLia.Core.Data.Utils.PositiveDecimal()
    End If
    Me.TxtValor.Text = Pendente.ValorAPagar.ToString
    dirtyWarning.SetWarningsToEnableTo(True)
  End Sub

  Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
    Dim _tmpValor As Double = 0
    If IsNumeric(TxtValor.Text) Then
      _tmpValor = TxtValor.Text
    End If

    ' A rejected amount resets the box to the balance and keeps the form open. With a balance of
    ' -50, -60 fails because 60 > 50; with a balance of 100, 150 fails. Non-numeric text becomes
    ' 0, which fails both branches.
    If _tipoNegativos.Contains(Pendente.TipoDoc) OrElse Pendente.ValorAPagar < 0 Then
      If _tmpValor >= 0 Then
        TxtValor.Text = Pendente.Pendente.ToString
        Exit Sub
      ElseIf Math.Abs(_tmpValor) > Math.Abs(Pendente.Pendente) Then
        TxtValor.Text = Pendente.Pendente.ToString
        Exit Sub
      End If
    Else
      If _tmpValor <= 0 Then
        TxtValor.Text = Pendente.Pendente.ToString
        Exit Sub
      ElseIf _tmpValor > Pendente.Pendente Then
        TxtValor.Text = Pendente.Pendente.ToString
        Exit Sub
      End If
    End If

    Pendente.ValorAPagar = _tmpValor

    RaiseEvent GravouDados(Pendente)
    Me.Close()
    Me.Dispose()
  End Sub

  Private Sub JEditarValor_Load(sender As Object, e As EventArgs) Handles Me.Load
    dirtyWarning.SetWarningControl(BtGravar)
    dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {Me})
  End Sub
End Class
