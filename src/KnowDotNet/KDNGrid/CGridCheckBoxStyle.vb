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

    End Class

End Namespace
