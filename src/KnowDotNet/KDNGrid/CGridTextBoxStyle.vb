Namespace KnowDotNet.KDNGrid

    ''' <summary>
    ''' A text column. A width of 0 keeps the column hidden.
    ''' </summary>
    Public Class CGridTextBoxStyle
        Inherits DataGridTextBoxColumn

        Public Sub New(ByVal mappingName As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal [readOnly] As Boolean, ByVal headerText As String, ByVal nullText As String, ByVal format As String)
            Me.MappingName = mappingName
            ' The width is in pixels. The header and the cells take this width, so 0 leaves
            ' nothing of the column to see.
            Me.Width = width
            Me.Alignment = alignment
            Me.ReadOnly = [readOnly]
            Me.HeaderText = headerText
            Me.NullText = nullText
            ' The format string applies only to values that implement IFormattable; for example,
            ' "N2" shows 1234.5 as 1,234.50 under an English culture.
            Me.Format = format
        End Sub

    End Class

End Namespace
