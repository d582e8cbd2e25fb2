Module dbFileName
    Public ServerIPAddress As String '服务器的IP地址
    Public moccServerID As Long = 1  '服务器的序列号，就是客户端所连接到的服务器的序列编号。
    Public moccServerCallName As String = "" '最新：客户端所连接到的服务器名称
    Public moccServerIpFlag As Boolean
    Public moccClientID As Long
    Public moccClientCallName As String
    Public fennoNorType As Integer = 0
    Public moccCourseID As Integer = 1
    Public moccCourseName As String = ""
    ''' <summary>
    ''' Running from that Release build folder reads data from the separate FennoNorData folder, and
    ''' any other install uses its own base directory. Either value ends in a backslash, which the
    ''' paths below rely on.
    ''' </summary>
    Public moccFilePath As String = IIf(AppDomain.CurrentDomain.BaseDirectory = "D:\VB2008\FennoNor\vbFennoNor\bin\Release\", "D:\VB2008\FennoNor\FennoNorData\", AppDomain.CurrentDomain.BaseDirectory)
    ''' <summary>
    ''' Module fields initialize in declaration order, so these paths need moccFilePath declared
    ''' above them.
    ''' </summary>
    Public moccDbExamCourse As String = moccFilePath & "ExamMaterial\MaterialBase\dbExamCourse.mdb"
    Public moccDbExamClient As String = moccFilePath & "ExamMaterial\MaterialBase\dbfennoNorClient.mdb"
    Public moccGradeConnectFlag As Boolean = False
    Public moccStandardDB As String

    '以下为官方考试使用 2009-09-19
    Public moccAnsFileName As String '答案文件
    Public moccOfficialFlag As Boolean
    Public moccEndTestDate As Date  '测试截止时间和日期()
    Public moccBatchExamCode As String = ""
    Public ClientUserName As String = ""

    Public fennoNortimeOutFlag As Boolean
    Public fennoNorPersonID As Long = 0 '考生标识,一般采用身份证号码

    '官方考试结果的BackupPath
    Public moccBackupPath As String = ""
    Public ExamOutFilePath As String
    Public moccDeskPath As String

    '考生成绩系统的路径
    Public moccFilePathTestResult As String = moccFilePath & "TestResult\"

    Public moccMdbPassWord As String = "YOUR_MDB_PASSWORD"

    Public MoccOfficialExamIndex As Integer
End Module
