Option Strict Off
Imports System.Runtime.CompilerServices
Imports Gizmox.WebGUI.Forms

Public Module UiExtensions

    ''' <summary>
    ''' Throws on an empty table; callers need at least one row.
    ''' </summary>
    <Extension>
    Public Function GetLastRow(ByRef dt As DataTable) As DataRow
        Return dt.Rows(dt.Rows.Count - 1)
    End Function

    ''' <summary>
    ''' Sorts by a new Guid per item; an empty list returns the type's default.
    ''' </summary>
    Public Function GetRandom(Of T)(ByVal list As IEnumerable(Of T)) As T
        Return Aggregate x In list
               Order By Guid.NewGuid
               Into FirstOrDefault()
    End Function

    ''' <summary>
    ''' Obter ultima linha de um datagrid. Se o datagrid tiver configurado o AllowUserToAddRows ele fica
    ''' </summary>
    <Extension()>
    Public Function LastRow(grid As DataGridView) As DataGridViewRow
        Dim r As Integer = grid.Rows.Count - 1

        ' Skips the trailing new-row placeholder so the last real row is returned.
        If grid.AllowUserToAddRows Then r -= 1
        Return grid.Rows(r)
    End Function

    <Extension()>
    Public Function LastOfMonth(ByVal original As Date) As Date
        ' Back to the 1st, forward one month, back one day: the 15th of a 30-day month gives the
        ' 30th.
        Return original.Date.AddDays(-(original.Day - 1)).AddMonths(1).AddDays(-1)
    End Function

    <Extension()>
    Public Function FirstOfMonth(ByVal original As Date) As Date
        Return New Date(original.Year, original.Month, 1)
    End Function

    ' Dispose all children of given control.
    <Extension()>
    Public Sub DisposeChildren(control As Control)
        Try
            ' Dispose and remove all children.
            For Each child As Control In control.Controls
                ' First recurse into the child itself, as it may contain
                ' children of its own.
                If child.HasChildren Then
                    DisposeChildren(child)
                End If

                ' Dispose child.
                Try
                    child.UnregisterClientAction()
                    child.Dispose()
                    child = Nothing
                Catch
                End Try
            Next

            ' And remove children.
            control.Controls.Clear()
            control.Update()
        Catch
        End Try
    End Sub

End Module
