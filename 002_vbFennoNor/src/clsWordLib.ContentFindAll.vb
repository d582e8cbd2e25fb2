' Checks whether every occurrence of a search text in the open Word document shares one font
' attribute, and reports that attribute as text. Each function first asks GetContentFindTextFlag
' about findText and returns an empty string when it is true. Otherwise it places
' oWordApplic.Selection at the document start, or pg lines or paragraphs below it for some
' functions. It then sets up a plain forward search for replaceText and reads the attribute of the
' first match. A loop re-runs Find and compares each later match with that first value, stopping
' at the first difference with a fallback value or a fixed message. The shared Selection is left
' on the last match reached.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core

Partial Public Class clsWordLib
	
	''' <summary>
	''' Returns the character spacing shared by the matches, in points with a "pt" suffix. With
	''' FindAllFlag False only the first match is read. A difference resets the value to 0, so both
	''' mixed spacing and no match give "0pt". For example, matches at 1 and 1 give "1pt", while 1
	''' then 2 give "0pt".
	''' </summary>
	Public Function GetContentFindAllFontSpacing(ByVal findText As String, ByVal replaceText As String, ByVal FindAllFlag As Boolean) As String
		Dim pSize, pPreSize As Single
		pPreSize = 0
		pSize = 0
		If GetContentFindTextFlag(findText) Then
			GetContentFindAllFontSpacing = ""
			Exit Function
		End If
		
		With oWordApplic.Selection
			' Starting from the story start means the scan covers the whole main text, wherever an
			' earlier call left the caret.
			.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
			.Start = 0
			
			' Clearing formatting stops format criteria left on the shared Find object from
			' narrowing this search.
			.Find.ClearFormatting()
			
			With .Find
				.Text = replaceText
				.Forward = True
				' wdFindStop keeps the loop below finite; with wrapping, Find would return to the
				' start and match the same text forever.
				.Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
				.Format = False
				.MatchCase = False
				.MatchWholeWord = False
				.MatchByte = False
				.MatchWildcards = False
				.MatchSoundsLike = False
				.MatchAllWordForms = False
			End With
			
			.Find.Execute()
			If .Find.Found Then
				pPreSize = .Font.Spacing
			End If
			
			' On its first pass this compares the first match with itself, then Execute moves on.
			' The loop ends when Find reaches the document end without another match.
			While .Find.Found And FindAllFlag
				pSize = .Font.Spacing
				If pSize <> pPreSize Then
					pPreSize = 0
					Exit While
				End If
				.Find.Execute()
			End While
			' ToString follows the current culture, so a fractional spacing such as 1.5 may print
			' with a comma as the decimal separator.
			GetContentFindAllFontSpacing = pPreSize.ToString & "pt"
		End With
	End Function
	
	
	
	''' <summary>
	''' Returns the font name common to all matches. It returns an empty string when the names
	''' differ or nothing matches, so these two cases look the same to the caller.
	''' </summary>
	Public Function GetContentFindAllFontName(ByVal findText As String, ByVal replaceText As String, ByVal findAllFlag As Boolean) As String
		'搜尋所有字體
		Dim pName, pPreName As String
		pPreName = ""
		pName = ""
		If GetContentFindTextFlag(findText) Then
			GetContentFindAllFontName = ""
			Exit Function
		End If
		With oWordApplic.Selection
			.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
			.Start = 0
			
			.Find.ClearFormatting()
			
			With .Find
				.Text = replaceText
				.Forward = True
				.Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
				.Format = False
				.MatchCase = False
				.MatchWholeWord = False
				.MatchByte = False
				.MatchWildcards = False
				.MatchSoundsLike = False
				.MatchAllWordForms = False
			End With
			
			.Find.Execute()
			If .Find.Found Then
				pPreName = .Font.Name
			End If
			
			While .Find.Found And findAllFlag
				pName = .Font.Name
				If pName <> pPreName Then
					pPreName = ""
					Exit While
				End If
				.Find.Execute()
			End While
			GetContentFindAllFontName = pPreName
		End With
	End Function
	
	
	''' <summary>
	''' Unlike the spacing check, a size difference leaves the function at once with a fixed message
	''' instead of falling back to 0. For example, sizes 12 and 12 give "12", 12 then 14 give the
	''' message, and no match gives "0".
	''' </summary>
	Public Function GetContentFindAllFontSize(ByVal findText As String, ByVal replaceText As String, ByVal findAllFlag As Boolean) As String
		Dim pSize, pPreSize As Single
		pPreSize = 0
		pSize = 0
		If GetContentFindTextFlag(findText) Then
			GetContentFindAllFontSize = ""
			Exit Function
		End If
		
		With oWordApplic.Selection
			.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
			.Start = 0
			.Find.ClearFormatting()
			
			With .Find
				.Text = replaceText
				.Forward = True
				.Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
				.Format = False
				.MatchCase = False
				.MatchWholeWord = False
				.MatchByte = False
				.MatchWildcards = False
				.MatchSoundsLike = False
				.MatchAllWordForms = False
			End With
			
			.Find.Execute()
			If .Find.Found Then
				pPreSize = .Font.Size
			End If
			
			While .Find.Found And findAllFlag
				pSize = .Font.Size
				If pSize <> pPreSize Then
					GetContentFindAllFontSize = "字大小不一"
					Exit Function
				End If
				.Find.Execute()
			End While
			' CStr follows the current culture, as ToString does in the spacing check, so a size
			' such as 10.5 may print with a comma.
			GetContentFindAllFontSize = CStr(pPreSize)
		End With
	End Function
	
	
	''' <summary>
	''' pg = 0 searches from the document start. Otherwise the search starts pg paragraphs down.
	''' </summary>
	Public Function GetContentFindAllFontItalic(ByVal findText As String, ByVal replaceText As String, ByVal findAllFlag As Boolean, ByVal pg As Integer) As String
		
		' Here pFlag holds the first match's italic state and pPreFlag each later one, the reverse
		' of the naming in the other checks. A difference forces pFlag to False, so mixed italic
		' reports the same as no italic, and the same as no match.
		Dim pFlag As Boolean
		Dim pPreFlag As Boolean
		pPreFlag = False
		pFlag = False
		If GetContentFindTextFlag(findText) Then
			GetContentFindAllFontItalic = ""
			Exit Function
		End If
		With oWordApplic.Selection
			If pg = 0 Then
				.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
				.Start = 0
			Else
				.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
				.Start = 0
				' Here pg counts paragraphs, while the bold and color checks count lines. Passing
				' pg = 2 starts the search two paragraphs below the document start.
				.MoveDown(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdParagraph, Count:=pg)
				' Extending by one character and then collapsing leaves an insertion point at the
				' extension's start, which is where MoveDown put the caret. Find therefore begins
				' there.
				.MoveRight(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdCharacter, Count:=1, Extend:=Microsoft.Office.Interop.Word.WdMovementType.wdExtend)
				.Collapse()
			End If
			
			.Find.ClearFormatting()
			
			With .Find
				.Text = replaceText
				.Forward = True
				.Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
				.Format = False
				.MatchCase = False
				.MatchWholeWord = False
				.MatchByte = False
				.MatchWildcards = False
				.MatchSoundsLike = False
				.MatchAllWordForms = False
			End With
			
			.Find.Execute()
			If .Find.Found Then
				' Under Option Strict Off, the Font.Italic value is converted to Boolean, so any
				' nonzero value counts as italic.
				pFlag = .Font.Italic
			End If
			
			While .Find.Found And findAllFlag
				pPreFlag = .Font.Italic
				If pPreFlag <> pFlag Then
					pFlag = False
					Exit While
				End If
				.Find.Execute()
			End While
			GetContentFindAllFontItalic = nameFontItalic(pFlag)
		End With
	End Function
	
	
    ''' <summary>
    ''' findAllFlag is fixed at True, so every match is compared. A difference returns a fixed
    ''' mismatch message, and any error during the Word calls jumps to Handler and yields an empty
    ''' string. When pg is not 0, the start moves down by lines, not paragraphs.
    ''' </summary>
    Public Function GetContentFindAllFontBold(ByVal findText As String, ByVal replaceText As String, ByVal pg As Integer) As String
        '目前為文字粗細
        On Error GoTo Handler
        Dim findAllFlag As Boolean = True
        Dim pFlag As Boolean = False
        Dim pPreFlag As Boolean = False
        If GetContentFindTextFlag(findText) Then Return ""

        With oWordApplic.Selection
            If pg = 0 Then
                .HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
                .Start = 0
            Else
                .HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
                .Start = 0
                .MoveDown(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdLine, Count:=pg)
                .MoveRight(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdCharacter, Count:=1, Extend:=Microsoft.Office.Interop.Word.WdMovementType.wdExtend)
                .Collapse()
            End If
            .Find.ClearFormatting()

            With .Find
                .Text = replaceText
                .Forward = True
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With

            .Find.Execute()

            ' No match leaves pFlag False, so NameFontBold receives False both for non-bold text
            ' and for text that was not found.
            If .Find.Found Then pFlag = .Font.Bold
            While .Find.Found And findAllFlag
                pPreFlag = .Font.Bold
                If pPreFlag <> pFlag Then
                    pFlag = False
                    Return "粗細不符"
                End If
                .Find.Execute()
            End While
            Return NameFontBold(pFlag)
        End With
        Exit Function
Handler:
        Return ""
    End Function


    ''' <summary>
    ''' Same pattern applied to Font.Position, the raised or lowered text offset in points. The
    ''' Singles start at their default of 0, so no match, mixed positions and an actual offset of 0
    ''' all give "0pt".
    ''' </summary>
    Public Function zz_GetContentFindAllFontPosition(ByVal findText As String, ByVal replaceText As String, ByVal findAllFlag As Boolean) As String
        Dim pSize, pPreSize As Single
        If GetContentFindTextFlag(findText) Then
            zz_GetContentFindAllFontPosition = ""
            Exit Function
        End If

        With oWordApplic.Selection
            .HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
            .Start = 0

            .Find.ClearFormatting()

            With .Find
                .Text = replaceText
                .Forward = True
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With

            .Find.Execute()
            If .Find.Found Then
                pPreSize = .Font.Position
            End If

            While .Find.Found And findAllFlag
                pSize = .Font.Position
                If pSize <> pPreSize Then
                    pPreSize = 0.0F
                    Exit While
                End If
                .Find.Execute()
            End While
            zz_GetContentFindAllFontPosition = pPreSize.ToString & "pt"
        End With
    End Function

    ''' <summary>
    ''' This check has no find-all flag, so the loop always scans every match. A color difference
    ''' returns a fixed message, and any error returns an empty string through Handler. When pg is
    ''' not 0, the start moves down by lines.
    ''' </summary>
    Public Function GetContentFindAllColor(ByVal findText As String, ByVal replaceText As String, ByVal pg As Integer) As String
        '文字顏色
        On Error GoTo Handler
        Dim pSize, pPreSize As Long

        If GetContentFindTextFlag(findText) Then Return ""

        With oWordApplic.Selection
            If pg = 0 Then
                .HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
                .Start = 0
            Else
                .HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
                .Start = 0
                .MoveDown(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdLine, Count:=pg)
                .MoveRight(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdCharacter, Count:=1, Extend:=Microsoft.Office.Interop.Word.WdMovementType.wdExtend)
                .Collapse()
            End If
            .Find.ClearFormatting()

            With .Find
                .Text = replaceText
                .Forward = True
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With

            .Find.Execute()
            ' With no match, pPreSize keeps its default of 0, and that 0 is what NameColor
            ' receives.
            If .Find.Found Then
                pPreSize = .Font.Color
            End If
            While .Find.Found
                pSize = .Font.Color
                If pSize <> pPreSize Then
                    Return "字顏色不一"
                End If
                .Find.Execute()
            End While
            Return NameColor(pPreSize)
        End With
        Exit Function
Handler:
        Return ""
    End Function

    ''' <summary>
    ''' With findAllFlag False only the first match's underline style is used. No match leaves
    ''' pPreSize at 0, the same value a mismatch produces.
    ''' </summary>
    Public Function zz_GetContentFindAllUnderLine(ByVal findText As String, ByVal replaceText As String, ByVal findAllFlag As Boolean) As String
        '內容所有底線
        Dim pSize, pPreSize As Long
        pPreSize = 0
        pSize = 0
        If GetContentFindTextFlag(findText) Then
            zz_GetContentFindAllUnderLine = ""
            Exit Function
        End If

        With oWordApplic.Selection
            ' As in the other whole-document checks, the selection is collapsed to the start
            ' rather than extended.
            .HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
            .Start = 0

            .Find.ClearFormatting()

            With .Find
                .Text = replaceText
                .Forward = True
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With

            ' Execute() passes no text, so the text searched is replaceText, as in the other checks.
            .Find.Execute()
            If .Find.Found Then
                pPreSize = .Font.Underline
            End If

            While .Find.Found And findAllFlag
                pSize = .Font.Underline
                If pSize <> pPreSize Then
                    pPreSize = 0
                    Exit While
                End If
                .Find.Execute()
            End While

            ' The underline style shared by every match, or 0 when they differ, is passed to NameUnderLine.
            zz_GetContentFindAllUnderLine = NameUnderLine(CInt(pPreSize))
        End With
    End Function
     
End Class
