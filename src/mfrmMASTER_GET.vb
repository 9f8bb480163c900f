'************************************************************************************************
' システム名    : 標準マスター
' プログラムID  : mfrmMASTER_GET.vb
'               : 標準マスター 検索画面
'************************************************************************************************
Option Strict On

''' <summary>
''' A modal lookup dialog: it lists rows from one of many Oracle master tables and hands the row the
''' user picks back to its caller through public fields. The caller first sets the public inputs,
''' then shows the form: the master number and sub-code, company and store, the optional range
''' boxes, the sort flags and an open connection. The constructor reads per-master captions from
''' MASTER_GET.INI into a keyed table, writing a default file the first time. Load lays out the
''' screen and Shown runs the first query; each search rebuilds the SQL per master and binds the
''' typed text as a LIKE pattern. Results are sorted in memory and bound to a grid whose columns
''' depend on the master. Choosing a row copies its code and name into the output fields and closes
''' the form.
''' </summary>
Public Class mfrmMASTER_GET                                                                          '## 2013/12/02 酒級検索を追加

#Region "変数宣言"
    ''' <summary>
    ''' Filled from the assembly's ProductVersion in the Load handler and shown in the window
    ''' caption next to the screen name.
    ''' </summary>
    Public strVer As String = ""                                                                     'SGモジュール

    'DB用
    Public mobjCmn As New clsCommDB.mclsCommDB                                                       '2012/11 ファンクション集約化
    ''' <summary>
    ''' Every query runs on this connection. Nothing in the form opens or closes it, so the caller
    ''' must assign an open connection before showing the form. The first query already runs in the
    ''' Shown handler. If the connection is unusable, fncSQL_EXEC catches the failure, shows the
    ''' message and reports False.
    ''' </summary>
    Public mcnnMate As New OracleClient.OracleConnection
    ''' <summary>
    ''' One command object serves every query. fncSQL_EXEC replaces its text and connection on each
    ''' run, and subSearch_Syori clears its parameter list before binding a new :SEARCH value, so no
    ''' parameter from an earlier search stays attached.
    ''' </summary>
    Private mcmdMate As New OracleClient.OracleCommand

    '------------------------------------------
    Public mintInMaster As Integer = 69
    ''' <summary>
    ''' Company number put into the KAISYA filter of every query except masters 24 and 241, which
    ''' filter on CD only. Load and Shown read it together with mintInMaster, so both must be set
    ''' before the form is shown.
    ''' </summary>
    Public mintInKaisya As Integer = 1
    ''' <summary>
    ''' Store number. Masters 101 and 69 use it as an exact TENPO filter. When it is non-zero,
    ''' master 14 keeps only rows of TENPO 0, of this store, or above 99990; when it is zero, master
    ''' 14 has no store filter at all.
    ''' </summary>
    Public mintIn処理店舗 As Integer = 0

    ''' <summary>
    ''' When True, Load shows the first From/To range, labels it with mstrInCond1_Name and makes the
    ''' form taller. When False, the boxes stay hidden but still receive the range values, because
    ''' several masters read them with CLng while their SQL is built.
    ''' </summary>
    Public mblnInCond1_Flag As Boolean = False
    Public mstrInCond1_Name As String = " "
    ''' <summary>
    ''' Initial bounds copied into the first range boxes by Load. For master 13 with a non-zero
    ''' sub-code, Load raises a From of 0 to 1 both in this field and in the box.
    ''' </summary>
    Public mlngInCond1_From As Long = 10
    Public mlngInCond1_To As Long = 0
    '---------- 2013.01.09  -----------
    Public mblnInCond2_Flag As Boolean = False
    ''' <summary>
    ''' The second range is shown only when both flags are True. Masters 101, 12, 13 with sub 0 and
    ''' 291 read its boxes when they build their queries.
    ''' </summary>
    Public mstrInCond2_Name As String = " "
    Public mlngInCond2_From As Long = 1
    Public mlngInCond2_To As Long = 0

    '--------------------2012/07/26 初期値設定-------------------------------
    Public mlngInCd As Long = 0                                                                      '（単品のみの条件）
    ''' <summary>
    ''' Sub-code used only with master 13. Sub 0 lists the SNAME main entries. Sub 61 lists MAIN 701
    ''' to 799 shifted down by 700. Any other value lists the SUB rows under MAIN equal to this
    ''' number. It also selects the caption row (13, sub), the sort rule, the input width and the
    ''' grid format.
    ''' </summary>
    Public mintInMasterSub As Integer = 61                                                           'その他マスターリストボックスインデックス
    ''' <summary>ソート条件を設定します</summary>
    ''' <value>0:コード順 1:名前順</value>
    ''' <remarks>店舗マスター検索のソート条件を設定します</remarks>
    Private gintDispSort_03 As Integer = 0
    Private gintDispSort_07 As Integer = 0                                                           '大分類マスター検索のソート条件を設定します
    Private gintDispSort_06 As Integer = 0                                                           '分類マスター検索のソート条件を設定します
    Private gintDispSort_05 As Integer = 0                                                           'アイテムマスター検索のソート条件を設定します
    Private gintDispSort_08 As Integer = 0                                                           '仕入先マスター検索のソート条件を設定します
    Private gintDispSort_09 As Integer = 0                                                           'メーカーマスター検索のソート条件を設定します
    Private gintDispSort_14 As Integer = 0                                                           '担当者マスター検索ソート条件を設定します
    Private gintDispSort_22 As Integer = 0                                                           '顧客マスター（カードコード）検索ソート条件を設定します
    Private gintDispSort_23 As Integer = 0                                                           'クラスマスター検索ソート条件を設定します
    ''' <summary>
    ''' Sort flags for master 13 subs 8, 6 and 3. A value of 0 keeps code order, which is descending
    ''' for sub 3. Any other value orders by name, both in the SQL and again in SubNM_Sort.
    ''' </summary>
    Private gintDispSort_1308 As Integer = 0                                                         'カラー検索を設定します
    Private gintDispSort_1306 As Integer = 0                                                         'サイズ検索を設定します
    Private gintDispSort_1303 As Integer = 0                                                         'シーズン検索を設定します
    Private gintDispSort_10 As Integer = 0                                                           '商品マスター検索ソート条件を設定します
    Private gintDispSort_04 As Integer = 0                                                           'レジ集マスター検索ソート条件を設定します

    ''' <summary>
    ''' Caption table filled once in the constructor from the INI rows. Its key is (MAIN, SUB), so
    ''' Rows.Find can look a master up. Load reads one row of it through Submdtbname_取得.
    ''' </summary>
    Private mdtbName As New DataTable   'DataTable

#End Region

#Region "検索用変数"
    Private mintMain As Integer
    Private mintSub As Integer

    ''' <summary>
    ''' mstrTitle to mintSerType hold the caption row chosen for this form. They supply the title
    ''' label, grid column headers mstrName1 to mstrName3, and the starting state of the search-mode
    ''' radios.
    ''' </summary>
    Private mstrTitle As String
    Private mstrName1 As String
    Private mstrName2 As String
    Private mstrName3 As String
    Private mstrName4 As String
    Private mstrName5 As String
    ''' <summary>
    ''' Decides which radios Load checks. mintSerPos 0 starts in code search and any other value in
    ''' name search. mintSerType 0 starts with prefix match and any other value with substring
    ''' match.
    ''' </summary>
    Private mintSerPos As Integer
    Private mintSerType As Integer

#End Region

    ''' <summary>
    ''' One parsed INI line, with its fields in the same order as the file's comma-separated
    ''' columns: main and sub codes, title, five captions, then the two search flags.
    ''' </summary>
    Private Structure INI_Data
        Public intMain As Integer
        Public intSub As Integer

        Public strTitle As String
        Public strName1 As String
        Public strName2 As String
        Public strName3 As String
        Public strName4 As String
        Public strName5 As String
        Public intSerPos As Integer
        Public intSerType As Integer
    End Structure
    ''' <summary>
    ''' Rows either parsed from the INI file or built by subINI_New_Data. mintIni_max is the highest
    ''' used index and is -1 when the file holds only its header. Every loop over the array stops at
    ''' that index.
    ''' </summary>
    Private dtbIni_data() As INI_Data
    Private mintIni_max As Integer
    ''' <summary>
    ''' Full path of the caption file: the INI folder under the application's start-up directory.
    ''' </summary>
    Private mstrIni_File As String

#Region "検索結果"
    ''' <summary>
    ''' subOutData_Set sets this True and the exit paths set it False. The selection paths close the
    ''' form without assigning DialogResult, so this flag is the form's own record that a row was
    ''' chosen.
    ''' </summary>
    Public mblnOutFlag As Boolean                                                                    '選択ボタン押下ﾌﾗｸﾞ
    Public mlngOutCond1 As Long
    Public mlngOutCond2 As Long                                                                      '帳票条件２（任意）
    '---------------
    Public mlngOutCD As Long
    Public mstrOutCD As String                                                                       '帳票品番
    Public mstrOutNM As String
    ''' <summary>
    ''' Filled only for masters 24 and 241, from the second address column of the chosen row.
    ''' </summary>
    Public mstrOutNM2 As String                                                                      '帳票住所2
#End Region

#Region "定数型変数定義"
    Private mstrCD As String
    ''' <summary>
    ''' Set to 1 when the last search was by code and 2 when it was by name. subSearch_Syori binds
    ''' mstrSearch1 for 1 and mstrSearch2 otherwise.
    ''' </summary>
    Private mintSearchMode As Integer
    ''' <summary>
    ''' LIKE patterns built by subEdit_Selection from the typed text, with % added for prefix or
    ''' substring matching.
    ''' </summary>
    Private mstrSearch1 As String
    Private mstrSearch2 As String

#End Region

#Region "SQL文作成"
    ''' <summary>
    ''' The statement is kept in pieces so a search can put a filter between the base query, which
    ''' already ends inside a WHERE clause, and the GROUP BY and ORDER BY parts. mstrSQL holds the
    ''' assembled text that fcGet_Exec runs.
    ''' </summary>
    Private mstrSQL As String
    Private mstrSQL_Main As String
    Private mstrSQL_Where As String
    Private mstrSQL_Group As String
    Private mstrSQL_Order As String
    Private mAryList As System.Collections.ArrayList
    ''' <summary>
    ''' Result table bound to the grid. It is created in the Shown handler, replaced by a sorted
    ''' copy in SubNM_Sort after each successful query, and disposed when the form closes.
    ''' </summary>
    Private mDBTable As DataTable
    ''' <summary>
    ''' Stays False until one of the subDataGrid_Set routines has built the grid columns. Shown
    ''' clears it, so columns are built for the first result and then kept across later searches.
    ''' </summary>
    Private blnDataGrid_set As Boolean
    ''' <summary>
    ''' Range bounds that subNewSQL_Set parses from the condition boxes and writes into the SQL text
    ''' as plain numbers.
    ''' </summary>
    Private mlngCond1_From As Long
    Private mlngCond1_To As Long
    Private mlngCond2_From As Long
    Private mlngCond2_To As Long
    ''' <summary>
    ''' Program id passed to the error log together with the failing SQL text.
    ''' </summary>
    Private Const mstrPGMID As String = "FrmMASTER_GET"
#End Region

#Region "Sub コード順/名称順　ソート"
    ''' <summary>コード順/名称順　ソート</summary>
    ''' <remarks>コード順/名称順　ソート</remarks>
    '''************************************************* 
    Private Sub SubNM_Sort(ByVal intMaster As Integer)
        ' Chooses a DataView sort string from the master number and that master's sort flag, then
        ' rebuilds mDBTable in that order. Example for master 3 with rows (2,'B') and (1,'C'):
        ' with intDispSort_03 = 1 the sort is by NM and the order stays (2,'B'),(1,'C'); with flag
        ' 0 the sort is by CD and code 1 comes first.
        Dim objDataTable As DataTable
        ' A master that matches no case below keeps this default code order.
        Dim strSORT As String = " CD "
        Dim objDataView As DataView
        Dim objRowView As DataRowView

        Select Case intMaster
            Case 3            '店舗
                If gintDispSort_03 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 31           '事業部店舗
                strSORT = " CD "
            Case 4            'ﾚｼﾞｽｷｬﾝ集信
                If gintDispSort_04 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 5            'アイテム
                If gintDispSort_05 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 6            '分類
                If gintDispSort_06 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 7            '大分類
                If gintDispSort_07 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 8            '仕入先
                If gintDispSort_08 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 81            '帳合先
                If gintDispSort_03 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 9            'メーカー
                If gintDispSort_09 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 10            '商品
                If gintDispSort_10 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 101            'アイテム＆商品マスター
                If gintDispSort_03 = 0 Then
                    ' With flag 0, master 101 sorts by GRUP and then CD, the same order as its SQL
                    ' ORDER BY 1,2.
                    strSORT = " GRUP , CD "
                Else
                    strSORT = " NM "
                End If
            Case 12            '仕入単品
                strSORT = " CD "
            Case 13            'その他名
                ' For master 13, subs 0 and 61 always sort by code. Subs 3, 6 and 8 follow their
                ' own flags. Sub 3 in code order sorts descending, matching the ORDER BY 1 desc
                ' built in subNewSQL_Set.
                If mintInMasterSub = 0 Then
                    strSORT = " CD "
                Else
                    If mintInMasterSub = 61 Then
                        strSORT = " CD "
                    Else
                        Select Case mintInMasterSub
                            Case 3 'シーズン
                                If gintDispSort_1303 = 0 Then
                                    strSORT = " CD DESC "
                                Else
                                    strSORT = " NM "
                                End If
                            Case 6 'サイズ
                                If gintDispSort_1306 = 0 Then
                                    strSORT = " CD "
                                Else
                                    strSORT = " NM  "
                                End If
                            Case 8 'カラー
                                If gintDispSort_1308 = 0 Then
                                    strSORT = " CD "
                                Else
                                    strSORT = " NM "
                                End If
                            Case Else
                                strSORT = " CD "
                        End Select
                    End If
                End If
            Case 14            '担当者マスター
                If gintDispSort_14 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 18            '特売マスター
                strSORT = " CD "
            Case 20            '特売マスター
                strSORT = " CD "
            Case 222                '顧客マスター（履歴コード）検索
                strSORT = " CD "
            ' Masters 22 and 221 share one sort flag, the same way they share one query in
            ' subNewSQL_Set.
            Case 22, 221             '顧客マスター（カードコード）検索
                If gintDispSort_22 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 23                  'クラスマスター検索
                If gintDispSort_23 = 0 Then
                    strSORT = " CD "
                Else
                    strSORT = " NM "
                End If
            Case 24                '郵便（住所-1）
                strSORT = " CD "
            Case 241                '郵便（住所-2）
                strSORT = " CD "
            Case 25               'タックス名マスター
                strSORT = " CD "
            Case 26               'ラベルコントロールマスター
                strSORT = " CD "
            Case 28            ' 予約売価変更マスター検索
                strSORT = " CD "
            Case 17            ' セット物検索
                strSORT = " CD "
            Case 30            '品番マスター 検索
                ' Master 30 groups rows by maker code and then by item code, the same order as its
                ' SQL ORDER BY 1,3.
                strSORT = " MCD , CD "
            Case 29            '企画 検索
                strSORT = " CD "
            Case 291      '企画明細検索*
                strSORT = " CD "
            Case 69       '顧客企画
                strSORT = " CD "
        End Select

        ' The view sorts by the named columns and the rows are copied into a clone in that order.
        ' Every name in strSORT must exist in the result set. " GRUP , CD " suits master 101 and
        ' " MCD , CD " suits master 30; any other set of columns would make the Sort assignment
        ' throw.
        objDataView = mDBTable.DefaultView
        ' Clone copies only the column definitions, so the rows are added again one by one in the
        ' view's order.
        objDataTable = mDBTable.Clone
        objDataView.Sort = strSORT
        For Each objRowView In objDataView
            ' ImportRow copies values and row state into the new table, so the row order there
            ' matches the sorted view.
            objDataTable.ImportRow(objRowView.Row)
        Next
        ' The old table is emptied before the field points to the copy. fcGet_Exec binds the copy
        ' to the grid afterwards, and later queries load into this copy, which has the same
        ' columns.
        mDBTable.Clear()
        mDBTable = objDataTable
    End Sub
#End Region

#Region "コード順/名称順　パラメータ"
    ''' <summary>
    ''' Write-only sort flags the caller sets before showing the form: 0 means code order and any
    ''' other value means name order. The flag set through this property for master 3 is also the
    ''' one read for masters 81 and 101.
    ''' </summary>
    Public WriteOnly Property intDispSort_03() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_03 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_07() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_07 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_06() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_06 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_05() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_05 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_08() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_08 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_09() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_09 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_14() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_14 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_22() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_22 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_23() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_23 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_1308() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_1308 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_1306() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_1306 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_1303() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_1303 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_10() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_10 = Value
        End Set
    End Property

    Public WriteOnly Property intDispSort_04() As Integer
        Set(ByVal Value As Integer)
            gintDispSort_04 = Value
        End Set
    End Property

