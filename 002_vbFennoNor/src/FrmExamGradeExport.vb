''' <summary>
''' Exports one examinee's exam database file to a subfolder on a chosen drive. On load it fills the
''' drive list, shows the person's name, course and total grade read from that database, and shows
''' the subfolder picked by MoccOfficialExamIndex. btnConvert_Click checks the chosen path, builds
''' the target name, replaces any existing copy and sets DialogResult to OK only when the copy
''' succeeds. All inputs come from shared dbFileName values read when the form loads.
''' </summary>
Public Class FrmExamGradeExport

    Private Sub FrmExamGradeCopy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadPath()
        Call LoadExamData()
        ' Any index other than 1 or 2 leaves tbExportPath with its designer text.
        Select Case dbFileName.MoccOfficialExamIndex
            Case 1
                ' These folder names must match the ones in btnConvert_Click.
                tbExportPath.Text = "fennoNorCopy\"
            Case 2
                tbExportPath.Text = "fennoNorBatch\"
        End Select
    End Sub

    Private Sub btnReLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReLoad.Click
        Call LoadPath()
    End Sub

    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        Dim msg As String = ""
        Dim miniDbExamMmdb, mBatchCode As String
        mBatchCode = dbFileName.moccBatchExamCode.Trim
        ' Codes shorter than 6 characters after trimming fall back to a fixed code.
        If Len(mBatchCode) < 6 Then mBatchCode = "ExamLN_"
        ' Keeps the last 8 characters, so with the fallback code and index 1, "FennoNorLN_1"
        ' becomes "ExamLN_1".
        miniDbExamMmdb = Microsoft.VisualBasic.Right("MOCC" + mBatchCode + dbFileName.MoccOfficialExamIndex.ToString, 8)
        Dim exportOk As Boolean = True
        If cbDrive.SelectedIndex = -1 Then
            msg = "找不到隨身碟或指定路徑, 或未選項 !!"
            MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "成績無法匯出")
            Exit Sub
        End If
        ' The chosen text must also be an existing folder, because it is used directly as the base
        ' of the target path.
        If System.IO.Directory.Exists(cbDrive.Text) = False Then
            msg = "找不到隨身碟或指定路徑, 或未選項 !!"
            MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "成績無法匯出")
            Exit Sub
        End If
        Dim targetDrive As String = ""
        Select Case dbFileName.MoccOfficialExamIndex
            Case 1
                targetDrive = cbDrive.Text + "fennoNorCopy\"
            Case 2
                targetDrive = cbDrive.Text + "fennoNorBatch\"
            ' Other indexes exit with no message and leave DialogResult unset.
            Case Else
                Exit Sub
        End Select
        Try
            If System.IO.Directory.Exists(targetDrive) = False Then
                System.IO.Directory.CreateDirectory(targetDrive)
            End If
            ' With drive "E:\", index 1, the fallback code and call name "A01", this gives
            ' "E:\fennoNorCopy\ExamLN_1A01.mdb".
            Dim targetFileName As String = targetDrive + miniDbExamMmdb + dbFileName.moccClientCallName + ".mdb"
            ' File.Copy without the overwrite flag throws when the target exists, so an older copy
            ' is deleted first.
            If System.IO.File.Exists(targetFileName) Then
                System.IO.File.Delete(targetFileName)
            End If
            System.IO.File.Copy(dbFileName.moccDbExamClient, targetFileName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "成績無法匯出")
            exportOk = False
        End Try
        If exportOk = True Then
            msg = "考生: " + Me.tbPersonName.Text + "的成績資料"
            msg = msg + ControlChars.CrLf + "已匯出, 可匯整至成績接收器 !!"
            msg = msg + ControlChars.CrLf + "檔案名稱與路徑為:" + targetDrive + miniDbExamMmdb + dbFileName.moccClientCallName + ".mdb"
            MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "複製成績接收器")
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub LoadExamData()
        Dim sql As Object = New wellaLin.clssqlAccess(dbFileName.moccDbExamClient, dbFileName.moccMdbPassWord)
        Dim sqlComm As String = "Select personName From [tbExamPerson] where identityCode in "
        ' Single quotes in the call name are doubled so they cannot end the SQL string literal.
        sqlComm = sqlComm & " (Select identityCode From [tbExamClient] Where ClientCallName='" + Replace(dbFileName.moccClientCallName, "'", "''") + "')"
        tbPersonName.Text = sql.CommandExecuteScalarString(sqlComm)
        Me.txCourseName.Text = dbFileName.moccCourseName
        sqlComm = "Select getTotalGradeValue From [tbExamClient] where ClientCallName='" + Replace(dbFileName.moccClientCallName, "'", "''") + "'"
        tbGradeValue.Text = sql.CommandExecuteScalarlong(sqlComm)
    End Sub

    Private Sub LoadPath()
        Dim usual As New wellaLin.clsUsual
        usual.boxListFilePathDESC(5, cbDrive)
        ' Export is possible only when the drive list has at least one entry; btnReLoad re-runs
        ' this check.
        btnConvert.Enabled = IIf(cbDrive.Items.Count = 0, False, True)
    End Sub

End Class
