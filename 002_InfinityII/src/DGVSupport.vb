''' <summary>
''' Grid helpers for the board screen.
''' </summary>
Public Module DGVSupport
    ''' <summary>
    ''' Sizes the grid to show its headers and the given number of rows and columns without
    ''' scrolling (0 shows them all); rows beyond that leave room for the vertical scroll bar. With
    ''' fitColumns the columns are first sized to their contents.
    ''' </summary>
    Public Sub SizeTable(ByVal grid As DataGridView, ByVal rows As Integer, ByVal columns As Integer, ByVal fitColumns As Boolean)
        If fitColumns Then grid.AutoResizeColumns()
        Dim width As Integer = 3
        Dim height As Integer = grid.ColumnHeadersHeight + 3
        If grid.RowHeadersVisible Then width += grid.RowHeadersWidth
        For Each column As DataGridViewColumn In grid.Columns
            If column.Visible And (columns = 0 Or column.DisplayIndex < columns) Then width += column.Width
        Next
        For Each row As DataGridViewRow In grid.Rows
            If rows = 0 Or row.Index < rows Then height += row.Height
        Next
        If rows > 0 And grid.Rows.Count > rows Then width += SystemInformation.VerticalScrollBarWidth
        grid.Size = New Size(width, height)
    End Sub
End Module
