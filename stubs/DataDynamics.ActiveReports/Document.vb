' Stand-in for the commercial ActiveReports engine (see README.md): the report's document, which
' prints its pages as text lines on standard output instead of to a printer.
Namespace DataDynamics.ActiveReports.Document

    Public Class Document
        Friend ReadOnly Pages As New List(Of List(Of String))

        Public Sub Print(ByVal showPrintDialog As Boolean, ByVal showPrintProgressDialog As Boolean)
            For n As Integer = 0 To Pages.Count - 1
                Console.WriteLine("Page " & (n + 1))
                For Each line As String In Pages(n)
                    Console.WriteLine(line)
                Next
            Next
        End Sub
    End Class

End Namespace
