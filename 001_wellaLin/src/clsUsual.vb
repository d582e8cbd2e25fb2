' Helpers for Windows Forms combo boxes and drive paths. comboxFindSelectindeced finds a myList
' item by its ID. Two methods fill a combo box with drive roots chosen by a type code, and
' GetUSBpath picks one drive root on its own. TextProcessFilter strips set characters from text,
' and TextProcessAlphabetNumeralFlag checks that text has only ASCII letters and digits.
Imports System.IO
Public Class clsUsual

    ''' <summary>
    ''' Every item in cb must be a myList, because each one is cast to that type. Returns the index
    ''' of the first item whose ItemData equals ID, or -1 if none does.
    ''' </summary>
    Public Function comboxFindSelectindeced(ByVal cb As System.Windows.Forms.ComboBox, ByVal ID As Long) As Integer
        Dim a As myList
        Dim i
        With cb
            For i = 0 To .Items.Count - 1
                a = .Items(i)
                If a.ItemData = ID Then
                    Return CInt(i)
                End If
            Next
        End With
        Return -1
    End Function


    Public Sub boxListFilePath(ByVal dtype As Integer, ByVal cb As Object)
        Dim dirs As DriveInfo()
        Dim myFlag As Boolean = False
        cb.Items.Clear()
        dirs = DriveInfo.GetDrives
        For Each d As DriveInfo In dirs
            ' Type codes: 2 is removable only, 3 is fixed only, 5 is both, 0 is every drive, and
            ' any other code adds nothing.
            Select Case dtype
                Case 2
                    myFlag = IIf(d.DriveType = DriveType.Removable, True, False)
                Case 3
                    myFlag = IIf(d.DriveType = DriveType.Fixed, True, False)
                Case 5
                    myFlag = IIf(d.DriveType = DriveType.Removable Or d.DriveType = DriveType.Fixed, True, False)
                Case 0
                    myFlag = True
                Case Else
                    myFlag = False
            End Select
            If myFlag Then cb.Items.Add(d.Name)
        Next
        Select Case dtype
            Case 2
                ' For code 2 the last removable drive is selected. An empty list sets the index to
                ' -1, which clears the selection.
                cb.SelectedIndex = cb.Items.Count - 1
            Case 3, 5
                If cb.Items.Count = 1 Then
                    cb.SelectedIndex = 0
                ElseIf cb.Items.Count > 1 Then
                    ' With fixed drives C:\ and D:\, the second entry, D:\, is selected.
                    cb.SelectedIndex = 1
                End If
            Case Else
                If cb.Items.Count > 0 Then
                    cb.SelectedIndex = 0
                End If
        End Select
    End Sub
    Public Sub boxListFilePathDESC(ByVal dtype As Integer, ByVal cb As Object)
        Dim dirs As DriveInfo()
        Dim myFlag As Boolean = False
        ' This uses the same type codes as boxListFilePath.
        Dim driveNames(26) As String
        Dim i
        Dim I3 As Long = 0
        dirs = DriveInfo.GetDrives
        For Each d As DriveInfo In dirs
            Select Case dtype
                Case 2
                    myFlag = IIf(d.DriveType = DriveType.Removable, True, False)
                Case 3
                    myFlag = IIf(d.DriveType = DriveType.Fixed, True, False)
                Case 5
                    myFlag = IIf(d.DriveType = DriveType.Removable Or d.DriveType = DriveType.Fixed, True, False)
                Case 0
                    myFlag = True
                Case Else
                    myFlag = False
            End Select
            If myFlag Then
                ' Entries end with a separator, which callers join file names to.
                driveNames(I3) = d.Name.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
                I3 += 1
            End If
            ' driveNames holds 27 names (indexes 0 to 26), so stop once it is full.
            If I3 = 27 Then Exit For
        Next
        cb.Items.clear
        ' Adds the names in reverse order, so C:\, D:\ and E:\ appear as E:\, D:\, C:\, and E:\ is
        ' selected.
        for i=I3-1 to 0 step -1
            cb.items.add(driveNames(i))
        next
        If cb.Items.Count > 0 Then cb.SelectedIndex = 0
    End Sub
    Public Function GetUSBpath() As String
        Dim drives As DriveInfo()
        Dim myStr As String
        Try
            myStr = ""
            Dim lst As New ArrayList
            Dim ii As Integer = 0
            Dim hd As String = ""
            ''取隨身碟   先取U碟
            drives = DriveInfo.GetDrives
            For Each d As DriveInfo In drives
                ' The first removable drive other than A:\ wins at once, and fixed drives after it
                ' are never examined.
                If d.DriveType = DriveType.Removable AndAlso d.Name <> "A:\" Then
                    myStr = d.Name
                    Exit For
                End If
                If d.DriveType = DriveType.Fixed Then
                    lst.Add(d.Name)
                    ii += 1
                End If
            Next
            ''U設備判斷
            If Len(myStr) > 0 Then
                Return myStr
            ElseIf ii = 1 Then
                Return lst(0)
            ElseIf ii > 1 Then
                For Each hd In lst
                    If hd <> "C:\" Then Return hd
                Next
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function
    Public Function TextProcessFilter(ByVal myStr As String, Optional ByVal addFilter As String = "") As String
        Dim i As Long
        Dim myFilter As String
        TextProcessFilter = myStr
        ' Each character of this string is removed wherever it appears. For example, "a$b|c" with
        ' addFilter "-" gives "abc".
        myFilter = "'*$|'" & addFilter
        For i = 1 To Len(myFilter)
            TextProcessFilter = Replace(TextProcessFilter, Mid(myFilter, CInt(i), 1), "")
        Next
        ' A Nothing result becomes an empty string, so callers get a string back.
        If TextProcessFilter Is Nothing Then TextProcessFilter = ""
    End Function

    Public Function TextProcessAlphabetNumeralFlag(ByVal myStr As String) As Boolean
        Dim i, i2 As Integer
        Dim ch As Integer
        TextProcessAlphabetNumeralFlag = False
        Try
            i = 1
            i2 = Len(myStr)
            ' Returns True only if every character is an ASCII digit or letter. An empty string
            ' never enters the loop and returns False. "ab1" gives True, while "a-b" stops at "-"
            ' with False.
            While i <= i2
                ch = AscW(Mid(myStr, i, 1))
                If ch >= AscW("0") AndAlso ch <= AscW("9") Then
                    '數字 48-57
                    TextProcessAlphabetNumeralFlag = True
                ElseIf ch >= AscW("A") AndAlso ch <= AscW("Z") Then
                    '大寫 65 -90
                    TextProcessAlphabetNumeralFlag = True
                ElseIf ch >= AscW("a") AndAlso ch <= AscW("z") Then
                    '小寫 97-122
                    TextProcessAlphabetNumeralFlag = True
                Else
                    TextProcessAlphabetNumeralFlag = False
                    Exit Function
                End If
                i += 1
            End While
        Catch ex As Exception
            TextProcessAlphabetNumeralFlag = False
        End Try
    End Function

End Class
