' Lists account entries as rows of date, document, debit, credit and running balance in the
' school's currency, then sizes the control to fit its rows. PopulateForm ends by calling
' AjustaLV, which widens the document column to fill the stored width.
Imports System.Drawing
Imports Faturacao.ExternalServices.Domain
Partial Public Class GrupoContaCorrente
    Inherits MilaLia.Core.Web.UserControlBase

    ''' <summary>
    ''' Starts at the control's width at construction; AjustaLV overwrites it and PopulateForm
    ''' reuses it.
    ''' </summary>
    Public LarguraLVpai As Integer = Me.Width
    Public Lista As List(Of ContaCorrente)

    Public Sub PopulateForm(ByVal Lista As List(Of ContaCorrente))
        Me.Lista = Lista

        If Lista Is Nothing Then
            Me.Height = 21
            Return
        End If

        Dim SaldoAcumulado As Double = 0

        For Each Linha As ContaCorrente In Lista
            ' The direction comes from comparing debit to credit, not from Saldo's sign; for
            ' example, debit 50 then credit 20 gives 50.00, then 30.00.
            If Linha.Debito > Linha.Credito Then
                SaldoAcumulado += Math.Abs(Linha.Saldo)
            Else
                SaldoAcumulado -= Math.Abs(Linha.Saldo)
            End If

            Dim LVI As New Gizmox.WebGUI.Forms.ListViewItem(New String() {})

            LVI.SubItems.Add(Linha.DataDoc.Value.ToString("dd-MM-yyyy"))
            LVI.SubItems.Add(Linha.Documento)
            LVI.SubItems.Add(Linha.Debito.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
            LVI.SubItems.Add(Linha.Credito.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
            LVI.SubItems.Add(SaldoAcumulado.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))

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

        ' 20 pixels per row plus 21, so three entries give 81.
        Me.Height = Lista.Count * 20 + 21
        Me.AjustaLV(LarguraLVpai)
    End Sub

    Public Sub AjustaLV(ByVal Largura As Integer)
        LarguraLVpai = Largura

        Dim N As Integer = 0
        For K As Integer = 0 To Me.LVLinhas.Columns.Count - 1
            N += Me.LVLinhas.Columns(K).Width + 4
        Next

        ' The document column gets the width left after all columns (plus 4 each) and a further
        ' 24, and never less than 100.
        Dim LCol As Integer = Me.cDocumento.Width + (LarguraLVpai - N) - 24
        If LCol < 100 Then LCol = 100
        Me.cDocumento.Width = LCol
    End Sub
End Class
