''' <summary>
''' The program's database: the data file, a DataSet written with its schema, so that its tables
''' come with their types and primary keys.
''' </summary>
Public Class clsCommDB
    Public mdsDB As New DataSet
    Public mintPrintSEQ_999 As Integer

    Public Sub New(ByVal strFile As String)
        mdsDB.ReadXml(strFile)
        mintPrintSEQ_999 = mdsDB.Tables("SETTING").Rows(0).Item("PRINTSEQ")
    End Sub
End Class
