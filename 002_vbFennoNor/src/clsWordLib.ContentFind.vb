' Reads the formatting of text found in the Word document held by oDocument, working through the
' shared oWordApplic.Selection. Each public function puts the Selection at a starting point: the
' document start, a paragraph offset from it, or one whole selected paragraph. It then sets up a
' plain-text Find, runs it, and turns the Font of the matched text into a string built from
' NameColor or NameWdColor plus fixed labels for bold, italic, size and shading. The functions
' that call GetContentFindTextFlag(findText) return an empty string when it is True, and otherwise
' search for replaceText. Calls move the shared Selection and several overwrite the shared oRange
' field, so every function positions itself from the document start instead of relying on where an
' earlier call left things.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.Math
Imports CalveTro_VBALib

Partial Public Class clsWordLib

    ''' <summary>
    ''' Reports one underline colour for replaceText across the document. With findAllFlag False,
    ''' only the first match is read. With it True, every later match must share that colour, or the
    ''' result falls back to 0. For example, matches underlined 255, 255 and then 65280 give 0,
    ''' while 255 and 255 give 255. If nothing matches, 0 is passed to NameWdColor.
    ''' </summary>
    Public Function zz_GetContentFindAllUnderLineColor(ByVal findText As String, ByVal replaceText As String, ByVal findAllFlag As Boolean) As String
        Dim underlineColor As Long
        Dim matchColor As Long

        matchColor = 0
        underlineColor = 0

        If GetContentFindTextFlag(findText) = True Then
            Return ""
        End If
        With oWordApplic.Selection
            ' Collapsing home and forcing Start to 0 makes the search begin at the very start of
            ' the document.
            .HomeKey(Unit:=Word.WdUnits.wdStory)
            .Start = 0
            .Find.ClearFormatting()
            With .Find
                .Text = replaceText
                .Forward = True
                ' wdFindStop ends the loop at the document end instead of wrapping. With wrapping,
                ' repeated Execute calls could keep finding the same matches.
                .Wrap = Word.WdFindWrap.wdFindStop
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            .Find.Execute()
            If .Find.Found = True Then
                underlineColor = .Font.UnderlineColor
            End If
            ' The first pass compares the first match with itself, so mixed colours show up only
            ' from the second match on. Each Execute moves the Selection to the next match, and
            ' .Font then reads that match.
            While .Find.Found = True And findAllFlag = True
                matchColor = .Font.UnderlineColor
                If matchColor <> underlineColor Then
                    underlineColor = 0
                    Exit While
                End If
                .Find.Execute()
            End While
        End With
        Return NameWdColor(underlineColor)


    End Function

    ''' <summary>
    ''' Returns the font colour of the first match of replaceText, passed through NameColor; with no
    ''' match the colour stays 0. pg picks where the search begins, counted in paragraphs from the
    ''' document start.
    ''' </summary>
    Public Function zz_GetContentFindFontColor(ByVal findText As String, ByVal replaceText As String, _
                                                    ByVal pg As Integer) As String
        Dim color As Long
        color = 0
        If GetContentFindTextFlag(findText) = True Then
            Return ""
        End If
        With oWordApplic.Selection
            ' For pg = 0 the selection is extended back to the document start. Otherwise the
            ' cursor moves down pg paragraphs and selects one character, so the search starts
            ' there. wdFindContinue then lets the search go past the document end and on from the
            ' start.
            If pg = 0 Then
                .HomeKey(Unit:=Word.WdUnits.wdStory, Extend:=Word.WdMovementType.wdExtend)
                .Start = 0
            Else
                .HomeKey(Unit:=Word.WdUnits.wdStory)
                .Start = 0
                .MoveDown(Unit:=Word.WdUnits.wdParagraph, Count:=pg)
                .MoveRight(Unit:=Word.WdUnits.wdCharacter, Count:=1, Extend:=Word.WdMovementType.wdExtend)
            End If
            .Find.ClearFormatting()
            With .Find
                .Text = replaceText
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            .Find.Execute()
            If .Find.Found = True Then
                color = .Font.Color
            End If
        End With
        Return NameColor(color)
    End Function

    ''' <summary>
    ''' Uses the same positioning and Find as the colour lookup, but returns the bold label followed
    ''' by the italic label. A bold italic match gives "粗字斜體", and a plain match or no match gives
    ''' an empty string.
    ''' </summary>
    Public Function zz_GetContentFindFontItalicBold(ByVal findText As String, ByVal replaceText As String, _
                                        ByVal pg As Integer) As String
        Dim returnText As String
        Dim returnTextItalicBold As String
        returnText = ""
        returnTextItalicBold = ""
        If GetContentFindTextFlag(findText) = True Then
            Return ""
        End If
        With oWordApplic.Selection
            If pg = 0 Then
                .HomeKey(Unit:=Word.WdUnits.wdStory, Extend:=Word.WdMovementType.wdExtend)
                .Start = 0
            Else
                .HomeKey(Unit:=Word.WdUnits.wdStory)
                .Start = 0
                .MoveDown(Unit:=Word.WdUnits.wdParagraph, Count:=pg)
                .MoveRight(Unit:=Word.WdUnits.wdCharacter, Count:=1, Extend:=Word.WdMovementType.wdExtend)
            End If
            .Find.ClearFormatting()
            With .Find
                .Text = replaceText
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            .Find.Execute()
            If .Find.Found = True Then
                returnText = IIf(.Font.Bold = True, "粗字", "")
                returnTextItalicBold = IIf(.Font.Italic = True, "斜體", "")
            End If
        End With
        Return returnText & returnTextItalicBold
    End Function

    ''' <summary>
    ''' Combines the colour name, bold label and italic label, in that order, for the first match of
    ''' replaceText. Unlike the neighbouring functions, it extends 100 characters from paragraph pg
    ''' rather than one. Any runtime error jumps to L0 and yields an empty string.
    ''' </summary>
    Public Function zz_GetContentFindFontColorItalicBold(ByVal findText As String, ByVal replaceText As String, _
                                            ByVal pg As Integer) As String
        On Error GoTo L0
        Dim color As String
        Dim returnText As String
        Dim returnTextItalicBold As String
        color = ""
        returnText = ""
        returnTextItalicBold = ""

        If GetContentFindTextFlag(findText) = True Then
            Return ""
        End If
        With oWordApplic.Selection
            If pg = 0 Then
                .HomeKey(Unit:=Word.WdUnits.wdStory, Extend:=Word.WdMovementType.wdExtend)
                .Start = 0
            Else
                .HomeKey(Unit:=Word.WdUnits.wdStory)
                .Start = 0
                .MoveDown(Unit:=Word.WdUnits.wdParagraph, Count:=pg)
                .MoveRight(Unit:=Word.WdUnits.wdCharacter, Count:=100, Extend:=Word.WdMovementType.wdExtend)
            End If
            .Find.ClearFormatting()
            With .Find
                .Text = replaceText
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            .Find.Execute()
            If .Find.Found = True Then
                color = NameColor(.Font.Color)
                returnText = IIf(.Font.Bold = True, "粗字", "")
                returnTextItalicBold = IIf(.Font.Italic = True, "斜體", "")
            End If
        End With
        Return color & returnText & returnTextItalicBold
L0:
        Return ""

    End Function

    ''' <summary>
    ''' Returns the character at position cIndex of paragraph Max(pg, 1), then searches for
    ''' ChrW(TextchrW). If that search succeeds and the stored range is exactly one character long,
    ''' the search text's code is appended. For example, when that character is "A" and TextchrW is
    ''' 65, a found match gives "A65". Without a match, only the character is returned.
    ''' </summary>
    Public Function zz_GetContentFindFontCharAscW(ByVal pg As Integer, ByVal cIndex As Integer, ByVal TextchrW As Long) As String
        ' Declared as Object, so with Option Strict Off the += below concatenates the code onto
        ' the character text.
        Dim returnText As Object

        With oWordApplic.Selection
            returnText = ""
            ' Paragraphs and Characters are 1-based, so cIndex = 1 is the first character of
            ' paragraph pg; pg = 0 reads from the first paragraph.
            oRange = oDocument.Range(Start:=oDocument.Paragraphs(Max(pg, 1)).Range.Characters(cIndex).Start, End:=oDocument.Paragraphs(Max(pg, 1)).Range.Characters(cIndex).End)
            returnText = oRange.Text

            If pg = 0 Then
                .HomeKey(Unit:=Word.WdUnits.wdStory, Extend:=Word.WdMovementType.wdExtend)
                .Start = 0
            Else
                .HomeKey(Unit:=Word.WdUnits.wdStory)
                .Start = 0
                .MoveDown(Unit:=Word.WdUnits.wdParagraph, Count:=pg)
                .MoveRight(Unit:=Word.WdUnits.wdCharacter, Count:=1, Extend:=Word.WdMovementType.wdExtend)
            End If

            .Find.ClearFormatting()
            With .Find
                .Text = ChrW(TextchrW)
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With

            .Find.Execute()
            If .Find.Found = True And Len(oRange.Text) = 1 Then
                ' .Find.Text is the search text ChrW(TextchrW), not the document's character, so
                ' the appended number is the code of TextchrW.
                returnText += AscW(.Find.Text).ToString()
            End If
        End With
        Return returnText

    End Function

    ''' <summary>
    ''' Unlike the previous function, this one does not return the character itself. oRange serves
    ''' only for the one-character length check, and the result is empty unless the search succeeds
    ''' and that check passes.
    ''' </summary>
    Public Function zz_GetContentFindFontCharAscWSizeItalicBoldColor(ByVal pg As Integer, ByVal cIndex As Integer, ByVal TextchrW As Long) As String
        Dim returnText As Object

        With oWordApplic.Selection
            returnText = ""
            oRange = oDocument.Range(Start:=oDocument.Paragraphs(Max(pg, 1)).Range.Characters(cIndex).Start, End:=oDocument.Paragraphs(Max(pg, 1)).Range.Characters(cIndex).End)
            If pg = 0 Then
                .HomeKey(Unit:=Word.WdUnits.wdStory, Extend:=Word.WdMovementType.wdExtend)
                .Start = 0
            Else
                .HomeKey(Unit:=Word.WdUnits.wdStory)
                .Start = 0
                .MoveDown(Unit:=Word.WdUnits.wdParagraph, Count:=pg)
                .MoveRight(Unit:=Word.WdUnits.wdCharacter, Count:=1, Extend:=Word.WdMovementType.wdExtend)
            End If

            .Find.ClearFormatting()
            With .Find
                .Text = ChrW(TextchrW)
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With

            .Find.Execute()
            If .Find.Found = True And Len(oRange.Text) = 1 Then
                ' Plain assignment rather than +=, so the result starts with the code and the
                ' formatting is appended after it.
                returnText = AscW(.Find.Text).ToString()
                ' The code comes first, then size, italic, bold and colour, e.g. "6512pt斜體加粗"
                ' followed by the colour name.
                returnText += .Font.Size.ToString & "pt"
                returnText += IIf(.Font.Italic = True, "斜體", "")
                returnText += IIf(.Font.Bold = True, "加粗", "")

                returnText += NameColor(.Font.Color)
            End If
        End With
        Return returnText
    End Function

    ''' <summary>
    ''' Searches paragraph pg through a Range, not the Selection. On success Word moves oRange onto
    ''' the match, so the shading read below belongs to the matched text. Paragraphs is 1-based, so
    ''' pg = 0 raises an error and L0 returns an empty string.
    ''' </summary>
    Public Function zz_GetContentFindFontShading(ByVal findText As String, ByVal replaceText As String, _
                                       ByVal pg As Integer) As String
        On Error GoTo L0

        Dim returnShadingColor As String
        Dim returnShadingNumber As String
        returnShadingNumber = ""
        returnShadingColor = ""

        With oWordApplic.Selection
            .HomeKey(Unit:=Word.WdUnits.wdStory)

            oDocument.Paragraphs(pg).Range.Select()
            oRange = oDocument.Paragraphs(pg).Range

            oRange.Find.ClearFormatting()

            With oRange.Find
                .Text = replaceText
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            oRange.Find.Execute()
            If oRange.Find.Found = True Then


                ' Texture is divided by 1000 and formatted with "00%", which multiplies by 100.
                ' For example, 250 becomes 0.25 and then "25%". The shading colour name follows
                ' the percentage.
                returnShadingNumber = Format(oRange.Font.Shading.Texture / 1000, "00%").ToString
                returnShadingColor = NameColor(oRange.Font.Shading.BackgroundPatternColor)

            End If
        End With
        Return returnShadingNumber & returnShadingColor
L0:

        Return ""
    End Function
    ''' <summary>
    ''' Selects paragraph p, then runs Find on that selection with wdFindStop, so only that
    ''' paragraph is searched. A successful Execute moves the Selection onto the match, and .Font
    ''' then gives the bold label followed by the italic label. If p is out of range or another
    ''' error occurs, an empty string is returned.
    ''' </summary>
    Public Function GetParagraphsFindFontItalicBold(ByVal p As Integer, ByVal FindText2 As String) As String
        On Error GoTo L0
        Dim returnText As String
        Dim returnTextItalicBold As String
        returnText = ""
        returnTextItalicBold = ""

        With oWordApplic.Selection
            .HomeKey(Unit:=Word.WdUnits.wdStory)

            oDocument.Paragraphs(p).Range.Select()
            .Find.ClearFormatting()
            .Find.Replacement.ClearFormatting()
            ' wdReplaceNone with an empty ReplaceWith leaves the document text unchanged; Execute
            ' is used only for its Boolean found result.
            If .Find.Execute(FindText:=FindText2, MatchWildcards:=False, Forward:=True, Wrap:=Word.WdFindWrap.wdFindStop, _
                             ReplaceWith:="", Replace:=Word.WdReplace.wdReplaceNone) = True Then

                returnText = IIf(.Font.Bold = True, "粗字", "")
                returnTextItalicBold = IIf(.Font.Italic = True, "斜體", "")
            End If
        End With
        Return returnText & returnTextItalicBold
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Returns NameColor of the font colour of FindText2's first match inside paragraph p. With no
    ''' match, or on error, it returns an empty string.
    ''' </summary>
    Public Function GetParagraphsFindFontColor(ByVal p As Integer, ByVal FindText2 As String) As String
        On Error GoTo L0

        Dim returnText As String
        returnText = ""

        With oWordApplic.Selection
            .HomeKey(Unit:=Word.WdUnits.wdStory)

            oDocument.Paragraphs(p).Range.Select()
            .Find.ClearFormatting()
            .Find.Replacement.ClearFormatting()
            If .Find.Execute(FindText:=FindText2, MatchWildcards:=False, Forward:=True, Wrap:=Word.WdFindWrap.wdFindStop, _
                             ReplaceWith:="", Replace:=Word.WdReplace.wdReplaceNone) = True Then

                returnText = NameColor(.Font.Color)
            End If
        End With
        Return returnText
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Combines colour name, bold label and italic label, in that order, for FindText2's first
    ''' match inside paragraph p. With no match or on error it returns an empty string.
    ''' </summary>
    Public Function GetParagraphsFindFontColorItalicBold(ByVal p As Integer, ByVal FindText2 As String) As String
        On Error GoTo L0

        Dim returnItalic As String
        Dim returnBold As String
        Dim returnColor As String
        returnItalic = ""
        returnBold = ""
        returnColor = ""

        With oWordApplic.Selection
            .HomeKey(Unit:=Word.WdUnits.wdStory)

            oDocument.Paragraphs(p).Range.Select()
            .Find.ClearFormatting()
            .Find.Replacement.ClearFormatting()
            If .Find.Execute(FindText:=FindText2, MatchWildcards:=False, Forward:=True, Wrap:=Word.WdFindWrap.wdFindStop, _
                             ReplaceWith:="", Replace:=Word.WdReplace.wdReplaceNone) = True Then

                returnColor = NameColor(.Font.Color)
                returnBold = IIf(.Font.Bold = True, "粗字", "")
                returnItalic = IIf(.Font.Italic = True, "斜體", "")

            End If
        End With
        Return returnColor & returnBold & returnItalic

L0:
        Return ""
    End Function


End Class
