' Stand-in for Word's object model (Microsoft.Office.Interop.Word): the application, its documents and
' the plain XML files they are loaded from and saved to. There is no window and no renderer.
Namespace Microsoft.Office.Interop.Word

    Public Class Application
        Private ReadOnly docs As New List(Of Document)
        Private ReadOnly dlgs As New Dialogs()
        Friend Active As Document

        Public Property Visible As Boolean
        Public Property Caption As String = ""
        Public Property Height As Single
        Public Property Width As Single
        Public Property Top As Single
        Public Property Left As Single
        Public ReadOnly Property Options As New Options()

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Documents As Documents
            Get
                Return New Documents(Me, docs)
            End Get
        End Property

        Public ReadOnly Property Tasks As Tasks
            Get
                ' Word's Tasks lists the running applications. Here Count is just the number of
                ' open documents.
                Return New Tasks(docs.Count)
            End Get
        End Property

        Public ReadOnly Property Dialogs As Dialogs
            Get
                Return dlgs
            End Get
        End Property

        ''' <summary>The dialog that Dialogs handed out last.</summary>
        Public ReadOnly Property Dialog As Dialog
            Get
                Return dlgs.Last
            End Get
        End Property

        ''' <summary>The selection of the active document; Word has none without an open document.</summary>
        Public ReadOnly Property Selection As Selection
            Get
                ' Word raises a COMException in this case rather than an
                ' InvalidOperationException.
                If Active Is Nothing Then Throw New InvalidOperationException("No document is open.")
                Return Active.Sel
            End Get
        End Property

        Public Sub Quit(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            ' All arguments are ignored and open documents are dropped unsaved, whereas Word's
            ' Quit honours SaveChanges.
            docs.Clear()
            Active = Nothing
        End Sub

        Friend Sub Attach(ByVal doc As Document)
            If Not docs.Contains(doc) Then docs.Add(doc)
            Active = doc
        End Sub

        Friend Sub Detach(ByVal doc As Document)
            docs.Remove(doc)
            If Active Is doc Then Active = If(docs.Count > 0, docs(docs.Count - 1), Nothing)
        End Sub
    End Class

    Public Class Options
        ''' <summary>
        ''' The unit is fixed to centimeters here, while Word takes it from the user's settings.
        ''' </summary>
        Public Property MeasurementUnit As WdMeasurementUnits = WdMeasurementUnits.wdCentimeters
    End Class

    Public Class Tasks
        Private ReadOnly n As Integer
        Friend Sub New(ByVal count As Integer)
            n = count
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return n
            End Get
        End Property
    End Class

    Public Class Dialogs
        Friend Last As Dialog
        Default Public ReadOnly Property Item(ByVal Index As WdWordDialog) As Dialog
            Get
                Last = New Dialog(Index)
                Return Last
            End Get
        End Property
    End Class

    Public Class Dialog
        Private ReadOnly kind As WdWordDialog
        Friend Sub New(ByVal k As WdWordDialog)
            kind = k
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return kind.ToString()
            End Get
        End Property
        Public ReadOnly Property CommandName As String
            Get
                Return kind.ToString()
            End Get
        End Property
    End Class

    Public Class Documents
        Private ReadOnly app As Application
        Private ReadOnly list As List(Of Document)
        Friend Sub New(ByVal a As Application, ByVal l As List(Of Document))
            app = a
            list = l
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>Loads the document from the stand-in's XML file; the opened document becomes the active one.</summary>
        Public Function Open(ByVal FileName As Object, Optional ByVal ConfirmConversions As Object = Nothing,
                             Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal AddToRecentFiles As Object = Nothing,
                             Optional ByVal PasswordDocument As Object = Nothing, Optional ByVal PasswordTemplate As Object = Nothing,
                             Optional ByVal Revert As Object = Nothing, Optional ByVal WritePasswordDocument As Object = Nothing,
                             Optional ByVal WritePasswordTemplate As Object = Nothing, Optional ByVal Format As Object = Nothing,
                             Optional ByVal Encoding As Object = Nothing, Optional ByVal Visible As Object = Nothing,
                             Optional ByVal OpenAndRepair As Object = Nothing, Optional ByVal DocumentDirection As Object = Nothing,
                             Optional ByVal NoEncodingDialog As Object = Nothing, Optional ByVal XMLTransform As Object = Nothing) As Document
            ' Every argument except FileName and ReadOnly is ignored. Reopening a file that is
            ' already open adds a second Document, whereas Word returns the one already open.
            Dim path As String = Xp.LocalPath(CStr(FileName))
            Dim root As XElement = XDocument.Load(path, LoadOptions.PreserveWhitespace).Root
            Dim doc As New Document(app, root, path)
            doc.IsReadOnly = Xp.Given([ReadOnly]) AndAlso CBool([ReadOnly])
            app.Attach(doc)
            Return doc
        End Function
    End Class

End Namespace