#End Region

#Region "Sub SubmdtbName_Set()"
    ''' <summary>
    ''' Builds the columns of the caption table and must run once per table, from the constructor. A
    ''' second call would throw, because Clear removes only rows and the same columns would be added
    ''' again.
    ''' </summary>
    Private Sub SubmdtbName_Set()
        Dim ColArray(1) As DataColumn

        mdtbName.Clear()
        ColArray(0) = mdtbName.Columns.Add("MAIN", GetType(Integer))
        ColArray(1) = mdtbName.Columns.Add("SUB", GetType(Integer))
        ' The two-column key lets Rows.Find take a (main, sub) pair and rejects a second row with
        ' the same pair.
        mdtbName.PrimaryKey = ColArray

        mdtbName.Columns.Add("TITLE", GetType(String))
        mdtbName.Columns.Add("NAME1", GetType(String))
        mdtbName.Columns.Add("NAME2", GetType(String))
        mdtbName.Columns.Add("NAME3", GetType(String))
        mdtbName.Columns.Add("NAME4", GetType(String))
        mdtbName.Columns.Add("NAME5", GetType(String))
        mdtbName.Columns.Add("SERPOS", GetType(Integer))
        mdtbName.Columns.Add("SERTYPE", GetType(Integer))

        ' These defaults give new rows empty strings and zeros instead of DBNull, so the CStr and
        ' CInt reads in Submdtbname_取得 never see a null value.
        mdtbName.Columns("MAIN").DefaultValue = 0
        mdtbName.Columns("SUB").DefaultValue = 0

        mdtbName.Columns("TITLE").DefaultValue = ""
        mdtbName.Columns("NAME1").DefaultValue = ""
        mdtbName.Columns("NAME2").DefaultValue = ""
        mdtbName.Columns("NAME3").DefaultValue = ""
        mdtbName.Columns("NAME4").DefaultValue = ""
        mdtbName.Columns("NAME5").DefaultValue = ""
        mdtbName.Columns("SERPOS").DefaultValue = 0
        mdtbName.Columns("SERTYPE").DefaultValue = 0

    End Sub
#End Region
#Region "Sub submdtbName_作成"
    ''' <summary>
    ''' [intMain Sub] を キーとしてマスター，コードNo，
    ''' </summary>
    ''' <param name="intI">変換元のデフォルト値格納レベル番号</param>
    ''' <remarks>マスタの条件リスト</remarks>
    ''' <hisstory>    2013/01/08    新規作成
    ''' </hisstory>
    Private Sub SubmdtbName_作成(ByVal intI As Integer)
        ' Inserts or updates one parsed INI row. A new (main, sub) pair gets a fresh row. A
        ' repeated pair overwrites the earlier captions, so the last line for a key wins. For
        ' example, the default rows 51 to 59 all carry key (0, 0) and end up as one row.
        Dim FindRow As DataRow
        Dim ukey(1) As Object

        ukey(0) = dtbIni_data(intI).intMain
        ukey(1) = dtbIni_data(intI).intSub
        FindRow = mdtbName.Rows.Find(ukey)      'キー
        If FindRow Is Nothing Then
            FindRow = mdtbName.NewRow
            FindRow("MAIN") = dtbIni_data(intI).intMain     'マスターNo
            FindRow("SUB") = dtbIni_data(intI).intSub       'コードNo
            'マスター格納
            Call submdtbname_追加(FindRow, intI)
            ' The key columns are filled before Add, because Add checks the primary key and would
            ' throw on a duplicate pair.
            mdtbName.Rows.Add(FindRow)
        Else
            Call submdtbname_追加(FindRow, intI)
        End If

    End Sub

    '************************************************************************************************
    '* マスター条件設定
    '************************************************************************************************
    Private Sub submdtbname_追加(ByVal FindRow As DataRow, ByVal intI As Integer)
        ' Copies every caption field, so an update fully replaces the earlier values for that key
        ' rather than merging them.
        FindRow("TITLE") = dtbIni_data(intI).strTitle
        FindRow("NAME1") = dtbIni_data(intI).strName1
        FindRow("NAME2") = dtbIni_data(intI).strName2
        FindRow("NAME3") = dtbIni_data(intI).strName3
        FindRow("NAME4") = dtbIni_data(intI).strName4
        FindRow("NAME5") = dtbIni_data(intI).strName5
        FindRow("SERPOS") = dtbIni_data(intI).intSerPos
        FindRow("SERTYPE") = dtbIni_data(intI).intSerType

    End Sub
#End Region

