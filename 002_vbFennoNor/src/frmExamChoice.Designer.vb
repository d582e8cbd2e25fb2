<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExamChoice
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lbPerson = New System.Windows.Forms.Label
        Me.lbExam = New System.Windows.Forms.ListBox
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.lbTime = New System.Windows.Forms.Label
        Me.lbScore = New System.Windows.Forms.Label
        Me.btnExplain = New System.Windows.Forms.Button
        Me.btnStandard = New System.Windows.Forms.Button
        Me.btnPerson = New System.Windows.Forms.Button
        Me.btnExport = New System.Windows.Forms.Button
        Me.btnBackup = New System.Windows.Forms.Button
        Me.lbBackup = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lbPerson
        '
        Me.lbPerson.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbPerson.Location = New System.Drawing.Point(12, 9)
        Me.lbPerson.Name = "lbPerson"
        Me.lbPerson.Size = New System.Drawing.Size(400, 24)
        '
        'lbExam
        '
        Me.lbExam.Location = New System.Drawing.Point(12, 35)
        Me.lbExam.Name = "lbExam"
        Me.lbExam.Size = New System.Drawing.Size(280, 160)
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(305, 35)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(105, 25)
        Me.btnStart.Text = "開始測驗"
        '
        'btnSubmit
        '
        Me.btnSubmit.Location = New System.Drawing.Point(305, 65)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(105, 25)
        Me.btnSubmit.Text = "交卷評分"
        '
        'lbTime
        '
        Me.lbTime.Location = New System.Drawing.Point(305, 95)
        Me.lbTime.Name = "lbTime"
        Me.lbTime.Size = New System.Drawing.Size(105, 20)
        '
        'lbScore
        '
        Me.lbScore.ForeColor = System.Drawing.Color.Red
        Me.lbScore.Location = New System.Drawing.Point(305, 120)
        Me.lbScore.Name = "lbScore"
        Me.lbScore.Size = New System.Drawing.Size(105, 20)
        '
        'btnExplain
        '
        Me.btnExplain.Location = New System.Drawing.Point(12, 205)
        Me.btnExplain.Name = "btnExplain"
        Me.btnExplain.Size = New System.Drawing.Size(75, 25)
        Me.btnExplain.Text = "評分清單"
        '
        'btnStandard
        '
        Me.btnStandard.Location = New System.Drawing.Point(92, 205)
        Me.btnStandard.Name = "btnStandard"
        Me.btnStandard.Size = New System.Drawing.Size(75, 25)
        Me.btnStandard.Text = "標準答案"
        '
        'btnPerson
        '
        Me.btnPerson.Location = New System.Drawing.Point(172, 205)
        Me.btnPerson.Name = "btnPerson"
        Me.btnPerson.Size = New System.Drawing.Size(75, 25)
        Me.btnPerson.Text = "考生資料"
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(252, 205)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(75, 25)
        Me.btnExport.Text = "成績匯出"
        '
        'btnBackup
        '
        Me.btnBackup.Location = New System.Drawing.Point(332, 205)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(78, 25)
        Me.btnBackup.Text = "備份目錄"
        '
        'lbBackup
        '
        Me.lbBackup.Location = New System.Drawing.Point(12, 238)
        Me.lbBackup.Name = "lbBackup"
        Me.lbBackup.Size = New System.Drawing.Size(400, 20)
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmExamChoice
        '
        Me.ClientSize = New System.Drawing.Size(424, 265)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbPerson, Me.lbExam, Me.btnStart, Me.btnSubmit, Me.lbTime, Me.lbScore, _
                             Me.btnExplain, Me.btnStandard, Me.btnPerson, Me.btnExport, Me.btnBackup, Me.lbBackup})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmExamChoice"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MOCC 3.0 考試系統"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbPerson As System.Windows.Forms.Label
    Friend WithEvents lbExam As System.Windows.Forms.ListBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents lbTime As System.Windows.Forms.Label
    Friend WithEvents lbScore As System.Windows.Forms.Label
    Friend WithEvents btnExplain As System.Windows.Forms.Button
    Friend WithEvents btnStandard As System.Windows.Forms.Button
    Friend WithEvents btnPerson As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents lbBackup As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
