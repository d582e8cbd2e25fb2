<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExamPersonInput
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

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmExamPersonInput))
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.tbForeignName = New System.Windows.Forms.TextBox
        Me.tbPersonName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.pnOfficialFlag = New System.Windows.Forms.Panel
        Me.tbExamSeat = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbDD = New System.Windows.Forms.ComboBox
        Me.cbMM = New System.Windows.Forms.ComboBox
        Me.cbYYYY = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.nExamPeriod = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbHinderFlag = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbPersonEmail = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbIdentity = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.tbHomePhone = New System.Windows.Forms.TextBox
        Me.tbPersonNotes = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbFemale = New System.Windows.Forms.RadioButton
        Me.rbMale = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.mtbIdentityCode = New System.Windows.Forms.MaskedTextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tsBar = New System.Windows.Forms.ToolStrip
        Me.tlbExamType = New System.Windows.Forms.ToolStripLabel
        Me.tlbcourseName = New System.Windows.Forms.ToolStripLabel
        Me.btnUp = New System.Windows.Forms.Button
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.pnOfficialFlag.SuspendLayout()
        CType(Me.nExamPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.tsBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btnClose.Location = New System.Drawing.Point(0, 540)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "結束"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label7.Location = New System.Drawing.Point(248, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 15)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "英文姓名:"
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btnSave.Location = New System.Drawing.Point(474, 345)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 10
        Me.btnSave.Text = "下一步"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'tbForeignName
        '
        Me.tbForeignName.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tbForeignName.Location = New System.Drawing.Point(325, 37)
        Me.tbForeignName.Name = "tbForeignName"
        Me.tbForeignName.Size = New System.Drawing.Size(169, 25)
        Me.tbForeignName.TabIndex = 1
        '
        'tbPersonName
        '
        Me.tbPersonName.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tbPersonName.Location = New System.Drawing.Point(83, 37)
        Me.tbPersonName.Name = "tbPersonName"
        Me.tbPersonName.Size = New System.Drawing.Size(141, 25)
        Me.tbPersonName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.Location = New System.Drawing.Point(35, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "姓名:"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.pnOfficialFlag)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.tbPersonName)
        Me.GroupBox4.Controls.Add(Me.tbForeignName)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(51, 63)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(522, 262)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "考生個人資料"
        '
        'pnOfficialFlag
        '
        Me.pnOfficialFlag.Controls.Add(Me.tbExamSeat)
        Me.pnOfficialFlag.Controls.Add(Me.Label5)
        Me.pnOfficialFlag.Controls.Add(Me.cbDD)
        Me.pnOfficialFlag.Controls.Add(Me.cbMM)
        Me.pnOfficialFlag.Controls.Add(Me.cbYYYY)
        Me.pnOfficialFlag.Controls.Add(Me.Label12)
        Me.pnOfficialFlag.Controls.Add(Me.nExamPeriod)
        Me.pnOfficialFlag.Controls.Add(Me.Label1)
        Me.pnOfficialFlag.Controls.Add(Me.Label11)
        Me.pnOfficialFlag.Controls.Add(Me.Label3)
        Me.pnOfficialFlag.Controls.Add(Me.cbHinderFlag)
        Me.pnOfficialFlag.Controls.Add(Me.Label4)
        Me.pnOfficialFlag.Controls.Add(Me.tbPersonEmail)
        Me.pnOfficialFlag.Controls.Add(Me.Label6)
        Me.pnOfficialFlag.Controls.Add(Me.Label10)
        Me.pnOfficialFlag.Controls.Add(Me.cbIdentity)
        Me.pnOfficialFlag.Controls.Add(Me.Label9)
        Me.pnOfficialFlag.Controls.Add(Me.tbHomePhone)
        Me.pnOfficialFlag.Controls.Add(Me.tbPersonNotes)
        Me.pnOfficialFlag.Controls.Add(Me.Panel2)
        Me.pnOfficialFlag.Controls.Add(Me.Label8)
        Me.pnOfficialFlag.Controls.Add(Me.mtbIdentityCode)
        Me.pnOfficialFlag.Location = New System.Drawing.Point(6, 77)
        Me.pnOfficialFlag.Name = "pnOfficialFlag"
        Me.pnOfficialFlag.Size = New System.Drawing.Size(498, 159)
        Me.pnOfficialFlag.TabIndex = 2
        '
        'tbExamSeat
        '
        Me.tbExamSeat.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tbExamSeat.Location = New System.Drawing.Point(78, 127)
        Me.tbExamSeat.MaxLength = 25
        Me.tbExamSeat.Name = "tbExamSeat"
        Me.tbExamSeat.Size = New System.Drawing.Size(141, 25)
        Me.tbExamSeat.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.Location = New System.Drawing.Point(30, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 15)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "座號:"
        '
        'cbDD
        '
        Me.cbDD.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cbDD.FormattingEnabled = True
        Me.cbDD.Items.AddRange(New Object() {"具有身分證國民"})
        Me.cbDD.Location = New System.Drawing.Point(172, 3)
        Me.cbDD.Name = "cbDD"
        Me.cbDD.Size = New System.Drawing.Size(46, 23)
        Me.cbDD.TabIndex = 4
        '
        'cbMM
        '
        Me.cbMM.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cbMM.FormattingEnabled = True
        Me.cbMM.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cbMM.Location = New System.Drawing.Point(131, 3)
        Me.cbMM.Name = "cbMM"
        Me.cbMM.Size = New System.Drawing.Size(45, 23)
        Me.cbMM.TabIndex = 3
        '
        'cbYYYY
        '
        Me.cbYYYY.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cbYYYY.FormattingEnabled = True
        Me.cbYYYY.Items.AddRange(New Object() {"具有身分證國民"})
        Me.cbYYYY.Location = New System.Drawing.Point(77, 3)
        Me.cbYYYY.Name = "cbYYYY"
        Me.cbYYYY.Size = New System.Drawing.Size(57, 23)
        Me.cbYYYY.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label12.Location = New System.Drawing.Point(406, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 15)
        Me.Label12.TabIndex = 43
        Me.Label12.Text = "分鐘"
        '
        'nExamPeriod
        '
        Me.nExamPeriod.Enabled = False
        Me.nExamPeriod.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.nExamPeriod.Location = New System.Drawing.Point(319, 62)
        Me.nExamPeriod.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nExamPeriod.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nExamPeriod.Name = "nExamPeriod"
        Me.nExamPeriod.Size = New System.Drawing.Size(75, 25)
        Me.nExamPeriod.TabIndex = 9
        Me.nExamPeriod.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(257, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 15)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "身分證:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.Location = New System.Drawing.Point(242, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 15)
        Me.Label11.TabIndex = 41
        Me.Label11.Text = "作答時間:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 15)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "出生日:"
        '
        'cbHinderFlag
        '
        Me.cbHinderFlag.AutoSize = True
        Me.cbHinderFlag.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cbHinderFlag.Location = New System.Drawing.Point(77, 64)
        Me.cbHinderFlag.Name = "cbHinderFlag"
        Me.cbHinderFlag.Size = New System.Drawing.Size(86, 19)
        Me.cbHinderFlag.TabIndex = 8
        Me.cbHinderFlag.Tag = ""
        Me.cbHinderFlag.Text = "特殊考生"
        Me.cbHinderFlag.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.Location = New System.Drawing.Point(30, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 15)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "電話:"
        '
        'tbPersonEmail
        '
        Me.tbPersonEmail.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPersonEmail.Location = New System.Drawing.Point(319, 94)
        Me.tbPersonEmail.MaxLength = 40
        Me.tbPersonEmail.Name = "tbPersonEmail"
        Me.tbPersonEmail.Size = New System.Drawing.Size(169, 25)
        Me.tbPersonEmail.TabIndex = 11
        Me.tbPersonEmail.Text = "a@b.c"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label6.Location = New System.Drawing.Point(268, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 15)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "備註:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.Location = New System.Drawing.Point(268, 99)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 15)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "Email:"
        '
        'cbIdentity
        '
        Me.cbIdentity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIdentity.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cbIdentity.FormattingEnabled = True
        Me.cbIdentity.Items.AddRange(New Object() {"具有國民身分證", "非國民身分證"})
        Me.cbIdentity.Location = New System.Drawing.Point(77, 33)
        Me.cbIdentity.Name = "cbIdentity"
        Me.cbIdentity.Size = New System.Drawing.Size(141, 23)
        Me.cbIdentity.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label9.Location = New System.Drawing.Point(29, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 15)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "證件:"
        '
        'tbHomePhone
        '
        Me.tbHomePhone.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tbHomePhone.Location = New System.Drawing.Point(78, 94)
        Me.tbHomePhone.Name = "tbHomePhone"
        Me.tbHomePhone.Size = New System.Drawing.Size(141, 25)
        Me.tbHomePhone.TabIndex = 10
        '
        'tbPersonNotes
        '
        Me.tbPersonNotes.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tbPersonNotes.Location = New System.Drawing.Point(319, 125)
        Me.tbPersonNotes.MaxLength = 50
        Me.tbPersonNotes.Name = "tbPersonNotes"
        Me.tbPersonNotes.Size = New System.Drawing.Size(169, 25)
        Me.tbPersonNotes.TabIndex = 13
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbFemale)
        Me.Panel2.Controls.Add(Me.rbMale)
        Me.Panel2.Location = New System.Drawing.Point(319, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(169, 24)
        Me.Panel2.TabIndex = 5
        '
        'rbFemale
        '
        Me.rbFemale.AutoSize = True
        Me.rbFemale.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.rbFemale.Location = New System.Drawing.Point(84, 3)
        Me.rbFemale.Name = "rbFemale"
        Me.rbFemale.Size = New System.Drawing.Size(40, 19)
        Me.rbFemale.TabIndex = 4
        Me.rbFemale.Text = "女"
        Me.rbFemale.UseVisualStyleBackColor = True
        '
        'rbMale
        '
        Me.rbMale.AutoSize = True
        Me.rbMale.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.rbMale.Location = New System.Drawing.Point(23, 4)
        Me.rbMale.Name = "rbMale"
        Me.rbMale.Size = New System.Drawing.Size(40, 19)
        Me.rbMale.TabIndex = 2
        Me.rbMale.Text = "男"
        Me.rbMale.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label8.Location = New System.Drawing.Point(272, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 15)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "性別:"
        '
        'mtbIdentityCode
        '
        Me.mtbIdentityCode.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.mtbIdentityCode.Location = New System.Drawing.Point(319, 31)
        Me.mtbIdentityCode.Mask = "L000000000"
        Me.mtbIdentityCode.Name = "mtbIdentityCode"
        Me.mtbIdentityCode.Size = New System.Drawing.Size(169, 25)
        Me.mtbIdentityCode.TabIndex = 7
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'tsBar
        '
        Me.tsBar.BackColor = System.Drawing.Color.Yellow
        Me.tsBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbExamType, Me.tlbcourseName})
        Me.tsBar.Location = New System.Drawing.Point(0, 0)
        Me.tsBar.Name = "tsBar"
        Me.tsBar.Size = New System.Drawing.Size(631, 25)
        Me.tsBar.TabIndex = 10
        Me.tsBar.Text = "ToolStrip1"
        '
        'tlbExamType
        '
        Me.tlbExamType.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tlbExamType.Name = "tlbExamType"
        Me.tlbExamType.Size = New System.Drawing.Size(81, 22)
        Me.tlbExamType.Text = "考試/練習"
        '
        'tlbcourseName
        '
        Me.tlbcourseName.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tlbcourseName.Name = "tlbcourseName"
        Me.tlbcourseName.Size = New System.Drawing.Size(42, 22)
        Me.tlbcourseName.Text = "科目"
        '
        'btnUp
        '
        Me.btnUp.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btnUp.Location = New System.Drawing.Point(393, 345)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(75, 23)
        Me.btnUp.TabIndex = 11
        Me.btnUp.Text = "上一步"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'FrmExamPersonInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 398)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.tsBar)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmExamPersonInput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MOCC 3.0考試系統考生個人資料輸入"
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.pnOfficialFlag.ResumeLayout(False)
        Me.pnOfficialFlag.PerformLayout()
        CType(Me.nExamPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tsBar.ResumeLayout(False)
        Me.tsBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents tbForeignName As System.Windows.Forms.TextBox
    Friend WithEvents tbPersonName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsBar As System.Windows.Forms.ToolStrip
    Friend WithEvents tlbcourseName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlbExamType As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents pnOfficialFlag As System.Windows.Forms.Panel
    Friend WithEvents cbDD As System.Windows.Forms.ComboBox
    Friend WithEvents cbMM As System.Windows.Forms.ComboBox
    Friend WithEvents cbYYYY As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents nExamPeriod As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbHinderFlag As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbPersonEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbIdentity As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbHomePhone As System.Windows.Forms.TextBox
    Friend WithEvents tbPersonNotes As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rbFemale As System.Windows.Forms.RadioButton
    Friend WithEvents rbMale As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents mtbIdentityCode As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbExamSeat As System.Windows.Forms.TextBox
End Class
