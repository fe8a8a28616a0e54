Namespace KnowDotNet.KDNGrid

    ''' <summary>
    ''' A check box column over a text column: the cell holds falseValue or trueValue, and the grid
    ''' reads and takes False and True.
    ''' </summary>
    Public Class CGridCheckBoxStyle
        Inherits DataGridBoolColumn

        Public Sub New(ByVal mappingName As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal [readOnly] As Boolean, ByVal headerText As String, ByVal nullText As String, ByVal falseValue As Object, ByVal trueValue As Object, ByVal allowNull As Boolean, ByVal nullValue As Object)
            Me.MappingName = mappingName
            Me.Width = width
            Me.Alignment = alignment
            Me.ReadOnly = [readOnly]
            Me.HeaderText = headerText
            Me.NullText = nullText
            Me.FalseValue = falseValue
            Me.TrueValue = trueValue
            Me.AllowNull = allowNull
            Me.NullValue = nullValue
        End Sub

        Protected Overrides Function GetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer) As Object
            Dim value As Object = PropertyDescriptor.GetValue(source.List(rowNum))
            If TrueValue.Equals(value) Then Return True
            If FalseValue.Equals(value) Then Return False
            Return value
        End Function

        Protected Overrides Sub SetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal value As Object)
            PropertyDescriptor.SetValue(source.List(rowNum), If(True.Equals(value), TrueValue, If(False.Equals(value), FalseValue, value)))
        End Sub

    End Class

End Namespace
