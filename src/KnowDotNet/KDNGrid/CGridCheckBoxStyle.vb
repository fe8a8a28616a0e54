Namespace KnowDotNet.KDNGrid

    ''' <summary>
    ''' A check box column over a text column: the cell holds falseValue or trueValue, and the grid
    ''' reads and takes False and True, which stay the base column's FalseValue and TrueValue.
    ''' </summary>
    Public Class CGridCheckBoxStyle
        Inherits DataGridBoolColumn

        Private ReadOnly _falseValue As Object
        Private ReadOnly _trueValue As Object
        Private _edited As Boolean
        Private _committing As Boolean

        Public Sub New(ByVal mappingName As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal [readOnly] As Boolean, ByVal headerText As String, ByVal nullText As String, ByVal falseValue As Object, ByVal trueValue As Object, ByVal allowNull As Boolean, ByVal nullValue As Object)
            Me.MappingName = mappingName
            Me.Width = width
            Me.Alignment = alignment
            Me.ReadOnly = [readOnly]
            Me.HeaderText = headerText
            Me.NullText = nullText
            _falseValue = falseValue
            _trueValue = trueValue
            Me.AllowNull = allowNull
            Me.NullValue = nullValue
        End Sub

        Protected Overrides Function GetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer) As Object
            Dim value As Object = PropertyDescriptor.GetValue(source.List(rowNum))
            If _trueValue.Equals(value) Then Return True
            If _falseValue.Equals(value) Then Return False
            Return value
        End Function

        ''' <summary>
        ''' Writes the value at once, and repaints the column, which Mono's grid does not do when its
        ''' cells are set.
        ''' </summary>
        Protected Overrides Sub SetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal value As Object)
            PropertyDescriptor.SetValue(source.List(rowNum), If(True.Equals(value), _trueValue, If(False.Equals(value), _falseValue, value)))
            Invalidate()
        End Sub

        ' Mono's base column starts as if row 0 were being edited, from an empty state that it paints
        ' and commits; until this column's first edit, that edit is aborted.

        Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
            _edited = True
            MyBase.Edit(source, rowNum, bounds, [readOnly], displayText, cellIsVisible)
        End Sub

        Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            If Not _edited Then Abort(0)
            MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
        End Sub

        ''' <summary>
        ''' The value written here changes the row, whose handlers may end the grid's edit, which
        ''' commits again before the base column has closed this commit: that one is let pass.
        ''' </summary>
        Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
            If Not _edited Then Abort(0)
            If _committing Then Return True
            _committing = True
            Try
                Return MyBase.Commit(dataSource, rowNum)
            Finally
                _committing = False
            End Try
        End Function

    End Class

End Namespace
