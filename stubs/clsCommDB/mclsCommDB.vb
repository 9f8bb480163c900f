' Stand-in for the maker's clsCommDB common library, which can't be had: only the error log that
' mfrmMASTER_GET writes when a query fails, ERR.LOG beside the program.
Namespace clsCommDB
    Public Class mclsCommDB
        ''' <summary>Appends one dated line with the program id, the SQL and the exception's message.</summary>
        Public Sub psbログ出力ERR(ByVal strPROGID As String, ByVal strSQL As String, ByVal ex As Exception)
            Dim line As String = Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & strPROGID & vbTab & strSQL
            If ex IsNot Nothing Then line = line & vbTab & ex.Message
            System.IO.File.AppendAllText(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ERR.LOG"), line & vbCrLf)
        End Sub
    End Class
End Namespace
