Namespace KnowDotNet.KDNGrid

    ''' <summary>
    ''' A column edited through a ComboBox of fixed values, cgCombo, which is shown over the cell
    ''' being edited. Its text goes into the cell when the grid commits the edit.
    ''' </summary>
    Public Class CGridComboBoxStyle
        Inherits DataGridTextBoxColumn

        ''' <summary>
        ''' The combo has no parent until the first Edit gives it the grid's TextBox parent. It
        ''' stays hidden until then and whenever no edit is open.
        ''' </summary>
        Public cgCombo As New ComboBox()

        Public Sub New(ByVal mappingName As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal headerText As String, ByVal nullText As String, ByVal items() As String, ByVal style As ComboBoxStyle)
            Me.MappingName = mappingName
            Me.Width = width
            Me.Alignment = alignment
            Me.HeaderText = headerText
            Me.NullText = nullText
            cgCombo.DropDownStyle = style
            cgCombo.Items.AddRange(items)
            cgCombo.Visible = False
        End Sub

        Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
            ' The base Edit runs first because it places the TextBox, whose Parent becomes the
            ' combo's parent on the next line.
            MyBase.Edit(source, rowNum, bounds, [readOnly], displayText, cellIsVisible)
            cgCombo.Parent = TextBox.Parent
            cgCombo.Location = bounds.Location
            cgCombo.Width = bounds.Width
            cgCombo.Text = CStr(GetColumnValueAtRow(source, rowNum))
            ' For a read-only or scrolled-out cell the combo stays hidden, so Commit skips it and
            ' only the base commit of the TextBox runs.
            cgCombo.Visible = cellIsVisible AndAlso Not [readOnly]
            cgCombo.BringToFront()
        End Sub

        Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
            If cgCombo.Visible Then
                cgCombo.Visible = False
                ' TextBox.Text is copied first, so the base Commit on the last line reads the same
                ' text and does not write back an older value.
                TextBox.Text = cgCombo.Text
                ' The value is written only when the text differs from the stored value. For
                ' example, reopening a cell that holds "USD" and leaving "USD" leaves the row
                ' untouched.
                If cgCombo.Text <> CStr(GetColumnValueAtRow(dataSource, rowNum)) Then
                    SetColumnValueAtRow(dataSource, rowNum, cgCombo.Text)
                End If
            End If
            Return MyBase.Commit(dataSource, rowNum)
        End Function

    End Class

End Namespace
