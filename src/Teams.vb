' Holds team and user pairs and answers lookups over them; each lookup stores its key in a field
' that a private predicate reads, so that field must be set before Find or FindAll runs.
Public Class Teams
    Private TeamUsers As New List(Of TeamUser)
    Private targetTeam As String
    Private targetUser As String
    Public Sub AddItem(ByVal tu As TeamUser)
        TeamUsers.Add(tu)
    End Sub

    Public Function CheckUser(user As String) As String
        Dim response As String
        ' Lowercased so IsUserPresent matches regardless of case, e.g. "JSmith" finds a stored
        ' "jsmith".
        targetUser = user.ToLower
        response = ""
        If TeamUsers.Find(AddressOf IsUserPresent) Is Nothing Then
            Dim newUser As New TeamUser("Not in Team", user)
            TeamUsers.Add(newUser)
            ' An empty return means the user was already listed; an unknown user is added once, so
            ' checking the same user again returns empty.
            response = "Not in Team"
        End If
        Return response
    End Function

    Private Function IsUserPresent(ByVal item As TeamUser) As Boolean
        If item.User.ToLower = targetUser Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetTeamUsers(teamName As String) As List(Of TeamUser)
        targetTeam = teamName
        Return TeamUsers.FindAll(AddressOf IsTeamMember)
    End Function

    Private Function IsTeamMember(item As TeamUser) As Boolean
        ' Case-sensitive, unlike the user match in IsUserPresent, so "sales" does not match
        ' "Sales".
        If item.Team = targetTeam Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Count() As Integer
        Return TeamUsers.Count
    End Function

End Class
