' Folder-picker dialog. It shows removable and fixed drives in a tree that loads subfolders only
' when a node is expanded. Selecting a folder copies its path into a text box, which the user may
' also edit. OK creates that folder if it is missing, adds a trailing backslash, and returns it in
' GetDirectory with DialogResult.OK; Cancel returns an empty string.
Imports System.IO

Public Class frmGetDirectory

    Public GetDirectory As String

    Private Enum ItemType
        Directory = 1
        File = 2
    End Enum
    ''' <summary>
    ''' Placeholder child that makes a not-yet-loaded node show an expand button; BeforeExpand
    ''' clears it before loading the real children.
    ''' </summary>
    Private Const DUMMY As String = "DUMMY"

    Private Sub frmGetDirectory_Load(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles MyBase.Load
        LoadTreeView()
    End Sub

    Private Sub LoadTreeView()
        '取得所有的邏輯磁碟
        Dim dis() As DriveInfo = DriveInfo.GetDrives

        'TreeView
        tvwRoot.Nodes.Clear()

        Dim di As DriveInfo
        Dim sRoot As String
        For Each di In dis
            '確認是否為抽取式或硬碟
            If di.DriveType = DriveType.Removable _
            Or di.DriveType = DriveType.Fixed Then
                sRoot = di.Name '磁碟機名稱
                ' The drive name, such as "C:\", is both the key and the text. AddFolders reads
                ' the key back as the path to list.
                With tvwRoot.Nodes.Add(sRoot, sRoot)
                    .Nodes.Add(DUMMY)
                End With
            End If
        Next

    End Sub

    Private Sub tvwRoot_BeforeExpand(ByVal sender As System.Object, _
                               ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) _
                               Handles tvwRoot.BeforeExpand
        ' Every expansion clears the node and re-reads the disk, so the subfolders are current
        ' each time. If listing fails, for example on an unready drive, the message is shown and
        ' the node stays empty.
        Try
            '加入選取節點的子目錄
            e.Node.Nodes.Clear()
            AddFolders(e.Node)
        Catch ex As IOException
            MessageBox.Show(ex.Message)
        Catch ex2 As Exception
            MessageBox.Show(ex2.ToString, Me.Text)
        End Try
    End Sub

    Private Sub AddFolders(ByVal nod As TreeNode)
        ' Each node's Name holds its full path: the drive name for a root, GetDirectories' path for a folder.
        Dim path As String = nod.Name
        '取出所有子目錄
        Dim folders() As String = System.IO.Directory.GetDirectories(path)
        With nod
            Dim folder As String
            For Each folder In folders
                '加入子目錄節點
                With .Nodes.Add(folder, System.IO.Path.GetFileName(folder))
                    .Tag = ItemType.Directory
                    .Nodes.Add(DUMMY)
                End With
            Next
        End With
    End Sub

    Private Sub AddFiles(ByVal nod As TreeNode)
        Dim path As String = nod.Name
        '取出所有子檔案
        Dim files() As String = System.IO.Directory.GetFiles(path)
    End Sub

    Private Sub tvwRoot_AfterSelect(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.TreeViewEventArgs) _
                                    Handles tvwRoot.AfterSelect
        Try
            With e.Node
                ' Only folder nodes get a Tag. A drive root has none, so selecting a drive falls
                ' to Case Else and clears the text box.
                Select Case .Tag
                    Case ItemType.File
                        DisplayFSIProperties(New FileInfo(.FullPath)) '更新檔案資訊
                    Case ItemType.Directory
                        ' Uses the node's key (its full path) to build the DirectoryInfo.
                        DisplayFSIProperties(New DirectoryInfo(.Name)) '更新目錄資訊
                    Case Else
                        ClearProperties()
                End Select
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        End Try
    End Sub

    Private Sub DisplayFSIProperties(ByVal fsi As FileSystemInfo)
        tbPathDirectory.Text = fsi.FullName
    End Sub

    Private Sub ClearProperties()
        tbPathDirectory.Text = String.Empty
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        GetDirectory = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The path comes from the text box, so it may be typed. If CreatePath fails, the dialog
        ' stays open with its DialogResult unset.
        GetDirectory = tbPathDirectory.Text
        If (CreatePath() = False) Then Exit Sub
        ' Ensures a trailing separator: "C:\Data" becomes "C:\Data\", and "C:\Data\" is left as it
        ' is.
        If (Microsoft.VisualBasic.Right(GetDirectory, 1) <> "\") Then GetDirectory = GetDirectory + "\"
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns True when the folder already exists or is created. Otherwise it shows the error and
    ''' returns False. An empty path makes CreateDirectory throw, so it returns False.
    ''' </summary>
    Private Function CreatePath() As Boolean
        Dim b As Boolean = False
        Try
            If (Not System.IO.Directory.Exists(GetDirectory)) Then
                System.IO.Directory.CreateDirectory(GetDirectory)
            End If
            b = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "目錄設定錯誤")
        End Try
        Return b
    End Function
End Class
