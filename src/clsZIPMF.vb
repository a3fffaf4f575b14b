Namespace clsZIPMF
    ''' <summary>
    ''' The postal code master, ZIPMF.
    ''' </summary>
    Public Class mclsZIPMF
        Public Structure Data
            Dim mintCD As Integer
            Dim mstrNM1 As String
            Dim mstrNM2 As String
        End Structure

        Public mudtZIPMF() As Data

        '******************************************************************
        '*　郵便番号取得: finds mudtZIPMF(0).mintCD and fills its two names.
        '*  True when the code is found.
        '******************************************************************
        Public Function fnc郵便番号_get() As Boolean
            Dim row As DataRow = gobjCommDB.mdsDB.Tables("ZIPMF").Rows.Find(mudtZIPMF(0).mintCD)
            If row Is Nothing Then Return False
            mudtZIPMF(0).mstrNM1 = row("NM1")
            mudtZIPMF(0).mstrNM2 = row("NM2")
            Return True
        End Function
    End Class
End Namespace
