Option Strict Off
Option Explicit On

''' <summary>
''' Members of a Module are shared and can be used without naming the module.
''' </summary>
Module modExamType
	
    ''' <summary>
    ''' A Structure is a value type, so assigning or passing a record copies it, and its String
    ''' fields stay Nothing rather than empty until set.
    ''' </summary>
    Public Structure ownWordGrade '*****************************************************************************
        '作成日: 2010/04/05
        '変更日: 
        '概要: 採点項目　データ入力
        '備考: 
        Dim GradeItem As String '      評価項目
        Dim JudgeItem As String '      正解
        Dim PartStart As Integer '  採点　開始問題
        Dim PartEnd As Integer '    採点　終了問題
        Dim row1 As Integer '      検索範囲　開始行
        Dim col1 As Integer '          "    開始列
        Dim row2 As Integer '          "    終了行
        Dim col2 As Integer '          "    終了列
        Dim findText As String '            検索対象文字列
        Dim findText2 As String '   ２文字目以降の終了後の文字列
        Dim DependFlag As Boolean
    End Structure '*************************************************************************************************
    Public Structure ownWordAns '  **********************************************************************************
        '作成日: 2010/04/05
        '変更日: 
        '概要: 採点受験者答え入力　データ
        '備考: 
        Dim AnsFlag As Boolean '          採点　対象=TRUE
        Dim AnsOwn As String '              答え
        Dim Anstest As String '         検索文字列（１つ目）"(ア)"など
        Dim Anstest2 As String '                          (２つ目）"(イ)"など
        ''' <summary>
        ''' Single, so a score can hold fractional points.
        ''' </summary>
        Dim AnsGrade As Single ' 　　　　採点　点数
    End Structure '*************************************************************************************************
End Module
