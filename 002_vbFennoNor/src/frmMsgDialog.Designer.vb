<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsgDialog
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意:  以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.OK_Button = New System.Windows.Forms.Button
        Me.lbDialog = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tbErrMsg = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(139, 93)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "確定"
        '
        'lbDialog
        '
        Me.lbDialog.AutoSize = True
        Me.lbDialog.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbDialog.ForeColor = System.Drawing.Color.Red
        Me.lbDialog.Location = New System.Drawing.Point(35, 27)
        Me.lbDialog.MaximumSize = New System.Drawing.Size(280, 300)
        Me.lbDialog.MinimumSize = New System.Drawing.Size(280, 50)
        Me.lbDialog.Name = "lbDialog"
        Me.lbDialog.Size = New System.Drawing.Size(280, 50)
        Me.lbDialog.TabIndex = 1
        Me.lbDialog.Text = "您作答的時間將到了，請關閉Office的功能視窗，並記得按視窗左下角的<結束作答>！"
        Me.lbDialog.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'tbErrMsg
        '
        Me.tbErrMsg.Location = New System.Drawing.Point(0, 145)
        Me.tbErrMsg.Name = "tbErrMsg"
        Me.tbErrMsg.Size = New System.Drawing.Size(476, 22)
        Me.tbErrMsg.TabIndex = 2
        '
        'frmMsgDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(353, 126)
        Me.Controls.Add(Me.tbErrMsg)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.lbDialog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMsgDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dialog1"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents lbDialog As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tbErrMsg As System.Windows.Forms.TextBox

End Class
