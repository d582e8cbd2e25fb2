''' <summary>
''' Pairs a display name with an integer ID. ToString returns the name, so a ComboBox shows it,
''' while ItemData holds the ID that comboxFindSelectindeced matches. The parameterless constructor
''' sets an empty name and ID zero.
''' </summary>
Public Class myList
    Private sName As String, iID As Integer
    Sub New()
        sName = ""
        iID = 0
    End Sub
    Sub New(ByVal Name As String, ByVal ID As Integer)
        sName = Name
        iID = ID
    End Sub

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    Public Property ItemData() As Integer
        Get
            Return iID
        End Get
        Set(ByVal Value As Integer)
            iID = Value
        End Set
    End Property


    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
