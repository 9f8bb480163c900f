' Shows mfrmMASTER_GET as a calling program does, against the MariaDB stand-in, and reaches its
' controls, keys and message boxes.
Imports System.Reflection
Imports frmMASTER_GET
Imports MySqlConnector

Public Module Dialog
    Public Const ConnectionString As String = "Server=/run/mysqld/mysqld.sock;Protocol=Unix;Database=MATE;User ID=mate;Password=mate"
    Private ReadOnly Tables As String() = {"TENPO", "REGMF", "BUMON", "BUNRI", "DBNRI", "SIIRE", "MAKER", "SYOHN", "EOSCD", "SNAME", "TANTO",
        "MIXMT", "TOKNM", "KMF", "CLASS", "ZIPMF", "TAXMF", "LBCNT", "BAINM", "SETMF", "HINBAN", "KIKAK", "KIKAMF"}

    ''' <summary>The texts of the message boxes met by the last Run.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Empties every table, then runs "TABLE VALUES (...)" inserts separated by ";".</summary>
    Public Sub Rows(ByVal inserts As String)
        Using cnn As New MySqlConnection(ConnectionString)
            cnn.Open()
            Dim sqls = Tables.Select(Function(t) "DELETE FROM " & t).Concat(
                inserts.Split({";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(i) "INSERT INTO " & i))
            For Each statement In sqls
                Using cmd As New MySqlCommand(statement, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>A dialog for the master with an open connection and ranges that let every row through.</summary>
    Public Function NewDialog(ByVal master As Integer, Optional ByVal open As Boolean = True) As mfrmMASTER_GET
        Dim cnn As New System.Data.OracleClient.OracleConnection(ConnectionString)
        If open Then cnn.Open()
        Return New mfrmMASTER_GET With {.mcnnMate = cnn, .mintInMaster = master,
            .mlngInCond1_From = 0, .mlngInCond1_To = 9999999999, .mlngInCond2_From = 0, .mlngInCond2_To = 9999999999}
    End Function

    ''' <summary>
    ''' Shows the dialog modally and, once its first query is done, runs act; closes it where act left it open.
    ''' Each message box met is answered with answer and its text kept in Messages.
    ''' </summary>
    Public Function Run(ByVal f As mfrmMASTER_GET, Optional ByVal act As Action(Of mfrmMASTER_GET) = Nothing,
                        Optional ByVal answer As DialogResult = DialogResult.OK) As DialogResult
        Messages.Clear()
        Dim acted As Boolean = False
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.GetType.Name = "MessageBoxForm")
                If box IsNot Nothing Then
                    Messages.Add(CStr(box.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)))
                    box.DialogResult = answer
                End If
            End Sub
        AddHandler f.Shown,
            Sub() f.BeginInvoke(Sub()
                                    acted = True
                                    Try
                                        If act IsNot Nothing Then act(f)
                                    Catch ex As Exception
                                        failure = ex
                                    End Try
                                    If f.Visible Then f.Close()
                                End Sub)
        timer.Start()
        Dim result As DialogResult = f.ShowDialog()
        timer.Dispose()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.True(acted, "the dialog closed before it was acted on")
        Return result
    End Function

    ''' <summary>A control of the dialog by its name.</summary>
    Public Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Public Function Grid(ByVal f As Form) As DataGridView
        Return Ctl(Of DataGridView)(f, "dgvBody")
    End Function

    ''' <summary>The formatted values of a grid column, joined with ",".</summary>
    Public Function Column(ByVal f As Form, Optional ByVal index As Integer = 0) As String
        Return String.Join(",", Grid(f).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(index).FormattedValue).Trim))
    End Function

    ''' <summary>Raises a control's own event through its protected On... method, as WinForms does.</summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        target.GetType.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType}, Nothing).Invoke(target, {e})
    End Sub

    Public Sub Key(ByVal target As Control, ByVal k As Keys)
        Raise(target, "OnKeyDown", New KeyEventArgs(k))
    End Sub
End Module
