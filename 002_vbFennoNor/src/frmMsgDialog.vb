''' <summary>
''' Shows the text placed in errMsg before loading, centred horizontally at the top of the screen.
''' OK returns DialogResult.OK, while each timer tick swaps the label between red and green.
''' </summary>
Public Class frmMsgDialog
    Public errMsg As String
    Dim DialogTime As String


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub frmMsgDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 0
        Me.Left = (My.Computer.Screen.Bounds.Width - Me.Width) / 2
        DialogTime = Now
        tbErrMsg.Text = errMsg
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If lbDialog.ForeColor <> Color.Red Then
            lbDialog.ForeColor = Color.Red
        Else
            lbDialog.ForeColor = Color.Green

        End If
        ' DialogTime holds Now as text and DateDiff converts it back, so the dialog returns Cancel
        ' on the first tick at least two seconds after loading.
        If DateDiff("s", DialogTime, Now) >= 2 Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
End Class
