''' <summary>
''' End screen shown when the candidate leaves the program.
''' </summary>
Public Class frmEndIntroduce
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
