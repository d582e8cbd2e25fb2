''' <summary>
''' Shows, one at a time, the images stored for the exam answer myexamAnsID, which the caller must
''' set before the form loads. Loading reads the image names in imageIndex order into mytb, and
''' ShowPicture opens each name as a .jpg from the img folder under the course material path. The
''' arrow buttons step ImageIndex and hold it within the rows.
''' </summary>
Public Class frmStandard
    ''' <summary>
    ''' Choose selects by course ID: 1 gives no subfolder, 2 the Word folder, and 3 the Excel
    ''' folder; any other ID makes Choose return Nothing.
    ''' </summary>
    Dim myfilePath As String = dbFileName.moccFilePath & "ExamMaterial\" & Choose(dbFileName.moccCourseID, "", "MaterialWord2003\", "MaterialExcel2003\")
    Public myFileName As String
    Public myexamAnsID As Long
    Dim mytb As DataTable
    Dim ImageIndex As Integer = 0
    Private Sub frmStandard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mytb = New DataTable
        '讀取影像資料
        LoadImageData()

    End Sub
    Private Sub LoadImageData()
        Dim clssql As New wellaLin.clssqlAccess(dbFileName.moccDbExamCourse, dbFileName.moccMdbPassWord)
        Dim sqlStr As String = ""
        sqlStr = "Select imageName From [tbOfficeExamImage] where examAnsID=" & myexamAnsID
        sqlStr += " order by imageIndex"
        mytb = clssql.dbDataTable(sqlStr)
        If mytb.Rows.Count = 1 Then
            btnleft.Enabled = False
            btnRight.Enabled = False
        End If
        ShowPicture()
    End Sub
    Private Sub ShowPicture()
        Dim imagename As String = ""
        ' Any failure, such as a missing file, jumps to L0 and leaves the previous picture and
        ' counter shown.
        On Error GoTo L0
        If ImageIndex >= 0 And ImageIndex < mytb.Rows.Count Then
            imagename = mytb.Rows(ImageIndex).Item(0).ToString
            PictureBox1.Image = Image.FromFile(Replace(myfilePath & "img\" & imagename & ".jpg", "\", IO.Path.DirectorySeparatorChar))
            lbPicname.Text = imagename & ".jpg"
            lbPicname.Visible = False
            ' The total comes first, so five images at index 1 shows 5之2.
            Lbcount.Text = mytb.Rows.Count.ToString & "之" & (ImageIndex + 1).ToString

        End If

        Exit Sub
L0:
    End Sub

    Private Sub btnleft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnleft.Click
        ImageIndex = ImageIndex - 1
        If ImageIndex >= 0 Then
            ShowPicture()
        Else
            ImageIndex = 0
        End If


    End Sub


    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        ImageIndex = ImageIndex + 1
        If ImageIndex < mytb.Rows.Count Then
            ShowPicture()
        Else
            ImageIndex = mytb.Rows.Count - 1
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
End Class
