' Holds one team and user pair, whose Team and User properties Teams reads when matching entries.
Public Class TeamUser
    Private teamName As String
    Private userName As String
    Private shortForm As String

    Public Sub New(ByVal team As String, ByVal user As String)
        teamName = team
        userName = user
    End Sub
    Public Property Team As String
        Get
            Return teamName
        End Get
        Set(ByVal value As String)
            teamName = value
        End Set
    End Property
    Public Property User As String
        Get
            Return userName
        End Get
        Set(ByVal value As String)
            userName = value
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
