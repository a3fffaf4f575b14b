' The program's globals are shared by all tests, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test writes its own data file, starts the program on it, shows the criteria window, sets
''' its boxes and options, presses 印刷 and reads the report printed on standard output.
''' </summary>
Public Class ReportTests
    ''' <summary>
    ''' KYAKU rows carrying AllDistricts or AllCustomers hold the totals the ratios divide by: store
    ''' 1's row of 16 customers, 16 last year, gives its footer 16 and 100.00%, and customer 1's 10
    ''' against that 16 gives 62.50%.
    ''' </summary>
    Private Const AllDistricts As Integer = 99999999
    Private Const AllCustomers As Long = 9999999999999999
    Private ReadOnly mds As New DataSet

    ' Store 1 (本店): district 1234567 with customers 1, 2 (all zero) and 3, district 2345678
    ' with customer 4, district 3456789 with only the all-zero customer 5.
    Public Sub New()
        ' Only the schema of the shipped data file is kept: Clear drops its rows but leaves the
        ' tables, columns and primary keys, so every test starts from the rows built below.
        mds.ReadXml(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MT2172.xml"))
        mds.Clear()
        mds.Tables("SETTING").Rows.Add(1, 0, "売上表", 7)
        Dim header = mds.Tables("HEADER").NewRow
        For n = 1 To 26
            header("NM" & n) = "見出し" & n
        Next
        mds.Tables("HEADER").Rows.Add(header)
        For n = 1 To 14
            mds.Tables("KOUMOKU").Rows.Add(n, "項目" & n, 0, 0)
        Next
        mds.Tables("RADIO").Rows.Add(1, 1, "集計", "顧客", "地区", "郵便", "ランク", "", "")
        mds.Tables("RADIO").Rows.Add(2, 1, "期間", "日次", "週", "月次", "4半期", "年次", "期間")
        mds.Tables("RADIO").Rows.Add(3, 0, "", "", "", "", "", "", "")
        mds.Tables("TENPOMF").Rows.Add(1, "本店")
        mds.Tables("KYAKUMF").Rows.Add(1, "顧客A")
        mds.Tables("ZIPMF").Rows.Add(1234567, "東京都", "千代田区  ")
        mds.Tables("EIGYO").Rows.Add(1, 1, 20261201, "晴れ")
        ' Columns by role, as the expected figures show: store, district, customer, then quantity,
        ' amount and gross profit for this year and for last year; customer 1's 25 over last
        ' year's 20 gives 125.00%, and its 250 over 1,000 gives 25.00%.
        Main(1, 1234567, 1, 25, 1000, 250, 20, 800, 0)
        Main(1, 1234567, 2, 0, 0, 0, 5, 50, 10)
        Main(1, 1234567, 3, 3, 2000, 500, 3, 2000, 500)
        Main(1, 2345678, 4, 22, 2000, 250, 22, 2000, 250)
        Main(1, 3456789, 5, 0, 0, 0, 1, 1, 1)
        mds.Tables("KYAKU").Rows.Add(1, AllDistricts, 1, 10, 8)
        mds.Tables("KYAKU").Rows.Add(1, 1234567, AllCustomers, 4, 2)
        mds.Tables("KYAKU").Rows.Add(1, 2345678, AllCustomers, 6, 0)
        mds.Tables("KYAKU").Rows.Add(1, AllDistricts, AllCustomers, 16, 16)
        ' TENPOTOTAL's quantity of 50 is what the quantity shares divide by: customer 1's 25 gives
        ' 50.00% and district 1234567's 28 gives 56.00%.
        mds.Tables("TENPOTOTAL").Rows.Add(1, 50, 5000, 1000)
    End Sub

    Private Sub Main(ByVal ParamArray values() As Object)
        mds.Tables("MAIN").Rows.Add(values)
    End Sub

    ''' <summary>
    ''' A flag of 1 or 2 shows the criterion's From box, and a toFlag of 1 then also shows its To
    ''' box.
    ''' </summary>
    Private Sub Koumoku(ByVal no As Integer, ByVal flag As Integer, ByVal toFlag As Integer)
        mds.Tables("KOUMOKU").Rows.Find(no)("FLAG") = flag
        mds.Tables("KOUMOKU").Rows.Find(no)("TOTXTFLAG") = toFlag
    End Sub

    ''' <summary>
    ''' Store 99999 gets one MAIN row and its own KYAKU and TENPOTOTAL totals; the tests expect it
    ''' printed as 店舗合計.
    ''' </summary>
    Private Sub AddAllStores()
        Main(99999, 1234567, 1, 25, 1000, 250, 20, 800, 0)
        mds.Tables("KYAKU").Rows.Add(99999, AllDistricts, AllCustomers, 20, 10)
        mds.Tables("TENPOTOTAL").Rows.Add(99999, 100, 10000, 2000)
    End Sub

    Private Shared Sub Choose(ByVal group As Integer, ByVal n As Integer)
        ' Controls.Find searches into the group boxes by the name that Load gives each button;
        ' checking it fires CheckedChanged, which sets the group's gintRbnFlag.
        CType(gFrm顧客範囲.Controls.Find("rbn" & group & n, True)(0), RadioButton).Checked = True
    End Sub

    ' Starts the program on this test's data and shows the criteria window.
    Private Sub Open()
        Dim strFile = IO.Path.GetTempFileName
        ' Written with its schema so that the primary keys Rows.Find needs survive; the file can
        ' be deleted at once because clsCommDB reads it whole.
        mds.WriteXml(strFile, XmlWriteMode.WriteSchema)
        sub初期処理(strFile)
        IO.File.Delete(strFile)
        gFrm顧客範囲.Show()
        ' Every test reports the day of the only EIGYO row unless its setup changes this box.
        gFrm顧客範囲.txt日付From.Text = "2026/12/01"
    End Sub

    ' Presses 印刷 and returns the lines printed, after setup has set the window.
    Private Function Print(Optional ByVal setup As Action = Nothing) As String()
        Open()
        If setup IsNot Nothing Then setup()
        Dim out As New IO.StringWriter
        Dim stdout = Console.Out
        ' Document.Print writes to standard output, so it is captured here; Finally restores the
        ' console and closes the window even when printing throws, so the next Open starts fresh.
        Console.SetOut(out)
        Try
            gFrm顧客範囲.btn印刷.PerformClick()
        Finally
            Console.SetOut(stdout)
            gFrm顧客範囲.Close()
        End Try
        Return out.ToString.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Shared Function Lines(ByVal printed() As String, ByVal section As String) As String()
        ' The section name is the text before the first tab, so a shaded Detail line still
        ' matches; StartsWith also matches other sections whose names begin with the same text.
        Return printed.Where(Function(l) l.Split(vbTab)(0).StartsWith(section)).ToArray
    End Function

    Private Shared Sub Has(ByVal line As String, ByVal ParamArray items() As String)
        For Each item In items
            ' Tabs around each item keep txtKMF_CD=1 from matching txtKMF_CD=12, and the tab
            ' appended to the line lets its last control match too.
            Assert.Contains(vbTab & item & vbTab, line & vbTab)
        Next
    End Sub

    Private Shared Sub HasNo(ByVal line As String, ByVal ParamArray names() As String)
        For Each name In names
            ' Checks by name and equals sign, since Emit leaves a hidden or empty control out of
            ' the line altogether.
            Assert.DoesNotContain(vbTab & name & "=", line)
        Next
    End Sub

    <Fact>
    Public Sub Start_ShowsTheRowsAndOptionGroupsOfTheDataFile()
        Koumoku(1, 1, 0)
        Koumoku(3, 1, 1)
        Koumoku(6, 2, 1)
        Open()
        With gFrm顧客範囲
            Assert.True(.txt店舗From.Visible)
            Assert.False(.txt店舗To.Visible)
            Assert.True(.txt日付To.Visible)
            Assert.True(.txt商品To.Visible)
            Assert.False(.txt分類From.Visible)
            ' Groups 1 and 2 have flag 1 and group 3 has 0; group 1's four non-empty names give
            ' four buttons.
            Assert.Equal({"集計", "期間"}, .Controls.OfType(Of GroupBox).Select(Function(g) g.Text))
            Assert.Equal(4, .Controls.OfType(Of GroupBox).First.Controls.Count)
            Assert.Equal(1, gintRbnFlag1)
            Choose(2, 3)
            Assert.Equal(3, gintRbnFlag2)
            .Close()
        End With
    End Sub

    <Fact>
    Public Sub CustomerRows_PrintTheirRatiosBookmarkAndShading()
        Dim printed = Print()
        Dim rows = Lines(printed, "Detail")
        Assert.Equal(3, rows.Length)
        Assert.StartsWith("Detail [White]" & vbTab, rows(0))
        Has(rows(0), "txtKMF_CD=1", "txtKMF_NM=顧客A", "txtKOSU_KOSU=25", "txtKOSU_K_POINT=2.5", "txtKOSU_KOUSEI=50.00%",
            "txtKOSU_ZENNEN=125.00%", "txtKYAKU_KYAKU=10", "txtKYAKU_KOUSEI=62.50%", "txtKYAKU_ZENNEN=125.00%",
            "txtKINGAKU_KINGAKU=1,000", "txtKINGAKU_K_TANKA=100", "txtKINGAKU_P_TANKA=40", "txtARARI_ARA=25.00%")
        ' The all-zero customer 2 is hidden and does not shift the shading.
        Assert.StartsWith("Detail [WhiteSmoke]" & vbTab, rows(1))
        Has(rows(1), "txtKMF_CD=3")
        Assert.StartsWith("Detail [White]" & vbTab, rows(2))
        Assert.Contains("Bookmark" & vbTab & "(店舗：1)本店\(顧客：1)顧客A", printed)
    End Sub

    <Theory>
    <InlineData(2, "地区 計", "1234567")>
    <InlineData(3, "郵便番号 計", "123-4567")>
    <InlineData(4, "ランク 計", "1234567")>
    Public Sub Subtotal_PrintsAFooterPerDistrictAndHidesAnAllZeroOne(ByVal mode As Integer, ByVal title As String, ByVal code As String)
        Dim footers = Lines(Print(Sub() Choose(1, mode)), "GrpFCHIKU")
        Assert.Equal(2, footers.Length)
        ' District 1234567 sums customers 1 to 3: quantity 25+0+3=28 and amount
        ' 1,000+0+2,000=3,000; its KYAKU row of 4 customers, 2 last year, gives 28/4=7.0 items,
        ' 3,000/4=750 per customer, 4/2=200.00% and 4/16=25.00%.
        Has(footers(0), "txtGroup=" & title, "txtCHIKU_CD=" & code, "txtCHIKU_KOSU_KOSU=28", "txtCHIKU_KINGAKU_KINGAKU=3,000",
            "txtCHIKU_KYAKU_KYAKU=4", "txtCHIKU_KOSU_K_POINT=7.0", "txtCHIKU_KYAKU_KOUSEI=25.00%", "txtCHIKU_KYAKU_ZENNEN=200.00%",
            "txtCHIKU_KINGAKU_K_TANKA=750", "txtCHIKU_KOSU_KOUSEI=56.00%")
        If mode = 3 Then Has(footers(0), "TextChiku=東京都千代田区") Else HasNo(footers(0), "TextChiku")
        ' Postal code 2345678 is not in ZIPMF, so its name stays empty.
        HasNo(footers(1), "TextChiku", "txtCHIKU_KYAKU_ZENNEN")
        ' District 2345678 had 0 customers last year, so its year-on-year ratio is blank, and
        ' 2,000/6 is cut to 333.
        Has(footers(1), "txtCHIKU_KYAKU_KYAKU=6", "txtCHIKU_KINGAKU_K_TANKA=333")
    End Sub

    <Fact>
    Public Sub Subtotal_PrintsNoDistrictFooterForCustomers()
        Dim printed = Print(Sub() Choose(1, 1))
        Assert.Empty(Lines(printed, "GrpFCHIKU"))
        Assert.Equal(3, Lines(printed, "Detail").Length)
    End Sub

    <Fact>
    Public Sub StoreFooter_TotalsTheStoreAndTheAllStorePage()
        AddAllStores()
        Dim printed = Print()
        Dim footers = Lines(printed, "GrpFTENPO")
        ' Store 1's 5,000 over its 16 customers is 312.5, printed as 312; its gross profit
        ' 250+500+250 equals TENPOTOTAL's 1,000, giving 100.00%.
        Has(footers(0), "txtTENPO_CD=1", "txtTENPO_NM=本店", "txtTENPO_KOSU_KOSU=50", "txtTENPO_KINGAKU_KINGAKU=5,000",
            "txtTENPO_KYAKU_KYAKU=16", "txtTENPO_KYAKU_ZENNEN=100.00%", "txtTENPO_KINGAKU_K_TANKA=312", "txtTENPO_ARARI_KOUSEI=100.00%")
        HasNo(footers(0), "txtTENPO_KOSU_KOUSEI", "txtTENPO_KYAKU_KOUSEI", "txtTENPO_KINGAKU_KOUSEI")
        ' For store 99999 the quantity 25 is its MAIN row, not TENPOTOTAL's 100, while the 12.50%
        ' is 250 of TENPOTOTAL's 2,000.
        Has(footers(1), "txtTENPO_NM=店舗合計", "txtTENPO_KOSU_KOSU=25", "txtTENPO_KYAKU_KYAKU=20", "txtTENPO_ARARI_KOUSEI=12.50%")
        HasNo(footers(1), "txtTENPO_CD")
        Dim header = Lines(printed, "GrpHTENPO")(1)
        Has(header, "lblH_TENPO_NM=店舗合計")
        HasNo(header, "lblH_TENPO_CD")
    End Sub

    <Fact>
    Public Sub PageHeader_PrintsTitleHeadingsAndPageNumbers()
        AddAllStores()
        Dim printed = Print(Sub() Choose(2, 2))
        Assert.Equal({"Page 1", "Page 2"}, printed.Where(Function(l) l.StartsWith("Page ")))
        Has(Lines(printed, "PageHeader")(0), "txtPGMID=MT2172", "txtSEQ=7", "txtHead=売上表（週）", "txtPage=1", "txtTotalPage=2")
        Has(Lines(printed, "GrpHTENPO")(0), "lblH1=見出し1", "lblH26=見出し26", "lblH_TENPO_CD=1")
        Assert.Matches("lblDATE=印字日時 : \d{4}年\d\d月\d\d日 \d\d:\d\d:\d\d", printed(1))

        ' With TOTALPAGE set to 1, the page number and Label5 are expected not to print.
        mds.Tables("SETTING").Rows(0)("TOTALPAGE") = 1
        Dim first = Lines(Print(Sub() Choose(2, 6)), "PageHeader")(0)
        Has(first, "txtHead=売上表（期間）", "txtTotalPage=1")
        HasNo(first, "txtPage", "Label5")
    End Sub

    <Fact>
    Public Sub Criteria_PrintTheSetBoxesAndTheChosenOptions()
        Koumoku(1, 1, 0)
        Koumoku(3, 1, 1)
        Koumoku(6, 2, 1)
        mds.Tables("KOUMOKU").Rows.Find(6)("NAME") = "*商品"
        Dim header = Lines(Print(Sub()
                                     gFrm顧客範囲.txt店舗From.Text = "1"
                                     gFrm顧客範囲.txt日付To.Text = "2026/12/31"
                                     gFrm顧客範囲.txt商品From.Text = "A"
                                     gFrm顧客範囲.txt商品To.Text = "B"
                                     Choose(1, 2)
                                 End Sub), "GrpHTENPO")(0)
        ' Only shown criteria print, renumbered from 1: items 1, 3 and 6 become lbl1 to lbl3, item
        ' 6's leading asterisk is dropped, and item 1, with no To box, gets no ～ or To.
        Has(header, "lbl1=項目1", "lbl1From=1", "lbl2=項目3", "lbl2From=2026/12/01", "lbl2Kara=～", "lbl2To=2026/12/31",
            "lbl3=商品", "lbl3From=A", "lbl3To=B", "lbl11=集計  地区", "lbl12=期間  日次")
        HasNo(header, "lbl1Kara", "lbl1To", "lbl4", "lbl13")
    End Sub

    <Fact>
    Public Sub Criteria_PrintNoMoreThanTen()
        For n = 1 To 14
            Koumoku(n, 1, 0)
        Next
        Dim header = Lines(Print(), "GrpHTENPO")(0)
        Has(header, "lbl10=項目10")
        Assert.DoesNotContain("=項目11", header)
    End Sub

    <Fact>
    Public Sub Weather_PrintsOnDailyReportsOnly()
        Has(Lines(Print(), "GrpHTENPO")(0), "lblTENKI=天候 : 晴れ")
        ' The weather prints only for a daily report on a date found in EIGYO: another day has no
        ' row, a hyphenated date is not read as that day, and button 3 of group 2 is not daily.
        HasNo(Lines(Print(Sub() gFrm顧客範囲.txt日付From.Text = "2026/12/02"), "GrpHTENPO")(0), "lblTENKI")
        HasNo(Lines(Print(Sub() gFrm顧客範囲.txt日付From.Text = "2026-12-01"), "GrpHTENPO")(0), "lblTENKI")
        HasNo(Lines(Print(Sub() Choose(2, 3)), "GrpHTENPO")(0), "lblTENKI")
    End Sub

    <Fact>
    Public Sub Progress_CountsTheRowsRead()
        Print()
        ' Maximum and value both end at 5, the number of MAIN rows read for store 1.
        Assert.Equal(5, gcntFP.pbrFP.Maximum)
        Assert.Equal(5, gcntFP.pbrFP.Value)
    End Sub

    <Fact>
    Public Sub Ratios_AreBlankWhenALookupRowIsMissingOrAFigureIsZero()
        Dim rows = Lines(Print(), "Detail")
        ' Customer 1 has no last-year gross profit; customer 3 has no KYAKU row.
        HasNo(rows(0), "txtARARI_ZENNEN")
        HasNo(rows(1), "txtKYAKU_KYAKU", "txtKOSU_K_POINT", "txtKYAKU_KOUSEI", "txtKYAKU_ZENNEN", "txtKINGAKU_K_TANKA")
        ' 2,000 over 3 items is truncated, not rounded.
        Has(rows(1), "txtKINGAKU_P_TANKA=666", "txtKOSU_ZENNEN=100.00%")
    End Sub

End Class
