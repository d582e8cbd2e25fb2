''' <summary>
''' Converts an integer to Chinese numeral text, choosing by range: up to ten, two digits, or 100
''' and above.
''' </summary>
Module modNumberProcess
    Public Function intToUpint(ByVal a As Integer) As String '这里要求a为1-100之间的数
        Dim ShiPos As Integer 'a的十位数
        Dim GePos As Integer 'a的个位数
        Dim upText As String = "一百"
        Dim arrDigit() As String = {"零", "一", "二", "三", "四", "五", "六", "七", "八", "九", "十"}
        If a <= 10 Then
            upText = arrDigit(a)
            Return upText

        ElseIf a < 100 Then
            ShiPos = a \ 10
            GePos = a Mod 10
            ' Teens drop the leading 一, so 15 gives 十五; GePos is never zero here because 10 was
            ' handled above.
            If ShiPos = 1 Then
                upText = "十" + arrDigit(GePos)
            Else
                upText = arrDigit(ShiPos) + "十"
                ' A zero units digit is left out, so 40 gives 四十.
                If GePos > 0 Then upText = upText + arrDigit(GePos)
            End If
            Return upText
        Else
            ' Every value of 100 or more returns 一百.
            Return upText
        End If


    End Function

End Module
