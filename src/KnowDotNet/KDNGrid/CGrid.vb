Namespace KnowDotNet.KDNGrid

    ''' <summary>
    ''' Shared helpers over a Windows Forms DataGrid: its table style, its columns, its rows and its
    ''' current cell.
    ''' </summary>
    Public Class CGrid

        Public Shared Sub ClearTableStyles(ByVal grid As DataGrid)
            grid.TableStyles.Clear()
        End Sub

        Public Shared Sub AddRowToTable(ByVal table As DataTable, ByVal values() As Object)
            table.Rows.Add(values)
        End Sub

        ''' <summary>
        ''' A table style that maps the table by its name.
        ''' </summary>
        Public Shared Function GetTableStyle(ByVal table As DataTable) As DataGridTableStyle
            Dim style As New DataGridTableStyle()
            style.MappingName = table.TableName
            Return style
        End Function

        Public Shared Sub AddColumn(ByVal style As DataGridTableStyle, ByVal column As DataGridColumnStyle)
            style.GridColumnStyles.Add(column)
        End Sub

        ''' <summary>
        ''' Shows the table in the grid under the style.
        ''' </summary>
        Public Shared Sub SetGridStyle(ByVal grid As DataGrid, ByVal table As DataTable, ByVal style As DataGridTableStyle)
            grid.TableStyles.Add(style)
            grid.DataSource = table
        End Sub

        ''' <summary>
        ''' Takes the grid's empty new row away, through the binding of the control that holds it.
        ''' </summary>
        Public Shared Sub DisableAddNew(ByVal grid As DataGrid, ByVal owner As Control)
            Dim manager As CurrencyManager = CType(owner.BindingContext(grid.DataSource, grid.DataMember), CurrencyManager)
            CType(manager.List, DataView).AllowNew = False
        End Sub

        ''' <summary>
        ''' The grid's current cell: returns its row, and gives its column's name and its value. The
        ''' callers pass False for hitTest.
        ''' </summary>
        Public Shared Function GetClickedCellAndRow(ByVal table As DataTable, ByVal grid As DataGrid, ByRef columnName As String, ByRef value As Object, ByVal hitTest As Boolean) As Integer
            Dim cell As DataGridCell = grid.CurrentCell
            columnName = grid.TableStyles(table.TableName).GridColumnStyles(cell.ColumnNumber).MappingName
            value = grid(cell)
            Return cell.RowNumber
        End Function

    End Class

End Namespace
