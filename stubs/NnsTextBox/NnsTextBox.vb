' Stand-in for the maker's NnsTextBox control, which can't be had: a TextBox with the Nns*
' properties that mfrmMASTER_GET sets. 数字 mode takes digits only, NnsMaxByte caps the text in
' bytes (a full-width character counts two), NnsExitCheck keeps the focus on a number outside
' NnsMinValue..NnsMaxValue with NnsMsg, and NnsFormat formats a number on leaving. The other
' properties only hold their values.
Imports System.Windows.Forms

Namespace NnsTextBox
    Public Class NnsTextBox
        Inherits TextBox

        Public Enum USE_MODE
            数字
            半角
        End Enum

        Public Enum CHAR_MODE
            NULL許可
        End Enum

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String = ""
        Public Property NnsMaxByte As Integer = 32767
        Public Property NnsMaxValue As Decimal = Decimal.MaxValue
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE = USE_MODE.半角
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        Private Shared Function ByteCount(ByVal c As Char) As Integer
            ' Half-width: ASCII and half-width katakana; everything else is full-width.
            If AscW(c) < &H100 OrElse (AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F) Then Return 1
            Return 2
        End Function

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Dim kept As New System.Text.StringBuilder
            Dim bytes As Integer = 0
            For Each c As Char In Text
                If NnsMode = USE_MODE.数字 AndAlso (c < "0"c OrElse c > "9"c) Then Continue For
                bytes += ByteCount(c)
                If bytes > NnsMaxByte Then Exit For
                kept.Append(c)
            Next
            If kept.ToString <> Text Then
                Text = kept.ToString
                SelectionStart = Text.Length
                Return
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            If NnsExitCheck AndAlso NnsMode = USE_MODE.数字 AndAlso Text.Length > 0 Then
                Dim value As Decimal = CDec(Text)
                If value < NnsMinValue OrElse value > NnsMaxValue Then
                    MsgBox(NnsMsg)
                    e.Cancel = True
                    Return
                End If
            End If
            MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnValidated(ByVal e As EventArgs)
            MyBase.OnValidated(e)
            If NnsMode = USE_MODE.数字 AndAlso NnsFormat <> "" AndAlso Text.Length > 0 Then
                Text = Format(CDec(Text), NnsFormat)
            End If
        End Sub
    End Class
End Namespace
