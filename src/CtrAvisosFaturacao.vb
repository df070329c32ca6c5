' Fills the DGDados grid with one row per agenda line of the student, adding a send number looked
' up by line ID and defaulting to 0.
Imports Faturacao.ExternalServices.Domain

Public Class CtrAvisosFaturacao

    Public Sub PopulateForm(info As Externalservices.Domain.AlunoLinhasAgenda, dcIdEnvios as Dictionary(Of Integer, Integer))
        Preenche(info, dcIdEnvios)
    End Sub

    Private Sub Preenche(info As Externalservices.Domain.AlunoLinhasAgenda, dcIdEnvios as Dictionary(Of Integer, Integer))
        Dim imgMudaEstado As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.printer)
        Dim nrEnvio As Integer

        ' Clearing first makes each call replace the grid.
        Me.DGDados.Rows.Clear()

        For Each l As Faturacao.DBASE.Models.Agenda.LinhaAgenda In info.Linhas
            ' Resetting per line stops a line with no dictionary entry from showing the previous
            ' line's number.
            nrEnvio = 0
            If dcIdEnvios.ContainsKey(l.ID)
                nrEnvio = dcIdEnvios(l.ID)
            End If
            ' The first cell is left empty, and "N" formats the value with the current culture's
            ' separators.
            Me.DGDados.Rows.Add( "", l.DataFaturacaoEsperada.ToString("dd-MM-yyyy"), l.Descricao, l.DaDiasAteFaturacaoEsperada(),
                               l.Valor.ToString("N"), nrEnvio)
        Next
    End Sub

End Class
