''' <summary>
''' The criteria window: a From and a To box for each of the 14 criteria, shown by the KOUMOKU
''' flags, the option groups of RADIO, and the print button that makes the report.
''' </summary>
Public Class frm顧客範囲
    Inherits Form

    Public Structure 項目Data
        Dim mstrName As String
        Dim mintFlag As Integer
        Dim mintToTxtFlag As Integer
    End Structure

    Public gudt項目Data(14) As 項目Data

    Friend txt店舗From As New TextBox, txt店舗To As New TextBox
    Friend txt年月From As New TextBox, txt年月To As New TextBox
    Friend txt日付From As New TextBox, txt日付To As New TextBox
    Friend txt分類From As New TextBox, txt分類To As New TextBox
    Friend txt部門From As New TextBox, txt部門To As New TextBox
    Friend txt商品From As New TextBox, txt商品To As New TextBox
    Friend txt得意先From As New TextBox, txt得意先To As New TextBox
    Friend txt誕生基準日From As New TextBox, txt誕生基準日To As New TextBox
    Friend txt年齢From As New TextBox, txt年齢To As New TextBox
    Friend txt生年月日From As New TextBox, txt生年月日To As New TextBox
    Friend txt地区From As New TextBox, txt地区To As New TextBox
    Friend txtランクFrom As New TextBox, txtランクTo As New TextBox
    Friend txt郵便From As New TextBox, txt郵便To As New TextBox
    Friend txt順位From As New TextBox, txt順位To As New TextBox
    Friend WithEvents btn印刷 As New Button

    Private Sub frm顧客範囲_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim txtFrom() As TextBox = {txt店舗From, txt年月From, txt日付From, txt分類From, txt部門From, txt商品From, txt得意先From,
                                    txt誕生基準日From, txt年齢From, txt生年月日From, txt地区From, txtランクFrom, txt郵便From, txt順位From}
        Dim txtTo() As TextBox = {txt店舗To, txt年月To, txt日付To, txt分類To, txt部門To, txt商品To, txt得意先To,
                                  txt誕生基準日To, txt年齢To, txt生年月日To, txt地区To, txtランクTo, txt郵便To, txt順位To}
        Dim i As Integer
        Dim y As Integer = 10

        Me.Text = gHeaderTitle
        ' Each criterion's row: its name, the From box when its flag is 1 or 2, and the To box
        ' only when mintToTxtFlag is 1 as well.
        For Each row As DataRow In gobjCommDB.mdsDB.Tables("KOUMOKU").Rows
            i = row("NO")
            gudt項目Data(i).mstrName = row("NAME")
            gudt項目Data(i).mintFlag = row("FLAG")
            gudt項目Data(i).mintToTxtFlag = row("TOTXTFLAG")
            Dim lbl As New Label
            lbl.Text = gudt項目Data(i).mstrName
            lbl.SetBounds(10, 26 * i - 13, 100, 20)
            txtFrom(i - 1).SetBounds(120, 26 * i - 16, 100, 20)
            txtTo(i - 1).SetBounds(230, 26 * i - 16, 100, 20)
            Dim blnShow As Boolean = gudt項目Data(i).mintFlag = 1 Or gudt項目Data(i).mintFlag = 2
            lbl.Visible = blnShow
            txtFrom(i - 1).Visible = blnShow
            txtTo(i - 1).Visible = blnShow And gudt項目Data(i).mintToTxtFlag = 1
            Me.Controls.AddRange(New Control() {lbl, txtFrom(i - 1), txtTo(i - 1)})
        Next

        ' A group box for each option group whose flag is 1, with a button for each name given;
        ' button 1 is chosen at start.
        For i = 1 To 3
            With gudtラジオボックス項目Data(i)
                If .mintFlag = 1 Then
                    Dim gbx As New GroupBox
                    Dim strNm() As String = {.mstrchkNm1, .mstrchkNm2, .mstrchkNm3, .mstrchkNm4, .mstrchkNm5, .mstrchkNm6}
                    gbx.Text = .mstrGbxNm
                    gbx.Tag = i
                    Me.Controls.Add(gbx)
                    For n As Integer = 1 To 6
                        If strNm(n - 1) <> "" Then
                            Dim rbn As New RadioButton
                            rbn.Name = "rbn" & i & n
                            rbn.Text = strNm(n - 1)
                            rbn.Tag = n
                            rbn.SetBounds(10, 22 * gbx.Controls.Count + 18, 150, 20)
                            AddHandler rbn.CheckedChanged, AddressOf rbn_CheckedChanged
                            gbx.Controls.Add(rbn)
                            rbn.Checked = n = 1
                        End If
                    Next
                    gbx.SetBounds(350, y, 170, 22 * gbx.Controls.Count + 26)
                    y = y + gbx.Height + 6
                End If
            End With
        Next

        btn印刷.Text = "印刷"
        btn印刷.SetBounds(350, Math.Max(y, 26 * 14 - 16), 170, 26)
        Me.Controls.Add(btn印刷)
        Me.ClientSize = New Size(530, btn印刷.Bottom + 10)
    End Sub

    '******************************************************************
    '*　選択: the button chosen in group n sets gintRbnFlag<n>
    '******************************************************************
    Private Sub rbn_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim rbn As RadioButton = sender
        If Not rbn.Checked Then Exit Sub
        Select Case rbn.Parent.Tag
            Case 1
                gintRbnFlag1 = rbn.Tag
            Case 2
                gintRbnFlag2 = rbn.Tag
            Case 3
                gintRbnFlag3 = rbn.Tag
        End Select
    End Sub

    '******************************************************************
    '*　印刷: the selection's tables are loaded and the report made and
    '*  printed, with the progress window shown meanwhile
    '******************************************************************
    Private Sub btn印刷_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn印刷.Click
        gdtbMain = gobjCommDB.mdsDB.Tables("MAIN")
        gdtbKyaku = gobjCommDB.mdsDB.Tables("KYAKU")
        gdtbTenpoTotal = gobjCommDB.mdsDB.Tables("TENPOTOTAL")
        gobjZipmf = New clsZIPMF.mclsZIPMF
        gobjEigyo = New clsEIGYO.mclsEIGYO
        gcntFP = New cntFP
        gcntFP.Show()
        ' The report counts gdtbMain when it is created, so it comes after the tables.
        Dim rpt As New RptMT2172_Out
        rpt.Run()
        rpt.Document.Print(False, False)
        gcntFP.Close()
    End Sub

End Class
