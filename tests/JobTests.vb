' One test for each thing the dialog does for a calling program, used the way that program uses it.
Imports frmMASTER_GET

''' <summary>
''' Tests in one xUnit collection run one at a time. These need that because Rows empties shared
''' tables, Dialog.Messages is a shared list, and two of the tests delete and write the INI file and
''' ERR.LOG beside the program.
''' </summary>
<Collection("Dialog")>
Public Class JobTests
    ' Each master lists its own rows, titled and captioned from its INI row, in its code format.
    <Theory>
    <InlineData(3, 0, "TENPO VALUES (1,1,'A',0);TENPO VALUES (1,2,'B',0);TENPO VALUES (2,3,'C',0)", "店舗マスター検索", "コード*", "00001,00002")>
    <InlineData(31, 0, "TENPO VALUES (1,1,'A',1);TENPO VALUES (1,2,'B',0)", "事業部店舗マスター検索", "コード*", "00001")>
    <InlineData(4, 0, "REGMF VALUES (1,3,7,'R')", "レジ集配信マスター検索", "コード*", "0007")>
    <InlineData(5, 0, "BUMON VALUES (1,1,2,'I')", "アイテムマスター検索", "分類*", "0001")>
    <InlineData(6, 0, "BUNRI VALUES (1,42,'B')", "分類マスター検索", "コード*", "0042")>
    <InlineData(7, 0, "DBNRI VALUES (1,3,'D')", "大分類マスター検索", "コード*", "0003")>
    <InlineData(8, 0, "SIIRE VALUES (1,12,'S',0)", "仕入先マスター検索", "コード*", "000012")>
    <InlineData(81, 0, "SIIRE VALUES (1,12,'S',12);SIIRE VALUES (1,13,'T',99)", "帳合先マスター検索", "コード*", "000012")>
    <InlineData(9, 0, "MAKER VALUES (1,5,'M')", "メーカーマスター検索", "コード*", "000000005")>
    <InlineData(10, 0, "SYOHN VALUES (1,1,4901,'P',1)", "商品マスター検索", "コード*", "0000000004901")>
    <InlineData(101, 0, "SYOHN VALUES (1,0,4901,'P',3);BUMON VALUES (1,2,3,'I')", "商品マスター検索", "アイテム*", "0003")>
    <InlineData(12, 0, "EOSCD VALUES (1,1,77,4901,5);SYOHN VALUES (1,1,4901,'P',0)", "仕入単品マスター検索", "コード*", "0000000000077")>
    <InlineData(13, 0, "SNAME VALUES (1,5,0,'M')", "その他名マスター検索", "コード*", "005")>
    <InlineData(13, 61, "SNAME VALUES (1,705,0,'S');SNAME VALUES (1,5,0,'M')", "サイズパターン検索", "コード*", "005")>
    <InlineData(13, 3, "SNAME VALUES (1,3,1,'Summer');SNAME VALUES (1,3,2,'Spring');SNAME VALUES (1,4,3,'X')", "シーズンマスター検索", "コード*", "2,1")>
    <InlineData(14, 0, "TANTO VALUES (1,1,5,'T')", "担当者マスター検索", "コード*", "00005")>
    <InlineData(17, 0, "SETMF VALUES (2,1,4901);SYOHN VALUES (2,1,4901,'P',0);SETMF VALUES (1,1,4902);SYOHN VALUES (1,1,4902,'Q',0)", "セット物マスター検索", "コード*", "0000000004901", 2)>
    <InlineData(18, 0, "MIXMT VALUES (1,1,7,'X')", "ミックスマッチマスター検索", "コード*", "007")>
    <InlineData(20, 0, "TOKNM VALUES (1,1,7,'X')", "特売名マスター検索", "コード*", "007")>
    <InlineData(22, 0, "KMF VALUES (1,100,555,'C')", "顧客マスター（カードコード）検索", "コード*", "0000000000555")>
    <InlineData(221, 0, "KMF VALUES (1,100,555,'C')", "顧客マスター（カードコード）検索", "コード*", "0000000000555")>
    <InlineData(222, 0, "KMF VALUES (1,100,1,'A');KMF VALUES (1,100,2,'B');KMF VALUES (1,101,3,'C')", "顧客マスター（履歴コード）検索", "コード*", "0000000000100,0000000000101")>
    <InlineData(23, 0, "CLASS VALUES (1,4,'C')", "クラスマスター検索", "コード*", "0004")>
    <InlineData(24, 0, "ZIPMF VALUES (1234567,'A','B')", "郵便番号マスター検索", "コード*", "123-4567")>
    <InlineData(241, 0, "ZIPMF VALUES (1234567,'A','B')", "郵便番号マスター検索", "コード*", "123-4567")>
    <InlineData(25, 0, "TAXMF VALUES (1,1,'T')", "税金マスター検索", "コード*", "0001")>
    <InlineData(26, 0, "LBCNT VALUES (1,2,'L',1);LBCNT VALUES (1,3,'M',2)", "ラベルコントロールマスター検索", "コード*", "02")>
    <InlineData(28, 0, "BAINM VALUES (1,1,3,'B')", "予約売価変更マスター検索", "コード*", "003")>
    <InlineData(29, 0, "KIKAK VALUES (1,0,4,0,'K');KIKAK VALUES (1,0,5,1,'L')", "企画検索", "企画*", "004")>
    <InlineData(291, 0, "KIKAK VALUES (1,0,0,6,'K');KIKAK VALUES (1,0,1,7,'L')", "企画明細検索*", "企画明細*", "006")>
    <InlineData(30, 0, "HINBAN VALUES (1,'H1','N',5);MAKER VALUES (1,5,'MK')", "品番検索", "ブランド*", "MK")>
    <InlineData(69, 0, "KIKAMF VALUES (1,0,9,'K');KIKAMF VALUES (1,1,8,'L')", "顧客企画検索", "コード*", "9")>
    Public Sub ListsMaster(master As Integer, subMaster As Integer, inserts As String, title As String, caption As String, codes As String,
                           Optional company As Integer = 1)
        Rows(inserts)
        Dim f = NewDialog(master)
        ' Most cases pass 0. Master 13 lists a different set for each sub-master: sub 3 expects
        ' codes 2 and 1, from the two SNAME rows whose second value is 3, and leaves out the row
        ' with 4.
        f.mintInMasterSub = subMaster
        ' Only master 17 passes a company other than 1. With 2 it expects 4901 and not 4902, whose
        ' rows start with 1.
        f.mintInKaisya = company
        ' The assertions run inside act because Run closes the dialog once act returns.
        Run(f, Sub()
                   Assert.Equal(title, Ctl(Of Label)(f, "lblTITLE").Text)
                   Assert.Equal(caption, Grid(f).Columns(0).HeaderText)
                   Assert.True(Grid(f).Visible)
                   ' Codes come back in each master's own format, e.g. ZIPMF 1234567 as "123-4567"
                   ' and MAKER 5 as nine digits.
                   Assert.Equal(codes, Column(f))
               End Sub)
        ' No message box is expected for any of these masters.
        Assert.Empty(Messages)
    End Sub

    ' Code search, partial through F11 and prefix through 検索, lists the codes that match;
    ' master 12 matches its listed EOS code, not the product's JAN.
    <Theory>
    <InlineData(3, False, "00012,00123,00312")>
    <InlineData(3, True, "00012,00123")>
    <InlineData(12, True, "0000000000120")>
    Public Sub SearchesByCode(master As Integer, prefix As Boolean, codes As String)
        ' Searching "12" among TENPO codes 12, 123, 312 and 45 gives all but 45 as a partial match
        ' and only 12 and 123 as a prefix. For master 12 the EOS code 120 matches, while the row
        ' with code 77 does not, even though its product is 123.
        Rows("TENPO VALUES (1,12,'A',0);TENPO VALUES (1,123,'B',0);TENPO VALUES (1,312,'C',0);TENPO VALUES (1,45,'D',0);" &
             "EOSCD VALUES (1,1,120,4901,5);EOSCD VALUES (1,1,77,123,5);SYOHN VALUES (1,1,4901,'P',0);SYOHN VALUES (1,1,123,'Q',0)")
        Dim f = NewDialog(master)
        Run(f, Sub()
                   Ctl(Of RadioButton)(f, "rdbCd").Checked = True
                   Ctl(Of Control)(f, "NnsTxtSearch").Text = "12"
                   If prefix Then
                       Ctl(Of RadioButton)(f, "rdbFront").Checked = True
                       Ctl(Of Button)(f, "cmdSearch1").PerformClick()
                   Else
                       ' F11 goes to the form, not to the box, and the match mode stays as the
                       ' dialog opened it; the expected partial result relies on that.
                       Key(f, Keys.F11)
                   End If
                   Assert.Equal(codes, Column(f))
               End Sub)
    End Sub

    ' Name search, prefix or partial; the postal masters match across both address parts.
    <Theory>
    <InlineData(3, True, "Ab", "TENPO VALUES (1,1,'Abc',0);TENPO VALUES (1,2,'xAb',0);TENPO VALUES (1,3,'Abd',0)", "00001,00003")>
    <InlineData(3, False, "Ab", "TENPO VALUES (1,1,'Abc',0);TENPO VALUES (1,2,'xAb',0);TENPO VALUES (1,3,'b',0)", "00001,00002")>
    <InlineData(24, False, "都千代", "ZIPMF VALUES (1000001,'東京都','千代田区');ZIPMF VALUES (1000002,'京都府','千代')", "100-0001")>
    Public Sub SearchesByName(master As Integer, prefix As Boolean, text As String, inserts As String, codes As String)
        ' The postal case "都千代" matches 東京都 joined to 千代田区 but not 京都府 with 千代, so the two address
        ' parts are searched as one string.
        Rows(inserts)
        Dim f = NewDialog(master)
        Run(f, Sub()
                   Ctl(Of RadioButton)(f, "rdbNm").Checked = True
                   Ctl(Of RadioButton)(f, If(prefix, "rdbFront", "rdbPart")).Checked = True
                   Ctl(Of Control)(f, "NnsTxtSearch").Text = text
                   Key(f, Keys.F11)
                   Assert.Equal(codes, Column(f))
               End Sub)
    End Sub

    ' The range rows show the caller's values, and a search follows the edited range.
    <Fact>
    Public Sub NarrowsByRange()
        ' For master 12 the first range checks each row's second value and the second range checks
        ' its fifth value. The ranges 1..2 and 5..6 keep 71, 72 and 73, while 1..1 and 5..5 keep
        ' only 71.
        Rows("EOSCD VALUES (1,1,71,4901,5);EOSCD VALUES (1,1,72,4902,6);EOSCD VALUES (1,2,73,4903,5);" &
             "SYOHN VALUES (1,1,4901,'P',0);SYOHN VALUES (1,1,4902,'Q',0);SYOHN VALUES (1,2,4903,'R',0)")
        Dim f = NewDialog(12)
        f.mblnInCond1_Flag = True : f.mlngInCond1_From = 1 : f.mlngInCond1_To = 2
        f.mblnInCond2_Flag = True : f.mlngInCond2_From = 5 : f.mlngInCond2_To = 6
        Run(f, Sub()
                   Assert.Equal("1-2 5-6", Ctl(Of Control)(f, "txtCond1_From").Text & "-" & Ctl(Of Control)(f, "txtCond1_To").Text & " " &
                                Ctl(Of Control)(f, "txtCond2_From").Text & "-" & Ctl(Of Control)(f, "txtCond2_To").Text)
                   ' With mblnInCond2_Flag set, the second range row is shown.
                   Assert.True(Ctl(Of Control)(f, "txtCond2_To").Visible)
                   Assert.Equal("0000000000071,0000000000072,0000000000073", Column(f))
                   Ctl(Of Control)(f, "txtCond1_To").Text = "1"
                   Ctl(Of Control)(f, "txtCond2_To").Text = "5"
                   Ctl(Of Button)(f, "cmdSearch1").PerformClick()
                   Assert.Equal("0000000000071", Column(f))
               End Sub)
    End Sub

    ' Sort 1 lists by name, 0 by code.
    <Theory>
    <InlineData(0, "00001,00002")>
    <InlineData(1, "00002,00001")>
    Public Sub Orders(sort As Integer, codes As String)
        ' Code 1 is named B and code 2 is named A, so the code order and the name order are
        ' opposite.
        Rows("TENPO VALUES (1,1,'B',0);TENPO VALUES (1,2,'A',0)")
        Dim f = NewDialog(3)
        f.intDispSort_03 = sort
        Run(f, Sub() Assert.Equal(codes, Column(f)))
    End Sub

    ' Each way of choosing the last row closes the dialog with that row's outputs.
    <Theory>
    <InlineData("DoubleClick", 3, "TENPO VALUES (1,1,'A',0);TENPO VALUES (1,2,'B',0)", "True 2 - B -")>
    <InlineData("Enter", 3, "TENPO VALUES (1,1,'A',0);TENPO VALUES (1,2,'B',0)", "True 2 - B -")>
    <InlineData("F12", 3, "TENPO VALUES (1,1,'A',0);TENPO VALUES (1,2,'B',0)", "True 2 - B -")>
    <InlineData("Select", 3, "TENPO VALUES (1,1,'A',0);TENPO VALUES (1,2,'B',0)", "True 2 - B -")>
    <InlineData("FirstColumn", 3, "TENPO VALUES (1,1,'A',0);TENPO VALUES (1,2,'B',0)", "True 2 - B -")>
    <InlineData("Button", 24, "ZIPMF VALUES (1000001,'東京都','千代田区')", "True 1000001 - 東京都 千代田区")>
    <InlineData("F12", 24, "ZIPMF VALUES (1000001,'東京都','千代田区')", "True 1000001 - 東京都 千代田区")>
    <InlineData("F12", 30, "HINBAN VALUES (1,'H1','N1',5);HINBAN VALUES (1,'H2','N2',6);MAKER VALUES (1,5,'MK')", "True 5 H1 N1 -")>
    <InlineData("F12", 30, "HINBAN VALUES (1,'H1','N1',5);HINBAN VALUES (1,'H2','N2',6)", "True 0 H2 N2 -")>
    Public Sub ChoosesRow(how As String, master As Integer, inserts As String, outputs As String)
        ' For master 30 the outputs are the maker code, the part number and its name. With MAKER
        ' holding only 5, the expected last row is H1 with 5; without MAKER it is H2 with 0.
        Rows(inserts)
        Dim f = NewDialog(master)
        Run(f, Sub()
                   Dim g = Grid(f)
                   Dim last = g.Rows.Count - 1
                   ' The choice reads the current row, so it is moved to the last row to tell it
                   ' apart from the first.
                   g.CurrentCell = g.Rows(last).Cells(0)
                   Select Case how
                       Case "DoubleClick" : Raise(g, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, last))
                       Case "Enter" : Key(g, Keys.Enter)
                       Case "F12" : Key(f, Keys.F12)
                       Case "Select" : Ctl(Of Button)(f, "cmdSelect").PerformClick()
                       ' FirstColumn clicks the content of column 0. Button clicks the 選択 column,
                       ' found by its header, which the postal cases use.
                       Case "FirstColumn" : Raise(g, "OnCellContentClick", New DataGridViewCellEventArgs(0, last))
                       Case "Button" : Raise(g, "OnCellContentClick", New DataGridViewCellEventArgs(
                                             g.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = "選択").Index, last))
                   End Select
                   ' The dialog is hidden as soon as the row is chosen, before Run's own close.
                   Assert.False(f.Visible)
               End Sub)
        ' The outputs are joined as flag, numeric code, string code, name and second name, with
        ' Nothing shown as "-".
        Assert.Equal(outputs, String.Join(" ", f.mblnOutFlag, f.mlngOutCD, If(f.mstrOutCD, "-"), f.mstrOutNM, If(f.mstrOutNM2, "-")))
    End Sub

    ' F3 or 中止 hides the grid and the select buttons and clears the search box.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub CancelsResult(byKey As Boolean)
        Rows("TENPO VALUES (1,1,'A',0)")
        Dim f = NewDialog(3)
        Run(f, Sub()
                   Ctl(Of Control)(f, "NnsTxtSearch").Text = "A"
                   If byKey Then Key(f, Keys.F3) Else Ctl(Of Button)(f, "cmdCancel").PerformClick()
                   ' The search text must be empty, so the expected string ends in a space.
                   Assert.Equal("False False False ", String.Join(" ", Grid(f).Visible, Ctl(Of Button)(f, "cmdSelect").Visible,
                                                                 Ctl(Of Button)(f, "cmdCancel").Visible, Ctl(Of Control)(f, "NnsTxtSearch").Text))
               End Sub)
    End Sub

    ' F1 or 戻る leaves with Cancel, mblnOutFlag False and mlngInCd 0.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub LeavesWithoutChoosing(byKey As Boolean)
        Rows("TENPO VALUES (1,1,'A',0)")
        Dim f = NewDialog(3)
        ' Both are preset to values the dialog must reset, so the assertions show that it writes
        ' them on leaving.
        f.mblnOutFlag = True
        f.mlngInCd = 5
        Dim result = Run(f, Sub()
                                If byKey Then Key(f, Keys.F1) Else Ctl(Of Button)(f, "cmdExit").PerformClick()
                                Assert.False(f.Visible)
                            End Sub)
        Assert.Equal("Cancel False 0", String.Join(" ", result, f.mblnOutFlag, f.mlngInCd))
    End Sub

    ' A missing INI file is written with the defaults; an edited caption shows.
    <Fact>
    Public Sub CaptionsFromIni()
        Dim ini = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "INI", "MASTER_GET.INI")
        IO.File.Delete(ini)
        Try
            ' Constructing the dialog without showing it is enough to write the missing INI file
            ' with its defaults.
            Call New mfrmMASTER_GET().Dispose()
            ' It is read and written back in the same default encoding, so the edited Japanese
            ' text is read back as written.
            Dim written = IO.File.ReadAllText(ini, System.Text.Encoding.Default)
            ' Master 3 and sub-master 0 come first as four digits each, then the title and the
            ' caption コード* that ListsMaster sees on the first column.
            Assert.Contains("0003,0000,店舗マスター検索,コード*,店舗名称*,,,,1,1,,", written)
            IO.File.WriteAllText(ini, written.Replace("店舗マスター検索", "店舗を探す"), System.Text.Encoding.Default)
            Rows("TENPO VALUES (1,1,'A',0)")
            Dim f = NewDialog(3)
            ' The edited title reaches lblTITLE, so a new dialog reads the file again.
            Run(f, Sub() Assert.Equal("店舗を探す", Ctl(Of Label)(f, "lblTITLE").Text))
        Finally
            ' Deleting the file in Finally leaves the defaults for the other tests even when an
            ' assertion fails.
            IO.File.Delete(ini)
        End Try
    End Sub

    ' No rows gives the message and the search state.
    <Fact>
    Public Sub ReportsEmptyResult()
        Rows("")
        Dim f = NewDialog(3)
        Run(f, Sub() Assert.False(Grid(f).Visible Or Ctl(Of Button)(f, "cmdSelect").Visible))
        ' This message is the only one, and Run answers it with OK.
        Assert.Equal({"対象データは見つかりませんでした"}, Messages)
    End Sub

    ' Over 500 rows asks with the count; No leaves the list hidden.
    <Fact>
    Public Sub AsksBeforeLargeResult()
        ' One insert carries 501 value lists, one row over the 500 that brings up the question.
        Rows("TENPO VALUES " & String.Join(",", Enumerable.Range(1, 501).Select(Function(i) $"(1,{i},'A',0)")))
        Dim f = NewDialog(3)
        ' No is given as the answer, so the grid stays hidden.
        Run(f, Sub() Assert.False(Grid(f).Visible), DialogResult.No)
        ' The count is shown with six digits, so 501 appears as 000501.
        Assert.Contains("抽出件数 : 000501 件です。", Assert.Single(Messages))
    End Sub

    ' A failing query is logged with the program id and the SQL, and the dialog stays open.
    <Fact>
    Public Sub LogsFailingQuery()
        Dim log = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ERR.LOG")
        IO.File.Delete(log)
        ' The connection is left closed, so the first query fails.
        Dim f = NewDialog(3, open:=False)
        Run(f, Sub() Assert.True(f.Visible And Not Grid(f).Visible))
        ' The log line is tab-separated: the program id FrmMASTER_GET, then the SQL. For master 3
        ' with company 1 and sort 0, that SQL filters on KAISYA = 1 and orders by the first
        ' column.
        Assert.Matches("\tFrmMASTER_GET\t +SELECT .* FROM TENPO +WHERE +KAISYA = 1 +ORDER BY 1 ", IO.File.ReadAllText(log))
        ' The failure shows exactly one message box.
        Assert.Single(Messages)
    End Sub

    ' In code search the box takes digits only, and a value of zero clears it.
    <Fact>
    Public Sub CodeSearchBoxTakesDigits()
        Rows("TENPO VALUES (1,1,'A',0)")
        Dim f = NewDialog(3)
        Run(f, Sub()
                   Dim box = Ctl(Of Control)(f, "NnsTxtSearch")
                   Ctl(Of RadioButton)(f, "rdbCd").Checked = True
                   ' In code search the box is in digit mode, so "1a2" is kept as "12".
                   box.Text = "1a2"
                   Assert.Equal("12", box.Text)
                   box.Text = "000"
                   ' ValidateChildren runs Validating and Validated on the box without moving the
                   ' focus, and that is where the zero value is cleared.
                   f.ValidateChildren()
                   Assert.Equal("", box.Text)
               End Sub)
    End Sub

    ' Master 13's range From below 1 is refused with its message.
    <Fact>
    Public Sub RefusesSubMasterFromBelowOne()
        Rows("SNAME VALUES (1,3,1,'A')")
        Dim f = NewDialog(13)
        f.mintInMasterSub = 3
        f.mblnInCond1_Flag = True
        Run(f, Sub()
                   Dim from = Ctl(Of Control)(f, "txtCond1_From")
                   from.Text = "0"
                   ' ValidateChildren returns False when a control cancels its Validating, as the
                   ' From box does for 0.
                   Dim refused = Not f.ValidateChildren()
                   ' The value is put back to 1 before asserting, so later validation, such as
                   ' when Run closes the dialog, adds no second message.
                   from.Text = "1"
                   Assert.True(refused)
               End Sub)
        ' The message states the allowed range, 1 to 9999999999.
        Assert.Equal({"入力は 1 ～ 9999999999 です"}, Messages)
    End Sub
End Class
