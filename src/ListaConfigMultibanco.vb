' Lists the stored multibanco payment-service configurations, showing each one as an editing
' control embedded in a list view row, and saves them. PopulateForm loads the records through the
' service and rebuilds the list. Each row keeps its record in Tag and its editor as the row's
' panel. Saving reads those panels back and saves only when at most one service is active.
Imports Faturacao
Imports Faturacao.DBASE.Models.Multibanco
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.ExternalServices.Multibanco
Public Class ListaConfigMultibanco
    Inherits MilaLia.Core.Web.UserControlBase

    Dim dirtyWarning As New WarningOnDirty
    Private _lstDados As New List(Of ConfigMultibanco)

#Region "EVENTS"

    Public Sub PopulateForm()
        ' Dirty warnings stay off while the controls are filled, so that loading is not taken as a
        ' user edit. They are turned back on only after the list is rebuilt.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CarregaDados()
        PreencheDG()
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

#End Region

    Private Sub CarregaDados()
        Dim db As New ConfigMultibancoService
        _lstDados = db.GetConfiguracoes
    End Sub

    Private Sub PreencheDG()
        LVDados.Items.Clear()
        For Each linha In _lstDados
            AddRow(linha)
        Next
    End Sub

    Private Sub AddRow(linha As ConfigMultibanco)
        Dim bkColor As Color = Color.White()
        Dim lvi As ListViewItem = New ListViewItem(New String() {})

        ' The record's Classname is compared with each config type's runtime name to choose its
        ' editor. If no case matches, lvi stays the blank item made above, which is never added to
        ' the list but still gets the colour and Tag.
        Select Case linha.Classname

            Case (New EupagoConfig).GetType().Name
                Dim ctrl As New EupagoConfigControl
                ctrl.PopulateForm(linha)
                lvi = LVDados.Items.Add(ctrl, linha.Servicename)

            Case (New IZIpayConfig).GetType().Name
                Dim ctrl As New IZIpayConfigControl
                ctrl.PopulateForm(linha)
                lvi = LVDados.Items.Add(ctrl, linha.Servicename)

            Case (New IFTHENPAYConfigNew).GetType().Name
                Dim ctrl As New IFThenPayConfigControlNew
                ctrl.PopulateForm(linha)
                lvi = LVDados.Items.Add(ctrl, linha.Servicename)

        End Select

        lvi.BackColor = bkColor
        lvi.Font = New Font(Me.Font, FontStyle.Regular)
        lvi.Update()
        lvi.Tag = linha
    End Sub

    ''' <summary>
    ''' Returns Nothing when the item is not a panel row or when its panel is not of type T.
    ''' </summary>
    Public Function TryCastObjectPanelTo(Of T As {Class, Control})(item As ListViewItem) As T
        Dim lvi = TryCast(item, ListViewPanelItem)
        If lvi Is Nothing Then Return Nothing
        Dim elem = TryCast(lvi.Panel, T)
        Return elem
    End Function

    ''' <summary>
    ''' Counts only rows that have a ConfigMultibanco Tag and a panel implementing
    ''' IConfigMultibancoControl.
    ''' </summary>
    Private Function GetNumServicosAtivos() As Integer
        Dim nAtivos As Integer = 0
        For Each itm As ListViewItem In LVDados.Items
            Dim mb = TryCast(itm.Tag, ConfigMultibanco)
            If mb Is Nothing Then Continue For
            Dim ctrl As ListViewPanelItem = TryCast(itm, ListViewPanelItem)
            If ctrl Is Nothing Then Continue For
            Dim ctrlCmb As IConfigMultibancoControl = TryCast(ctrl.Panel, IConfigMultibancoControl)

            If Not ctrlCmb Is Nothing Then
                If ctrlCmb.ServicoAtivo Then nAtivos += 1
            End If
        Next
        Return nAtivos
    End Function

    Private Sub Gravar()

        'validar
        Dim nBancosAtivos = GetNumServicosAtivos()
        ' For example, two editors reporting active give the warning and save nothing, while zero
        ' active still passes.
        If nBancosAtivos > 1 Then
            MyMsg.W("Só pode ter um serviço ativo")
            Exit Sub
        End If

        For Each itm As ListViewItem In LVDados.Items
            Dim mb = TryCast(itm.Tag, ConfigMultibanco)
            If mb Is Nothing Then Continue For
            Dim ctrl As ListViewPanelItem = TryCast(itm, ListViewPanelItem)
            If ctrl Is Nothing Then Continue For
            Dim ctrlCmb As IConfigMultibancoControl = TryCast(ctrl.Panel, IConfigMultibancoControl)

            If Not ctrlCmb Is Nothing Then
                ' Saving stops at the first editor whose Gravar returns False. Earlier rows stay
                ' saved and later rows are not attempted.
                Dim ok = ctrlCmb.Gravar
                If Not ok Then
                    Exit For
                End If
            End If
        Next


    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        Gravar()
    End Sub
End Class
