Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
''' <summary>
''' This report lists each store's sales per customer, filled row by row from gdtbMain in FetchData.
''' It prints district, postal code or rank subtotals and a store total. Ratios are computed in code
''' against gdtbKyaku and gdtbTenpoTotal.
''' </summary>
Public Class RptMT2172_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Index into gdtbMain of the next row FetchData will read. It starts at 0 and advances once
    ''' for every fetched row, hidden or not. After the last row it equals mintDetailMax, and the
    ''' next fetch ends the data.
    ''' </summary>
    Dim mintI As Integer = 0
    ''' <summary>
    ''' Banding counter read by Detail_Format. Only rows that print advance it, and both group
    ''' footers put it back to 1. The colour pattern therefore restarts after every subtotal and
    ''' every store total.
    ''' </summary>
    Dim mintStripe As Integer = 1
    Dim mintGyo As Integer
    Dim mintDataMax As Integer
    ''' <summary>
    ''' This is captured once, when the report object is created. FetchData stops at this count, so
    ''' rows added to gdtbMain afterwards are never printed.
    ''' </summary>
    Dim mintDetailMax As Integer = gdtbMain.Rows.Count
    Dim mintMaxPage As Integer
    Dim mintPage As Integer
    Dim mbln1LinePrint As Boolean

    ''' <summary>
    ''' The gdtbMain row that FetchData read last. Subアイテム_DataSet takes every detail value from
    ''' this field instead of a parameter, so FetchData must assign it before calling that sub.
    ''' </summary>
    Dim mRow_Main As DataRow
    ''' <summary>
    ''' These four values are the choices for gintRbnFlag1. DataInitialize uses them to show or hide
    ''' the district footer and set its title. FetchData uses them to choose how CHIKU_CD is
    ''' written: a plain number, a postal code with a hyphen, or a short rank number.
    ''' </summary>
    Private Const C_顧客 As Integer = 1
    Private Const C_地区 As Integer = 2
    Private Const C_郵便番号 As Integer = 3
    Private Const C_ﾗﾝｸ As Integer = 4

    ''' <summary>
    ''' Store code that both footers use as the first key part for gdtbKyaku and gdtbTenpoTotal.
    ''' Each footer's Format handler sets it from the header label just before calling its DataSet
    ''' sub, so no lookup depends on a value left by an earlier event.
    ''' </summary>
    Dim mintTenpo_T As Integer
    ''' <summary>
    ''' Scratch amounts shared by two handlers. FetchData loads them from the row to decide whether
    ''' the detail prints. GrpFCHIKU_Format overwrites them with the footer totals to decide whether
    ''' the footer prints. Each handler sets all three before testing them.
    ''' </summary>
    Dim decKOSU As Decimal
    Dim decURKEI As Decimal
    Dim decSORI As Decimal
    Dim mintTenpo As Integer

    ''' <summary>
    ''' VB runs field initialisers such as mintDetailMax after MyBase.New and before the rest of
    ''' this constructor. gdtbMain must therefore already exist and hold its rows when the report is
    ''' created. InitializeReport then binds every section and control before any report event can
    ''' fire.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "ActiveReports Designer generated code"
    ''' <summary>
    ''' These sections are declared WithEvents, so the Handles clauses on Detail, GrpHTENPO,
    ''' GrpFCHIKU and GrpFTENPO take effect only once InitializeReport assigns the sections loaded
    ''' from the layout to these fields.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHCHIKU As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GrpFCHIKU As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH26 As DataDynamics.ActiveReports.Label
    Private lblH25 As DataDynamics.ActiveReports.Label
    Private lblH24 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Label19 As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_CD As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_NM As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lbl1 to lbl10, each with its Kara, From and To labels, are ten slots for search criteria.
    ''' sub検索条件設定処理 fills them in the order the criteria are kept. lbl11 to lbl13 take the
    ''' radio-button choices.
    ''' </summary>
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private Line5 As DataDynamics.ActiveReports.Line
    Private Line6 As DataDynamics.ActiveReports.Line
    Private Line7 As DataDynamics.ActiveReports.Line
    Private Line8 As DataDynamics.ActiveReports.Line
    Private Line9 As DataDynamics.ActiveReports.Line
    Private Line11 As DataDynamics.ActiveReports.Line
    Private Line12 As DataDynamics.ActiveReports.Line
    Private lbl13 As DataDynamics.ActiveReports.Label
    Private Line10 As DataDynamics.ActiveReports.Line
    Private lblTENKI As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Several Detail text boxes are read back as text in this class. Detail_Format builds its
    ''' bookmark from txtTENPO_KEY, txtKMF_CD and txtKMF_NM. Subグループ_DataSet reads txtCHIKU_KEY as
    ''' the district part of its lookup key.
    ''' </summary>
    Private txtKOSU_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_K_POINT As DataDynamics.ActiveReports.TextBox
    Private txtKOSU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtKMF_CD As DataDynamics.ActiveReports.TextBox
    Private txtKMF_NM As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KEY As DataDynamics.ActiveReports.TextBox
    Private txtZIPCD_KEY As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KEY As DataDynamics.ActiveReports.TextBox
    Private txtKYAKU_KYAKU As DataDynamics.ActiveReports.TextBox
    Private txtKYAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtKYAKU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtKINGAKU_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtKINGAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtKINGAKU_K_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtKINGAKU_P_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtKINGAKU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtARARI_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtARARI_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtARARI_ARA As DataDynamics.ActiveReports.TextBox
    Private txtARARI_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtRANK_KEY As DataDynamics.ActiveReports.TextBox
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private TextBox3 As DataDynamics.ActiveReports.TextBox
    Private TextBox4 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' The district footer's amount boxes, such as txtCHIKU_KOSU_KOSU and the Z_ boxes, are the
    ''' inputs of Subグループ_DataSet, which converts their text with CDec. The per-customer, share and
    ''' year-on-year boxes around them are what it writes.
    ''' </summary>
    Private txtCHIKU_ARARI_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_ARARI_ARA As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_ARARI_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_ARARI_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KINGAKU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KOSU_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KOSU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KOSU_K_POINT As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KOSU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KYAKU_KYAKU As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KYAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KYAKU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KINGAKU_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KINGAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KINGAKU_K_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_KINGAKU_P_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_CD As DataDynamics.ActiveReports.TextBox
    Private txtGroup As DataDynamics.ActiveReports.TextBox
    Private Line3 As DataDynamics.ActiveReports.Line
    Private txtCHIKU_Z_KOSU_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_Z_KINGAKU_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtCHIKU_Z_ARARI_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private TextChiku As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Sub店舗_DataSet works the same way on these store footer boxes. It reads the store totals and
    ''' Z_ totals from the text and writes the per-customer, per-item, share and year-on-year boxes.
    ''' </summary>
    Private txtTENPO_ARARI_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_ARARI_ARA As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_ARARI_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_ARARI_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KINGAKU_P_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KINGAKU_K_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KINGAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KINGAKU_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KYAKU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KYAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KYAKU_KYAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_K_POINT As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KOSU_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_CD As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_NM As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private txtTENPO_KINGAKU_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Z_KOSU_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Z_KINGAKU_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_Z_ARARI_ARAKIN As DataDynamics.ActiveReports.TextBox

    ''' <summary>
    ''' New calls this once. Every control field used by the event handlers is assigned here, so a
    ''' field left out of this list stays Nothing, and any handler that touches it fails.
    ''' </summary>
    Public Sub InitializeReport()
        ' Each cast below picks a control by its position in its section's Controls collection in
        ' this layout resource. Adding, removing or reordering controls in the layout shifts every
        ' later index, so a cast fails or binds the wrong control.
        Me.LoadLayout(Me.GetType, "MT2172.RptMT2172_Out.rpx")
        ' Sections are looked up by name, so a section renamed in the layout resource no longer
        ' matches. The control lookups below depend on position instead.
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GrpHTENPO = CType(Me.Sections("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHCHIKU = CType(Me.Sections("GrpHCHIKU"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GrpFCHIKU = CType(Me.Sections("GrpFCHIKU"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpFTENPO = CType(Me.Sections("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' Page header controls 0 to 11 include the program id, version, sequence, title and
        ' print-date boxes, and the page and total-page boxes that DataInitialize adjusts.
        Me.Label1 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtHead = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        ' GrpHTENPO holds 83 controls at indices 0 to 82. They include the headings lblH1 to
        ' lblH26 in a mixed order, the store code and name labels, the criteria labels, the lines,
        ' and lblTENKI last.
        Me.lblH5 = CType(Me.GrpHTENPO.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblH26 = CType(Me.GrpHTENPO.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblH25 = CType(Me.GrpHTENPO.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblH24 = CType(Me.GrpHTENPO.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(Me.GrpHTENPO.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblH22 = CType(Me.GrpHTENPO.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(Me.GrpHTENPO.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblH1 = CType(Me.GrpHTENPO.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.GrpHTENPO.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(Me.GrpHTENPO.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.GrpHTENPO.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.GrpHTENPO.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.GrpHTENPO.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.GrpHTENPO.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GrpHTENPO.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(Me.GrpHTENPO.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblH8 = CType(Me.GrpHTENPO.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblH7 = CType(Me.GrpHTENPO.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.GrpHTENPO.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.GrpHTENPO.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.GrpHTENPO.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.GrpHTENPO.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.GrpHTENPO.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.GrpHTENPO.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblH20 = CType(Me.GrpHTENPO.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.GrpHTENPO.Controls(25), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.GrpHTENPO.Controls(26), DataDynamics.ActiveReports.Line)
        Me.Label19 = CType(Me.GrpHTENPO.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_CD = CType(Me.GrpHTENPO.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_NM = CType(Me.GrpHTENPO.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.GrpHTENPO.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GrpHTENPO.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GrpHTENPO.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GrpHTENPO.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GrpHTENPO.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GrpHTENPO.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GrpHTENPO.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GrpHTENPO.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GrpHTENPO.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GrpHTENPO.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GrpHTENPO.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GrpHTENPO.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GrpHTENPO.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GrpHTENPO.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GrpHTENPO.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GrpHTENPO.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GrpHTENPO.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GrpHTENPO.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GrpHTENPO.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GrpHTENPO.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GrpHTENPO.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GrpHTENPO.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GrpHTENPO.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GrpHTENPO.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GrpHTENPO.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GrpHTENPO.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GrpHTENPO.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GrpHTENPO.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GrpHTENPO.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GrpHTENPO.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GrpHTENPO.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GrpHTENPO.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GrpHTENPO.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GrpHTENPO.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GrpHTENPO.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GrpHTENPO.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GrpHTENPO.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GrpHTENPO.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GrpHTENPO.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GrpHTENPO.Controls(69), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(Me.GrpHTENPO.Controls(70), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(Me.GrpHTENPO.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GrpHTENPO.Controls(72), DataDynamics.ActiveReports.Label)
        Me.Line5 = CType(Me.GrpHTENPO.Controls(73), DataDynamics.ActiveReports.Line)
        Me.Line6 = CType(Me.GrpHTENPO.Controls(74), DataDynamics.ActiveReports.Line)
        Me.Line7 = CType(Me.GrpHTENPO.Controls(75), DataDynamics.ActiveReports.Line)
        Me.Line8 = CType(Me.GrpHTENPO.Controls(76), DataDynamics.ActiveReports.Line)
        Me.Line9 = CType(Me.GrpHTENPO.Controls(77), DataDynamics.ActiveReports.Line)
        Me.Line11 = CType(Me.GrpHTENPO.Controls(78), DataDynamics.ActiveReports.Line)
        Me.Line12 = CType(Me.GrpHTENPO.Controls(79), DataDynamics.ActiveReports.Line)
        Me.lbl13 = CType(Me.GrpHTENPO.Controls(80), DataDynamics.ActiveReports.Label)
        Me.Line10 = CType(Me.GrpHTENPO.Controls(81), DataDynamics.ActiveReports.Line)
        Me.lblTENKI = CType(Me.GrpHTENPO.Controls(82), DataDynamics.ActiveReports.Label)
        ' Detail holds 25 controls at indices 0 to 24.
        Me.txtKOSU_KOSU = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU_ZENNEN = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU_K_POINT = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU_KOUSEI = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtKMF_CD = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtKMF_NM = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KEY = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtZIPCD_KEY = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KEY = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtKYAKU_KYAKU = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtKYAKU_ZENNEN = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtKYAKU_KOUSEI = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtKINGAKU_KINGAKU = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtKINGAKU_ZENNEN = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtKINGAKU_K_TANKA = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtKINGAKU_P_TANKA = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtKINGAKU_KOUSEI = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtARARI_ARAKIN = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtARARI_ZENNEN = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtARARI_ARA = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtARARI_KOUSEI = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtRANK_KEY = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.TextBox2 = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.TextBox3 = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.TextBox4 = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.TextBox)
        ' GrpFCHIKU holds 23 controls at indices 0 to 22, including its title box txtGroup, which
        ' DataInitialize rewrites.
        Me.txtCHIKU_ARARI_KOUSEI = CType(Me.GrpFCHIKU.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_ARARI_ARA = CType(Me.GrpFCHIKU.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_ARARI_ZENNEN = CType(Me.GrpFCHIKU.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_ARARI_ARAKIN = CType(Me.GrpFCHIKU.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KINGAKU_KOUSEI = CType(Me.GrpFCHIKU.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KOSU_KOSU = CType(Me.GrpFCHIKU.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KOSU_ZENNEN = CType(Me.GrpFCHIKU.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KOSU_K_POINT = CType(Me.GrpFCHIKU.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KOSU_KOUSEI = CType(Me.GrpFCHIKU.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KYAKU_KYAKU = CType(Me.GrpFCHIKU.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KYAKU_ZENNEN = CType(Me.GrpFCHIKU.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KYAKU_KOUSEI = CType(Me.GrpFCHIKU.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KINGAKU_KINGAKU = CType(Me.GrpFCHIKU.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KINGAKU_ZENNEN = CType(Me.GrpFCHIKU.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KINGAKU_K_TANKA = CType(Me.GrpFCHIKU.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_KINGAKU_P_TANKA = CType(Me.GrpFCHIKU.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_CD = CType(Me.GrpFCHIKU.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtGroup = CType(Me.GrpFCHIKU.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.Line3 = CType(Me.GrpFCHIKU.Controls(18), DataDynamics.ActiveReports.Line)
        Me.txtCHIKU_Z_KOSU_KOSU = CType(Me.GrpFCHIKU.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_Z_KINGAKU_KINGAKU = CType(Me.GrpFCHIKU.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtCHIKU_Z_ARARI_ARAKIN = CType(Me.GrpFCHIKU.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.TextChiku = CType(Me.GrpFCHIKU.Controls(22), DataDynamics.ActiveReports.TextBox)
        ' GrpFTENPO also holds 23 controls at indices 0 to 22, in an order different from the
        ' district footer, so the two lists cannot be copied onto each other.
        Me.txtTENPO_ARARI_KOUSEI = CType(Me.GrpFTENPO.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_ARARI_ARA = CType(Me.GrpFTENPO.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_ARARI_ZENNEN = CType(Me.GrpFTENPO.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_ARARI_ARAKIN = CType(Me.GrpFTENPO.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KINGAKU_P_TANKA = CType(Me.GrpFTENPO.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KINGAKU_K_TANKA = CType(Me.GrpFTENPO.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KINGAKU_ZENNEN = CType(Me.GrpFTENPO.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KINGAKU_KINGAKU = CType(Me.GrpFTENPO.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KYAKU_KOUSEI = CType(Me.GrpFTENPO.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KYAKU_ZENNEN = CType(Me.GrpFTENPO.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KYAKU_KYAKU = CType(Me.GrpFTENPO.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KOSU_KOUSEI = CType(Me.GrpFTENPO.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KOSU_K_POINT = CType(Me.GrpFTENPO.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KOSU_ZENNEN = CType(Me.GrpFTENPO.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KOSU_KOSU = CType(Me.GrpFTENPO.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_CD = CType(Me.GrpFTENPO.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_NM = CType(Me.GrpFTENPO.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(Me.GrpFTENPO.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.Line2 = CType(Me.GrpFTENPO.Controls(18), DataDynamics.ActiveReports.Line)
        Me.txtTENPO_KINGAKU_KOUSEI = CType(Me.GrpFTENPO.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Z_KOSU_KOSU = CType(Me.GrpFTENPO.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Z_KINGAKU_KINGAKU = CType(Me.GrpFTENPO.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_Z_ARARI_ARAKIN = CType(Me.GrpFTENPO.Controls(22), DataDynamics.ActiveReports.TextBox)
    End Sub
#End Region

#Region "ActiveReportｲﾍﾞﾝﾄ"
    ''' <summary>
    ''' ActiveReports raises DataInitialize before the first FetchData. The fields FetchData writes,
    ''' the header values and the criteria labels are therefore all in place before any row is read.
    ''' </summary>
    Private Sub RptMT2172_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        ' When gintIniTotalPage is 1, the page number and its label are hidden and the total-page
        ' box counts over all pages. Label6 is moved to a left position of 9.66.
        If gintIniTotalPage = 1 Then
            Me.Label6.Left = 9.66F
            Me.txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            Me.txtPage.Visible = False
            Me.Label5.Visible = False
        End If

        '******************************************************************
        '*  ﾍﾞｰｽ検索ｺﾝﾄﾛｰﾙ設定
        sub検索条件設定処理()
        '*  ﾍｯﾀﾞｰ項目設定処理
        subヘッダー項目設定処理()
        ' gintRbnFlag1 chooses the subtotal. A value of 1 prints customers with no district
        ' footer. Values 2 to 4 show the footer titled by district, postal code or rank, matching
        ' C_地区, C_郵便番号 and C_ﾗﾝｸ. Any other value leaves the footer as the layout has it.
        Select Case gintRbnFlag1
            Case C_顧客
                ' This sets only the starting state. GrpFCHIKU_Format decides again for each
                ' district whether the footer shows.
                GrpFCHIKU.Visible = False
            Case C_地区
                GrpFCHIKU.Visible = True
                ' The footer title set here goes with the CHIKU_CD format that FetchData picks for
                ' the same gintRbnFlag1 value. A new subtotal kind needs a case in both places.
                txtGroup.Text = "地区 計"
            Case C_郵便番号
                GrpFCHIKU.Visible = True
                txtGroup.Text = "郵便番号 計"
            Case C_ﾗﾝｸ
                GrpFCHIKU.Visible = True
                txtGroup.Text = "ランク 計"

        End Select

        ' FetchData and Subアイテム_DataSet write these fields by name, so every name they use must be
        ' added here first.
        With Me.Fields
            .Add("PGMID")   'ﾌﾟﾛｸﾞﾗﾑＩＤ
            .Add("VER")     'バージョン
            .Add("SEQ")     'シーケンス№
            .Add("DATE")    '印字日付
            .Add("TITLE")
            .Add("H_TENPO_CD")
            .Add("H_TENPO_NM")
            .Add("ZIPCD_KEY")
            .Add("CHIKU_KEY")
            .Add("RANK_KEY")
            .Add("TENPO_KEY")
            .Add("KOSU_KOSU")
            .Add("Z_KOSU_KOSU")
            .Add("KOSU_K_POINT")
            .Add("KOSU_ZENNEN")
            .Add("KOSU_KOUSEI")
            .Add("KYAKU_KYAKU")
            .Add("KYAKU_ZENNEN")
            .Add("KYAKU_KOUSEI")
            .Add("KINGAKU_KINGAKU")
            .Add("Z_KINGAKU_KINGAKU")
            .Add("KINGAKU_K_TANKA")
            .Add("KINGAKU_P_TANKA")
            .Add("KINGAKU_ZENNEN")
            .Add("KINGAKU_KOUSEI")
            .Add("ARARI_ARAKIN")
            .Add("Z_ARARI_ARAKIN")
            .Add("ARARI_ARA")
            .Add("ARARI_ZENNEN")
            .Add("ARARI_KOUSEI")
            .Add("KMF_CD")
            .Add("KMF_NM")
            .Add("CHIKU_CD")
            .Add("CHIKU_NM")
            .Add("TENPO_CD")
            .Add("TENPO_NM")

            ' The page and line counters and the one-line flag are reset each time data is
            ' initialised.
            mintPage = 0
            mintGyo = 0
            mbln1LinePrint = True

            'ﾍｯﾀﾞｰ項目
            .Item("PGMID").Value = gstrPGMID
            .Item("VER").Value = gstrVER
            ' The sequence number prints as a plain integer with no separators and at least one
            ' digit: 7 prints as 7 and 0 as 0.
            .Item("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
            ' The value is set once here and not per page, so every page of one run shows the same
            ' print time.
            .Item("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
            ' gintRbnFlag2 picks the period suffix of the title. Any value other than 1 to 6
            ' leaves TITLE unset.
            Select Case gintRbnFlag2
                ' Each case appends a fixed period suffix to gHeaderTitle. Value 1 is also the
                ' value for which GrpHTENPO_Format shows the weather line.
                Case 1
                    .Item("TITLE").Value = gHeaderTitle & "（日次）"
                Case 2
                    .Item("TITLE").Value = gHeaderTitle & "（週）"
                Case 3
                    .Item("TITLE").Value = gHeaderTitle & "（月次）"
                Case 4
                    .Item("TITLE").Value = gHeaderTitle & "（4半期）"
                Case 5
                    .Item("TITLE").Value = gHeaderTitle & "（年次）"
                Case 6
                    .Item("TITLE").Value = gHeaderTitle & "（期間）"
            End Select

        End With
        ' The progress bar maximum is the number of detail rows. FetchData advances element 1 as
        ' rows are read.
        gcntFP.mcntFPintPbar(0) = mintDetailMax

    End Sub
    ''' <summary>
    ''' Each call reads the next gdtbMain row into the report fields. mintI is the index of the row
    ''' to read next.
    ''' </summary>
    Private Sub RptMT2172_Out_FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs) Handles MyBase.FetchData

        ' With no rows, the first fetch ends the report.
        If mintI > mintDetailMax - 1 Then
            eArgs.EOF = True
        Else
            mRow_Main = gdtbMain.Rows(mintI)    '次の行を読み込む
            ' The three current-period amounts decide whether the row prints. CDec throws on
            ' DBNull, so these columns must hold numbers in every row.
            decKOSU = CDec(mRow_Main.Item("D_KOSU"))
            decURKEI = CDec(mRow_Main.Item("D_URKEI"))
            decSORI = CDec(mRow_Main.Item("D_SORI"))
            ' A customer row whose quantity, sales and gross profit are all zero is hidden but
            ' still consumed, and mintI still advances. Detail_Format skips hidden rows, so such
            ' rows do not shift the stripe pattern.
            If decKOSU = 0 And decURKEI = 0 And decSORI = 0 Then
                ' Visible belongs to the single Detail section shared by all rows, so both
                ' branches are needed. Without the True branch, every row after a hidden one would
                ' stay hidden too.
                Me.Detail.Visible = False
            Else
                Me.Detail.Visible = True
            End If
            ' Store and district keys are written without separators: a TENPO of 12 becomes 12.
            ' Detail_Format and Subグループ_DataSet read these values back as text, and
            ' Subグループ_DataSet converts the district key with CInt.
            Fields.Item("TENPO_KEY").Value = Format(mRow_Main.Item("TENPO"), "####0")
            Fields.Item("CHIKU_KEY").Value = Format(mRow_Main.Item("CHIKU"), "####0")

            ' A TENPO of 99999 marks the all-store total row. The header code label is hidden, the
            ' name prints as 店舗合計 and the footer code is blank. mintTenpo keeps the previous
            ' store's value.
            If CInt(mRow_Main.Item("TENPO")) = 99999 Then
                Fields.Item("H_TENPO_CD").Value = "99999"
                ' Nothing in this class sets the label visible again, so it stays hidden for any
                ' store header formatted after this row.
                lblH_TENPO_CD.Visible = False
                ' The same 店舗合計 text goes into the header and footer names, so the total block
                ' carries the same title at both ends.
                Fields.Item("H_TENPO_NM").Value = "店舗合計"
                Fields.Item("TENPO_CD").Value = ""
                Fields.Item("TENPO_NM").Value = "店舗合計"
            Else
                mintTenpo = CInt(mRow_Main.Item("TENPO"))
                Fields.Item("H_TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
                ' The header and footer names come from two separate calls to gFnc店舗名称取得 with the
                ' same code, so the store is named at the top and at the bottom of its block.
                Fields.Item("H_TENPO_NM").Value = gFnc店舗名称取得(CInt(mRow_Main.Item("TENPO")))
                Fields.Item("TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
                Fields.Item("TENPO_NM").Value = gFnc店舗名称取得(CInt(mRow_Main.Item("TENPO")))
            End If

            ' The name is cleared for every row, so a name found for an earlier postal code never
            ' carries over. When the postal lookup fails, it stays empty.
            Fields.Item("CHIKU_NM").Value = ""
            Select Case gintRbnFlag1
                ' In customer mode, CHIKU_CD is not written and keeps whatever value it last had.
                ' The district footer that would show it is hidden in this mode.
                Case C_顧客
                Case C_地区
                    ' District codes use the same plain integer format as CHIKU_KEY.
                    Fields.Item("CHIKU_CD").Value = Format(mRow_Main.Item("CHIKU"), "####0")
                Case C_郵便番号
                    ' Postal codes print as the first three characters, a hyphen, then the next
                    ' four. A CHIKU of 1234567 prints as 123-4567. Text shorter than seven
                    ' characters gives a shorter part after the hyphen.
                    Fields.Item("CHIKU_CD").Value = Mid(mRow_Main.Item("CHIKU").ToString, 1, 3) & "-" & Mid(mRow_Main.Item("CHIKU").ToString, 4, 4)

                    ' A fresh one-element array is put on gobjZipmf before each lookup. The code
                    ' is set in element 0 before fnc郵便番号_get runs, and the name is read back from
                    ' the same element.
                    gobjZipmf.mudtZIPMF = New clsZIPMF.mclsZIPMF.Data(0) {}
                    With gobjZipmf
                        ' The lookup gets CHIKU as an Integer, not the hyphenated text written to
                        ' CHIKU_CD.
                        .mudtZIPMF(0).mintCD = CInt(mRow_Main.Item("CHIKU"))
                        '- 存在するデータか確認する
                        If .fnc郵便番号_get() Then
                            ' The two name parts are joined and trailing spaces trimmed.
                            Fields.Item("CHIKU_NM").Value = RTrim(.mudtZIPMF(0).mstrNM1 & .mudtZIPMF(0).mstrNM2)
                        End If
                    End With
                Case C_ﾗﾝｸ
                    ' Ranks print with at least one digit and no separators: 3 prints as 3.
                    Fields.Item("CHIKU_CD").Value = Format(mRow_Main.Item("CHIKU"), "#0")
            End Select

            ' The customer code prints with no separators or leading zeros, and the same value is
            ' converted with CLng for the name lookup.
            Fields.Item("KMF_CD").Value = Format(mRow_Main.Item("KYAKU"), "############0")
            Fields.Item("KMF_NM").Value = gFnc顧客名称取得(CLng(mRow_Main.Item("KYAKU")))
            ' Subアイテム_DataSet reads mRow_Main, so it must follow that assignment. It also runs for
            ' hidden rows, whose fields are filled even though they do not print.
            Subアイテム_DataSet()
            mintI = mintI + 1
            ' Progress is updated after the index advances, so element 1 counts the rows read so
            ' far.
            gcntFP.mcntFPintPbar(1) = mintI
            gcntFP.cntsubFP_Disp(6)
            ' Clearing EOF tells ActiveReports that a record was supplied, so it calls FetchData
            ' again for the next one.
            eArgs.EOF = False
        End If
    End Sub
#End Region
    ''' <summary>
    ''' The Visible value tested here is the one FetchData set for this same record. Hidden zero
    ''' rows therefore add no bookmark and take no stripe colour.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        If Me.Detail.Visible = True Then
            ' The backslash splits the bookmark into a store level and a customer level in the
            ' bookmark tree. The store name is taken from the header label as it stands when this
            ' row is formatted.
            Detail.AddBookmark("(店舗：" & txtTENPO_KEY.Text & ")" & lblH_TENPO_NM.Text & "\(顧客：" & txtKMF_CD.Text & ")" & txtKMF_NM.Text)
            ' Odd counts print white and even counts print WhiteSmoke. The counter starts at 1, so
            ' each block of rows begins with white.
            If mintStripe Mod 2 = 0 Then
                Me.Detail.BackColor = System.Drawing.Color.WhiteSmoke
            Else
                Me.Detail.BackColor = System.Drawing.Color.White
            End If
            ' Only printed rows advance the counter. After rows shown white, WhiteSmoke and white,
            ' the next printed row is WhiteSmoke.
            mintStripe = mintStripe + 1
        End If
    End Sub

    Private Sub GrpFCHIKU_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFCHIKU.Format
        ' In VB a String compared with Nothing is also true for an empty string. A blank header
        ' code, as on the 店舗合計 pages, therefore maps to 99999, the TENPO value FetchData treats as
        ' the all-store row.
        If lblH_TENPO_CD.Text = Nothing Then
            mintTenpo_T = 99999
        Else
            ' CInt throws if the label holds text that is not a number.
            mintTenpo_T = CInt(lblH_TENPO_CD.Text)
        End If
        ' Footer amounts are read back from the text boxes the layout filled, so their text must
        ' convert to Decimal. CDec throws on an empty box.
        decKOSU = CDec(txtCHIKU_KOSU_KOSU.Text)
        decURKEI = CDec(txtCHIKU_KINGAKU_KINGAKU.Text)
        decSORI = CDec(txtCHIKU_ARARI_ARAKIN.Text)

        ' With no subtotal chosen (C_顧客) no district footer prints. Otherwise a district whose
        ' quantity, sales and gross profit all total zero is hidden, and its ratios are not computed.
        If gintRbnFlag1 = C_顧客 Or (decKOSU = 0 And decURKEI = 0 And decSORI = 0) Then
            ' The decision is made per district. With C_地区, some districts may show a subtotal and
            ' others not, depending on their totals.
            GrpFCHIKU.Visible = False
        Else
            ' Subグループ_DataSet reads the footer total boxes and mintTenpo_T, and both are set
            ' before this call.
            Subグループ_DataSet()
            GrpFCHIKU.Visible = True
        End If
        ' This restarts the stripe counter, so the first detail row after each subtotal prints
        ' white.
        mintStripe = 1
    End Sub
    Private Sub GrpFTENPO_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFTENPO.Format
        ' This is the same store-key rule as the district footer, so both footers look up the same
        ' rows.
        If lblH_TENPO_CD.Text = Nothing Then
            mintTenpo_T = 99999
        Else
            mintTenpo_T = CInt(lblH_TENPO_CD.Text)
        End If
        ' Unlike the district footer, the store footer is never hidden here, even when its totals
        ' are zero.
        Sub店舗_DataSet()
        mintStripe = 1
    End Sub
    Private Sub GrpHTENPO_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpHTENPO.Format
        ' Weather is shown only when gintRbnFlag2 is 1, the choice that titles the report 日次.
        If gintRbnFlag2 = 1 Then
            ' In daily mode the label is made visible for each store header. In other modes it
            ' keeps the visibility the layout gives it.
            Me.lblTENKI.Visible = True
            ' Clearing the text first stops the previous store's weather from showing under this
            ' store.
            Me.lblTENKI.Text = ""
            ' A blank store code, or a From date that is no number once its slashes are removed,
            ' leaves the weather label visible but empty.
            If lblH_TENPO_CD.Text.Trim = Nothing Or Not IsNumeric(Replace(gFrm顧客範囲.txt日付From.Text, "/", "")) Then
                Exit Sub
            End If
            ' The company, store and date are placed on the shared gobjEigyo object right before
            ' the weather call that follows.
            gobjEigyo.mintKAISYA = gintIni会社
            ' The blank case has already left the sub, but CInt still needs the code text to be
            ' numeric.
            gobjEigyo.mintTENPO = CInt(Me.lblH_TENPO_CD.Text)
            ' The From date text has its slashes removed and is read as one integer.
            gobjEigyo.mintYMD = CInt(Replace(gFrm顧客範囲.txt日付From.Text, "/", ""))
            ' Only the From date is used, whatever the To date is. When the call returns False,
            ' the label stays visible and empty.
            If gobjEigyo.Fnc日付_３天気名称 = True Then
                Me.lblTENKI.Text = "天候 : " & gobjEigyo.mstrTENKINM1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the quantity, customer, sales and gross profit fields for one customer row from
    ''' mRow_Main. Every ratio is blank when its numerator or denominator is zero or its lookup row
    ''' is missing.
    ''' </summary>
    Private Sub Subアイテム_DataSet()
        ' m is this customer's count from gdtbKyaku. It is reused below as the numerator of the
        ' customer share and the divisor of sales per customer.
        Dim m As Decimal
        Dim n As Decimal
        ' argTENPO_CD has one element for gdtbTenpoTotal, keyed by store. argTENPO_CHIKU has three
        ' elements for gdtbKyaku. Rows.Find needs exactly as many values as the table's primary
        ' key has columns.
        Dim argTENPO_CD(0) As Object
        Dim argTENPO_CHIKU(2) As Object
        Dim p_row As DataRow

        ' Counts and amounts print with thousands separators and at least one digit: 1234567
        ' prints as 1,234,567 and 0 as 0.
        Fields("KOSU_KOSU").Value = Format(mRow_Main.Item("D_KOSU"), "####,###,##0")
        ' The previous-year quantity is printed as it is and is also the divisor of KOSU_ZENNEN
        ' below.
        Fields("Z_KOSU_KOSU").Value = Format(mRow_Main.Item("ZD_KOSU"), "####,###,##0")

        argTENPO_CHIKU(0) = mRow_Main.Item("TENPO")
        argTENPO_CHIKU(1) = 99999999
        argTENPO_CHIKU(2) = mRow_Main.Item("KYAKU")
        ' gdtbKyaku is searched by a three-part key: store, the value 99999999, then customer. Its
        ' primary key must be those three columns in this order. Rows.Find returns Nothing when no
        ' row matches, and the field is then left blank.
        p_row = gdtbKyaku.Rows.Find(argTENPO_CHIKU)

        ' Quantity per customer needs this customer's count. A missing customer row leaves the
        ' field blank rather than failing.
        If p_row Is Nothing Then
            Fields("KOSU_K_POINT").Value = ""
        ElseIf CDec(mRow_Main.Item("D_KOSU")) = 0 Or CDec(p_row("D_KYAKU")) = 0 Then
            Fields("KOSU_K_POINT").Value = ""
        Else
            ' Quantity per customer, with one decimal: 25 items over 10 customers prints 2.5. A
            ' zero in either value gives a blank rather than 0 or a division error.
            Fields("KOSU_K_POINT").Value = Format(CDec(mRow_Main.Item("D_KOSU")) / CDec(p_row("D_KYAKU")), "#,##0.0")
        End If
        ' gdtbTenpoTotal holds the store totals that each share in this sub is taken against.
        argTENPO_CD(0) = mRow_Main.Item("TENPO")
        p_row = gdtbTenpoTotal.Rows.Find(argTENPO_CD)
        If p_row Is Nothing Then
            Fields("KOSU_KOUSEI").Value = ""
        ElseIf CDec(mRow_Main.Item("D_KOSU")) = 0 Or CDec(p_row("D_KOSU")) = 0 Then
            Fields("KOSU_KOUSEI").Value = ""
        Else
            ' Share of the store total, with two decimals: 250 of a store's 1,000 prints 25.00%.
            Fields("KOSU_KOUSEI").Value = Format(CDec(mRow_Main.Item("D_KOSU")) / CDec(p_row("D_KOSU")) * 100, "###0.00") & "%"
        End If

        If CDec(mRow_Main.Item("D_KOSU")) = 0 Or CDec(mRow_Main.Item("ZD_KOSU")) = 0 Then
            Fields("KOSU_ZENNEN").Value = ""
        Else
            ' Ratio to the previous year: 120 now against 100 last year prints 120.00%. A zero in
            ' either year leaves the field blank.
            Fields("KOSU_ZENNEN").Value = Format(CDec(mRow_Main.Item("D_KOSU")) / CDec(mRow_Main.Item("ZD_KOSU")) * 100, "###0.00") & "%"
        End If

        ' This repeats the earlier lookup with the same key, so p_row is the same customer row
        ' again.
        argTENPO_CHIKU(0) = mRow_Main.Item("TENPO")
        argTENPO_CHIKU(1) = 99999999
        argTENPO_CHIKU(2) = mRow_Main.Item("KYAKU")
        p_row = gdtbKyaku.Rows.Find(argTENPO_CHIKU)

        ' m carries this customer's count into the customer share and the per-customer unit price
        ' below. When the row is missing m is 0, which blanks both.
        If p_row Is Nothing Then
            Fields("KYAKU_KYAKU").Value = ""
            m = 0
            n = 0
        Else
            Fields("KYAKU_KYAKU").Value = Format(CDec(p_row("D_KYAKU")), "####,###,##0")
            m = CDec(p_row("D_KYAKU"))
            n = CDec(p_row("ZD_KYAKU"))
        End If

        argTENPO_CHIKU(0) = mRow_Main.Item("TENPO")
        argTENPO_CHIKU(1) = 99999999
        ' Setting the customer position to 9999999999999999 gives the same key the store footer
        ' uses for its customer count. That count is the denominator of this customer's share.
        argTENPO_CHIKU(2) = 9999999999999999
        p_row = gdtbKyaku.Rows.Find(argTENPO_CHIKU)
        If p_row Is Nothing Then
            Fields("KYAKU_KOUSEI").Value = ""
        ElseIf m = 0 Or CDec(p_row("D_KYAKU")) = 0 Then
            Fields("KYAKU_KOUSEI").Value = ""
        Else
            ' Customer share of the store: 5 customers out of a store count of 200 prints 2.50%.
            Fields("KYAKU_KOUSEI").Value = Format(m / CDec(p_row("D_KYAKU")) * 100, "###0.00") & "%"
        End If

        ' A third lookup with the customer key. This one supplies both this year's and last year's
        ' customer counts from a single row.
        argTENPO_CHIKU(0) = mRow_Main.Item("TENPO")
        argTENPO_CHIKU(1) = 99999999
        argTENPO_CHIKU(2) = mRow_Main.Item("KYAKU")
        p_row = gdtbKyaku.Rows.Find(argTENPO_CHIKU)
        If p_row Is Nothing Then
            Fields("KYAKU_ZENNEN").Value = ""
        Else
            If CDec(p_row("D_KYAKU")) = 0 Or CDec(p_row("ZD_KYAKU")) = 0 Then
                Fields("KYAKU_ZENNEN").Value = ""
            Else
                ' Customer count against last year's, from the same gdtbKyaku row: 12 against 10
                ' prints 120.00%.
                Fields("KYAKU_ZENNEN").Value = Format(CDec(p_row("D_KYAKU")) / CDec(p_row("ZD_KYAKU")) * 100, "###0.00") & "%"
            End If
        End If

        ' Sales and previous-year sales use the same separator format as quantity.
        Fields("KINGAKU_KINGAKU").Value = Format(mRow_Main.Item("D_URKEI"), "####,###,##0")
        Fields("Z_KINGAKU_KINGAKU").Value = Format(mRow_Main.Item("ZD_URKEI"), "####,###,##0")

        ' m comes from the customer row found above, and is 0 when that row was missing, which
        ' blanks sales per customer.
        If CDec(mRow_Main.Item("D_URKEI")) = 0 Or m = 0 Then
            Fields("KINGAKU_K_TANKA").Value = ""
        Else
            ' Sales per customer, truncated toward zero by Fix: 1,000 over 3 customers prints 333.
            Fields("KINGAKU_K_TANKA").Value = Format(Fix(CDec(mRow_Main.Item("D_URKEI")) / m), "####,###,##0")
        End If

        If CDec(mRow_Main.Item("D_URKEI")) = 0 Or CDec(mRow_Main.Item("D_KOSU")) = 0 Then
            Fields("KINGAKU_P_TANKA").Value = ""
        Else
            ' Sales per item, also truncated: 10,000 over 3 items prints 3,333.
            Fields("KINGAKU_P_TANKA").Value = Format(Fix((CDec(mRow_Main.Item("D_URKEI"))) / CDec(mRow_Main.Item("D_KOSU"))), "####,###,##0")
        End If

        argTENPO_CD(0) = mRow_Main.Item("TENPO")
        p_row = gdtbTenpoTotal.Rows.Find(argTENPO_CD)
        If p_row Is Nothing Then
            Fields("KINGAKU_KOUSEI").Value = ""
        ElseIf CDec(mRow_Main.Item("D_URKEI")) = 0 Or CDec(p_row("D_URKEI")) = 0 Then
            Fields("KINGAKU_KOUSEI").Value = ""
        Else
            ' The share of the store's sales uses the gdtbTenpoTotal row for this store.
            ' gdtbTenpoTotal is keyed by store alone.
            Fields("KINGAKU_KOUSEI").Value = Format(CDec(mRow_Main.Item("D_URKEI")) / CDec(p_row("D_URKEI")) * 100, "###0.00") & "%"
        End If
        ' Sales against last year: 1,500 against 1,200 prints 125.00%. A zero in either year
        ' leaves the field blank.
        If CDec(mRow_Main.Item("D_URKEI")) = 0 Or CDec(mRow_Main.Item("ZD_URKEI")) = 0 Then
            Fields("KINGAKU_ZENNEN").Value = ""
        Else
            Fields("KINGAKU_ZENNEN").Value = Format(CDec(mRow_Main.Item("D_URKEI")) / CDec(mRow_Main.Item("ZD_URKEI")) * 100, "###0.00") & "%"
        End If

        ' Gross profit may be negative. The single-section formats then print a minus sign, so a
        ' loss of 300 on sales of 1,200 gives a rate of -25.00%.
        Fields("ARARI_ARAKIN").Value = Format(mRow_Main.Item("D_SORI"), "####,###,##0")
        Fields("Z_ARARI_ARAKIN").Value = Format(mRow_Main.Item("ZD_SORI"), "####,###,##0")

        ' The rate divides by this year's sales, so a row with profit but no sales gets no rate.
        If CDec(mRow_Main.Item("D_SORI")) = 0 Or CDec(mRow_Main.Item("D_URKEI")) = 0 Then
            Fields("ARARI_ARA").Value = ""
        Else
            ' Gross profit rate on sales: 300 profit on 1,200 sales prints 25.00%.
            Fields("ARARI_ARA").Value = Format(CDec(mRow_Main.Item("D_SORI")) / CDec(mRow_Main.Item("D_URKEI")) * 100, "###0.00") & "%"
        End If

        ' Share of the store's gross profit: 300 of the store's 6,000 prints 5.00%.
        argTENPO_CD(0) = mRow_Main.Item("TENPO")
        p_row = gdtbTenpoTotal.Rows.Find(argTENPO_CD)
        If p_row Is Nothing Then
            Fields("ARARI_KOUSEI").Value = ""
        ElseIf CDec(mRow_Main.Item("D_SORI")) = 0 Or CDec(p_row("D_SORI")) = 0 Then
            Fields("ARARI_KOUSEI").Value = ""
        Else
            Fields("ARARI_KOUSEI").Value = Format(CDec(mRow_Main.Item("D_SORI")) / CDec(p_row("D_SORI")) * 100, "###0.00") & "%"
        End If

        ' Gross profit against last year's profit. It is blank when either year is zero, and
        ' negative when only one year made a loss.
        If CDec(mRow_Main.Item("D_SORI")) = 0 Or CDec(mRow_Main.Item("ZD_SORI")) = 0 Then
            Fields("ARARI_ZENNEN").Value = ""
        Else
            Fields("ARARI_ZENNEN").Value = Format(CDec(mRow_Main.Item("D_SORI")) / CDec(mRow_Main.Item("ZD_SORI")) * 100, "###0.00") & "%"
        End If

    End Sub

    ''' <summary>
    ''' Fills the district footer's derived fields from the footer's own totals. It runs only when
    ''' the footer is shown.
    ''' </summary>
    Private Sub Subグループ_DataSet()
        ' m holds the district's customer count, found further down, for the customer share and
        ' sales per customer.
        Dim m As Decimal
        Dim p_row As DataRow
        Dim argTENPO_CD(0) As Object
        Dim argCHIKU(2) As Object


        ' The store comes from the header label through mintTenpo_T. The district comes from the
        ' Detail's key box, which still holds the ended district's last row: mRow_Main already
        ' holds the next district's first row when this footer is formatted.
        argCHIKU(0) = mintTenpo_T
        ' txtCHIKU_KEY holds CHIKU written with no separators, so CInt reads back the same number.
        ' 1234567 gives 1234567 even in postal code mode, where only CHIKU_CD carries the hyphen.
        argCHIKU(1) = CInt(txtCHIKU_KEY.Text)
        ' The key is store, district and the value 9999999999999999. The row it finds supplies the
        ' district's customer count, the denominator for quantity per customer and sales per
        ' customer below.
        argCHIKU(2) = 9999999999999999
        p_row = gdtbKyaku.Rows.Find(argCHIKU)
        ' A district with no count row leaves quantity per customer blank. The share and
        ' year-on-year boxes are still computed from the footer totals.
        If p_row Is Nothing Then
            txtCHIKU_KOSU_K_POINT.Text = ""
        ElseIf CDec(txtCHIKU_KOSU_KOSU.Text) = 0 Or CDec(p_row("D_KYAKU")) = 0 Then
            txtCHIKU_KOSU_K_POINT.Text = ""
        Else
            ' District quantity per customer: 40 items over 16 customers prints 2.5.
            txtCHIKU_KOSU_K_POINT.Text = Format(CDec(txtCHIKU_KOSU_KOSU.Text) / CDec(p_row("D_KYAKU")), "#,##0.0")
        End If

        ' gdtbTenpoTotal is found by store alone, through mintTenpo_T.
        argTENPO_CD(0) = mintTenpo_T
        p_row = gdtbTenpoTotal.Rows.Find(argTENPO_CD)
        If p_row Is Nothing Then
            txtCHIKU_KOSU_KOUSEI.Text = ""
        ElseIf CDec(txtCHIKU_KOSU_KOSU.Text) = 0 Or CDec(p_row("D_KOSU")) = 0 Then
            txtCHIKU_KOSU_KOUSEI.Text = ""
        Else
            ' District share of the store's quantity: 400 of a store total of 1,000 prints 40.00%.
            txtCHIKU_KOSU_KOUSEI.Text = Format(CDec(txtCHIKU_KOSU_KOSU.Text) / CDec(p_row("D_KOSU")) * 100, "###0.00") & "%"
        End If

        ' Compared with last year's district quantity from the Z_ box: 300 against 250 prints
        ' 120.00%.
        If CDec(txtCHIKU_KOSU_KOSU.Text) = 0 Or CDec(txtCHIKU_Z_KOSU_KOSU.Text) = 0 Then
            txtCHIKU_KOSU_ZENNEN.Text = ""
        Else
            txtCHIKU_KOSU_ZENNEN.Text = Format(CDec(txtCHIKU_KOSU_KOSU.Text) / CDec(txtCHIKU_Z_KOSU_KOSU.Text) * 100, "###0.00") & "%"
        End If

        ' This repeats the first lookup's key to bring the district customer count into m and
        ' print it.
        argCHIKU(0) = mintTenpo_T
        argCHIKU(1) = CInt(txtCHIKU_KEY.Text)
        argCHIKU(2) = 9999999999999999
        p_row = gdtbKyaku.Rows.Find(argCHIKU)
        If p_row Is Nothing Then
            txtCHIKU_KYAKU_KYAKU.Text = ""
            ' Without a count row, m stays 0, which blanks both the customer share and sales per
            ' customer.
            m = 0
        Else
            txtCHIKU_KYAKU_KYAKU.Text = Format(CDec(p_row("D_KYAKU")), "####,###,##0")
            m = CDec(p_row("D_KYAKU"))
        End If


        argCHIKU(0) = mintTenpo_T
        ' The key here is the same one the store footer uses for its customer count, so the
        ' district's customer share is taken against the whole store.
        argCHIKU(1) = 99999999
        argCHIKU(2) = 9999999999999999
        p_row = gdtbKyaku.Rows.Find(argCHIKU)
        If p_row Is Nothing Then
            txtCHIKU_KYAKU_KOUSEI.Text = ""
        ElseIf m = 0 Or CDec(p_row("D_KYAKU")) = 0 Then
            txtCHIKU_KYAKU_KOUSEI.Text = ""
        Else
            ' District customers over store customers: 16 of 200 prints 8.00%.
            txtCHIKU_KYAKU_KOUSEI.Text = Format(m / CDec(p_row("D_KYAKU")) * 100, "###0.00") & "%"
        End If

        ' The same district key once more, now for this year's count against last year's, both
        ' from one row.
        argCHIKU(0) = mintTenpo_T
        argCHIKU(1) = CInt(txtCHIKU_KEY.Text)
        argCHIKU(2) = 9999999999999999
        p_row = gdtbKyaku.Rows.Find(argCHIKU)
        If p_row Is Nothing Then
            txtCHIKU_KYAKU_ZENNEN.Text = ""
        Else
            If CDec(p_row("D_KYAKU")) = 0 Or CDec(p_row("ZD_KYAKU")) = 0 Then
                txtCHIKU_KYAKU_ZENNEN.Text = ""
            Else
                txtCHIKU_KYAKU_ZENNEN.Text = Format(CDec(p_row("D_KYAKU")) / CDec(p_row("ZD_KYAKU")) * 100, "###0.00") & "%"
            End If
        End If

        If CDec(txtCHIKU_KINGAKU_KINGAKU.Text) = 0 Or m = 0 Then
            txtCHIKU_KINGAKU_K_TANKA.Text = ""
        Else
            ' District sales per customer, truncated by Fix; it is blank when no customer count
            ' was found.
            txtCHIKU_KINGAKU_K_TANKA.Text = Format(Fix(CDec(txtCHIKU_KINGAKU_KINGAKU.Text) / m), "####,###,##0")
        End If

        ' District sales per item, truncated like the detail value: 10,000 over 3 items prints
        ' 3,333.
        If CDec(txtCHIKU_KINGAKU_KINGAKU.Text) = 0 Or CDec(txtCHIKU_KOSU_KOSU.Text) = 0 Then
            txtCHIKU_KINGAKU_P_TANKA.Text = ""
        Else
            txtCHIKU_KINGAKU_P_TANKA.Text = Format(Fix(CDec(txtCHIKU_KINGAKU_KINGAKU.Text) / CDec(txtCHIKU_KOSU_KOSU.Text)), "####,###,##0")
        End If

        argTENPO_CD(0) = mintTenpo_T
        p_row = gdtbTenpoTotal.Rows.Find(argTENPO_CD)
        If p_row Is Nothing Then
            txtCHIKU_KINGAKU_KOUSEI.Text = ""
        ElseIf CDec(txtCHIKU_KINGAKU_KINGAKU.Text) = 0 Or CDec(p_row("D_URKEI")) = 0 Then
            txtCHIKU_KINGAKU_KOUSEI.Text = ""
        Else
            ' District share of store sales: 2,500 of 10,000 prints 25.00%.
            txtCHIKU_KINGAKU_KOUSEI.Text = Format(CDec(txtCHIKU_KINGAKU_KINGAKU.Text) / CDec(p_row("D_URKEI")) * 100, "###0.00") & "%"
        End If
        ' District sales against last year from the Z_ box. It is blank when either total is zero.
        If CDec(txtCHIKU_KINGAKU_KINGAKU.Text) = 0 Or CDec(txtCHIKU_Z_KINGAKU_KINGAKU.Text) = 0 Then
            txtCHIKU_KINGAKU_ZENNEN.Text = ""
        Else
            txtCHIKU_KINGAKU_ZENNEN.Text = Format(CDec(txtCHIKU_KINGAKU_KINGAKU.Text) / CDec(txtCHIKU_Z_KINGAKU_KINGAKU.Text) * 100, "###0.00") & "%"
        End If

        ' Gross profit rate on the district's sales, with a minus sign when the district made a
        ' loss.
        If CDec(txtCHIKU_ARARI_ARAKIN.Text) = 0 Or CDec(txtCHIKU_KINGAKU_KINGAKU.Text) = 0 Then
            txtCHIKU_ARARI_ARA.Text = ""
        Else
            txtCHIKU_ARARI_ARA.Text = Format(CDec(txtCHIKU_ARARI_ARAKIN.Text) / CDec(txtCHIKU_KINGAKU_KINGAKU.Text) * 100, "###0.00") & "%"
        End If

        argTENPO_CD(0) = mintTenpo_T
        p_row = gdtbTenpoTotal.Rows.Find(argTENPO_CD)
        If p_row Is Nothing Then
            txtCHIKU_ARARI_KOUSEI.Text = ""
        ElseIf CDec(txtCHIKU_ARARI_ARAKIN.Text) = 0 Or CDec(p_row("D_SORI")) = 0 Then
            txtCHIKU_ARARI_KOUSEI.Text = ""
        Else
            ' District share of the store's gross profit: 600 of 2,400 prints 25.00%.
            txtCHIKU_ARARI_KOUSEI.Text = Format(CDec(txtCHIKU_ARARI_ARAKIN.Text) / CDec(p_row("D_SORI")) * 100, "###0.00") & "%"
        End If

        ' District gross profit against last year's total from the Z_ box.
        If CDec(txtCHIKU_ARARI_ARAKIN.Text) = 0 Or CDec(txtCHIKU_Z_ARARI_ARAKIN.Text) = 0 Then
            txtCHIKU_ARARI_ZENNEN.Text = ""
        Else
            txtCHIKU_ARARI_ZENNEN.Text = Format(CDec(txtCHIKU_ARARI_ARAKIN.Text) / CDec(txtCHIKU_Z_ARARI_ARAKIN.Text) * 100, "###0.00") & "%"
        End If
    End Sub

    ''' <summary>
    ''' Fills the store footer's derived fields from the store totals shown in the footer.
    ''' </summary>
    Private Sub Sub店舗_DataSet()
        ' m is the store's customer count, the divisor for sales per customer.
        Dim m As Decimal
        Dim p_row As DataRow
        Dim argTENPO_CD(0) As Object
        Dim argTenpo(2) As Object

        ' This is the store's customer-count row, with 99999999 and 9999999999999999 in the last
        ' two key positions. It supplies the denominator for quantity per customer and sales per
        ' customer.
        argTenpo(0) = mintTenpo_T
        argTenpo(1) = 99999999
        argTenpo(2) = 9999999999999999
        p_row = gdtbKyaku.Rows.Find(argTenpo)
        ' With no store count row, quantity per customer, the customer count and sales per
        ' customer all end up blank.
        If p_row Is Nothing Then
            txtTENPO_KOSU_K_POINT.Text = ""
        ElseIf CDec(txtTENPO_KOSU_KOSU.Text) = 0 Or CDec(p_row("D_KYAKU")) = 0 Then
            txtTENPO_KOSU_K_POINT.Text = ""
        Else
            ' Store quantity per customer: 1,000 items over 400 customers prints 2.5.
            txtTENPO_KOSU_K_POINT.Text = Format(CDec(txtTENPO_KOSU_KOSU.Text) / CDec(p_row("D_KYAKU")), "#,##0.0")
        End If

        ' Quantity, customer and sales shares are always blank in the store footer. Only the gross
        ' profit share is looked up against gdtbTenpoTotal.
        txtTENPO_KOSU_KOUSEI.Text = ""

        ' Quantity against last year's store quantity: 1,100 against 1,000 prints 110.00%.
        If CDec(txtTENPO_KOSU_KOSU.Text) = 0 Or CDec(txtTENPO_Z_KOSU_KOSU.Text) = 0 Then
            txtTENPO_KOSU_ZENNEN.Text = ""
        Else
            txtTENPO_KOSU_ZENNEN.Text = Format(CDec(txtTENPO_KOSU_KOSU.Text) / CDec(txtTENPO_Z_KOSU_KOSU.Text) * 100, "###0.00") & "%"
        End If


        ' This is the same store key as the first lookup, repeated to bring the count into m and
        ' print it.
        argTenpo(0) = mintTenpo_T
        argTenpo(1) = 99999999
        argTenpo(2) = 9999999999999999
        p_row = gdtbKyaku.Rows.Find(argTenpo)
        If p_row Is Nothing Then
            txtTENPO_KYAKU_KYAKU.Text = ""
            m = 0
        Else
            txtTENPO_KYAKU_KYAKU.Text = Format(CDec(p_row("D_KYAKU")), "####,###,##0")
            m = CDec(p_row("D_KYAKU"))
        End If

        txtTENPO_KYAKU_KOUSEI.Text = ""

        ' Again the same key, this time for this year's customer count against last year's.
        argTenpo(0) = mintTenpo_T
        argTenpo(1) = 99999999
        argTenpo(2) = 9999999999999999
        p_row = gdtbKyaku.Rows.Find(argTenpo)
        If p_row Is Nothing Then
            txtTENPO_KYAKU_ZENNEN.Text = ""
        Else
            If CDec(p_row("D_KYAKU")) = 0 Or CDec(p_row("ZD_KYAKU")) = 0 Then
                txtTENPO_KYAKU_ZENNEN.Text = ""
            Else
                txtTENPO_KYAKU_ZENNEN.Text = Format(CDec(p_row("D_KYAKU")) / CDec(p_row("ZD_KYAKU")) * 100, "###0.00") & "%"
            End If
        End If

        ' Store sales per customer, truncated by Fix: 1,000,000 over 400 customers prints 2,500.
        If CDec(txtTENPO_KINGAKU_KINGAKU.Text) = 0 Or m = 0 Then
            txtTENPO_KINGAKU_K_TANKA.Text = ""
        Else
            txtTENPO_KINGAKU_K_TANKA.Text = Format(Fix(CDec(txtTENPO_KINGAKU_KINGAKU.Text) / m), "####,###,##0")
        End If

        ' Sales per item, truncated: 1,000,000 over 1,100 items is 909.09 and prints 909.
        If CDec(txtTENPO_KINGAKU_KINGAKU.Text) = 0 Or CDec(txtTENPO_KOSU_KOSU.Text) = 0 Then
            txtTENPO_KINGAKU_P_TANKA.Text = ""
        Else
            txtTENPO_KINGAKU_P_TANKA.Text = Format(Fix(CDec(txtTENPO_KINGAKU_KINGAKU.Text) / CDec(txtTENPO_KOSU_KOSU.Text)), "####,###,##0")
        End If

        txtTENPO_KINGAKU_KOUSEI.Text = ""

        ' Store sales against last year. It is blank when either total is zero.
        If CDec(txtTENPO_KINGAKU_KINGAKU.Text) = 0 Or CDec(txtTENPO_Z_KINGAKU_KINGAKU.Text) = 0 Then
            txtTENPO_KINGAKU_ZENNEN.Text = ""
        Else
            txtTENPO_KINGAKU_ZENNEN.Text = Format(CDec(txtTENPO_KINGAKU_KINGAKU.Text) / CDec(txtTENPO_Z_KINGAKU_KINGAKU.Text) * 100, "###0.00") & "%"
        End If

        ' Gross profit rate on the store's sales, negative when the store made a loss.
        If CDec(txtTENPO_ARARI_ARAKIN.Text) = 0 Or CDec(txtTENPO_KINGAKU_KINGAKU.Text) = 0 Then
            txtTENPO_ARARI_ARA.Text = ""
        Else
            txtTENPO_ARARI_ARA.Text = Format(CDec(txtTENPO_ARARI_ARAKIN.Text) / CDec(txtTENPO_KINGAKU_KINGAKU.Text) * 100, "###0.00") & "%"
        End If

        argTENPO_CD(0) = mintTenpo_T
        ' A one-part key, the store alone, as gdtbTenpoTotal is searched elsewhere.
        p_row = gdtbTenpoTotal.Rows.Find(argTENPO_CD)
        If p_row Is Nothing Then
            txtTENPO_ARARI_KOUSEI.Text = ""
        ElseIf CDec(txtTENPO_ARARI_ARAKIN.Text) = 0 Or CDec(p_row("D_SORI")) = 0 Then
            txtTENPO_ARARI_KOUSEI.Text = ""
        Else
            ' This compares the footer total with the gdtbTenpoTotal value for the same store, so
            ' it prints 100.00% only when both hold the same amount.
            txtTENPO_ARARI_KOUSEI.Text = Format(CDec(txtTENPO_ARARI_ARAKIN.Text) / CDec(p_row("D_SORI")) * 100, "###0.00") & "%"
        End If
        ' Store gross profit against last year's total from the Z_ box.
        If CDec(txtTENPO_ARARI_ARAKIN.Text) = 0 Or CDec(txtTENPO_Z_ARARI_ARAKIN.Text) = 0 Then
            txtTENPO_ARARI_ZENNEN.Text = ""
        Else
            txtTENPO_ARARI_ZENNEN.Text = Format(CDec(txtTENPO_ARARI_ARAKIN.Text) / CDec(txtTENPO_Z_ARARI_ARAKIN.Text) * 100, "###0.00") & "%"
        End If

    End Sub
    '******************************************************************************
    '*　ヘッダー項目設定　処理
    '******************************************************************************
    Private Sub subヘッダー項目設定処理()
        ' All 26 headings come from entry 1 of gudt帳票ヘッダー項目Data.
        Dim i As Integer = 1
        ' Each lblHn takes mstrHeaderNm with the same number. The labels are bound by name here,
        ' so their mixed order among the GrpHTENPO controls does not matter.
        Me.lblH1.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm1
        Me.lblH2.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm2
        Me.lblH3.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm3
        Me.lblH4.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm4
        Me.lblH5.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm5
        Me.lblH6.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm6
        Me.lblH7.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm7
        Me.lblH8.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm8
        Me.lblH9.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm9
        Me.lblH10.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm10
        Me.lblH11.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm11
        Me.lblH12.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm12
        Me.lblH13.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm13
        Me.lblH14.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm14
        Me.lblH15.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm15
        Me.lblH16.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm16
        Me.lblH17.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm17
        Me.lblH18.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm18
        Me.lblH19.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm19
        Me.lblH20.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm20
        Me.lblH21.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm21
        Me.lblH22.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm22
        Me.lblH23.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm23
        Me.lblH24.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm24
        Me.lblH25.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm25
        Me.lblH26.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm26
    End Sub

    '******************************************************************
    '*　検索条件印字設定　処理
    '******************************************************************
    Private Sub sub検索条件設定処理()
        ' i first walks the criterion numbers 1 to 14. It is then reused as the slot number in the
        ' For loop and as the radio group number in the last loop.
        Dim i As Integer
        Dim j As Integer = 0
        ' Slot 0 is never used. Kept criteria start at index 1, so j is also their count.
        Dim udtFromToData(0) As FromToData
        i = 1
        ' Walks criteria 1 to 14 in order and keeps those that are set. This order decides which
        ' label set each criterion is printed in.
        Do
            With gFrm顧客範囲
                Select Case i
                    Case 1
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ' ReDim Preserve grows the array by one for each kept criterion and
                            ' keeps the earlier entries. If criteria 1, 3 and 6 are set, j ends at
                            ' 3, and slots 1 to 3 hold criteria 1, 3 and 6.
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt店舗From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt店舗To.Text
                        End If
                    Case 2
                        ' Year-month is kept when its From box is visible, not by its flag.
                        If gFrm顧客範囲.txt年月From.Visible = True Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt年月From.Text
                            ' Inside the outer test this condition holds, so the To text is copied
                            ' whenever year-month is kept.
                            If gFrm顧客範囲.txt年月From.Visible = True Then
                                udtFromToData(j).strTo = gFrm顧客範囲.txt年月To.Text
                            End If
                        End If
                    Case 3  '日付    
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt日付From.Text
                            ' When the To box is hidden, strTo is left unset, and the second loop
                            ' then does not make the To label visible for this criterion.
                            If gFrm顧客範囲.txt日付To.Visible Then
                                udtFromToData(j).strTo = gFrm顧客範囲.txt日付To.Text
                            End If
                        End If
                    Case 4  '分類
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt分類From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt分類To.Text
                        End If
                    Case 5  '部門
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt部門From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt部門To.Text
                        End If
                    Case 6  '商品
                        ' Product, customer and postal code criteria also count as set when their
                        ' flag is 2.
                        If .gudt項目Data(i).mintFlag = 1 Or .gudt項目Data(i).mintFlag = 2 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt商品From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt商品To.Text
                        End If
                    Case 7  '得意先
                        If .gudt項目Data(i).mintFlag = 1 Or .gudt項目Data(i).mintFlag = 2 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt得意先From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt得意先To.Text
                        End If
                    Case 8      '誕生基準日
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt誕生基準日From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt誕生基準日To.Text
                        End If
                    Case 9      '年齢
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt年齢From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt年齢To.Text
                        End If
                    Case 10      '生年月日
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt生年月日From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt生年月日To.Text
                        End If
                    Case 11      '地区
                        ' District, rank and order criteria, like date, age and birth date, are
                        ' kept only when their flag is 1.
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt地区From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt地区To.Text
                        End If
                    Case 12      'ランク
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txtランクFrom.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txtランクTo.Text
                        End If
                    Case 13      '郵便番号
                        If .gudt項目Data(i).mintFlag = 1 Or .gudt項目Data(i).mintFlag = 2 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt郵便From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt郵便To.Text
                        End If
                    Case 14      '順位
                        If .gudt項目Data(i).mintFlag = 1 Then
                            j = j + 1       '検索項目ごとのカウンタを保持
                            ReDim Preserve udtFromToData(j)
                            udtFromToData(j).intI = i
                            udtFromToData(j).strFrom = gFrm顧客範囲.txt順位From.Text
                            udtFromToData(j).strTo = gFrm顧客範囲.txt順位To.Text
                        End If
                End Select
                i = i + 1
            End With
        Loop Until i > 14

        ' Only the first ten kept criteria have labels, lbl1 to lbl10. Any beyond ten are not
        ' printed.
        For i = 1 To j
            With gFrm顧客範囲
                '***日付-Toコントロールがマルチインデックスになっていて、かつ日付-To項目の検索項目フラグが'0'の場合、特殊処理！！
                Dim int項目No As Integer = udtFromToData(i).intI
                ' For the date criterion, mintToTxtFlag is rewritten from the To box's visibility
                ' on gFrm顧客範囲. The range mark and To value then appear only when a To date was
                ' shown. This changes the form's data as well as the report.
                If udtFromToData(i).intI = 3 Then       '日付所得
                    If gFrm顧客範囲.txt日付To.Visible Then
                        .gudt項目Data(int項目No).mintToTxtFlag = 1
                    Else
                        .gudt項目Data(int項目No).mintToTxtFlag = 0
                    End If
                End If

                Select Case i
                    Case 1
                        ' With a To flag other than 1, the Kara and To labels keep the visibility
                        ' the layout gives them.
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl1Kara.Visible = True
                            Me.lbl1To.Visible = True
                            ' The literal index 1 equals i in this branch, and each branch reads
                            ' its own slot the same way.
                            lbl1To.Text = udtFromToData(1).strTo
                        End If
                        Me.lbl1.Visible = True
                        Me.lbl1From.Visible = True
                        ' The "*" is stripped from the criterion name before printing.
                        lbl1.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl1From.Text = udtFromToData(1).strFrom
                    Case 2
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl2Kara.Visible = True
                            Me.lbl2To.Visible = True
                            lbl2To.Text = udtFromToData(2).strTo
                        End If
                        Me.lbl2.Visible = True
                        Me.lbl2From.Visible = True
                        lbl2.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl2From.Text = udtFromToData(2).strFrom
                    Case 3
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl3Kara.Visible = True
                            Me.lbl3To.Visible = True
                            lbl3To.Text = udtFromToData(3).strTo
                        End If
                        Me.lbl3.Visible = True
                        Me.lbl3From.Visible = True
                        lbl3.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl3From.Text = udtFromToData(3).strFrom
                    Case 4
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl4Kara.Visible = True
                            Me.lbl4To.Visible = True
                            lbl4To.Text = udtFromToData(4).strTo
                        End If
                        Me.lbl4.Visible = True
                        Me.lbl4From.Visible = True
                        lbl4.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl4From.Text = udtFromToData(4).strFrom
                    Case 5
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl5Kara.Visible = True
                            Me.lbl5To.Visible = True
                            lbl5To.Text = udtFromToData(5).strTo
                        End If
                        Me.lbl5.Visible = True
                        Me.lbl5From.Visible = True
                        lbl5.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl5From.Text = udtFromToData(5).strFrom
                    Case 6
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl6Kara.Visible = True
                            Me.lbl6To.Visible = True
                            lbl6To.Text = udtFromToData(6).strTo
                        End If
                        Me.lbl6.Visible = True
                        Me.lbl6From.Visible = True
                        lbl6.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl6From.Text = udtFromToData(6).strFrom
                    Case 7
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl7Kara.Visible = True
                            Me.lbl7To.Visible = True
                            lbl7To.Text = udtFromToData(7).strTo
                        End If
                        Me.lbl7.Visible = True
                        Me.lbl7From.Visible = True
                        lbl7.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl7From.Text = udtFromToData(7).strFrom
                    Case 8
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl8Kara.Visible = True
                            Me.lbl8To.Visible = True
                            lbl8To.Text = udtFromToData(8).strTo
                        End If
                        Me.lbl8.Visible = True
                        Me.lbl8From.Visible = True
                        lbl8.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl8From.Text = udtFromToData(8).strFrom
                    Case 9
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl9Kara.Visible = True
                            Me.lbl9To.Visible = True
                            lbl9To.Text = udtFromToData(9).strTo
                        End If
                        Me.lbl9.Visible = True
                        Me.lbl9From.Visible = True
                        lbl9.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl9From.Text = udtFromToData(9).strFrom
                    Case 10
                        If .gudt項目Data(int項目No).mintToTxtFlag = 1 Then
                            Me.lbl10Kara.Visible = True
                            Me.lbl10To.Visible = True
                            lbl10To.Text = udtFromToData(10).strTo
                        End If
                        Me.lbl10.Visible = True
                        Me.lbl10From.Visible = True
                        lbl10.Text = Replace(.gudt項目Data(int項目No).mstrName, "*", "")
                        lbl10From.Text = udtFromToData(10).strFrom
                End Select
            End With
        Next
        ' Radio-button choices print in lbl11 to lbl13 for groups 1 to 3, each only when that
        ' group's flag is 1. A selection number with no matching branch leaves the label visible
        ' with its layout text.
        i = 1
        Do
            If i = 1 Then       '店舗所得
                ' Group 1 has four choices: gintRbnFlag1 values 1 to 4 map onto mstrchkNm1 to
                ' mstrchkNm4. Space(2) puts two spaces between the group name and the choice.
                With gudtラジオボックス項目Data(1)
                    If .mintFlag = 1 Then
                        Me.lbl11.Visible = True
                        If gintRbnFlag1 = 1 Then
                            lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                        ElseIf gintRbnFlag1 = 2 Then
                            lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                        ElseIf gintRbnFlag1 = 3 Then
                            lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                        ElseIf gintRbnFlag1 = 4 Then
                            lbl11.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                        End If

                    End If
                End With
            ElseIf i = 2 Then   '年月所得
                With gudtラジオボックス項目Data(2)
                    ' Group 2 maps gintRbnFlag2 values 1 to 6, the same values that pick the title
                    ' suffix, onto mstrchkNm1 to mstrchkNm6.
                    If .mintFlag = 1 Then
                        Me.lbl12.Visible = True
                        If gintRbnFlag2 = 1 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                        ElseIf gintRbnFlag2 = 2 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                        ElseIf gintRbnFlag2 = 3 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                        ElseIf gintRbnFlag2 = 4 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                        ElseIf gintRbnFlag2 = 5 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm5
                        ElseIf gintRbnFlag2 = 6 Then
                            lbl12.Text = .mstrGbxNm & Space(2) & .mstrchkNm6
                        End If

                    End If
                End With
            ElseIf i = 3 Then   '日付所得
                With gudtラジオボックス項目Data(3)
                    If .mintFlag = 1 Then
                        Me.lbl13.Visible = True
                        ' Group 3 reads gintRbnFlag3, which no other method in this class reads.
                        If gintRbnFlag3 = 1 Then
                            lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm1
                        ElseIf gintRbnFlag3 = 2 Then
                            lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm2
                        ElseIf gintRbnFlag3 = 3 Then
                            lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm3
                        ElseIf gintRbnFlag3 = 4 Then
                            lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm4
                        ElseIf gintRbnFlag3 = 5 Then
                            lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm5
                        ElseIf gintRbnFlag3 = 6 Then
                            lbl13.Text = .mstrGbxNm & Space(2) & .mstrchkNm6
                        End If
                    End If
                End With
            End If
            i = i + 1
        Loop Until i > 3

    End Sub

End Class
