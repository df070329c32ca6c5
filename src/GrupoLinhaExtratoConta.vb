' Ecrã próprio do projeto em falta no src (Faturacao.Web.GrupoLinhaExtratoConta): painel de detalhe de um
' cliente no extrato de conta corrente (JExtratoContaCorrente), com um documento por linha e o saldo acumulado.
Imports System.Drawing
Imports MilaLia.Reporting

Partial Public Class GrupoLinhaExtratoConta
    Inherits MilaLia.Core.Web.UserControlBase

    Public LarguraLVpai As Integer = Me.Width
    Private Lista As List(Of ContaCorrenteEstruturada.Detalhe)

#Region "Preenchimento"

    Public Sub PopulateForm(ByVal Lista As List(Of ContaCorrenteEstruturada.Detalhe))
        Me.Lista = Lista
        Me.LVLinhas.Items.Clear()

        If Lista Is Nothing OrElse Lista.Count = 0 Then
            Me.Height = 21
            Return
        End If

        Dim Moeda As String = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        Dim SaldoAcumulado As Decimal = 0

        For Each Linha As ContaCorrenteEstruturada.Detalhe In Lista
            SaldoAcumulado += Linha.Debito - Linha.Credito

            Dim LVI As New Gizmox.WebGUI.Forms.ListViewItem(New String() {})
            LVI.SubItems.Add(If(Linha.DataDoc.HasValue, Linha.DataDoc.Value.ToString("dd-MM-yyyy"), ""))
            LVI.SubItems.Add(Linha.Documento)
            LVI.SubItems.Add(Linha.Debito.ToString("F") & " " & Moeda)
            LVI.SubItems.Add(Linha.Credito.ToString("F") & " " & Moeda)
            LVI.SubItems.Add(SaldoAcumulado.ToString("F") & " " & Moeda)
            LVI.SubItems.Add(Linha.Pendente.ToString("F") & " " & Moeda)
            LVI.SubItems.Add(If(Linha.Obs, ""))

            LVI.Tag = Linha
            LVI.BackColor = Color.FromArgb(237, 237, 237)
            LVI.ForeColor = ColorTranslator.FromHtml("#28517A")
            LVI.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Regular)
            Me.LVLinhas.Items.Add(LVI)
            LVI.Update()

            If Linha.Incobravel Then
                LVI.ToolTipText = "Incobrável"
                LVI.ForeColor = System.Drawing.Color.Red
            End If
        Next

        ' Cada linha ocupa 20 px sobre uma base de 21.
        Me.Height = Lista.Count * 20 + 21
        Me.AjustaLV(LarguraLVpai)
    End Sub

    Public Sub AjustaLV(ByVal Largura As Integer)
        LarguraLVpai = Largura
        Dim N As Integer = 0
        For K As Integer = 0 To Me.LVLinhas.Columns.Count - 1
            N += Me.LVLinhas.Columns(K).Width + 4
        Next
        Dim LCol As Integer = Me.cDocumento.Width + (LarguraLVpai - N) - 24
        If LCol < 100 Then LCol = 100
        Me.cDocumento.Width = LCol
    End Sub

#End Region

End Class
