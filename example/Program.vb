' A calling program's part: Example MASTER [SUB] [FROM1 TO1 [FROM2 TO2]]
Imports System.Data.OracleClient

Module Program
    Sub Main(ByVal args As String())
        Dim cnn As New OracleConnection(Configuration.ConfigurationManager.AppSettings("MATE"))
        cnn.Open()
        Dim frm As New frmMASTER_GET.mfrmMASTER_GET
        frm.mcnnMate = cnn
        frm.mintInMaster = CInt(args(0))
        Dim i As Integer = 1
        ' Master 13 takes a sub-master as its second argument, which moves the ranges from index 1
        ' to 2; "13 3 1 5" gives sub-master 3 and a range of 1 to 5.
        If frm.mintInMaster = 13 Then frm.mintInMasterSub = CInt(args(1)) : i = 2
        ' A range is set only when both its bounds are given, so a lone trailing argument is
        ' ignored.
        If args.Length >= i + 2 Then
            frm.mblnInCond1_Flag = True
            frm.mlngInCond1_From = CLng(args(i))
            frm.mlngInCond1_To = CLng(args(i + 1))
        End If
        If args.Length >= i + 4 Then
            frm.mblnInCond2_Flag = True
            frm.mlngInCond2_From = CLng(args(i + 2))
            frm.mlngInCond2_To = CLng(args(i + 3))
        End If
        frm.ShowDialog()
        Console.WriteLine("mblnOutFlag={0} mlngOutCD={1} mstrOutCD={2} mstrOutNM={3} mstrOutNM2={4}",
                          frm.mblnOutFlag, frm.mlngOutCD, frm.mstrOutCD, frm.mstrOutNM, frm.mstrOutNM2)
        cnn.Close()
    End Sub
End Module
