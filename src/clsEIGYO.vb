Namespace clsEIGYO
    ''' <summary>
    ''' The business days, EIGYO, with each store's weather.
    ''' </summary>
    Public Class mclsEIGYO
        Public mintKAISYA As Integer
        Public mintTENPO As Integer
        Public mintYMD As Integer
        Public mstrTENKINM1 As String

        '******************************************************************
        '*　日付_3天気名称: the weather of the company, store and date set
        '*  above, into mstrTENKINM1. True when the day is found.
        '******************************************************************
        Public Function Fnc日付_３天気名称() As Boolean
            Dim row As DataRow = gobjCommDB.mdsDB.Tables("EIGYO").Rows.Find(New Object() {mintKAISYA, mintTENPO, mintYMD})
            If row Is Nothing Then Return False
            mstrTENKINM1 = row("TENKINM1")
            Return True
        End Function
    End Class
End Namespace
