' Tests of the rules that the dialog's uses rest on, each on a path that no test in JobTests takes.
<Collection("Dialog")>
Public Class RuleTests
    ' Master 222 groups KMF by code in every search: one row per code, named with its greatest name.
    <Fact>
    Public Sub HistoryCodeSearchGroupsByCode()
        Rows("KMF VALUES (1,100,1,'A');KMF VALUES (1,100,2,'B');KMF VALUES (1,101,3,'C');KMF VALUES (1,200,4,'D')")
        Dim f = NewDialog(222)
        Run(f, Sub()
                   Ctl(Of RadioButton)(f, "rdbCd").Checked = True
                   Ctl(Of RadioButton)(f, "rdbFront").Checked = True
                   Ctl(Of Control)(f, "NnsTxtSearch").Text = "10"
                   Key(f, Keys.F11)
                   Assert.Equal("0000000000100 B,0000000000101 C", String.Join(",", Column(f, 0).Split(","c).Zip(Column(f, 1).Split(","c), Function(c, n) c & " " & n)))
               End Sub)
    End Sub

    ' The hidden range boxes still carry the caller's range into the query.
    <Fact>
    Public Sub HiddenRangeNarrowsTheList()
        Rows("REGMF VALUES (1,3,7,'R');REGMF VALUES (1,9,8,'X')")
        Dim f = NewDialog(4)
        f.mlngInCond1_From = 3 : f.mlngInCond1_To = 3
        Run(f, Sub()
                   Assert.False(Ctl(Of Control)(f, "txtCond1_From").Visible)
                   Assert.Equal("0007", Column(f))
               End Sub)
    End Sub

    ' Master 13's code search: sub 0 on MAIN, sub 61 on MAIN - 700, any other sub on SUB.
    <Theory>
    <InlineData(0, "SNAME VALUES (1,5,0,'M');SNAME VALUES (1,6,0,'N');SNAME VALUES (1,3,5,'X')", "005")>
    <InlineData(61, "SNAME VALUES (1,705,0,'S');SNAME VALUES (1,706,0,'T');SNAME VALUES (1,5,0,'M')", "005")>
    <InlineData(3, "SNAME VALUES (1,3,5,'A');SNAME VALUES (1,3,15,'B');SNAME VALUES (1,3,6,'C');SNAME VALUES (1,5,0,'M')", "15,5")>
    <InlineData(90, "SNAME VALUES (1,90,5,'A');SNAME VALUES (1,90,15,'B');SNAME VALUES (1,90,6,'C')", "5,15")>
    Public Sub SubMasterCodeSearch(subMaster As Integer, inserts As String, codes As String)
        Rows(inserts)
        Dim f = NewDialog(13)
        f.mintInMasterSub = subMaster
        Run(f, Sub()
                   Ctl(Of RadioButton)(f, "rdbCd").Checked = True
                   Ctl(Of Control)(f, "NnsTxtSearch").Text = "5"
                   Key(f, Keys.F11)
                   Assert.Equal(codes, Column(f))
               End Sub)
    End Sub

    ' SubNM_Sort orders master 101 by name once the rows are loaded, half-width kana beside
    ' full-width, where the database puts half-width last.
    <Fact>
    Public Sub SortsLoadedRowsByName()
        Rows("SYOHN VALUES (1,0,1,'イ',1);SYOHN VALUES (1,0,2,'ｱ',2);BUMON VALUES (1,0,1,'I');BUMON VALUES (1,0,2,'J')")
        Dim f = NewDialog(101)
        f.intDispSort_03 = 1
        Run(f, Sub() Assert.Equal("ｱ,イ", Column(f, 2)))
    End Sub
End Class