#Region "Sub Submdtbname_取得()"
    ''' <summary>
    ''' [intMain Sub] を キーとしてマスタータイトル，コード名１   コード名２   コード名３ ...　　の取得
    ''' </summary>
    ''' <param name="intMain">[intMain Sub] </param>
    ''' <param name="intSub">[intMain Sub] </param>
    ''' <remarks>マスタの条件リスト</remarks>
    ''' <hisstory>    2013/01/08    新規作成
    '''               2013/02/12    ADD   漢字変句部分一致
    ''' </hisstory>
    Private Sub Submdtbname_取得(ByVal intMain As Integer, ByVal intSub As Integer)
        ' Looks up the caption row for (intMain, intSub) and copies it into the screen fields. A
        ' missing key falls back to blank captions and zeros, so a master with no INI line gets an
        ' empty title and starts in code search with prefix match.
        Dim FindRow As DataRow
        Dim ukey(1) As Object

        ukey(0) = intMain
        ukey(1) = intSub
        FindRow = mdtbName.Rows.Find(ukey)      'キー

        If FindRow Is Nothing Then
            mstrTitle = ""
            mstrName1 = ""
            mstrName2 = ""
            mstrName3 = ""
            mstrName4 = ""
            mstrName5 = ""
            mintSerPos = 0
            mintSerType = 0
        Else
            mstrTitle = CStr(FindRow("TITLE"))            'タイトル
            mstrName1 = CStr(FindRow("NAME1"))            ' コード名１   
            mstrName2 = CStr(FindRow("NAME2"))            ' コード名２   
            mstrName3 = CStr(FindRow("NAME3"))            ' コード名３
            mstrName4 = CStr(FindRow("NAME4"))            ' コード名４   
            mstrName5 = CStr(FindRow("NAME5"))            ' コード名５
            mintSerPos = CInt(FindRow("SERPOS"))          ' 漢字 1：部分 / 0：前方
            mintSerType = CInt(FindRow("SERTYPE"))        ' CD   1：部分 / 0：前方
        End If
    End Sub
#End Region


#Region "FORM CLOSE"

    '''*************************************************
    '''<summary>
    ''' フォームクローズイベントProcedure
    '''</summary>
    '''<param name="sender">呼び出し元フォームオブジェクト</param>
    '''<param name="e">イベント引数</param>
    '''*************************************************
    Private Sub mfrmMASTER_GET_FormClosed( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles MyBase.FormClosed

        ' Releases the result table created by the Shown handler.
        mDBTable.Dispose()

    End Sub
#End Region

#Region "フォームイベント"
    '------------------------------------------------------------------------------------------------
    '   フォームイベント
    '------------------------------------------------------------------------------------------------
#Region " FunctionキーによるForm制御処理"
    ''' <summary>
    ''' Function keys mirror the on-screen buttons and act only while the matching button is
    ''' visible. So F3 and F12 do nothing until a search has shown the grid. KeyPreview, set in
    ''' Load, lets the form see these keys even while the grid or the search box has focus.
    ''' </summary>
    Private Sub mfrm_KeyDown(ByVal sender As Object, ByVal e As  _
                                                    System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F1
                If Me.cmdExit.Visible = True Then

                    ' Leaving without a choice clears the selection flag and mlngInCd and returns
                    ' Cancel, exactly as cmdExit_Click does.
                    mblnOutFlag = False
                    mlngInCd = 0                                                                                 '（単品のみの条件）

                    Me.DialogResult = Windows.Forms.DialogResult.Cancel

                    Me.Close()

                End If
            Case Keys.F3
                If cmdCancel.Visible = True Then
                    Call subProc_Cancel()
                End If
            Case Keys.F11
                If cmdSearch1.Visible = True Then
                    Call subSearch_Syori()
                End If
            Case Keys.F12
                If cmdSelect.Visible = True Then
                    ' subOutData_Set reads dgvBody.CurrentRow. F12 works only while cmdSelect is
                    ' visible, which happens only after rows have been bound.
                    Call subOutData_Set()

                    Me.Close()
                End If

        End Select

    End Sub
#End Region

#Region " 戻るボタン処理"
    ''' <summary>
    ''' Mouse version of F1: reset the selection flag and mlngInCd, return Cancel and close.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        mblnOutFlag = False
        mlngInCd = 0                                                                                     '（単品のみの条件）

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub
#End Region

#Region " 中止ボタン処理"
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Call subProc_Cancel()
    End Sub
#End Region

#Region "検索処理"
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click

        ' Both search buttons and F11 all go through subSearch_Syori, so search behaviour is
        ' changed in one place.
        Call subSearch_Syori()

    End Sub
#End Region

#Region "検索処理 F11"
    Private Sub cmdSearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch1.Click

        Call subSearch_Syori()

    End Sub
#End Region

#Region "選択ボタン処理"
    Private Sub cmdSelect_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelect.Click

        ' Copies the current grid row into the output fields before closing. cmdSelect becomes
        ' visible only after a search has found rows.
        Call subOutData_Set()

        Me.Close()

    End Sub
#End Region
#Region "Sub mfrm_Load()"
#Region "Form_Load"
    ''' <summary>
    ''' Runs before Shown. It sets the window style and grid look, lays out the range boxes, picks
    ''' the caption row and the starting search mode, and hides the results area. The first query
    ''' runs later, in mfrm_Shown.
    ''' </summary>
    Private Sub mfrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load

        '------------------------
        strVer = Me.ProductVersion
        Me.Text = "マスター検索( " & strVer & " )"
        '------------------------

        With Me
            .KeyPreview = True
            .StartPosition = FormStartPosition.CenterScreen
            .MaximizeBox = False
            .MinimizeBox = False
            .FormBorderStyle = FormBorderStyle.Fixed3D

        End With

        With dgvBody
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            '2010/07/23 フルカラム選択
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
        End With

        '-------------------------
        txtCond1_From.Text = Nothing
        txtCond1_To.Text = Nothing
        txtCond2_From.Text = Nothing
        txtCond2_To.Text = Nothing
        lblCond1.Visible = False
        txtCond1_From.Visible = False
        Label1.Visible = False
        txtCond1_To.Visible = False
        lblCond2.Visible = False
        txtCond2_From.Visible = False
        Label2.Visible = False
        txtCond2_To.Visible = False
        '----------------------
        pnlFoot.Top = 380
        dgvBody.Top = 144
        pnlHead.Height = 100
        pnlCd_Kana.Top = 10
        pnlLik.Top = 60
        NnsTxtSearch.Top = 36
        cmdSearch.Top = 56
        Me.Height = 480
        ' The second range is nested inside the first, so mblnInCond2_Flag has no effect unless
        ' mblnInCond1_Flag is also True.
        If mblnInCond1_Flag Then
            pnlFoot.Top = 420
            dgvBody.Top = 184
            pnlHead.Height = 140
            pnlCd_Kana.Top = 44
            pnlLik.Top = 94
            NnsTxtSearch.Top = 69
            cmdSearch.Top = 96
            Me.Height = 520
            lblCond1.Visible = True
            txtCond1_From.Visible = True
            Label1.Visible = True
            txtCond1_To.Visible = True
            lblCond1.Text = mstrInCond1_Name
            ' The format always prints at least one digit, so a bound of 0 shows as 0 rather than
            ' an empty box, and 10 shows as 10.
            txtCond1_From.Text = Format(mlngInCond1_From, "############0")
            txtCond1_To.Text = Format(mlngInCond1_To, "############0")

            '---------------------
            If mblnInCond2_Flag Then
                pnlFoot.Top = 450
                dgvBody.Top = 214
                pnlHead.Height = 170
                pnlCd_Kana.Top = 75
                pnlLik.Top = 125
                NnsTxtSearch.Top = 100
                cmdSearch.Top = 125
                Me.Height = 550
                lblCond2.Visible = True
                txtCond2_From.Visible = True
                Label2.Visible = True
                txtCond2_To.Visible = True
                lblCond2.Text = mstrInCond2_Name
                txtCond2_From.Text = Format(mlngInCond2_From, "############0")
                txtCond2_To.Text = Format(mlngInCond2_To, "############0")
            End If
            '---------------------
        Else
            ' Hidden boxes still receive the bounds because subNewSQL_Set reads them with CLng for
            ' masters such as 4, 10, 12 and 24, whether or not the range is visible.
            txtCond1_From.Text = Format(mlngInCond1_From, "############0")
            txtCond1_To.Text = Format(mlngInCond1_To, "############0")
            txtCond2_From.Text = Format(mlngInCond2_From, "############0")
            txtCond2_To.Text = Format(mlngInCond2_To, "############0")

        End If

        '初期化処理
        If mintInMaster = 13 And mintInMasterSub <> 0 Then          'その他名の場合
            Call Submdtbname_取得(mintInMaster, mintInMasterSub)
        Else
            Call Submdtbname_取得(mintInMaster, 0)
        End If

        ' Checking one of these radios can fire its CheckedChanged handler, which calls
        ' pnlCd_Kana_Ctrl and resets the prefix and substring radios. The SerType choice is
        ' applied after that, so the INI value is what remains. With the default rows (1, 1), the
        ' form opens in name search with substring match.
        If mintSerPos = 0 Then
            rdbCd.Checked = True
        Else
            rdbNm.Checked = True
        End If

        If mintSerType = 0 Then
            rdbFront.Checked = True
        Else
            rdbPart.Checked = True
        End If


        lblTITLE.Text = mstrTitle

        Select Case mintInMaster
            Case 3            '店舗
                lblTITLE.Text = mstrTitle
            Case 31           '事業部店舗
                lblTITLE.Text = mstrTitle
            Case 4            'レジ集配信
                lblTITLE.Text = mstrTitle
            Case 5            'アイテム
                lblTITLE.Text = mstrTitle
            Case 6            '分類
                lblTITLE.Text = mstrTitle
            Case 7            '大分類
                lblTITLE.Text = mstrTitle
            Case 8            '仕入先
                lblTITLE.Text = mstrTitle
            Case 81            '帳合先
                lblTITLE.Text = mstrTitle
            Case 9            'メーカー
                lblTITLE.Text = mstrTitle
            Case 10, 101            '商品 (101:アイテム＆商品マスター検索)
                lblTITLE.Text = mstrTitle
            Case 12            '仕入単品
                lblTITLE.Text = mstrTitle
            Case 13            'その他名
                If mintInMasterSub = 0 Then
                    lblTITLE.Text = mstrTitle
                Else
                    Select Case mintInMasterSub
                        Case 15 '天候名
                            lblTITLE.Text = mstrTitle
                        Case 30 '"店舗グループ名称検索"
                            lblTITLE.Text = mstrTitle
                        Case 31 '"業態コード名検索"
                            lblTITLE.Text = mstrTitle
                        Case 32 '"事業所名検索"
                            lblTITLE.Text = mstrTitle
                        Case 18 '"単位検索"
                            lblTITLE.Text = mstrTitle
                        Case 20, 21 '客層,酒級
                            lblTITLE.Text = mstrTitle
                        Case 9 '移動振替（－）検索
                            lblTITLE.Text = mstrTitle
                        Case 10 '移動振替（＋）検索
                            lblTITLE.Text = mstrTitle
                        Case 90 '"地区検索"
                            lblTITLE.Text = mstrTitle
                        Case 91 '"自由区分－１検索"
                            lblTITLE.Text = mstrTitle
                        Case 92 '"自由区分－２検索"
                            lblTITLE.Text = mstrTitle
                        Case 93 '"自由区分－３検索"
                            lblTITLE.Text = mstrTitle
                        Case 94 '"自由区分－４検索"
                            lblTITLE.Text = mstrTitle
                        Case 95 '"自由区分－５検索"
                            lblTITLE.Text = mstrTitle
                        Case 96 '"自由区分－６検索"
                            lblTITLE.Text = mstrTitle

                        Case 7
                            lblTITLE.Text = mstrTitle
                        Case 3, 6, 8                                                                                                            'COLOR-SIZE-SEASON
                            lblTITLE.Text = mstrTitle

                        Case 61       'サイズパターン
                            lblTITLE.Text = mstrTitle
                    End Select
                    ' For master 13 sub-codes the lower bound must be at least 1. A From of 0
                    ' passed in is raised to 1 in both the field and the box, in line with the 1
                    ' to 9999999999 SUB range used in subNewSQL_Set.
                    txtCond1_From.NnsMinValue = 1
                    txtCond1_From.NnsMsg = "入力は 1 ～ 9999999999 です"
                    If mlngInCond1_From = 0 Then
                        mlngInCond1_From = 1
                        txtCond1_From.Text = mlngInCond1_From.ToString
                    End If
                End If


            Case 14            '担当者マスター
                lblTITLE.Text = mstrTitle
            Case 17              'セット物検索
                ' For set-item search, the two TENPO range boxes accept at most five characters.
                txtCond1_From.MaxLength = 5
                txtCond1_To.MaxLength = 5
                lblTITLE.Text = mstrTitle
            Case 18            '特売マスター
                lblTITLE.Text = mstrTitle
            Case 20            '特売マスター
                lblTITLE.Text = mstrTitle
            Case 222           '顧客マスター（履歴コード）検索
                lblTITLE.Text = mstrTitle
            Case 22, 221             '顧客マスター（カードコード）検索
                lblTITLE.Text = mstrTitle
            Case 23                  'クラスマスター検索
                lblTITLE.Text = mstrTitle
            Case 24, 241                '郵便マスター
                lblTITLE.Text = mstrTitle
            Case 25                            'タックスマスター()
                lblTITLE.Text = mstrTitle
            Case 26               'ラベルコントロールマスター
                lblTITLE.Text = mstrTitle
            Case 28            ' 予約売価変更マスター検索
                lblTITLE.Text = mstrTitle
            Case 30            ' 品番マスター 検索
                lblTITLE.Text = mstrTitle
            Case 29            '企画 検索
                lblTITLE.Text = mstrTitle
            Case 291           '企画明細検索*
                lblTITLE.Text = mstrTitle
        End Select

        ' The form starts with the grid and the Select and Cancel controls hidden and the search
        ' box cleared. mfrm_Shown reveals them once the first query returns rows.
        Call subChangeState(0)

    End Sub
#End Region


#Region "Form_Shown"
    ''' <summary>
    ''' Runs after the window is visible, so the first list loads once the form has been drawn. It
    ''' builds the master's query with no search text and runs it. On success it shows the grid and
    ''' selects its first cell. On failure or an empty result, only the search box gets focus.
    ''' </summary>
    Private Sub mfrm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' A new result table each time the form is shown. fncSQL_EXEC loads into it, and the data
        ' reader supplies its columns.
        mDBTable = New DataTable

        '画面個別変数にメニュー等から渡される引数を抽出
        Call subNewSQL_Set(mintInMaster)

        'DataGridの初期化フラグのクリア
        blnDataGrid_set = False
        ' fcGet_Exec returns False for errors, empty results and a refused large result, so
        ' Rows(0) is only touched when at least one row exists.
        If fcGet_Exec() = True Then
            '画面の状態を一覧表示状態に移行
            Call subChangeState(1)
            dgvBody.Select()
            dgvBody.Rows(0).Cells(0).Selected = True
            Me.NnsTxtSearch.Focus()

        Else
            Me.NnsTxtSearch.Focus()

        End If

    End Sub
#End Region
#End Region
#End Region

#Region " Sub subNewSQL_Set(ByVal intMaster As Integer)"
    ''' <summary>
    ''' Builds the base query for the given master from the company, store and range inputs.
    ''' mstrSQL_Main is left ending inside a WHERE clause, so a search filter starting with AND can
    ''' be appended. ORDER BY uses column positions: with CD, NM selected, 1 is code order and 2 is
    ''' name order. Masters 5 and 101 select GRUP first, so their positions shift by one.
    ''' </summary>
    Private Sub subNewSQL_Set(ByVal intMaster As Integer)

        ' Every piece is reset to one space, so each call starts from the same state. Only master
        ' 222 later gives mstrSQL_Group a GROUP BY.
        mstrSQL = " "
        mstrSQL_Main = " "
        mstrSQL_Where = " "
        mstrSQL_Group = " "

        Select Case intMaster
            Case 3            '店舗
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(" & "CD" & ",0) AS CD , NVL(" & "NM" & ", ' ') AS NM " & " FROM TENPO "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                If gintDispSort_03 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 31           '事業部店舗
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(" & "CD" & ",0) AS CD , NVL(" & "NM" & ", ' ') AS NM " & " FROM TENPO "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                ' Master 31 is master 3 limited to BUKACD = 1, always listed in code order.
                mstrSQL_Main = mstrSQL_Main & "   AND " & " BUKACD = 1 "
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 4            'ﾚｼﾞｽｷｬﾝ集信
                ' Reads the range boxes directly; Load filled them even when they are hidden.
                ' Example: From 1 and To 20 give TENPO BETWEEN 1 AND 20.
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM REGMF "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "   AND " & " TENPO BETWEEN  " & mlngCond1_From & " AND " & mlngCond1_To
                If gintDispSort_04 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 5            'アイテム
                ' Empty boxes are filled with 0 and 9999 before CLng, so the conversion always has
                ' a number. The GRUP range filter is added only when the first range is shown.
                If Me.txtCond1_From.Text = Nothing Then
                    Me.txtCond1_From.Text = "0"
                End If
                If Me.txtCond1_To.Text = Nothing Then
                    Me.txtCond1_To.Text = "9999"
                End If
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(GRUP,0) AS GRUP , NVL(CD,0) AS CD , NVL(NM,' ') AS NM "
                mstrSQL_Main = mstrSQL_Main & " FROM BUMON"
                mstrSQL_Main = mstrSQL_Main & " WHERE " & "KAISYA = " & mintInKaisya
                If mblnInCond1_Flag = False Then
                Else
                    mstrSQL_Main = mstrSQL_Main & "   AND " & "GRUP BETWEEN  " & mlngCond1_From & " AND " & mlngCond1_To
                End If
                ' BUMON is selected as GRUP, CD, NM, so ORDER BY 2 means code order and ORDER BY 3
                ' means name order.
                If gintDispSort_05 = 0 Then
                    mstrSQL_Order = " ORDER BY 2 "
                Else
                    mstrSQL_Order = " ORDER BY 3 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 6            '分類
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM BUNRI "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                If gintDispSort_06 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 7            '大分類
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM DBNRI "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                If gintDispSort_07 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 8            '仕入先
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM SIIRE "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                If gintDispSort_08 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 81            '帳合先
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM SIIRE "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                ' Master 81 reads SIIRE too, but lists only rows whose CD equals CYOUAI.
                mstrSQL_Main = mstrSQL_Main & "  AND  CD = CYOUAI              "
                If gintDispSort_03 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 9            'メーカー
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM MAKER "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                If gintDispSort_09 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 10          '商品
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                ' Products are filtered by the TENPO range from the first pair of boxes, which
                ' Load fills even when the range is hidden.
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM SYOHN "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "   AND  TENPO  BETWEEN  " & mlngCond1_From & " AND " & mlngCond1_To
                If gintDispSort_10 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 101          'アイテム＆商品マスター
                ' All four boxes get 0 and 9999 as defaults when empty. Range 1 filters the joined
                ' BUMON row's GRUP, range 2 filters the item's BUMON, and only products of store
                ' mintIn処理店舗 are listed.
                If Me.txtCond1_From.Text = Nothing Then
                    Me.txtCond1_From.Text = "0"
                End If
                If Me.txtCond1_To.Text = Nothing Then
                    Me.txtCond1_To.Text = "9999"
                End If
                If Me.txtCond2_From.Text = Nothing Then
                    Me.txtCond2_From.Text = "0"
                End If
                If Me.txtCond2_To.Text = Nothing Then
                    Me.txtCond2_To.Text = "9999"
                End If
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                mlngCond2_From = CLng(txtCond2_From.Text)
                mlngCond2_To = CLng(txtCond2_To.Text)
                mstrSQL_Main = mstrSQL_Main & " SELECT "
                mstrSQL_Main = mstrSQL_Main & "    NVL(A.BUMON,0  ) AS GRUP "
                mstrSQL_Main = mstrSQL_Main & "  , NVL(A.CD   ,0  ) AS CD   "
                mstrSQL_Main = mstrSQL_Main & "  , NVL(A.NM   ,' ') AS NM   "
                mstrSQL_Main = mstrSQL_Main & "   FROM SYOHN A , BUMON B "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " A.KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "   AND  A.TENPO  = " & mintIn処理店舗
                mstrSQL_Main = mstrSQL_Main & "   AND  B.GRUP   BETWEEN  " & mlngCond1_From & " AND " & mlngCond1_To
                mstrSQL_Main = mstrSQL_Main & "   AND  A.BUMON  BETWEEN  " & mlngCond2_From & " AND " & mlngCond2_To
                mstrSQL_Main = mstrSQL_Main & "   AND  A.KAISYA = B.KAISYA(+)"
                mstrSQL_Main = mstrSQL_Main & "   AND  A.BUMON   = B.CD(+)"
                If gintDispSort_03 = 0 Then
                    mstrSQL_Order = " ORDER BY 1,2 "
                Else
                    mstrSQL_Order = " ORDER BY 3 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 12            '仕入単品
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                mlngCond2_From = CLng(txtCond2_From.Text)
                mlngCond2_To = CLng(txtCond2_To.Text)
                ' The inner query picks EOS code rows of the company within the TENPO and SIIRE
                ' ranges. The outer query joins them to SYOHN on company, store and JAN = CD to
                ' get the product name, and lists the EOS code as CD.
                mstrSQL_Main = mstrSQL_Main & "  SELECT NVL(A.EOSCD,0) AS CD , NVL(B.NM,' ') AS NM FROM SYOHN B, "
                mstrSQL_Main = mstrSQL_Main & " (SELECT NVL(KAISYA,0) AS KAISYA , NVL(TENPO,0) AS TENPO , NVL(EOSCD,0) AS EOSCD , NVL(JAN,0) AS JAN "
                mstrSQL_Main = mstrSQL_Main & "    FROM EOSCD "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & "  KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "  AND    TENPO  BETWEEN " & mlngCond1_From & " AND " & mlngCond1_To
                mstrSQL_Main = mstrSQL_Main & "  AND    SIIRE  BETWEEN " & mlngCond2_From & " AND " & mlngCond2_To & " ) A "
                mstrSQL_Main = mstrSQL_Main & " WHERE A.KAISYA  =  B.KAISYA "
                mstrSQL_Main = mstrSQL_Main & "   AND A.TENPO   =  B.TENPO "
                mstrSQL_Main = mstrSQL_Main & "   AND A.JAN     =  B.CD "
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 13            'その他名
                If mintInMasterSub = 0 Then
                    ' Sub 0 lists SNAME main entries. Range 1 applies to MAIN and range 2 to SUB,
                    ' both read straight from the boxes.
                    mlngCond1_From = CLng(txtCond1_From.Text)
                    mlngCond1_To = CLng(txtCond1_To.Text)
                    mlngCond2_From = CLng(txtCond2_From.Text)
                    mlngCond2_To = CLng(txtCond2_To.Text)
                    mstrSQL_Main = mstrSQL_Main & " SELECT NVL(MAIN,0) AS CD , NVL(NM,' ') AS NM " & " FROM SNAME "
                    mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                    mstrSQL_Main = mstrSQL_Main & "  AND   MAIN   BETWEEN " & mlngCond1_From & " AND " & mlngCond1_To 'RSV2 ADD 2012/10/13
                    mstrSQL_Main = mstrSQL_Main & "  AND   SUB    BETWEEN " & mlngCond2_From & " AND " & mlngCond2_To 'RSV2 ADD 2012/10/13
                    mstrSQL_Order = " ORDER BY 1 "
                    mstrSQL = mstrSQL_Main & mstrSQL_Order
                ElseIf mintInMasterSub = 61 Then
                    ' Sub 61 lists MAIN 701 to 799 at SUB 0, shown as MAIN minus 700. For example,
                    ' MAIN 705 appears as code 5. The code filter in subEdit_Selection subtracts
                    ' 700 the same way, so users type the code they see.
                    mstrSQL_Main = mstrSQL_Main & " SELECT NVL(MAIN,0) - 700 AS CD , NVL(NM,' ') AS NM " & " FROM SNAME "
                    mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                    mstrSQL_Main = mstrSQL_Main & "  AND   MAIN   BETWEEN 701 AND 799 " 'RSV2 ADD 2012/10/13
                    mstrSQL_Main = mstrSQL_Main & "  AND   SUB    = 0 " 'RSV2 ADD 2012/10/13
                    mstrSQL_Order = " ORDER BY 1 "
                    mstrSQL = mstrSQL_Main & mstrSQL_Order
                Else
                    ' Other subs list SUB codes under MAIN = mintInMasterSub. Visible boxes
                    ' default to 1 and 9999999999 when empty. With the range hidden, the full 1 to
                    ' 9999999999 span is used.
                    If mblnInCond1_Flag Then
                        If txtCond1_From.Text = Nothing Then
                            txtCond1_From.Text = "1"
                        End If
                        If txtCond1_To.Text = Nothing Then
                            txtCond1_To.Text = "9999999999"
                        End If
                        mlngCond1_From = CLng(txtCond1_From.Text)
                        mlngCond1_To = CLng(txtCond1_To.Text)
                    Else
                        mlngCond1_From = 1
                        mlngCond1_To = 9999999999
                    End If

                    mstrSQL_Main = mstrSQL_Main & " SELECT  NVL(SUB,0) AS CD , NVL(NM,' ') AS NM " & " FROM SNAME "
                    mstrSQL_Main = mstrSQL_Main & " WHERE   KAISYA = " & mintInKaisya
                    mstrSQL_Main = mstrSQL_Main & " AND     MAIN   = " & mintInMasterSub
                    mstrSQL_Main = mstrSQL_Main & " AND SUB BETWEEN  " & mlngCond1_From & " AND " & mlngCond1_To

                    Select Case mintInMasterSub
                        Case 3 'シーズン
                            If gintDispSort_1303 = 0 Then
                                ' Season codes default to descending code order; SubNM_Sort uses "
                                ' CD DESC " to keep the same order.
                                mstrSQL_Order = " ORDER BY 1 desc "
                            Else
                                mstrSQL_Order = " ORDER BY 2 "
                            End If
                        Case 6 'サイズ
                            If gintDispSort_1306 = 0 Then
                                mstrSQL_Order = " ORDER BY 1 "
                            Else
                                mstrSQL_Order = " ORDER BY 2 "
                            End If
                        Case 8 'カラー
                            If gintDispSort_1308 = 0 Then
                                mstrSQL_Order = " ORDER BY 1 "
                            Else
                                mstrSQL_Order = " ORDER BY 2 "
                            End If
                        Case Else
                            mstrSQL_Order = " ORDER BY 1 "
                    End Select

                    mstrSQL = mstrSQL_Main & mstrSQL_Order
                End If

            Case 14            '担当者マスター
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM TANTO "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                ' A non-zero store adds rows of TENPO 0, of this store, and above 99990. Example:
                ' with store 12, TENPO 0, 12 and 99991 are kept, while 13 is dropped.
                If mintIn処理店舗 <> 0 Then
                    mstrSQL_Main = mstrSQL_Main & " AND ( TENPO in( 0 ,  " & mintIn処理店舗 & " )"    '専任自店舗
                    mstrSQL_Main = mstrSQL_Main & "  OR TENPO > 99990 )"    '共通
                End If

                If gintDispSort_14 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 18            '特売マスター　ミックスマッチ検索
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM MIXMT "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "  AND   TENPO  BETWEEN " & mlngCond1_From & " AND " & mlngCond1_To
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 20            '特売マスター
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM TOKNM "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "  AND   TENPO  BETWEEN " & mlngCond1_From & " AND " & mlngCond1_To
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 222             '顧客マスター（履歴コード）検索
                ' One row per CD. MAX picks a single name when a code has several rows, and the
                ' GROUP BY is added with mstrSQL_Group.
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , MAX(NVL(NM,' ')) AS NM " & " FROM KMF "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                ' mstrSQL_Group is joined in the initial query and in every search.
                mstrSQL_Group = " GROUP BY CD "
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Group & mstrSQL_Order
            Case 22, 221             '顧客マスター（カードコード）検索
                ' The card code CCD is listed under the alias CD, so the grid and subOutData_Set
                ' treat it like any other code.
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CCD,0) AS CD , NVL(NM,' ') AS NM " & " FROM KMF "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                If gintDispSort_22 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 23                  'クラスマスター検索
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM CLASS "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                If gintDispSort_23 = 0 Then
                    mstrSQL_Order = " ORDER BY 1 "
                Else
                    mstrSQL_Order = " ORDER BY 2 "
                End If
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 24                '郵便（住所）
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                ' Postal rows carry a second address field, NM2. This master filters CD directly
                ' by the range.
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM1,' ') AS NM  , NVL(NM2,' ') AS NM2   FROM ZIPMF "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & "     CD  BETWEEN " & mlngCond1_From & " AND " & mlngCond1_To
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 241                '郵便（住所）
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , rtrim(NVL(NM1,' ')) AS NM  , rtrim(NVL(NM2,' ')) AS NM2   FROM ZIPMF "
                ' Master 241 filters on the code divided by 10000 and truncated. CD 1234567 gives
                ' 123, so for seven-digit codes the range selects by the first three digits.
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " TRUNC(CD / 10000)  BETWEEN " & mlngCond1_From & " AND " & mlngCond1_To

                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 25                            'タックスマスター()
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM TAXMF "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 26            'ラベルコントロールマスター
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM LBCNT "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA  = " & mintInKaisya
                ' Only label rows with LFILDNO = 1 are listed.
                mstrSQL_Main = mstrSQL_Main & "   AND " & " LFILDNO = 1 "
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 28            ' 予約売価変更マスター検索
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM BAINM "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "  AND   TENPO  BETWEEN " & mlngCond1_From & " AND " & mlngCond1_To
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 17              'セット物検索
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                ' DISTINCT collapses repeated SETMF rows with the same company, store and code
                ' before the join to SYOHN supplies the name. Ordering by code and then store
                ' keeps one code's stores together in the list.
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(X0.CD,  0) AS CD, "
                mstrSQL_Main = mstrSQL_Main & "        NVL(S1.NM,' ') AS NM  "
                mstrSQL_Main = mstrSQL_Main & " FROM ( "
                mstrSQL_Main = mstrSQL_Main & "    SELECT DISTINCT"
                mstrSQL_Main = mstrSQL_Main & "           NVL(S0.KAISYA,0) AS KAISYA,"
                mstrSQL_Main = mstrSQL_Main & "           NVL(S0.TENPO, 0) AS TENPO, "
                mstrSQL_Main = mstrSQL_Main & "           NVL(S0.CD,    0) AS CD     "
                mstrSQL_Main = mstrSQL_Main & "    FROM SETMF S0 "
                mstrSQL_Main = mstrSQL_Main & "    WHERE S0.KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "      AND S0.TENPO BETWEEN " & mlngCond1_From & " AND " & mlngCond1_To
                mstrSQL_Main = mstrSQL_Main & " ) X0, SYOHN S1"
                mstrSQL_Main = mstrSQL_Main & " WHERE X0.KAISYA = S1.KAISYA"
                mstrSQL_Main = mstrSQL_Main & "   AND X0.TENPO  = S1.TENPO "
                mstrSQL_Main = mstrSQL_Main & "   AND X0.CD     = S1.CD    "
                mstrSQL_Order = " ORDER BY X0.CD, S1.TENPO   "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 30               '品番
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                ' Returns maker code and name (MCD, MNM) together with item code and name (CD,
                ' NM). The maker join is an outer join, so an item without a matching maker is
                ' still listed, with 0 and a blank name.
                mstrSQL_Main = mstrSQL_Main & " SELECT "
                mstrSQL_Main = mstrSQL_Main & "        NVL(B.CD     ,0  ) AS MCD "
                mstrSQL_Main = mstrSQL_Main & "       ,NVL(B.NM     ,' ') AS MNM "
                mstrSQL_Main = mstrSQL_Main & "       ,NVL(A.HINBAN ,0  ) AS CD  "
                mstrSQL_Main = mstrSQL_Main & "       ,NVL(A.NM     ,' ') AS NM "
                mstrSQL_Main = mstrSQL_Main & "   FROM HINBAN A , MAKER B "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & "A.KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "   AND A.KAISYA = B.KAISYA(+) "
                mstrSQL_Main = mstrSQL_Main & "   AND A.MAKER  = B.CD(+) "
                mstrSQL_Main = mstrSQL_Main & "   AND A.MAKER BETWEEN " & mlngCond1_From & " AND " & mlngCond1_To
                mstrSQL_Order = " ORDER BY 1,3 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 29                  '企画検索
                mlngCond1_From = CLng(txtCond1_From.Text)
                ' Lists header rows only (KIKAKMEIS = 0) for the BUMON value typed in the first
                ' From box.
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(KIKAKCD,0) AS CD , NVL(NM,' ') AS NM " & " FROM KIKAK "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "   AND " & " BUMON  = " & mlngCond1_From
                mstrSQL_Main = mstrSQL_Main & "   AND " & " KIKAKMEIS = 0 "
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 291                 '企画明細検索*
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond2_From = CLng(txtCond2_From.Text)
                ' Lists the detail rows of one plan: BUMON comes from the first From box and
                ' KIKAKCD from the second From box.
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(KIKAKMEIS,0) AS CD , NVL(NM,' ') AS NM " & " FROM KIKAK "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA  = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "   AND " & " BUMON   = " & mlngCond1_From
                mstrSQL_Main = mstrSQL_Main & "   AND " & " KIKAKCD = " & mlngCond2_From
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
            Case 69            '顧客企画
                mlngCond1_From = CLng(txtCond1_From.Text)
                ' Filtered by company and by the exact store mintIn処理店舗.
                mstrSQL_Main = mstrSQL_Main & " SELECT NVL(CD,0) AS CD , NVL(NM,' ') AS NM " & " FROM KIKAMF "
                mstrSQL_Main = mstrSQL_Main & " WHERE " & " KAISYA = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "   AND " & " TENPO  = " & mintIn処理店舗
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
        End Select
    End Sub
#End Region

#Region "Sub subSearch_Syori() "
    ''' <summary>
    ''' Rebuilds the base query from the current boxes. If search text is present, it adds a LIKE
    ''' filter and binds its pattern as :SEARCH, then runs the query. With empty text the full list
    ''' is reloaded, just as in Shown.
    ''' </summary>
    Private Sub subSearch_Syori()

        mstrSQL = ""
        mstrSQL_Where = ""
        ' The command object is reused, so its parameters are cleared on every search; otherwise a
        ' SEARCH value from the previous run would still be bound.
        mcmdMate.Parameters.Clear()

        '2012/08/23-------------------初期フォーカス-------------------------->>>>
        Call subNewSQL_Set(mintInMaster)
        '2012/08/23-------------------初期フォーカス--------------------------<<<<
        If Me.NnsTxtSearch.Text.Length = 0 Then
            mstrSQL = mstrSQL_Main & mstrSQL_Group & mstrSQL_Order
        Else
            ' The filter goes after the base WHERE clause and before GROUP BY, so for master 222
            ' it restricts rows before they are grouped.
            Call subEdit_Selection()
            mstrSQL = mstrSQL_Main & " " & mstrSQL_Where & mstrSQL_Group & mstrSQL_Order
            ' The parameter is bound only when the filter contains the placeholder. A master
            ' missing from subEdit_Selection's lists leaves the filter empty, and the query then
            ' runs without it.
            If mstrSQL_Where.Contains(":SEARCH") Then
                ' Example: code search with prefix match and text 12 binds 12%, which matches 12,
                ' 120 and 1234. Substring match would bind %12%.
                If mintSearchMode = 1 Then
                    mcmdMate.Parameters.Add("SEARCH", OracleClient.OracleType.VarChar).Value = mstrSearch1
                Else
                    mcmdMate.Parameters.Add("SEARCH", OracleClient.OracleType.VarChar).Value = mstrSearch2
                End If
            End If

        End If
        If fcGet_Exec() = True Then
            '画面の状態を一覧表示状態に移行
            Call subChangeState(1)
            dgvBody.Select()
            dgvBody.Rows(0).Cells(0).Selected = True
        End If

    End Sub
#End Region

#Region " 検索文字列TEXTチェック"
    ''' <summary>
    ''' In numeric mode a value of zero or less is cleared. For example, typing 0 leaves the box
    ''' empty, and the next search then lists everything.
    ''' </summary>
    Private Sub NnsTxtSearch_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles NnsTxtSearch.Validated
        '数字モード
        If NnsTxtSearch.Text.Trim.Length > 0 Then
            If NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.数字 Then
                If CLng(NnsTxtSearch.Text.TrimEnd) <= 0 Then
                    NnsTxtSearch.Text = ""
                End If

            End If
        End If
    End Sub

#End Region

#Region "検索モード選択"
    ''' <summary>
    ''' Both radios run the same routine, and it decides only from rdbCd.Checked, so running it from
    ''' both handlers gives the same result.
    ''' </summary>
    Private Sub rdbCd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbCd.CheckedChanged

        Call pnlCd_Kana_Ctrl()
        Me.NnsTxtSearch.Focus()

    End Sub

    Private Sub rdbNm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbNm.CheckedChanged

        Call pnlCd_Kana_Ctrl()
        Me.NnsTxtSearch.Focus()

    End Sub
    '/ ------------------------------------------------------------------------
    Private Sub pnlCd_Kana_Ctrl()

        ' Code search: numeric input, IME off, substring match preselected, and a length per
        ' master sized to that master's code width. NnsMaxByte is then set equal to MaxLength.
        If Me.rdbCd.Checked = True Then
            rdbFront.Checked = False
            rdbPart.Visible = True
            rdbPart.Checked = True
            Me.NnsTxtSearch.Text = ""
            NnsTxtSearch.ImeMode = ImeMode.Disable
            NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.数字
            Select Case mintInMaster
                Case 3, 31        'CD
                    NnsTxtSearch.NnsFormat = "#####"
                    NnsTxtSearch.MaxLength = 5
                    mintSearchMode = 0
                Case 4, 5, 6, 25, 23        'CD
                    NnsTxtSearch.NnsFormat = "####"
                    NnsTxtSearch.MaxLength = 4
                    mintSearchMode = 0
                Case 7
                    NnsTxtSearch.NnsFormat = "####"
                    NnsTxtSearch.MaxLength = 4
                    mintSearchMode = 0
                Case 8, 81        'CD
                    NnsTxtSearch.NnsFormat = "######"
                    NnsTxtSearch.MaxLength = 6
                    mintSearchMode = 0
                Case 9        'CD
                    NnsTxtSearch.NnsFormat = "#########"
                    NnsTxtSearch.MaxLength = 9
                    mintSearchMode = 0
                ' Long codes such as products, cards and set items allow 13 digits, matching the
                ' 13-digit zero format in subDataGrid_Set_3.
                Case 10, 101, 12, 22, 221, 17, 222        'CD
                    NnsTxtSearch.NnsFormat = "#############"
                    NnsTxtSearch.MaxLength = 13
                    mintSearchMode = 0
                Case 13       'CD
                    If mintInMasterSub = 0 Then
                        NnsTxtSearch.NnsFormat = "###"
                        NnsTxtSearch.MaxLength = 3
                        mintSearchMode = 0
                    Else
                        ' For master 13 subs: 90 allows five digits, 91 to 96 allow four, and the
                        ' rest allow ten, matching the 1 to 9999999999 SUB range.
                        If mintInMasterSub = 90 Then
                            NnsTxtSearch.NnsFormat = "#####"
                            NnsTxtSearch.MaxLength = 5
                            mintSearchMode = 0
                        ElseIf mintInMasterSub >= 91 And mintInMasterSub <= 96 Then
                            NnsTxtSearch.NnsFormat = "####"
                            NnsTxtSearch.MaxLength = 4
                            mintSearchMode = 0
                        Else
                            NnsTxtSearch.NnsFormat = "##########"
                            NnsTxtSearch.MaxLength = 10
                            mintSearchMode = 0
                        End If
                    End If
                Case 14        'CD
                    NnsTxtSearch.NnsFormat = "#############"
                    NnsTxtSearch.MaxLength = 13
                    mintSearchMode = 0
                Case 18, 20, 28, 29, 291      'CD
                    NnsTxtSearch.NnsFormat = "###"
                    NnsTxtSearch.MaxLength = 3
                    mintSearchMode = 0
                Case 24, 241      'CD
                    NnsTxtSearch.NnsFormat = "#######"          '2012/07/02 8→7に訂正
                    NnsTxtSearch.MaxLength = 7                  '2012/07/02 8→7に訂正
                    mintSearchMode = 0
                Case 26      'CD
                    NnsTxtSearch.NnsFormat = "##"
                    NnsTxtSearch.MaxLength = 2
                    mintSearchMode = 0
                ' Item codes for master 30 are text, so this case switches the box back to
                ' half-width mode with 15 characters.
                Case 30
                    NnsTxtSearch.NnsFormat = ""
                    NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角
                    NnsTxtSearch.MaxLength = 15
                    mintSearchMode = 0
                Case 69            'CD
                    NnsTxtSearch.NnsFormat = "######"
                    NnsTxtSearch.MaxLength = 6
                    mintSearchMode = 0
            End Select
            NnsTxtSearch.NnsMaxByte = NnsTxtSearch.MaxLength
        Else
            ' Name search: prefix match preselected, Hiragana IME, and a byte limit per master.
            ' Masters and sub-codes not listed keep the length the box already had.
            rdbFront.Checked = True
            rdbPart.Checked = False
            rdbPart.Visible = True
            NnsTxtSearch.Text = ""
            NnsTxtSearch.ImeMode = ImeMode.Hiragana
            NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角
            Select Case mintInMaster
                Case 3, 4, 5, 6, 14, 25, 26, 18, 23, 31, 30, 69 'NAME
                    NnsTxtSearch.NnsFormat = ""                 '半角カナ可
                    NnsTxtSearch.MaxLength = 20
                    NnsTxtSearch.NnsMaxByte = 20                '半角20文字設定
                    mintSearchMode = 0
                Case 7            'NAME
                    NnsTxtSearch.NnsFormat = ""                 '半角カナ可
                    NnsTxtSearch.MaxLength = 20
                    NnsTxtSearch.NnsMaxByte = 20                '半角20文字設定
                    mintSearchMode = 0
                Case 9            'NAME
                    NnsTxtSearch.NnsFormat = ""                 '半角カナ可
                    NnsTxtSearch.MaxLength = 20
                    NnsTxtSearch.NnsMaxByte = 20                '半角20文字設定
                    mintSearchMode = 0
                Case 8, 10, 101, 12, 81  'NAME
                    NnsTxtSearch.NnsFormat = ""                 '半角カナ可
                    NnsTxtSearch.MaxLength = 40
                    NnsTxtSearch.NnsMaxByte = 40
                    mintSearchMode = 0
                Case 13          'NAME
                    Select Case mintInMasterSub
                        Case 0, 61
                            NnsTxtSearch.NnsFormat = ""                 '半角カナ可
                            NnsTxtSearch.MaxLength = 80
                            NnsTxtSearch.NnsMaxByte = 80                '半角80文字設定
                            mintSearchMode = 0
                        Case 30, 31
                            NnsTxtSearch.NnsFormat = ""                 '半角カナ可
                            NnsTxtSearch.MaxLength = 20
                            NnsTxtSearch.NnsMaxByte = 20                '半角20文字設定
                            mintSearchMode = 0
                    End Select
                Case 20, 28            'NAME
                    NnsTxtSearch.NnsFormat = ""                 '半角カナ可
                    NnsTxtSearch.MaxLength = 50
                    NnsTxtSearch.NnsMaxByte = 50                '半角50文字設定
                    mintSearchMode = 0
                Case 24, 241           'NAME
                    NnsTxtSearch.NnsFormat = ""                 '半角カナ可
                    NnsTxtSearch.MaxLength = 20                 '住所対応 20
                    NnsTxtSearch.NnsMaxByte = 20                '住所対応 20
                    mintSearchMode = 0
                Case 22, 221, 222           'NAME
                    NnsTxtSearch.NnsFormat = ""                 '半角カナ可
                    NnsTxtSearch.MaxLength = 30
                    NnsTxtSearch.NnsMaxByte = 30                '半角30文字設定
                    mintSearchMode = 0
            End Select
        End If
    End Sub
#End Region

#Region " ＣＴＲＬ制御"
    ''' <summary>ＣＴＲＬ制御</summary>
    Private Sub subChangeState(ByVal mode As Int32)

        ' Mode 0 hides the results area and clears the search text; any other value shows the grid
        ' and the Select and Cancel controls. Because F12 and F3 check whether cmdSelect and
        ' cmdCancel are visible, this also turns those keys on and off.
        If mode = 0 Then
            dgvBody.Visible = False
            cmdCancel.Visible = False
            lblCancel.Visible = False
            cmdSelect.Visible = False
            lblSelect.Visible = False
            NnsTxtSearch.Text = ""
            Me.NnsTxtSearch.Focus()
        Else
            dgvBody.Visible = True
            cmdCancel.Visible = True
            lblCancel.Visible = True
            cmdSelect.Visible = True
            lblSelect.Visible = True

        End If

    End Sub

    ''' <summary>ＣＴＲＬ中止処理</summary>
    Private Sub subProc_Cancel()

        ' Hides the results and clears the search text but keeps mDBTable. The next search reloads
        ' it.
        dgvBody.Visible = False
        Me.NnsTxtSearch.Text = ""
        cmdCancel.Visible = False
        lblCancel.Visible = False
        cmdSelect.Visible = False
        lblSelect.Visible = False

        Me.NnsTxtSearch.Focus()

    End Sub

#End Region

#Region " 検索チェック キーワードの有効検査  検索キーワードの編集"
    ''' <summary>検索チェック キーワードの有効検査  検索キーワードの編集</summary>
    Private Sub subEdit_Selection()

        '検索キーワードのデータチェック
        mintSearchMode = 0
        ' Only one pattern carries the text: code mode fills mstrSearch1 and name mode fills
        ' mstrSearch2. The other becomes a bare wildcard after the next step and is not bound.
        mstrSearch1 = ""
        mstrSearch2 = ""
        If Me.rdbCd.Checked = True Then                                                         'CD検索時
            mintSearchMode = 1
            mstrSearch1 = Me.NnsTxtSearch.Text.Trim
        Else
            mintSearchMode = 2
            mstrSearch2 = Me.NnsTxtSearch.Text.Trim
        End If

        ' Prefix match appends %, while substring match wraps the text. Text AB becomes AB% or
        ' %AB%.
        If Me.rdbFront.Checked = True Then                                                      '前方一致
            mstrSearch1 = mstrSearch1 & "%"
            mstrSearch2 = mstrSearch2 & "%"
        Else                                                                                    '部分一致
            mstrSearch1 = "%" & mstrSearch1 & "%"
            mstrSearch2 = "%" & mstrSearch2 & "%"
        End If

        ' The filter is appended after an existing WHERE clause, so each string starts with AND.
        ' Columns are qualified (A., X0., S1.) where the base query joins tables.
        If mintSearchMode = 1 Then                                                              'CD検索時

            Select Case mintInMaster
                Case 3, 4, 5, 6, 7, 9, 10, 14, 26, 18, 23, 24, 222, 20, 28, 31, 69
                    ' CD is compared with LIKE, which Oracle applies to its text form, so the
                    ' prefix 12% matches every code whose digits start with 12.
                    mstrSQL_Where = " AND " & "CD" & " LIKE :SEARCH   "
                Case 13            'その他名
                    If mintInMasterSub = 0 Then
                        mstrSQL_Where = " AND " & "MAIN" & " LIKE :SEARCH   "
                    ElseIf mintInMasterSub <> 61 Then
                        mstrSQL_Where = " AND " & "SUB" & " LIKE :SEARCH   "
                    ElseIf mintInMasterSub = 61 Then
                        ' Sub 61 subtracts 700 so the typed code matches the code shown in the
                        ' list.
                        mstrSQL_Where = " AND " & "(MAIN - 700)" & " LIKE :SEARCH   "
                    End If
                Case 12            '仕入単品
                    ' A bare CD would name SYOHN's JAN here, so the listed EOS code is filtered.
                    mstrSQL_Where = " AND " & "A.EOSCD" & " LIKE :SEARCH   "
                Case 101           'アイテム＆商品マスター
                    mstrSQL_Where = " AND " & "A.CD" & " LIKE :SEARCH   "
                Case 17          'セット物　検索
                    mstrSQL_Where = " AND " & "X0.CD" & " LIKE :SEARCH  "
                Case 22, 221             '顧客マスター（カードコード）検索
                    ' Card-code masters list CCD under the alias CD, so the filter names the real
                    ' column.
                    mstrSQL_Where = " AND " & "CCD" & " LIKE :SEARCH   "
                Case 30            '品番マスター
                    mstrSQL_Where = " AND " & "A.HINBAN " & " LIKE :SEARCH   "
            End Select
        Else

            Select Case mintInMaster
                Case 3, 4, 5, 6, 7, 8, 9, 13, 14, 10, 12, 26, 18, 23, 22, 20, 28, 221, 222, 31, 29, 291, 81, 69         '顧客企画
                    mstrSQL_Where = " AND NM " & " LIKE  :SEARCH "
                Case 101
                    mstrSQL_Where = " AND A.NM " & " LIKE  :SEARCH "
                Case 24, 241                '郵便マスター
                    ' Postal name search matches the two trimmed address fields joined together,
                    ' so one search text can span both fields.
                    mstrSQL_Where = " AND RTRIM(NM1) || RTRIM(NM2) LIKE  :SEARCH "
                Case 17             'セット物 検索
                    mstrSQL_Where = " AND S1.NM LIKE :SEARCH  "
                Case 30            '品番マスター
                    mstrSQL_Where = " AND A.NM LIKE :SEARCH  "
            End Select
        End If

    End Sub
#End Region

#Region " SQL実行処理"

#Region " Function fcGet_Exec() As Boolean"

    ''' <summary>
    ''' Runs mstrSQL and prepares the grid. It returns True only when the query succeeds, finds
    ''' rows, and the user accepts any count above 500. In every other case the results area stays
    ''' hidden.
    ''' </summary>
    Private Function fcGet_Exec() As Boolean

        fcGet_Exec = False

        ' Repaints the form so the window is drawn before a possibly slow query runs.
        Me.Refresh()

        If fncSQL_EXEC(mstrPGMID, mstrSQL) = True Then

            ' 検索結果が0件の場合、終了
            dgvBody.Visible = False
            cmdCancel.Visible = False
            lblCancel.Visible = False
            cmdSelect.Visible = False
            lblSelect.Visible = False

            If mDBTable.Rows.Count = 0 Then
                MsgBox("対象データは見つかりませんでした")                                   '2013/03/06
                Me.NnsTxtSearch.Focus()
                Exit Function

            End If

            ' The in-memory sort replaces mDBTable, so the grid is bound below to the sorted copy,
            ' not to the table the reader filled.
            Call SubNM_Sort(mintInMaster)                                                                                  '2010/07/23 

            ' More than 500 rows asks the user to confirm: 501 rows prompts and 500 does not.
            ' Answering No returns False without binding the grid.
            If mDBTable.Rows.Count > 500 Then
                If MsgBox("対象データが多すぎます。" & vbCrLf & vbCrLf & "抽出件数 : " & Format(mDBTable.Rows.Count, "000000") & " 件です。" & vbCrLf & vbCrLf & _
                       "              続行しますか？？", MsgBoxStyle.YesNo, "注意") = MsgBoxResult.No Then                   '2013/03/06
                    Me.NnsTxtSearch.Focus()
                    Exit Function
                End If
            End If

            cmdCancel.Visible = True
            lblCancel.Visible = True
            cmdSelect.Visible = True
            lblSelect.Visible = True

            ' Columns are built only for the first result on this form; later searches reuse them.
            ' The column names CD, NM, NM2 and MCD are the ones subOutData_Set reads.
            If blnDataGrid_set = False Then
                Select Case mintInMaster
                    Case 3, 4, 6, 7, 9, 14, 25, 8, 10, 12, 26, 18, 23, 22, 20, 28, 221, 222, 31, 29, 291, 81, 69 '顧客企画追加
                        Call subDataGrid_Set_3()
                    Case 13           ' その他名マスター検索
                        Call subDataGrid_Set_13(mintInMasterSub)
                    Case 5, 101
                        Call subDataGrid_Set_4()
                    Case 24, 241        '郵便マスター検索
                        Call subDataGrid_Set_24()
                    Case 17             'セット物検索
                        Call subDataGrid_Set_3()
                    Case 30             '品番 検索
                        Call subDataGrid_Set_30()
                End Select
            End If

            ' Ten rows or fewer use width 393; eleven or more use 410.
            If mDBTable.Rows.Count < 11 Then
                dgvBody.Width = 393
            Else
                dgvBody.Width = 410
            End If

            'DataGridで表示
            dgvBody.DataSource = mDBTable
            ' Reached only after binding, so callers may touch Rows(0) whenever this returns True.
            fcGet_Exec = True
        End If

    End Function
#End Region

#Region " Sub subDataGrid_Set_3()  3カラムタイプ"

    ''' <summary>
    ''' Code-and-name layout: a code column, a name column and a 選択 button column, followed by
    ''' hidden GRUP and NM2 columns. The code column is centred and zero-padded per master; for
    ''' example, master 9 code 42 shows as 000000042.
    ''' </summary>
    Private Sub subDataGrid_Set_3()
        Dim wintIndex As Integer
        Dim objCLM_ID As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim objCLM_SEL As DataGridViewButtonColumn = New DataGridViewButtonColumn

        'カラムの削除
        For wintIndex = (dgvBody.Columns.Count - 1) To 0 Step -1
            dgvBody.Columns.RemoveAt(wintIndex)
        Next

        'カラムスタイル設定
        objCLM_ID.Name = "CD"
        objCLM_ID.DataPropertyName = "CD"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic

        objCLM_ID.Width = 90
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Column headers come from the caption row picked in Load, so editing the INI file renames
        ' them.
        objCLM_ID.HeaderText = mstrName1
        Select Case mintInMaster
            Case 3, 31            '店舗ﾏｽﾀ・事業部店
                objCLM_ID.DefaultCellStyle.Format = "00000"
            Case 4, 6, 25, 23
                objCLM_ID.DefaultCellStyle.Format = "0000"
            Case 7
                objCLM_ID.DefaultCellStyle.Format = "0000"
            Case 8, 81   '仕入先
                objCLM_ID.DefaultCellStyle.Format = "000000"
            Case 9   'メーカー
                objCLM_ID.DefaultCellStyle.Format = "000000000"
            Case 10, 12, 17, 22, 221, 222        '商品 ,仕入単品
                objCLM_ID.DefaultCellStyle.Format = "0000000000000"
            Case 14   '担当者マスター
                objCLM_ID.DefaultCellStyle.Format = "00000"
            Case 18
                objCLM_ID.DefaultCellStyle.Format = "000"
            Case 20, 28, 29, 291
                objCLM_ID.DefaultCellStyle.Format = "000"
            Case 26
                objCLM_ID.DefaultCellStyle.Format = "00"
        End Select

        'dvbody 反映
        dgvBody.Columns.Insert(0, objCLM_ID)
        objCLM_ID = Nothing

        'カラムオブジェクト生成    名称
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "NM"
        objCLM_ID.DataPropertyName = "NM"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        objCLM_ID.Width = 249
        objCLM_ID.HeaderText = mstrName2

        'dvbody 反映
        dgvBody.Columns.Insert(1, objCLM_ID)

        objCLM_SEL = Nothing
        'カラムオブジェクト生成    選択ボタン
        objCLM_SEL = New DataGridViewButtonColumn

        'カラムスタイル設定
        objCLM_SEL.Width = 50
        ' UseColumnTextForButtonValue puts the column's text, 選択, on every row's button instead of
        ' a cell value.
        objCLM_SEL.HeaderText = "選択"
        objCLM_SEL.Text = "選択"
        objCLM_SEL.UseColumnTextForButtonValue = True

        'dvbody 反映
        dgvBody.Columns.Insert(2, objCLM_SEL)

        objCLM_ID = Nothing
        'カラムオブジェクト生成    グループ
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "GRUP"
        objCLM_ID.DataPropertyName = "GRUP"
        objCLM_ID.Visible = False

        'dvbody 反映
        dgvBody.Columns.Insert(3, objCLM_ID)
        objCLM_ID = Nothing

        '住所-2*
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "NM2"
        objCLM_ID.DataPropertyName = "NM2"
        objCLM_ID.Visible = False

        dgvBody.Columns.Insert(4, objCLM_ID)

        blnDataGrid_set = True
    End Sub

#End Region

#Region " Sub subDataGrid_Set_4()  4カラムタイプ"

    ''' <summary>
    ''' Layout for masters 5 and 101, whose queries return GRUP first: group, code and name columns,
    ''' then the button and a hidden NM2 column. Master 5 shows four-digit codes at width 65. Master
    ''' 101 shows thirteen digits at width 90.
    ''' </summary>
    Private Sub subDataGrid_Set_4()
        Dim wintIndex As Integer
        Dim objCLM_ID As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim objCLM_SEL As DataGridViewButtonColumn = New DataGridViewButtonColumn

        'カラムの削除
        For wintIndex = (dgvBody.Columns.Count - 1) To 0 Step -1
            dgvBody.Columns.RemoveAt(wintIndex)
        Next

        'カラムスタイル設定
        objCLM_ID.Name = "GRUP"
        objCLM_ID.DataPropertyName = "GRUP"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic

        objCLM_ID.Width = 60
        objCLM_ID.DefaultCellStyle.Format = "0000"

        objCLM_ID.HeaderText = mstrName1
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        'dvbody 反映
        dgvBody.Columns.Insert(0, objCLM_ID)
        objCLM_ID = Nothing

        'カラムオブジェクト生成
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "CD"
        objCLM_ID.DataPropertyName = "CD"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        Select Case mintInMaster
            Case 5
                objCLM_ID.Width = 65
                objCLM_ID.DefaultCellStyle.Format = "0000"
            Case 101
                objCLM_ID.Width = 90
                objCLM_ID.DefaultCellStyle.Format = "0000000000000"
        End Select
        objCLM_ID.HeaderText = mstrName2
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        'dvbody 反映
        dgvBody.Columns.Insert(1, objCLM_ID)

        'カラムオブジェクト生成    名称
        objCLM_ID = Nothing
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "NM"
        objCLM_ID.DataPropertyName = "NM"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        ' Name header and width are set per master; both listed masters use mstrName3, because
        ' mstrName1 and mstrName2 head the group and code columns.
        Select Case mintInMaster
            Case 5
                objCLM_ID.Width = 213
                objCLM_ID.HeaderText = mstrName3
            Case 101
                objCLM_ID.Width = 187
                objCLM_ID.HeaderText = mstrName3
        End Select

        'dvbody 反映
        dgvBody.Columns.Insert(2, objCLM_ID)

        objCLM_SEL = Nothing
        'カラムオブジェクト生成    選択ボタン
        objCLM_SEL = New DataGridViewButtonColumn

        'カラムスタイル設定
        objCLM_SEL.Width = 50
        objCLM_SEL.HeaderText = "選択"
        objCLM_SEL.Text = "選択"
        objCLM_SEL.UseColumnTextForButtonValue = True

        'dvbody 反映
        dgvBody.Columns.Insert(3, objCLM_SEL)

        objCLM_ID = Nothing
        '住所-2*
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "NM2"
        objCLM_ID.DataPropertyName = "NM2"
        objCLM_ID.Visible = False

        dgvBody.Columns.Insert(4, objCLM_ID)

        blnDataGrid_set = True

    End Sub
#End Region

#Region " Sub subDataGrid_Set_13()  13カラムタイプ"

    ''' <summary>
    ''' Columns for master 13's sub intMasterSub. Subs 0 and 61 show three digits, and subs 15, 30,
    ''' 31 and 32 show ten digits.
    ''' </summary>
    Private Sub subDataGrid_Set_13(ByVal intMasterSub As Integer)
        Dim wintIndex As Integer
        Dim objCLM_ID As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim objCLM_SEL As DataGridViewButtonColumn = New DataGridViewButtonColumn

        'カラムの削除
        For wintIndex = (dgvBody.Columns.Count - 1) To 0 Step -1
            dgvBody.Columns.RemoveAt(wintIndex)
        Next

        'カラムスタイル設定
        objCLM_ID.Name = "CD"
        objCLM_ID.DataPropertyName = "CD"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        objCLM_ID.Width = 80
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        objCLM_ID.HeaderText = mstrName1
        ' Sub-codes not listed get no display format, so their codes show as plain numbers.
        Select Case intMasterSub
            Case 0, 61
                objCLM_ID.DefaultCellStyle.Format = "000"
            Case 15
                objCLM_ID.DefaultCellStyle.Format = "0000000000"
            Case 30, 31, 32
                objCLM_ID.DefaultCellStyle.Format = "0000000000"
        End Select

        'dvbody 反映
        dgvBody.Columns.Insert(0, objCLM_ID)
        objCLM_ID = Nothing

        'カラムオブジェクト生成
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "NM"
        objCLM_ID.DataPropertyName = "NM"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        objCLM_ID.Width = 260
        objCLM_ID.HeaderText = mstrName2

        'dvbody 反映
        dgvBody.Columns.Insert(1, objCLM_ID)

        objCLM_SEL = Nothing
        'カラムオブジェクト生成    選択ボタン
        objCLM_SEL = New DataGridViewButtonColumn
        'カラムスタイル設定
        objCLM_SEL.Width = 50
        objCLM_SEL.HeaderText = "選択"
        objCLM_SEL.Text = "選択"
        objCLM_SEL.UseColumnTextForButtonValue = True
        dgvBody.Columns.Insert(2, objCLM_SEL)  'dvbody 反映

        objCLM_ID = Nothing
        'グループ
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "GRUP"
        objCLM_ID.DataPropertyName = "GRUP"
        objCLM_ID.Visible = False
        dgvBody.Columns.Insert(3, objCLM_ID)

        objCLM_ID = Nothing
        '住所-2*
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "NM2"
        objCLM_ID.DataPropertyName = "NM2"
        objCLM_ID.Visible = False
        dgvBody.Columns.Insert(4, objCLM_ID)

        blnDataGrid_set = True

    End Sub
#End Region

#Region " Sub subDataGrid_Set_24()  郵便タイプ"

    ''' <summary>
    ''' Postal layout. The code shows as three digits, a hyphen and four digits, so 1234567 shows as
    ''' 123-4567. Both address columns are visible, followed by the button and a hidden GRUP column.
    ''' NM2 must stay here because subOutData_Set returns it for 24 and 241.
    ''' </summary>
    Private Sub subDataGrid_Set_24()

        Dim wintIndex As Integer
        Dim objCLM_ID As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim objCLM_SEL As DataGridViewButtonColumn = New DataGridViewButtonColumn

        'カラムの削除
        For wintIndex = (dgvBody.Columns.Count - 1) To 0 Step -1
            dgvBody.Columns.RemoveAt(wintIndex)
        Next

        'カラムスタイル設定
        objCLM_ID = Nothing
        objCLM_ID = New DataGridViewTextBoxColumn

        objCLM_ID.Name = "CD"
        objCLM_ID.DataPropertyName = "CD"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        objCLM_ID.Width = 80
        objCLM_ID.DefaultCellStyle.Format = "000-0000"
        objCLM_ID.HeaderText = mstrName1
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        'dvbody 反映
        dgvBody.Columns.Insert(0, objCLM_ID)
        objCLM_ID = Nothing

        'カラムオブジェクト生成
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "NM"
        objCLM_ID.DataPropertyName = "NM"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        objCLM_ID.Width = 130
        objCLM_ID.HeaderText = mstrName2
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        'dvbody 反映
        dgvBody.Columns.Insert(1, objCLM_ID)
        objCLM_ID = Nothing
        '住所-2*
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "NM2"
        objCLM_ID.DataPropertyName = "NM2"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        objCLM_ID.Width = 130
        objCLM_ID.HeaderText = "住所-2*"
        objCLM_ID.HeaderText = mstrName3
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        'dvbody 反映
        dgvBody.Columns.Insert(2, objCLM_ID)
        objCLM_ID = Nothing

        'カラムオブジェクト生成    選択ボタン
        objCLM_SEL = New DataGridViewButtonColumn

        'カラムスタイル設定
        objCLM_SEL.Width = 50
        objCLM_SEL.HeaderText = "選択"
        objCLM_SEL.Text = "選択"
        objCLM_SEL.UseColumnTextForButtonValue = True

        'dvbody 反映
        dgvBody.Columns.Insert(3, objCLM_SEL)
        objCLM_ID = Nothing

        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "GRUP"
        objCLM_ID.DataPropertyName = "GRUP"
        objCLM_ID.Visible = False

        dgvBody.Columns.Insert(4, objCLM_ID)

        blnDataGrid_set = True

    End Sub
#End Region

#Region " Sub subDataGrid_Set_30()  30カラム 品番　タイプ"
    ''' <summary>
    ''' Item-number layout: maker name, item code and item name, then the button, with MCD hidden.
    ''' subOutData_Set returns MCD as the numeric code and CD as text.
    ''' </summary>
    Private Sub subDataGrid_Set_30()
        Dim wintIndex As Integer
        Dim objCLM_ID As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim objCLM_SEL As DataGridViewButtonColumn = New DataGridViewButtonColumn

        'カラムの削除
        For wintIndex = (dgvBody.Columns.Count - 1) To 0 Step -1
            dgvBody.Columns.RemoveAt(wintIndex)
        Next

        'カラムスタイル設定
        objCLM_ID.Name = "MNM"
        objCLM_ID.DataPropertyName = "MNM"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        objCLM_ID.Width = 109
        objCLM_ID.DefaultCellStyle.Format = ""
        objCLM_ID.HeaderText = mstrName1
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        'dvbody 反映
        dgvBody.Columns.Insert(0, objCLM_ID)
        objCLM_ID = Nothing

        'カラムオブジェクト生成
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "CD"
        objCLM_ID.DataPropertyName = "CD"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        objCLM_ID.Width = 120

        objCLM_ID.HeaderText = mstrName2
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        'dvbody 反映
        dgvBody.Columns.Insert(1, objCLM_ID)
        objCLM_ID = Nothing

        'カラムオブジェクト生成    名称
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "NM"
        objCLM_ID.DataPropertyName = "NM"
        objCLM_ID.SortMode = DataGridViewColumnSortMode.Automatic
        objCLM_ID.Width = 110

        objCLM_ID.HeaderText = mstrName3
        objCLM_ID.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


        'dvbody 反映
        dgvBody.Columns.Insert(2, objCLM_ID)

        objCLM_SEL = Nothing
        'カラムオブジェクト生成    選択ボタン
        objCLM_SEL = New DataGridViewButtonColumn

        'カラムスタイル設定
        objCLM_SEL.Width = 50
        objCLM_SEL.HeaderText = "選択"
        objCLM_SEL.Text = "選択"
        objCLM_SEL.UseColumnTextForButtonValue = True

        'dvbody 反映
        dgvBody.Columns.Insert(3, objCLM_SEL)

        objCLM_ID = Nothing
        'カラムオブジェクト生成    メーカーコード
        objCLM_ID = New DataGridViewTextBoxColumn

        'カラムスタイル設定
        objCLM_ID.Name = "MCD"
        objCLM_ID.DataPropertyName = "MCD"
        objCLM_ID.Visible = False

        'dvbody 反映
        dgvBody.Columns.Insert(4, objCLM_ID)

        blnDataGrid_set = True

    End Sub
#End Region

    '/　
#Region "Function fncSQL_EXEC(ByVal strPROGID As String, ByVal strSQL As String) As Boolean"
    ''' <summary>
    ''' Runs strSQL on the shared command and loads every returned row into mDBTable, replacing its
    ''' earlier rows. strPROGID is used only for the error log. Every exception is caught, so
    ''' callers only see True or False.
    ''' </summary>
    Private Function fncSQL_EXEC(ByVal strPROGID As String, ByVal strSQL As String) As Boolean

        'SQL文実行
        Try

            With mcmdMate
                .CommandText = strSQL
                .Connection = mcnnMate
            End With

            Dim dr As OracleClient.OracleDataReader
            dr = mcmdMate.ExecuteReader
            ' Clear runs only after the reader has opened, so a failing query leaves the previous
            ' rows in place.
            mDBTable.Clear()
            ' OverwriteChanges makes the loaded values the table's current and original values.
            mDBTable.Load(dr, LoadOption.OverwriteChanges)

            fncSQL_EXEC = True

        Catch ex As Exception
            ' The error is logged with the SQL text and its message, which is also shown. Callers
            ' see the False result.
            Call mobjCmn.psbログ出力ERR(strPROGID, strSQL, ex)
            MsgBox(ex.Message)
            fncSQL_EXEC = False
        End Try

    End Function

#End Region

#Region "DataGrid_Body_CellDoubleClick"
    Private Sub dgvbody_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBody.CellDoubleClick

        ' A double-click on a column header (row -1) chooses nothing.
        If e.RowIndex < 0 Then Exit Sub
        Call subOutData_Set()
        Me.Close()

    End Sub
#End Region

#Region "DataGrid_Body_KeyDown"
    Private Sub dgvbody_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvBody.KeyDown

        ' Enter selects the current row and closes. The grid only has focus after a search has
        ' shown it.
        If e.KeyCode = Keys.Enter Then
            Call subOutData_Set()
            Me.Close()

        End If
    End Sub
#End Region

#Region "Sub cmdSelect_Click()"

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call subOutData_Set()
        Me.Close()

    End Sub
#End Region


#Region "DataGrid_Body_CellContentClick"
    Private Sub dgvbody_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBody.CellContentClick
        ' Content clicks in the first grid column or on the 選択 button select a row and close the
        ' dialog.
        If e.ColumnIndex = 0 OrElse TypeOf dgvBody.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then
            Call subOutData_Set()
            Me.Close()
        End If
    End Sub
#End Region


#Region "Sub subOutData_Set()"
    ''' <summary>
    ''' Copies the current row into the outputs and sets mblnOutFlag. Values are read by column
    ''' name, so every grid layout must keep CD and NM, plus NM2 or MCD where they are read. A
    ''' master not listed leaves every output unchanged.
    ''' </summary>
    Private Sub subOutData_Set()

        Select Case mintInMaster
            Case 3, 4, 5, 6, 7, 14, 8, 9, 25, 10, 101, 12, 26, 18, 23, 22, 20, 28, 17, 221, 222, 31, 29, 291, 81, 69
                mblnOutFlag = True                                                                 '選択ボタン押下ﾌﾗｸﾞ
                ' CD is converted with CLng. For master 13 this is the code shown in the list:
                ' MAIN for sub 0, MAIN minus 700 for sub 61, SUB otherwise.
                mlngOutCD = CLng(dgvBody.CurrentRow.Cells("CD").Value)                             'CD
                mstrOutNM = dgvBody.CurrentRow.Cells("NM").Value.ToString                          '名称
            Case 13            'その他名マスター検索
                If mintInMasterSub = 30 Or mintInMasterSub = 31 Or mintInMasterSub = 0 Then
                    mblnOutFlag = True
                    mlngOutCD = CLng(dgvBody.CurrentRow.Cells("CD").Value)
                    mstrOutNM = dgvBody.CurrentRow.Cells("NM").Value.ToString
                Else
                    mblnOutFlag = True
                    mlngOutCD = CLng(dgvBody.CurrentRow.Cells("CD").Value)
                    mstrOutNM = dgvBody.CurrentRow.Cells("NM").Value.ToString
                End If
            Case 24, 241       '郵便マスター検索
                mblnOutFlag = True
                mlngOutCD = CLng(dgvBody.CurrentRow.Cells("CD").Value)
                mstrOutNM = dgvBody.CurrentRow.Cells("NM").Value.ToString
                ' Postal masters also return the second address, read from the NM2 column that
                ' subDataGrid_Set_24 shows.
                mstrOutNM2 = dgvBody.CurrentRow.Cells("NM2").Value.ToString
            Case 30            '品番検索
                mblnOutFlag = True
                ' For item numbers the numeric output is the maker code, and the item code goes
                ' out as text.
                mlngOutCD = CLng(dgvBody.CurrentRow.Cells("MCD").Value)
                mstrOutCD = dgvBody.CurrentRow.Cells("CD").Value.ToString
                mstrOutNM = dgvBody.CurrentRow.Cells("NM").Value.ToString
        End Select

    End Sub
#End Region

#End Region

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        SubmdtbName_Set()
        ' The caption table's columns and key must exist before the INI rows are copied in,
        ' because the copy uses Rows.Find. Both steps run here in the constructor, so they finish
        ' before Load reads a caption.
        Call SubINI_Data_Read()

    End Sub


    ''' ***************************************************************************
    ''' <summary>
    '''  INI_Data_Read
    ''' </summary>
    ''' <remarks>
    ''' <hisstory>    2013/01/08   新規作成
    ''' </hisstory>
    '''***************************************************************************
    Private Sub SubINI_Data_Read()

        '----------------------------
        'INI_File_Chk(Open Err Chk)
        '----------------------------
        mstrIni_File = Application.StartupPath & "\INI\MASTER_GET.INI"
        ' When the file is missing, the defaults are written out first. Later runs read the file,
        ' so edits to it change titles and headers without rebuilding. Once the file exists,
        ' changes to subINI_New_Data no longer take effect.
        If System.IO.File.Exists(mstrIni_File) Then
            Call subINI_File_Read()
        Else
            Call subINI_Default_Set()
        End If
        ' Either branch leaves the rows in dtbIni_data with mintIni_max set, ready to be copied
        ' into mdtbName.
        Call subDtbIni_To_dtbName()
    End Sub
    ''' <summary>
    ''' Reads comma-separated lines using the system default encoding. The first line is a header
    ''' and is skipped. Every later line needs at least ten fields, and a comma inside a caption
    ''' would shift every field after it.
    ''' </summary>
    Private Sub subINI_File_Read()
        Dim SR As System.IO.StreamReader
        Dim blnTopRecord As Boolean
        Dim strRead() As String

        '---------------
        'READ
        '---------------
        SR = New System.IO.StreamReader(mstrIni_File, System.Text.Encoding.Default)
        blnTopRecord = True
        ' Starting from an empty array and index -1 means a file with only its header produces no
        ' rows.
        ReDim dtbIni_data(-1)
        mintIni_max = -1
        Do While SR.Peek <> -1
            ' Split keeps empty fields, so a default line such as
            ' 0003,0000,title,name1,name2,,,,1,1,, still gives ten usable positions plus two
            ' trailing empties.
            strRead = Split(SR.ReadLine, ",")
            If blnTopRecord = False Then
                mintIni_max = mintIni_max + 1
                ' The array grows by one element per data line through ReDim Preserve.
                ReDim Preserve dtbIni_data(mintIni_max)

                With dtbIni_data(mintIni_max)
                    ' CInt accepts the zero-padded codes written by subINI_Default_Set, so 0003
                    ' reads back as 3.
                    .intMain = CInt(strRead(0))
                    .intSub = CInt(strRead(1))
                    ' Captions lose trailing spaces only; leading spaces are kept.
                    .strTitle = strRead(2).TrimEnd
                    .strName1 = strRead(3).TrimEnd
                    .strName2 = strRead(4).TrimEnd
                    .strName3 = strRead(5).TrimEnd
                    .strName4 = strRead(6).TrimEnd
                    .strName5 = strRead(7).TrimEnd
                    .intSerPos = CInt(strRead(8))
                    .intSerType = CInt(strRead(9))
                End With
            End If
            blnTopRecord = False
        Loop
        SR.Close()

    End Sub
    ''' <summary>
    ''' Builds the default rows, then writes a header and one line per row from index 0 to
    ''' mintIni_max. The writer opens in append mode, but it only runs when the file is missing, so
    ''' the file is created. The INI folder under the start-up path must already exist for the
    ''' writer to open.
    ''' </summary>
    Private Sub subINI_Default_Set()
        Dim SW As System.IO.StreamWriter
        Dim intI As Integer
        Dim strWrite As String


        '-----------------------------------------------------------------------
        '取得データがない場合、デフォルト値を設定後 INIファイル作成を行う
        '-----------------------------------------------------------------------
        SW = New System.IO.StreamWriter(mstrIni_File, True, System.Text.Encoding.Default)
        Call subINI_New_Data()
        'ファイルの保存に行きます
        strWrite = "main, sub,Title,name1,name2,name3,name4,name5,SerPos,SerType,,"
        strWrite = strWrite & vbCrLf
        Call subINI_File_Write(SW, strWrite)

        For intI = 0 To mintIni_max

            With dtbIni_data(intI)


                '-------------------------------_　明細行書き込み　--------------------
                strWrite = Format(.intMain, "0000") & ","
                strWrite = strWrite & Format(.intSub, "0000") & ","
                strWrite = strWrite & .strTitle & ","
                strWrite = strWrite & .strName1 & ","
                strWrite = strWrite & .strName2 & ","
                strWrite = strWrite & .strName3 & ","
                strWrite = strWrite & .strName4 & ","
                strWrite = strWrite & .strName5 & ","
                strWrite = strWrite & Format(.intSerPos, "0") & ","
                ' An empty format string gives the plain number, so SerType 1 is written as 1.
                strWrite = strWrite & Format(.intSerType, "") & ",,"
                strWrite = strWrite & vbCrLf
                Call subINI_File_Write(SW, strWrite)
                '------------------------------------------------------------------------
            End With
        Next
        SW.Close()

    End Sub
    Private Sub subINI_File_Write(ByVal File As IO.StreamWriter, ByVal strdata As String)

        ' Writes the text as given; callers add the line break themselves.
        File.Write(strdata) 'ヘッダー部書き込み

    End Sub
    Private Sub subDtbIni_To_dtbName()
        Dim intI As Integer

        '---------------------------------------------
        'dtbIni_data To dtbName(copy本体) Set Value
        '---------------------------------------------
        For intI = 0 To mintIni_max
            ' Copies rows 0 to mintIni_max into the caption table. Nothing runs when mintIni_max
            ' is -1.
            SubmdtbName_作成(intI)
        Next

    End Sub

    'INI DATA NEW SET
    Private Sub subINI_New_Data()

        '台帳 Title/スキーマ情報
        ReDim dtbIni_data(60)

        ' Rows 0 to 50 describe masters and sub-codes; rows 51 to 59 are blank rows with key (0,
        ' 0). Every default row starts in name search with substring match (SerPos 1, SerType 1).
        mintIni_max = 59  'INDEX の 59は　必要
        dtbIni_data(0).intMain = 3
        dtbIni_data(0).intSub = 0
        dtbIni_data(0).strTitle = "店舗マスター検索"
        dtbIni_data(0).strName1 = "コード*"
        dtbIni_data(0).strName2 = "店舗名称*"
        dtbIni_data(0).strName3 = ""
        dtbIni_data(0).strName4 = ""
        dtbIni_data(0).strName5 = ""
        dtbIni_data(0).intSerPos = 1
        dtbIni_data(0).intSerType = 1

        dtbIni_data(1).intMain = 4
        dtbIni_data(1).intSub = 0
        dtbIni_data(1).strTitle = "レジ集配信マスター検索"
        dtbIni_data(1).strName1 = "コード*"
        dtbIni_data(1).strName2 = "レジ名称*"
        dtbIni_data(1).strName3 = ""
        dtbIni_data(1).strName4 = ""
        dtbIni_data(1).strName5 = ""
        dtbIni_data(1).intSerPos = 1
        dtbIni_data(1).intSerType = 1

        dtbIni_data(2).intMain = 5
        dtbIni_data(2).intSub = 0
        dtbIni_data(2).strTitle = "アイテムマスター検索"
        dtbIni_data(2).strName1 = "分類*"
        dtbIni_data(2).strName2 = "コード*"
        dtbIni_data(2).strName3 = "アイテム名称*"
        dtbIni_data(2).strName4 = ""
        dtbIni_data(2).strName5 = ""
        dtbIni_data(2).intSerPos = 1
        dtbIni_data(2).intSerType = 1

        dtbIni_data(3).intMain = 6
        dtbIni_data(3).intSub = 0
        dtbIni_data(3).strTitle = "分類マスター検索"
        dtbIni_data(3).strName1 = "コード*"
        dtbIni_data(3).strName2 = "分類名称*"
        dtbIni_data(3).strName3 = ""
        dtbIni_data(3).strName4 = ""
        dtbIni_data(3).strName5 = ""
        dtbIni_data(3).intSerPos = 1
        dtbIni_data(3).intSerType = 1

        dtbIni_data(4).intMain = 7
        dtbIni_data(4).intSub = 0
        dtbIni_data(4).strTitle = "大分類マスター検索"
        dtbIni_data(4).strName1 = "コード*"
        dtbIni_data(4).strName2 = "大分類名称*"
        dtbIni_data(4).strName3 = ""
        dtbIni_data(4).strName4 = ""
        dtbIni_data(4).strName5 = ""
        dtbIni_data(4).intSerPos = 1
        dtbIni_data(4).intSerType = 1

        dtbIni_data(5).intMain = 8
        dtbIni_data(5).intSub = 0
        dtbIni_data(5).strTitle = "仕入先マスター検索"
        dtbIni_data(5).strName1 = "コード*"
        dtbIni_data(5).strName2 = "仕入先名称*"
        dtbIni_data(5).strName3 = ""
        dtbIni_data(5).strName4 = ""
        dtbIni_data(5).strName5 = ""
        dtbIni_data(5).intSerPos = 1
        dtbIni_data(5).intSerType = 1

        dtbIni_data(6).intMain = 9
        dtbIni_data(6).intSub = 0
        dtbIni_data(6).strTitle = "メーカーマスター検索"
        dtbIni_data(6).strName1 = "コード*"
        dtbIni_data(6).strName2 = "メーカー名称*"
        dtbIni_data(6).strName3 = ""
        dtbIni_data(6).strName4 = ""
        dtbIni_data(6).strName5 = ""
        dtbIni_data(6).intSerPos = 1
        dtbIni_data(6).intSerType = 1

        dtbIni_data(7).intMain = 10
        dtbIni_data(7).intSub = 0
        dtbIni_data(7).strTitle = "商品マスター検索"
        dtbIni_data(7).strName1 = "コード*"
        dtbIni_data(7).strName2 = "商品名称*"
        dtbIni_data(7).strName3 = ""
        dtbIni_data(7).strName4 = ""
        dtbIni_data(7).strName5 = ""
        dtbIni_data(7).intSerPos = 1
        dtbIni_data(7).intSerType = 1

        dtbIni_data(8).intMain = 101
        dtbIni_data(8).intSub = 0
        dtbIni_data(8).strTitle = "商品マスター検索"
        dtbIni_data(8).strName1 = "アイテム*"
        dtbIni_data(8).strName2 = "コード*"
        dtbIni_data(8).strName3 = "商品名称*"
        dtbIni_data(8).strName4 = ""
        dtbIni_data(8).strName5 = ""
        dtbIni_data(8).intSerPos = 1
        dtbIni_data(8).intSerType = 1

        dtbIni_data(9).intMain = 12
        dtbIni_data(9).intSub = 0
        dtbIni_data(9).strTitle = "仕入単品マスター検索"
        dtbIni_data(9).strName1 = "コード*"
        dtbIni_data(9).strName2 = "商品名称*"
        dtbIni_data(9).strName3 = ""
        dtbIni_data(9).strName4 = ""
        dtbIni_data(9).strName5 = ""
        dtbIni_data(9).intSerPos = 1
        dtbIni_data(9).intSerType = 1

        ' The master 13 row with sub 0 heads the SNAME main list. The master 13 rows below with
        ' other sub-codes give the captions for each sub-code list.
        dtbIni_data(10).intMain = 13                                                                    'その他名
        dtbIni_data(10).intSub = 0
        dtbIni_data(10).strTitle = "その他名マスター検索"
        dtbIni_data(10).strName1 = "コード*"
        dtbIni_data(10).strName2 = "メイン名称*"
        dtbIni_data(10).strName3 = ""
        dtbIni_data(10).strName4 = ""
        dtbIni_data(10).strName5 = ""
        dtbIni_data(10).intSerPos = 1
        dtbIni_data(10).intSerType = 1

        dtbIni_data(11).intMain = 13
        dtbIni_data(11).intSub = 15
        dtbIni_data(11).strTitle = "天候名称検索"
        dtbIni_data(11).strName1 = "天候No*"
        dtbIni_data(11).strName2 = "天候名称*"
        dtbIni_data(11).strName3 = ""
        dtbIni_data(11).strName4 = ""
        dtbIni_data(11).strName5 = ""
        dtbIni_data(11).intSerPos = 1
        dtbIni_data(11).intSerType = 1

        dtbIni_data(12).intMain = 13
        dtbIni_data(12).intSub = 30
        dtbIni_data(12).strTitle = "店舗グループ名称検索"
        dtbIni_data(12).strName1 = "グループNo*"
        dtbIni_data(12).strName2 = "店舗グループ名称*"
        dtbIni_data(12).strName3 = ""
        dtbIni_data(12).strName4 = ""
        dtbIni_data(12).strName5 = ""
        dtbIni_data(12).intSerPos = 1
        dtbIni_data(12).intSerType = 1

        dtbIni_data(13).intMain = 13
        dtbIni_data(13).intSub = 31
        dtbIni_data(13).strTitle = "業態コード名検索"
        dtbIni_data(13).strName1 = "業態ｺｰﾄﾞ*"
        dtbIni_data(13).strName2 = "業態コード名称*"
        dtbIni_data(13).strName3 = ""
        dtbIni_data(13).strName4 = ""
        dtbIni_data(13).strName5 = ""
        dtbIni_data(13).intSerPos = 1
        dtbIni_data(13).intSerType = 1

        dtbIni_data(14).intMain = 13
        dtbIni_data(14).intSub = 32
        dtbIni_data(14).strTitle = "事業所名検索"
        dtbIni_data(14).strName1 = "事業所*"
        dtbIni_data(14).strName2 = "事業名名称*"
        dtbIni_data(14).strName3 = ""
        dtbIni_data(14).strName4 = ""
        dtbIni_data(14).strName5 = ""
        dtbIni_data(14).intSerPos = 1
        dtbIni_data(14).intSerType = 1

        dtbIni_data(15).intMain = 13
        dtbIni_data(15).intSub = 18
        dtbIni_data(15).strTitle = "単位検索"
        dtbIni_data(15).strName1 = "コード*"
        dtbIni_data(15).strName2 = "単位名称*"
        dtbIni_data(15).strName3 = ""
        dtbIni_data(15).strName4 = ""
        dtbIni_data(15).strName5 = ""
        dtbIni_data(15).intSerPos = 1
        dtbIni_data(15).intSerType = 1

        dtbIni_data(16).intMain = 13
        dtbIni_data(16).intSub = 21
        dtbIni_data(16).strTitle = "酒級検索"
        dtbIni_data(16).strName1 = "コード*"
        dtbIni_data(16).strName2 = "酒級名称*"
        dtbIni_data(16).strName3 = ""
        dtbIni_data(16).strName4 = ""
        dtbIni_data(16).strName5 = ""
        dtbIni_data(16).intSerPos = 1
        dtbIni_data(16).intSerType = 1

        dtbIni_data(17).intMain = 13
        dtbIni_data(17).intSub = 9
        dtbIni_data(17).strTitle = "移動振替（－）検索"
        dtbIni_data(17).strName1 = "コード*"
        dtbIni_data(17).strName2 = "振替（－）名称*"
        dtbIni_data(17).strName3 = ""
        dtbIni_data(17).strName4 = ""
        dtbIni_data(17).strName5 = ""
        dtbIni_data(17).intSerPos = 1
        dtbIni_data(17).intSerType = 1

        dtbIni_data(18).intMain = 13
        dtbIni_data(18).intSub = 10
        dtbIni_data(18).strTitle = "移動振替（＋）検索"
        dtbIni_data(18).strName1 = "コード*"
        dtbIni_data(18).strName2 = "振替（＋）名称*"
        dtbIni_data(18).strName3 = ""
        dtbIni_data(18).strName4 = ""
        dtbIni_data(18).strName5 = ""
        dtbIni_data(18).intSerPos = 1
        dtbIni_data(18).intSerType = 1

        dtbIni_data(19).intMain = 13
        dtbIni_data(19).intSub = 90
        dtbIni_data(19).strTitle = "地区検索"
        dtbIni_data(19).strName1 = "コード*"
        dtbIni_data(19).strName2 = "地区名称*"
        dtbIni_data(19).strName3 = ""
        dtbIni_data(19).strName4 = ""
        dtbIni_data(19).strName5 = ""
        dtbIni_data(19).intSerPos = 1
        dtbIni_data(19).intSerType = 1

        dtbIni_data(20).intMain = 13
        dtbIni_data(20).intSub = 91
        dtbIni_data(20).strTitle = "自由区分－１検索"
        dtbIni_data(20).strName1 = "コード*"
        dtbIni_data(20).strName2 = "自由-1名称*"
        dtbIni_data(20).strName3 = ""
        dtbIni_data(20).strName4 = ""
        dtbIni_data(20).strName5 = ""
        dtbIni_data(20).intSerPos = 1
        dtbIni_data(20).intSerType = 1

        dtbIni_data(21).intMain = 13
        dtbIni_data(21).intSub = 92
        dtbIni_data(21).strTitle = "自由区分－２検索"
        dtbIni_data(21).strName1 = "コード*"
        dtbIni_data(21).strName2 = "自由-2名称*"
        dtbIni_data(21).strName3 = ""
        dtbIni_data(21).strName4 = ""
        dtbIni_data(21).strName5 = ""
        dtbIni_data(21).intSerPos = 1
        dtbIni_data(21).intSerType = 1

        dtbIni_data(22).intMain = 13
        dtbIni_data(22).intSub = 93
        dtbIni_data(22).strTitle = "自由区分－３検索"
        dtbIni_data(22).strName1 = "コード*"
        dtbIni_data(22).strName2 = "自由-3名称*"
        dtbIni_data(22).strName3 = ""
        dtbIni_data(22).strName4 = ""
        dtbIni_data(22).strName5 = ""
        dtbIni_data(22).intSerPos = 1
        dtbIni_data(22).intSerType = 1

        dtbIni_data(23).intMain = 13
        dtbIni_data(23).intSub = 94
        dtbIni_data(23).strTitle = "自由区分－４検索"
        dtbIni_data(23).strName1 = "コード*"
        dtbIni_data(23).strName2 = "自由-4名称*"
        dtbIni_data(23).strName3 = ""
        dtbIni_data(23).strName4 = ""
        dtbIni_data(23).strName5 = ""
        dtbIni_data(23).intSerPos = 1
        dtbIni_data(23).intSerType = 1

        dtbIni_data(24).intMain = 13
        dtbIni_data(24).intSub = 95
        dtbIni_data(24).strTitle = "自由区分－５検索"
        dtbIni_data(24).strName1 = "コード*"
        dtbIni_data(24).strName2 = "自由-5名称*"
        dtbIni_data(24).strName3 = ""
        dtbIni_data(24).strName4 = ""
        dtbIni_data(24).strName5 = ""
        dtbIni_data(24).intSerPos = 1
        dtbIni_data(24).intSerType = 1

        dtbIni_data(25).intMain = 13
        dtbIni_data(25).intSub = 96
        dtbIni_data(25).strTitle = "自由区分－６検索"
        dtbIni_data(25).strName1 = "コード*"
        dtbIni_data(25).strName2 = "自由-6名称*"
        dtbIni_data(25).strName3 = ""
        dtbIni_data(25).strName4 = ""
        dtbIni_data(25).strName5 = ""
        dtbIni_data(25).intSerPos = 1
        dtbIni_data(25).intSerType = 1

        dtbIni_data(26).intMain = 14
        dtbIni_data(26).intSub = 0
        dtbIni_data(26).strTitle = "担当者マスター検索"
        dtbIni_data(26).strName1 = "コード*"
        dtbIni_data(26).strName2 = "担当者名称*"
        dtbIni_data(26).strName3 = ""
        dtbIni_data(26).strName4 = ""
        dtbIni_data(26).strName5 = ""
        dtbIni_data(26).intSerPos = 1
        dtbIni_data(26).intSerType = 1

        dtbIni_data(27).intMain = 17                                                                    'セット物
        dtbIni_data(27).intSub = 0
        dtbIni_data(27).strTitle = "セット物マスター検索"
        dtbIni_data(27).strName1 = "コード*"
        dtbIni_data(27).strName2 = "商品名称*"
        dtbIni_data(27).strName3 = ""
        dtbIni_data(27).strName4 = ""
        dtbIni_data(27).strName5 = ""
        dtbIni_data(27).intSerPos = 1
        dtbIni_data(27).intSerType = 1

        dtbIni_data(28).intMain = 18
        dtbIni_data(28).intSub = 0
        dtbIni_data(28).strTitle = "ミックスマッチマスター検索"
        dtbIni_data(28).strName1 = "コード*"
        dtbIni_data(28).strName2 = "ミックスマッチ名称*"
        dtbIni_data(28).strName3 = ""
        dtbIni_data(28).strName4 = ""
        dtbIni_data(28).strName5 = ""
        dtbIni_data(28).intSerPos = 1
        dtbIni_data(28).intSerType = 1

        dtbIni_data(29).intMain = 20
        dtbIni_data(29).intSub = 0
        dtbIni_data(29).strTitle = "特売名マスター検索"
        dtbIni_data(29).strName1 = "コード*"
        dtbIni_data(29).strName2 = "特売名称*"
        dtbIni_data(29).strName3 = ""
        dtbIni_data(29).strName4 = ""
        dtbIni_data(29).strName5 = ""
        dtbIni_data(29).intSerPos = 1
        dtbIni_data(29).intSerType = 1

        dtbIni_data(30).intMain = 222
        dtbIni_data(30).intSub = 0
        dtbIni_data(30).strTitle = "顧客マスター（履歴コード）検索"
        dtbIni_data(30).strName1 = "コード*"
        dtbIni_data(30).strName2 = "顧客名称*"
        dtbIni_data(30).strName3 = ""
        dtbIni_data(30).strName4 = ""
        dtbIni_data(30).strName5 = ""
        dtbIni_data(30).intSerPos = 1
        dtbIni_data(30).intSerType = 1

        dtbIni_data(31).intMain = 22
        dtbIni_data(31).intSub = 0
        dtbIni_data(31).strTitle = "顧客マスター（カードコード）検索"
        dtbIni_data(31).strName1 = "コード*"
        dtbIni_data(31).strName2 = "顧客名称*"
        dtbIni_data(31).strName3 = ""
        dtbIni_data(31).strName4 = ""
        dtbIni_data(31).strName5 = ""
        dtbIni_data(31).intSerPos = 1
        dtbIni_data(31).intSerType = 1

        dtbIni_data(32).intMain = 221
        dtbIni_data(32).intSub = 0
        dtbIni_data(32).strTitle = "顧客マスター（カードコード）検索"
        dtbIni_data(32).strName1 = "コード*"
        dtbIni_data(32).strName2 = "顧客名称*"
        dtbIni_data(32).strName3 = ""
        dtbIni_data(32).strName4 = ""
        dtbIni_data(32).strName5 = ""
        dtbIni_data(32).intSerPos = 1
        dtbIni_data(32).intSerType = 1

        dtbIni_data(33).intMain = 23
        dtbIni_data(33).intSub = 0
        dtbIni_data(33).strTitle = "クラスマスター検索"
        dtbIni_data(33).strName1 = "コード*"
        dtbIni_data(33).strName2 = "クラス名称*"
        dtbIni_data(33).strName3 = ""
        dtbIni_data(33).strName4 = ""
        dtbIni_data(33).strName5 = ""
        dtbIni_data(33).intSerPos = 1
        dtbIni_data(33).intSerType = 1

        dtbIni_data(34).intMain = 24
        dtbIni_data(34).intSub = 0
        dtbIni_data(34).strTitle = "郵便番号マスター検索"
        dtbIni_data(34).strName1 = "コード*"
        dtbIni_data(34).strName2 = "住所-1*"
        dtbIni_data(34).strName3 = ""
        dtbIni_data(34).strName4 = ""
        dtbIni_data(34).strName5 = ""
        dtbIni_data(34).intSerPos = 1
        dtbIni_data(34).intSerType = 1

        dtbIni_data(35).intMain = 241
        dtbIni_data(35).intSub = 0
        dtbIni_data(35).strTitle = "郵便番号マスター検索"
        dtbIni_data(35).strName1 = "コード*"
        dtbIni_data(35).strName2 = "住所-2*"
        dtbIni_data(35).strName3 = ""
        dtbIni_data(35).strName4 = ""
        dtbIni_data(35).strName5 = ""
        dtbIni_data(35).intSerPos = 1
        dtbIni_data(35).intSerType = 1

        dtbIni_data(36).intMain = 25
        dtbIni_data(36).intSub = 0
        dtbIni_data(36).strTitle = "税金マスター検索"
        dtbIni_data(36).strName1 = "コード*"
        dtbIni_data(36).strName2 = "税金名称*"
        dtbIni_data(36).strName3 = ""
        dtbIni_data(36).strName4 = ""
        dtbIni_data(36).strName5 = ""
        dtbIni_data(36).intSerPos = 1
        dtbIni_data(36).intSerType = 1

        dtbIni_data(37).intMain = 26
        dtbIni_data(37).intSub = 0
        dtbIni_data(37).strTitle = "ラベルコントロールマスター検索"
        dtbIni_data(37).strName1 = "コード*"
        dtbIni_data(37).strName2 = "ラベル名称*"
        dtbIni_data(37).strName3 = ""
        dtbIni_data(37).strName4 = ""
        dtbIni_data(37).strName5 = ""
        dtbIni_data(37).intSerPos = 1
        dtbIni_data(37).intSerType = 1

        '予約売価変更マスター検索
        dtbIni_data(38).intMain = 28
        dtbIni_data(38).intSub = 0
        dtbIni_data(38).strTitle = "予約売価変更マスター検索"
        dtbIni_data(38).strName1 = "コード*"
        dtbIni_data(38).strName2 = "予約売価名称*"
        dtbIni_data(38).strName3 = ""
        dtbIni_data(38).strName4 = ""
        dtbIni_data(38).strName5 = ""
        dtbIni_data(38).intSerPos = 1
        dtbIni_data(38).intSerType = 1

        dtbIni_data(39).intMain = 31
        dtbIni_data(39).intSub = 0
        dtbIni_data(39).strTitle = "事業部店舗マスター検索"
        dtbIni_data(39).strName1 = "コード*"
        dtbIni_data(39).strName2 = "事業部店舗名称*"
        dtbIni_data(39).strName3 = ""
        dtbIni_data(39).strName4 = ""
        dtbIni_data(39).strName5 = ""
        dtbIni_data(39).intSerPos = 1
        dtbIni_data(39).intSerType = 1

        dtbIni_data(40).intMain = 13
        dtbIni_data(40).intSub = 3
        dtbIni_data(40).strTitle = "シーズンマスター検索"
        dtbIni_data(40).strName1 = "コード*"
        dtbIni_data(40).strName2 = "シーズン名称*"
        dtbIni_data(40).strName3 = ""
        dtbIni_data(40).strName4 = ""
        dtbIni_data(40).strName5 = ""
        dtbIni_data(40).intSerPos = 1
        dtbIni_data(40).intSerType = 1

        dtbIni_data(41).intMain = 13
        dtbIni_data(41).intSub = 6
        dtbIni_data(41).strTitle = "サイズマスター検索"
        dtbIni_data(41).strName1 = "コード*"
        dtbIni_data(41).strName2 = "サイズ名称*"
        dtbIni_data(41).strName3 = ""
        dtbIni_data(41).strName4 = ""
        dtbIni_data(41).strName5 = ""
        dtbIni_data(41).intSerPos = 1
        dtbIni_data(41).intSerType = 1

        dtbIni_data(42).intMain = 13
        dtbIni_data(42).intSub = 8
        dtbIni_data(42).strTitle = "カラーマスター検索"
        dtbIni_data(42).strName1 = "コード*"
        dtbIni_data(42).strName2 = "カラー名称*"
        dtbIni_data(42).strName3 = ""
        dtbIni_data(42).strName4 = ""
        dtbIni_data(42).strName5 = ""
        dtbIni_data(42).intSerPos = 1
        dtbIni_data(42).intSerType = 1

        dtbIni_data(43).intMain = 30
        dtbIni_data(43).intSub = 0
        dtbIni_data(43).strTitle = "品番検索"
        dtbIni_data(43).strName1 = "ブランド*"
        dtbIni_data(43).strName2 = "品番*"
        dtbIni_data(43).strName3 = "品番名称*"
        dtbIni_data(43).strName4 = ""
        dtbIni_data(43).strName5 = ""
        dtbIni_data(43).intSerPos = 1
        dtbIni_data(43).intSerType = 1

        dtbIni_data(44).intMain = 29
        dtbIni_data(44).intSub = 0
        dtbIni_data(44).strTitle = "企画検索"
        dtbIni_data(44).strName1 = "企画*"
        dtbIni_data(44).strName2 = "企画名称*"
        dtbIni_data(44).strName3 = ""
        dtbIni_data(44).strName4 = ""
        dtbIni_data(44).strName5 = ""
        dtbIni_data(44).intSerPos = 1
        dtbIni_data(44).intSerType = 1

        dtbIni_data(45).intMain = 291
        dtbIni_data(45).intSub = 0
        dtbIni_data(45).strTitle = "企画明細検索*"
        dtbIni_data(45).strName1 = "企画明細*"
        dtbIni_data(45).strName2 = "企画明細名称*"
        dtbIni_data(45).strName3 = ""
        dtbIni_data(45).strName4 = ""
        dtbIni_data(45).strName5 = ""
        dtbIni_data(45).intSerPos = 1
        dtbIni_data(45).intSerType = 1

        dtbIni_data(46).intMain = 13
        dtbIni_data(46).intSub = 20
        dtbIni_data(46).strTitle = "客層検索"
        dtbIni_data(46).strName1 = "客層*"
        dtbIni_data(46).strName2 = "客層名称*"
        dtbIni_data(46).strName3 = ""
        dtbIni_data(46).strName4 = ""
        dtbIni_data(46).strName5 = ""
        dtbIni_data(46).intSerPos = 1
        dtbIni_data(46).intSerType = 1

        dtbIni_data(47).intMain = 81
        dtbIni_data(47).intSub = 0
        dtbIni_data(47).strTitle = "帳合先マスター検索"
        dtbIni_data(47).strName1 = "コード*"
        dtbIni_data(47).strName2 = "帳合先名称*"
        dtbIni_data(47).strName3 = ""
        dtbIni_data(47).strName4 = ""
        dtbIni_data(47).strName5 = ""
        dtbIni_data(47).intSerPos = 1
        dtbIni_data(47).intSerType = 1

        ' Captions for the sub 61 list, whose codes are MAIN 701 to 799 shown minus 700.
        dtbIni_data(48).intMain = 13
        dtbIni_data(48).intSub = 61
        dtbIni_data(48).strTitle = "サイズパターン検索"
        dtbIni_data(48).strName1 = "コード*"
        dtbIni_data(48).strName2 = "名称"
        dtbIni_data(48).strName3 = ""
        dtbIni_data(48).strName4 = ""
        dtbIni_data(48).strName5 = ""
        dtbIni_data(48).intSerPos = 1
        dtbIni_data(48).intSerType = 1

        dtbIni_data(49).intMain = 69
        dtbIni_data(49).intSub = 0
        dtbIni_data(49).strTitle = "顧客企画検索"
        dtbIni_data(49).strName1 = "コード*"
        dtbIni_data(49).strName2 = "名称*"
        dtbIni_data(49).strName3 = ""
        dtbIni_data(49).strName4 = ""
        dtbIni_data(49).strName5 = ""
        dtbIni_data(49).intSerPos = 1
        dtbIni_data(49).intSerType = 1

        dtbIni_data(50).intMain = 13
        dtbIni_data(50).intSub = 7
        dtbIni_data(50).strTitle = "テンダー検索"
        dtbIni_data(50).strName1 = "コード*"
        dtbIni_data(50).strName2 = "名称*"
        dtbIni_data(50).strName3 = ""
        dtbIni_data(50).strName4 = ""
        dtbIni_data(50).strName5 = ""
        dtbIni_data(50).intSerPos = 1
        dtbIni_data(50).intSerType = 1

        ' From here on, rows have key (0, 0) and empty captions; when loaded they collapse into a
        ' single caption row.
        dtbIni_data(51).intMain = 0
        dtbIni_data(51).intSub = 0
        dtbIni_data(51).strTitle = ""
        dtbIni_data(51).strName1 = ""
        dtbIni_data(51).strName2 = ""
        dtbIni_data(51).strName3 = ""
        dtbIni_data(51).strName4 = ""
        dtbIni_data(51).strName5 = ""
        dtbIni_data(51).intSerPos = 1
        dtbIni_data(51).intSerType = 1

        dtbIni_data(52).intMain = 0
        dtbIni_data(52).intSub = 0
        dtbIni_data(52).strTitle = ""
        dtbIni_data(52).strName1 = ""
        dtbIni_data(52).strName2 = ""
        dtbIni_data(52).strName3 = ""
        dtbIni_data(52).strName4 = ""
        dtbIni_data(52).strName5 = ""
        dtbIni_data(52).intSerPos = 1
        dtbIni_data(52).intSerType = 1

        dtbIni_data(53).intMain = 0
        dtbIni_data(53).intSub = 0
        dtbIni_data(53).strTitle = ""
        dtbIni_data(53).strName1 = ""
        dtbIni_data(53).strName2 = ""
        dtbIni_data(53).strName3 = ""
        dtbIni_data(53).strName4 = ""
        dtbIni_data(53).strName5 = ""
        dtbIni_data(53).intSerPos = 1
        dtbIni_data(53).intSerType = 1

        dtbIni_data(54).intMain = 0
        dtbIni_data(54).intSub = 0
        dtbIni_data(54).strTitle = ""
        dtbIni_data(54).strName1 = ""
        dtbIni_data(54).strName2 = ""
        dtbIni_data(54).strName3 = ""
        dtbIni_data(54).strName4 = ""
        dtbIni_data(54).strName5 = ""
        dtbIni_data(54).intSerPos = 1
        dtbIni_data(54).intSerType = 1

        dtbIni_data(55).intMain = 0
        dtbIni_data(55).intSub = 0
        dtbIni_data(55).strTitle = ""
        dtbIni_data(55).strName1 = ""
        dtbIni_data(55).strName2 = ""
        dtbIni_data(55).strName3 = ""
        dtbIni_data(55).strName4 = ""
        dtbIni_data(55).strName5 = ""
        dtbIni_data(55).intSerPos = 1
        dtbIni_data(55).intSerType = 1

        dtbIni_data(56).intMain = 0
        dtbIni_data(56).intSub = 0
        dtbIni_data(56).strTitle = ""
        dtbIni_data(56).strName1 = ""
        dtbIni_data(56).strName2 = ""
        dtbIni_data(56).strName3 = ""
        dtbIni_data(56).strName4 = ""
        dtbIni_data(56).strName5 = ""
        dtbIni_data(56).intSerPos = 1
        dtbIni_data(56).intSerType = 1

        dtbIni_data(57).intMain = 0
        dtbIni_data(57).intSub = 0
        dtbIni_data(57).strTitle = ""
        dtbIni_data(57).strName1 = ""
        dtbIni_data(57).strName2 = ""
        dtbIni_data(57).strName3 = ""
        dtbIni_data(57).strName4 = ""
        dtbIni_data(57).strName5 = ""
        dtbIni_data(57).intSerPos = 1
        dtbIni_data(57).intSerType = 1

        dtbIni_data(58).intMain = 0
        dtbIni_data(58).intSub = 0
        dtbIni_data(58).strTitle = ""
        dtbIni_data(58).strName1 = ""
        dtbIni_data(58).strName2 = ""
        dtbIni_data(58).strName3 = ""
        dtbIni_data(58).strName4 = ""
        dtbIni_data(58).strName5 = ""
        dtbIni_data(58).intSerPos = 1
        dtbIni_data(58).intSerType = 1

        dtbIni_data(59).intMain = 0
        dtbIni_data(59).intSub = 0
        dtbIni_data(59).strTitle = ""
        dtbIni_data(59).strName1 = ""
        dtbIni_data(59).strName2 = ""
        dtbIni_data(59).strName3 = ""
        dtbIni_data(59).strName4 = ""
        dtbIni_data(59).strName5 = ""
        dtbIni_data(59).intSerPos = 1
        dtbIni_data(59).intSerType = 1

        dtbIni_data(60).intMain = 0
        dtbIni_data(60).intSub = 0
        dtbIni_data(60).strTitle = ""
        dtbIni_data(60).strName1 = ""
        dtbIni_data(60).strName2 = ""
        dtbIni_data(60).strName3 = ""
        dtbIni_data(60).strName4 = ""
        dtbIni_data(60).strName5 = ""
        dtbIni_data(60).intSerPos = 1
        dtbIni_data(60).intSerType = 1


    End Sub

End Class
