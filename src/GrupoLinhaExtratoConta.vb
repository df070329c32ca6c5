' The project's own screen, missing from src (Faturacao.Web.GrupoLinhaExtratoConta): a client's detail panel in
' the current account statement (JExtratoContaCorrente), with one document per line and the running balance.
Imports System.Drawing
Imports MilaLia.Reporting

Partial Public Class GrupoLinhaExtratoConta
    Inherits MilaLia.Core.Web.UserControlBase

    Public LarguraLVpai As Integer = Me.Width
    Private Lista As List(Of ContaCorrenteEstruturada.Detalhe)

#Region "Preenchimento"

    ''' <summary>
    ''' Adds one item per detail in list order, with a running balance of debit minus credit; lines
    ''' of debit 50, credit 20 and debit 10 show 50.00, 30.00 and 40.00.
    ''' </summary>
    Public Sub PopulateForm(ByVal Lista As List(Of ContaCorrenteEstruturada.Detalhe))
        Me.Lista = Lista
        Me.LVLinhas.Items.Clear()

        ' A missing or empty list collapses the panel to its 21 px base height.
        If Lista Is Nothing OrElse Lista.Count = 0 Then
            Me.Height = 21
            Return
        End If

        Dim Moeda As String = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        Dim SaldoAcumulado As Decimal = 0

        For Each Linha As ContaCorrenteEstruturada.Detalhe In Lista
            SaldoAcumulado += Linha.Debito - Linha.Credito

            ' The item's own first column is left empty, and the values start in the second
            ' subitem.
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

            ' Red text and the tooltip override the default colours set above, for uncollectable
            ' lines only.
            If Linha.Incobravel Then
                LVI.ToolTipText = "Incobrável"
                LVI.ForeColor = System.Drawing.Color.Red
            End If
        Next

        ' Each line takes 20 px on a base of 21.
        Me.Height = Lista.Count * 20 + 21
        Me.AjustaLV(LarguraLVpai)
    End Sub

    ''' <summary>
    ''' Column widths plus 4 each are summed, and the document column takes the rest of the parent
    ''' width less 24, with a minimum of 100: parent 800, total 600 and document 150 give 326.
    ''' </summary>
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
