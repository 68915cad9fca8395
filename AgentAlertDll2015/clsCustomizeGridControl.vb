Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Grid search used by gp_FindRow and by Agent2015's find window and report list.
''' </summary>
Public Class clsCustomizeGridControl

    ''' <summary>
    ''' Looks through the rows after the active row, wrapping round to the first, for a row whose
    ''' text in one of pColumns equals pText (pMatchExact) or contains it, ignoring case. Blank or
    ''' unknown column names are skipped; a grid that has none of them (a plain list of names) is
    ''' searched in its first column. The row found becomes the grid's active, selected row.
    ''' Returns False when no row matches or pText is empty.
    ''' </summary>
    Public Function SearchInGrid(ByVal pGrid As UltraGrid, ByVal pText As String, ByVal pMatchExact As Boolean, ByVal pColumns() As String) As Boolean
        If pGrid Is Nothing OrElse pText = "" OrElse pGrid.Rows.Count = 0 Then Return False

        If Not pColumns.Any(Function(c) c <> "" AndAlso pGrid.DisplayLayout.Bands(0).Columns.Exists(c)) Then pColumns = {pGrid.DisplayLayout.Bands(0).Columns(0).Key}
        Dim lStart As Integer = 0
        If Not pGrid.ActiveRow Is Nothing Then lStart = pGrid.ActiveRow.Index + 1

        For i As Integer = 0 To pGrid.Rows.Count - 1
            Dim lRow As UltraGridRow = pGrid.Rows((lStart + i) Mod pGrid.Rows.Count)
            For Each lsColumn As String In pColumns
                If lsColumn <> "" AndAlso pGrid.DisplayLayout.Bands(0).Columns.Exists(lsColumn) Then
                    Dim lsCell As String = lRow.Cells(lsColumn).Text
                    If (pMatchExact And String.Compare(lsCell, pText, True) = 0) Or _
                       (Not pMatchExact And lsCell.IndexOf(pText, StringComparison.CurrentCultureIgnoreCase) >= 0) Then
                        pGrid.Selected.Rows.Clear()
                        pGrid.ActiveRow = lRow
                        lRow.Selected = True
                        Return True
                    End If
                End If
            Next
        Next
        Return False
    End Function

End Class
