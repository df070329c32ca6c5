' Lists billing email notices in a list view, one row per notice, each row carrying a hidden
' multiline text box with the notice's log description. PopulateForm stores the full list that
' every search starts from. Pressing Enter in the search box filters that list and refills the
' view, and clicking a row shows or hides its text box.
Imports System.Collections.Generic
Imports Faturacao.Logs
Imports Faturacao.Logs.Models
Imports Gizmox.WebGUI.Forms

Public Class LogsAvisosFaturacao
    Inherits MilaLia.Core.Web.UserControlBase

    ''' <summary>
    ''' Unfiltered source for FiltraDados, so a new search never depends on the previous one.
    ''' </summary>
    Private _lstDados As New List(Of AvisosFaturacaoEmail)

    Public Sub PopulateForm(listaDados As List(Of AvisosFaturacaoEmail))
        Me._lstDados = listaDados
        PreencheLV(listaDados)
    End Sub

    Private Sub PreencheLV(lst As List(Of AvisosFaturacaoEmail))
        Me.LVLinhas.Items.Clear()
        For Each linha In lst
            AddRow(linha)
        Next
    End Sub

    Private Sub AddRow(linha As AvisosFaturacaoEmail)
        Dim lstValues(-1) As String
        Dim tmp As New ListViewItem(lstValues)

        Dim log As New TextBox
        log.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        log.ForeColor = Drawing.Color.DarkGray
        log.Location = New System.Drawing.Point(5, 5)
        log.Name = "lblLog"
        log.Size = New System.Drawing.Size(Me.Width - 20, 80)
        log.Text = linha.GetDescricaoParaLog()
        log.TextAlign = 0
        log.Multiline = True
        ' Hidden until its row is clicked; LVLinhas_Click toggles it.
        log.Visible = False
        log.ScrollBars = 2

        ' The text box is passed as the row's control so that the click handler can get it back;
        ' the first column shows the creation time, day first, on a 24-hour clock.
        tmp = Me.LVLinhas.Items.Add(log, linha.CriadoEm.ToString("dd-MM-yyyy HH:mm:ss"))
        tmp.SubItems.AddRange({"Envio de email", linha.CriadoPor})
        tmp.Font = New Drawing.Font(Me.Font, Drawing.FontStyle.Regular)
        tmp.Update()
        tmp.Tag = linha
    End Sub

    ''' <summary>
    ''' Semicolon-separated terms must all match, because each term filters the result of the one
    ''' before. A term matches, ignoring case, if it appears in the details, creator, student name
    ''' or responsible person, or starts the process number.
    ''' </summary>
    Function FiltraDados() As List(Of AvisosFaturacaoEmail)
        Dim strProcurar = Me.txtProcurar.Text.ToUpper
        ' An empty search, or an empty piece after a trailing semicolon, matches every notice,
        ' since Contains("") is true.
        Dim lstValoresProcurar = strProcurar.Split(";")
        Dim lstAux As List(Of AvisosFaturacaoEmail) = Nothing
        For Each valor In lstValoresProcurar
            Dim tmpProcurar = valor.Trim
            Dim tmpLstDados As List(Of AvisosFaturacaoEmail) = _lstDados
            If lstAux IsNot Nothing Then
                tmpLstDados = lstAux
            End If

            lstAux = tmpLstDados.FindAll(Function(x) x.Detalhes.ToUpper.Contains(tmpProcurar) _
                                             OrElse x.CriadoPor.ToUpper.Contains(tmpProcurar) _
                                             OrElse x.NomeAluno.ToUpper.Contains(tmpProcurar) _
                                             OrElse x.Responsavel.ToUpper.Contains(tmpProcurar) _
                                             OrElse x.NumProcesso.ToString.StartsWith(tmpProcurar)
                                         )
        Next

        Return lstAux

    End Function

    Private Sub txtProcurar_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtProcurar.EnterKeyDown
        Dim lstDadosAux = FiltraDados()
        PreencheLV(lstDadosAux)
    End Sub


    ''' <summary>
    ''' Returns Nothing when the item is Nothing, is not a panel item, or holds a panel of another
    ''' type.
    ''' </summary>
    Public Function TryCastObjectPanelTo(Of T As {Class, Control})(item As ListViewItem) As T
        Dim objAux As ListViewPanelItem = TryCast(item, ListViewPanelItem)
        If objAux Is Nothing Then Return Nothing
        Dim obj As T = TryCast(objAux.Panel, T)
        Return obj
    End Function

    Private Sub LVLinhas_Click(sender As Object, e As EventArgs) Handles LVLinhas.Click
        Dim item = Me.LVLinhas.SelectedItem

        Dim obj = TryCastObjectPanelTo(Of Gizmox.WebGUI.Forms.TextBox)(item)
        If obj Is Nothing Then Exit Sub
        obj.Visible = Not obj.Visible
    End Sub


End Class
