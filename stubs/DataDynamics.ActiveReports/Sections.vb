' Stand-in for the commercial ActiveReports engine (see README.md): the report's sections and
' controls, with only the members that the project calls. They hold what the layout gives them and
' what the report's code sets; ActiveReport.Run binds and prints them.
Namespace DataDynamics.ActiveReports

    Public Enum SummaryRunning
        None
        All
    End Enum

    Public Class Section
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)
        Public ReadOnly Property Controls As New List(Of ARControl)
        Public Property Visible As Boolean = True
        Public Property BackColor As Color
        Friend Name As String
        Friend ReadOnly Bookmarks As New List(Of String)

        Public Sub AddBookmark(ByVal text As String)
            Bookmarks.Add(text)
        End Sub

        Friend Sub RaiseFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class PageHeader : Inherits Section : End Class
    Public Class Detail : Inherits Section : End Class
    Public Class GroupFooter : Inherits Section : End Class
    Public Class PageFooter : Inherits Section : End Class

    Public Class GroupHeader
        Inherits Section
        Friend DataField As String
        Friend NewPageBefore As Boolean
        ' Index of the current group's first record, for the SubTotals summed over this group.
        Friend Start As Integer
    End Class

    Public Class ARControl
        Public Property Text As String
        Public Property Visible As Boolean
        Public Property Left As Single
        Public Property SummaryRunning As SummaryRunning
        Friend Name, DataField, OutputFormat, SummaryType, SummaryGroup As String
    End Class

    Public Class Label : Inherits ARControl : End Class
    Public Class TextBox : Inherits ARControl : End Class
    Public Class Line : Inherits ARControl : End Class

End Namespace
