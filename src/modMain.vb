''' <summary>
''' The program's globals, which the criteria window and the report read, the master name lookups
''' and the start.
''' </summary>
Module modMain

    Public Structure FromToData
        Dim intI As Integer
        Dim strFrom As String
        Dim strTo As String
    End Structure

    ''' <summary>
    ''' Holds the 26 report heading names that sub初期処理 copies from HEADER's columns NM1 to NM26;
    ''' only element 1 of gudt帳票ヘッダー項目Data is ever filled.
    ''' </summary>
    Public Structure 帳票ヘッダー項目Data
        Dim mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5, mstrHeaderNm6 As String
        Dim mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10, mstrHeaderNm11, mstrHeaderNm12 As String
        Dim mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15, mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18 As String
        Dim mstrHeaderNm19, mstrHeaderNm20, mstrHeaderNm21, mstrHeaderNm22, mstrHeaderNm23, mstrHeaderNm24 As String
        Dim mstrHeaderNm25, mstrHeaderNm26 As String
    End Structure

    ''' <summary>
    ''' One option group, read from a RADIO row: a mintFlag of 1 makes the criteria window draw it
    ''' with mstrGbxNm as its caption, and each non-empty mstrchkNm becomes a button whose position,
    ''' 1 to 6, is what the group's gintRbnFlag gets when that button is chosen.
    ''' </summary>
    Public Structure ラジオボックス項目Data
        Dim mintFlag As Integer
        Dim mstrGbxNm As String
        Dim mstrchkNm1, mstrchkNm2, mstrchkNm3, mstrchkNm4, mstrchkNm5, mstrchkNm6 As String
    End Structure

    ''' <summary>
    ''' Set once by sub初期処理; every table read and master lookup goes through its DataSet, so it must
    ''' exist before the window is shown or any lookup runs.
    ''' </summary>
    Public gobjCommDB As clsCommDB
    ''' <summary>
    ''' These three tables, gobjZipmf, gobjEigyo and gcntFP are assigned only when 印刷 is pressed,
    ''' and anew on each press.
    ''' </summary>
    Public gdtbMain As DataTable
    Public gdtbKyaku As DataTable
    Public gdtbTenpoTotal As DataTable
    Public gobjZipmf As clsZIPMF.mclsZIPMF
    Public gobjEigyo As clsEIGYO.mclsEIGYO
    Public gcntFP As cntFP
    Public gFrm顧客範囲 As frm顧客範囲

    Public gstrPGMID As String
    Public gstrVER As String
    Public gintIni会社 As Integer
    Public gintIniTotalPage As Integer
    Public gHeaderTitle As String
    ''' <summary>
    ''' Position, 1 to 6, of the chosen button in option groups 1 to 3; showing the window checks
    ''' button 1 of each drawn group, which sets its flag to 1, while a group with flag 0 is never
    ''' drawn and its flag keeps its last value.
    ''' </summary>
    Public gintRbnFlag1 As Integer
    Public gintRbnFlag2 As Integer
    Public gintRbnFlag3 As Integer
    ''' <summary>
    ''' Both arrays are used from index 1, so element 0 stays empty; RADIO's NO indexes the second
    ''' one, so a NO above 3 throws IndexOutOfRangeException.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(1) As 帳票ヘッダー項目Data
    Public gudtラジオボックス項目Data(3) As ラジオボックス項目Data

    <STAThread()>
    Public Sub Main(ByVal args() As String)
        ' The first argument, when given, names the data file; otherwise MT2172.xml beside the
        ' executable is read.
        If args.Length > 0 Then
            sub初期処理(args(0))
        Else
            sub初期処理(IO.Path.Combine(Application.StartupPath, "MT2172.xml"))
        End If
        Application.Run(gFrm顧客範囲)
    End Sub

    '******************************************************************
    '*　初期処理: the data file is read and the globals set from its
    '*  SETTING, HEADER and RADIO tables, then the criteria window made.
    '******************************************************************
    Public Sub sub初期処理(ByVal strFile As String)
        gobjCommDB = New clsCommDB(strFile)
        gstrPGMID = "MT2172"
        gstrVER = GetType(modMain).Assembly.GetName.Version.ToString
        ' Rows(0) throws IndexOutOfRangeException when SETTING or HEADER is empty, and each Object
        ' is converted implicitly, so a DBNull in one of these fields throws InvalidCastException.
        With gobjCommDB.mdsDB.Tables("SETTING").Rows(0)
            gintIni会社 = .Item("KAISYA")
            gintIniTotalPage = .Item("TOTALPAGE")
            gHeaderTitle = .Item("TITLE")
        End With
        With gobjCommDB.mdsDB.Tables("HEADER").Rows(0)
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm1 = .Item("NM1")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm2 = .Item("NM2")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm3 = .Item("NM3")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm4 = .Item("NM4")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm5 = .Item("NM5")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm6 = .Item("NM6")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm7 = .Item("NM7")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm8 = .Item("NM8")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm9 = .Item("NM9")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm10 = .Item("NM10")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm11 = .Item("NM11")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm12 = .Item("NM12")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm13 = .Item("NM13")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm14 = .Item("NM14")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm15 = .Item("NM15")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm16 = .Item("NM16")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm17 = .Item("NM17")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm18 = .Item("NM18")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm19 = .Item("NM19")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm20 = .Item("NM20")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm21 = .Item("NM21")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm22 = .Item("NM22")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm23 = .Item("NM23")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm24 = .Item("NM24")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm25 = .Item("NM25")
            gudt帳票ヘッダー項目Data(1).mstrHeaderNm26 = .Item("NM26")
        End With
        ' Each row fills the group its NO names; a repeated NO overwrites the earlier row's
        ' values.
        For Each row As DataRow In gobjCommDB.mdsDB.Tables("RADIO").Rows
            With gudtラジオボックス項目Data(row("NO"))
                .mintFlag = row("FLAG")
                .mstrGbxNm = row("GBXNM")
                .mstrchkNm1 = row("CHKNM1")
                .mstrchkNm2 = row("CHKNM2")
                .mstrchkNm3 = row("CHKNM3")
                .mstrchkNm4 = row("CHKNM4")
                .mstrchkNm5 = row("CHKNM5")
                .mstrchkNm6 = row("CHKNM6")
            End With
        Next
        ' Made last, because its Load, which runs when the form is first shown, reads KOUMOKU,
        ' gHeaderTitle and the option groups set above.
        gFrm顧客範囲 = New frm顧客範囲
    End Sub

    '******************************************************************
    '*　店舗名称取得: the store's name from TENPOMF, "" when missing
    '******************************************************************
    Public Function gFnc店舗名称取得(ByVal intTenpo As Integer) As String
        ' Rows.Find searches by the primary key that the schema in the data file gives TENPOMF;
        ' without a key it throws MissingPrimaryKeyException.
        Dim row As DataRow = gobjCommDB.mdsDB.Tables("TENPOMF").Rows.Find(intTenpo)
        If row Is Nothing Then Return ""
        Return row("NM")
    End Function

    '******************************************************************
    '*　顧客名称取得: the customer's name from KYAKUMF, "" when missing
    '******************************************************************
    Public Function gFnc顧客名称取得(ByVal lngKyaku As Long) As String
        ' Same lookup against KYAKUMF's key; a missing code gives an empty name rather than an
        ' error.
        Dim row As DataRow = gobjCommDB.mdsDB.Tables("KYAKUMF").Rows.Find(lngKyaku)
        If row Is Nothing Then Return ""
        Return row("NM")
    End Function

End Module
