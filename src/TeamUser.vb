' Holds one team and user pair, whose Team and User properties Teams reads when matching entries.
Public Class TeamUser
    Private Team1 As String
    Private User1 As String
    Private shortForm As String

    Public Sub New(ByVal team As String, ByVal user As String)
        Team1 = team
        User1 = user
    End Sub
    Public Property Team As String
        Get
            Return Team1
        End Get
        Set(ByVal value As String)
            Team1 = value
        End Set
    End Property
    Public Property User As String
        Get
            Return User1
        End Get
        Set(ByVal value As String)
            User1 = value
        End Set
    End Property

    ''' <summary>
    ''' Not set by the constructor, so it stays Nothing until a caller assigns it.
    ''' </summary>
    Public Property ShortUser As String
        Get
            Return shortForm
        End Get
        Set(ByVal value As String)
            shortForm = value
        End Set
    End Property
End Class
