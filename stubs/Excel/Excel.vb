' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): the application, its workbooks and their sheets.
' A workbook is held in memory as the stand-in's own plain XML file: one element per object, one attribute per property.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' One object of the workbook, held as one element of the file. Its properties are the element's
    ''' attributes, in the object model's units; an attribute left out gives the property's default.
    ''' </summary>
    Public MustInherit Class XlNode
        Friend ReadOnly El As XElement
        Friend Shared ReadOnly Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

        Friend Sub New(ByVal el As XElement)
            Me.El = el
        End Sub

        Friend Function Attr(ByVal name As String, ByVal dflt As Object) As Object
            Return Conv(If(El.Attribute(name) Is Nothing, Nothing, El.Attribute(name).Value), dflt)
        End Function

        ''' <summary>Turns attribute text into the type of the default; no text gives the default.</summary>
        Friend Shared Function Conv(ByVal text As String, ByVal dflt As Object) As Object
            If text Is Nothing Then Return dflt
            If TypeOf dflt Is Boolean Then Return Boolean.Parse(text)
            If TypeOf dflt Is Integer OrElse TypeOf dflt Is [Enum] Then Return Integer.Parse(text, Inv)
            If TypeOf dflt Is Double Then Return Double.Parse(text, Inv)
            Return text
        End Function

        ''' <summary>The child element of an object that must be there, as Excel raises for a missing one.</summary>
        Friend Function Part(ByVal name As String) As XElement
            Dim e As XElement = El.Element(name)
            If e Is Nothing Then Throw New InvalidOperationException("The object has no " & name & ".")
            Return e
        End Function

        Friend Shared Function AttrOf(ByVal e As XElement, ByVal name As String) As String
            If e Is Nothing OrElse e.Attribute(name) Is Nothing Then Return Nothing
            Return e.Attribute(name).Value
        End Function
    End Class

    Public Class Application
        Private ReadOnly openBooks As New List(Of Workbook)
        Public Property Visible As Boolean = False
        Public Property Caption As String = "Microsoft Excel"
        Public ReadOnly Property ErrorCheckingOptions As New ErrorCheckingOptions
        Friend ActiveWorkbook As Workbook

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return New Workbooks(Me, openBooks)
            End Get
        End Property

        Public Sub Quit()
            For Each wb As Workbook In openBooks.ToArray()
                wb.Close()
            Next
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class ErrorCheckingOptions
        Public Property BackgroundChecking As Boolean = True
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application
        Private ReadOnly books As List(Of Workbook)

        Friend Sub New(ByVal app As Application, ByVal books As List(Of Workbook))
            Me.app = app
            Me.books = books
        End Sub

        ''' <summary>
        ''' Loads the workbook from the file. A workbook saved with a password opens only with that
        ''' password.
        ''' </summary>
        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing,
                             Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Format As Object = Nothing,
                             Optional ByVal Password As Object = Nothing) As Workbook
            Dim doc As XDocument = XDocument.Load(Workbook.LocalPath(Filename))
            Dim saved As String = XlNode.AttrOf(doc.Root, "Password")
            If Not String.IsNullOrEmpty(saved) AndAlso saved <> Workbook.Text(Password) Then
                Throw New UnauthorizedAccessException("The password is not correct.")
            End If
            Dim wb As New Workbook(app, books, doc, Filename, Workbook.Text([ReadOnly]) = "True")
            books.Add(wb)
            Return wb
        End Function
    End Class

    Public Class Workbook
        Inherits XlNode
        Private ReadOnly app As Application
        Private ReadOnly books As List(Of Workbook)
        Private ReadOnly doc As XDocument
        Private path As String
        Private isReadOnly As Boolean

        Friend Sub New(ByVal app As Application, ByVal books As List(Of Workbook), ByVal doc As XDocument,
                       ByVal path As String, ByVal isReadOnly As Boolean)
            MyBase.New(doc.Root)
            Me.app = app
            Me.books = books
            Me.doc = doc
            Me.path = path
            Me.isReadOnly = isReadOnly
        End Sub

        Friend Shared Function LocalPath(ByVal p As String) As String
            Return If(IO.Path.DirectorySeparatorChar = "/"c, p.Replace("\", "/"), p)
        End Function

        Friend Shared Function Text(ByVal o As Object) As String
            If o Is Nothing OrElse TypeOf o Is System.Reflection.Missing Then Return ""
            Return o.ToString
        End Function

        ''' <summary>Worksheets and chart sheets together, in the workbook's order.</summary>
        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(El, False)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(El, True)
            End Get
        End Property

        Public Sub Activate()
            app.ActiveWorkbook = Me
        End Sub

        ''' <summary>Writes the workbook back to its file; one opened read-only cannot be saved in place.</summary>
        Public Sub Save()
            If isReadOnly Then Throw New InvalidOperationException("The workbook is read-only: " & path)
            doc.Save(LocalPath(path))
        End Sub

        ''' <summary>
        ''' FileFormat is ignored, and the workbook is always written as this stub's XML. Real Excel
        ''' writes the file in the format that is asked for.
        ''' </summary>
        Public Sub SaveAs(ByVal Filename As Object, Optional ByVal FileFormat As Object = Nothing,
                          Optional ByVal Password As Object = Nothing)
            If Text(Password) <> "" Then
                El.SetAttributeValue("Password", Text(Password))
            End If
            doc.Save(LocalPath(Filename.ToString))
            path = Filename.ToString
            isReadOnly = False
        End Sub

        ''' <summary>
        ''' SaveChanges is ignored and nothing is written. Real Excel saves the workbook first when
        ''' SaveChanges is True.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            books.Remove(Me)
            If app.ActiveWorkbook Is Me Then app.ActiveWorkbook = Nothing
        End Sub
    End Class

    ''' <summary>The sheets of a workbook, by 1-based position or by name.</summary>
    Public Class Sheets
        Private ReadOnly book As XElement
        Private ReadOnly worksheetsOnly As Boolean

        Friend Sub New(ByVal book As XElement, ByVal worksheetsOnly As Boolean)
            Me.book = book
            Me.worksheetsOnly = worksheetsOnly
        End Sub

        Private Function List() As List(Of XElement)
            Return book.Elements().Where(Function(e) e.Name = "Worksheet" OrElse
                                             (Not worksheetsOnly AndAlso e.Name = "Chart")).ToList()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Dim e As XElement
                If TypeOf Index Is String Then
                    e = List().First(Function(s) String.Equals(XlNode.AttrOf(s, "Name"), Index, StringComparison.OrdinalIgnoreCase))
                Else
                    e = List()(CInt(Index) - 1)
                End If
                If e.Name = "Chart" Then Return New Chart(e)
                Return New Worksheet(e)
            End Get
        End Property
    End Class

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    Public Enum Constants
        xlCombination = -4111
    End Enum

    Public Enum XlHAlign
        xlHAlignGeneral = 1
        xlHAlignLeft = -4131
        xlHAlignCenter = -4108
        xlHAlignRight = -4152
        xlHAlignFill = 5
        xlHAlignJustify = -4130
        xlHAlignCenterAcrossSelection = 7
        xlHAlignDistributed = -4117
    End Enum

    Public Enum XlVAlign
        xlVAlignTop = -4160
        xlVAlignCenter = -4108
        xlVAlignBottom = -4107
        xlVAlignJustify = -4130
        xlVAlignDistributed = -4117
    End Enum

    Public Enum XlOrientation
        xlDownward = -4170
        xlHorizontal = -4128
        xlUpward = -4171
        xlVertical = -4166
    End Enum

    Public Enum XlUnderlineStyle
        xlUnderlineStyleNone = -4142
        xlUnderlineStyleSingle = 2
        xlUnderlineStyleDouble = -4119
        xlUnderlineStyleSingleAccounting = 4
        xlUnderlineStyleDoubleAccounting = 5
    End Enum
End Namespace
