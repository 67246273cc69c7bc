' Builds a grid that shows how many calls each consultant logged per call type between startDate
' and endDate. Load creates a short-name lookup and the call-type columns from LogNotes2, then
' fills TeamsList and TeamUserList, using the Teams table when it exists. Show Report (Button3)
' rebuilds dtCalls: per team a heading row holding running totals, one row per member with counted
' calls, and a Grand Totals row when TeamsList has more than one entry. The team combobox sets
' selectedTeam and re-runs the report if Button3 is checked, and RowPostPaint shades heading rows.
Imports RSObjectModel.Application

Public Class Form1

    ''' <summary>
    ''' Set to the current Monday to Sunday by ThisWeek at load, or changed by Button1 and Button2;
    ''' the query uses only the date part, from 00:00:00 on startDate to 23:59:59 on endDate.
    ''' </summary>
    Dim startDate As DateTime
    Dim endDate As DateTime
    ''' <summary>
    ''' Column 1 of each row is used twice: as a dtCalls column name and as the Subject prefix in
    ''' the count query, so both stay in the same order.
    ''' </summary>
    Dim dvHeaders As DataView

    ' dTCalls holds a snapshot of dvHeaders. It has a group name record and header row for each team and is
    ' used to populate dgCalls
    Dim dtCalls As New DataTable

    ''' <summary>
    ''' True whenever a Teams table exists, even an empty one, so HasTeams still runs in that case.
    ''' </summary>
    Dim usingTeams As Boolean = False
    ''' <summary>
    ''' Empty means every team in TeamsList is reported.
    ''' </summary>
    Dim selectedTeam As String = ""

    ' dictionary of short to long names
    Dim userLookup As New Dictionary(Of String, String)

    ' TeamUserList is a class which holds teams and their users
    Dim TeamUserList As New Teams

    'TeamsList is a list of all the team names
    Dim TeamsList As New List(Of String)

    ''' <summary>
    ''' Column 0 is UserName and column 1 is TeamName; HasTeams reads them by index. The inner join
    ''' leaves out users with no team.
    ''' </summary>
    Dim dtUsersTeams As DataTable

    ' String to get all users and their team if it exists
    Dim getUsers As String = "SELECT Users.UserName, Teams.TeamName " & _
                "FROM Users INNER JOIN Teams ON Users.TeamId = Teams.TeamId"

    ''' <summary>
    ''' Order matters: dvHeaders must exist before CreateTable builds columns from it, GetTeams must
    ''' fill TeamsList before HasTeams appends to it, and the grid is bound only after dtCalls has
    ''' its columns so the Columns lookups below succeed.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ComboBox1.Editable = True
        ComboBox2.Editable = True
        ThisWeek()

        ' Lookup table of all users against short name
        For Each dRow As DataRow In CustomTables.Tables("Users").Rows
            ' A repeated UserName keeps the ShortUser of its first row.
            If userLookup.ContainsKey(dRow("UserName").ToString) Then

            Else
                userLookup.Add(dRow("Username").ToString, dRow("ShortUser").ToString)

            End If
        Next

        ' dvHeaders contains call types which are used as column headers
        dvHeaders = New DataView(CustomTables.Tables("LogNotes2"))
        ' Only NoteType 1 rows become report columns.
        dvHeaders.RowFilter = "NoteType=1"

        'dtCalls is the datatable that gets bound to the datagrid
        CreateTable()

        ' Set formatting for datagridview
        With DataGridView1
            .AllowDrop = True
            .BackgroundColor = SystemColors.Window
            .ReadOnly = True
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.White
            .RowHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .ColumnHeadersDefaultCellStyle.Font = New Font _
                      ("Microsoft Sans Serif", 8.25, FontStyle.Bold)
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.White
            .GridColor = Color.Gainsboro
        End With


        ' Is there a Teams table
        If Not CustomTables.Tables.Contains("Teams") Then
            'Not using teams
            WindowsComboBox1.Enabled = False
            usingTeams = False

        Else
            usingTeams = True

            ' An empty Teams table disables the combobox, so selectedTeam stays empty and all
            ' teams are shown.
            If CustomTables.Tables("Teams").Rows.Count = 0 Then
                ' If the Teams table is empty then forget all this
                WindowsComboBox1.Enabled = False

            Else
                ' Make a widow list combobox with list of teams

                ' Makes display default to All Teams
                WindowsComboBox1.ComboBox.Text = "All Teams"

                Dim dvTeams As New DataView(CustomTables.Tables("Teams"))
                dvTeams.Sort = "TeamName ASC"

                ' List of teams and All for Team combobox
                WindowsComboBox1.Items.Add("All Teams")
                For Each drv As DataRowView In dvTeams
                    WindowsComboBox1.Items.Add(drv("TeamName").ToString)
                Next
                dvTeams.Dispose()

                ' The handler is attached only when teams are listed, so team filtering exists
                ' only then.
                AddHandler WindowsComboBox1.SelectedIndexChanged, AddressOf WindowsComboBox1_SelectedIndexChanged
            End If
        End If

        ' Must run first: HasTeams adds to the list this builds.
        GetTeams()
        ' Fill TeamUserList with each team and its users
        If usingTeams Then
            HasTeams()
        Else
            NoTeams()
        End If

        BindingSource1.DataSource = dtCalls

        DataGridView1.DataSource = BindingSource1
        With DataGridView1
            .Columns("Consultant").HeaderText = "Team Consultant"
            ' IsTeamName marks heading rows for RowPostPaint and the grand total loop; it is
            ' hidden from the user.
            .Columns("IsTeamName").Visible = False
        End With

    End Sub

    ''' <summary>
    ''' Puts every user under the single "All Consultants" team that GetTeams adds when there is no
    ''' Teams table.
    ''' </summary>
    Private Sub NoTeams()
        ' Fill TeamUserList with ALl users as Team All Consultants
        For Each dRow As DataRow In CustomTables.Tables("Users").Rows
            TeamUserList.AddItem(New TeamUser("All Consultants", dRow("UserName").ToString))
        Next
    End Sub

    Private Sub WindowsComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If WindowsComboBox1.ComboBox.Text = "All Teams" Then
            selectedTeam = ""
        Else
            selectedTeam = WindowsComboBox1.ComboBox.Text
        End If

        ' Re-runs the report at once when it is already showing, so the grid follows the new team
        ' choice.
        If Button3.Checked = True Then
            Button3.PerformActivate()
        End If
    End Sub

    ''' <summary>
    ''' With teams, every Teams row is listed in sorted order, e.g. "Sales", "Accounts" becomes
    ''' Accounts, Sales; with no Teams table or no rows the list holds only "All Consultants".
    ''' </summary>
    Private Sub GetTeams()

        If usingTeams Then
            For Each dRow As DataRow In CustomTables.Tables("Teams").Rows
                TeamsList.Add(dRow("TeamName").ToString)
            Next
            If TeamsList.Count = 0 Then
                TeamsList.Add("All Consultants")
            Else
                TeamsList.Sort()
            End If
        Else
            TeamsList.Add("All Consultants")
        End If
    End Sub

    Private Sub HasTeams()
        'Gets all users and their team from Database
        dtUsersTeams = DataService.DataServer.SQLQuery(getUsers)
        For Each dRow As DataRow In dtUsersTeams.Rows
            'Adds these to the team user class
            TeamUserList.AddItem(New TeamUser(dRow(1).ToString, dRow(0).ToString))
        Next

        ' Uses team user class to make a list of teams and their users to be displayed
        If TeamUserList.Count = 0 Then
            ' No user joined to a team, so every user falls back to "All Consultants", listed after the teams.
            If Not TeamsList.Contains("All Consultants") Then TeamsList.Add("All Consultants")
            For Each dRow As DataRow In CustomTables.Tables("Users").Rows
                TeamUserList.AddItem(New TeamUser("All Consultants", dRow("Username").ToString))
            Next
        Else
            ' Create a list of Teams
            Dim teamToAdd As String
            ' Adds any team that CheckUser reports for a user but that is not already listed; such
            ' names go after the sorted ones, and an empty or null result is skipped.
            For Each dRow As DataRow In CustomTables.Tables("Users").Rows
                teamToAdd = TeamUserList.CheckUser(dRow("UserName").ToString) ' check to see if he is in Team user list so check done using Username
                If Not String.IsNullOrEmpty(teamToAdd) Then
                    If Not TeamsList.Contains(teamToAdd) Then
                        TeamsList.Add(teamToAdd)
                    End If
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Column order is fixed: 0 IsTeamName, 1 Consultant, 2 ShortForm, then one Int32 per call type
    ''' in dvHeaders order, then Totals. CreateEmptyRecord and the grand total loop skip indexes 0
    ''' to 2 on this basis, and two call types with the same name would make Columns.Add throw.
    ''' </summary>
    Private Sub CreateTable()
        ' Create array for dataTable and header columns. The first 3 are IsTeamName, Consultant and ShortForm and the rest should cover enough log types

        Dim dc As New DataColumn
        dc.DataType = System.Type.GetType("System.Boolean")
        dc.ColumnName = "IsTeamName"
        dtCalls.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "Consultant"
        dtCalls.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "ShortForm"
        dtCalls.Columns.Add(dc)

        For Each drv As DataRowView In dvHeaders
            dc = New DataColumn
            dc.DataType = System.Type.GetType("System.Int32")
            dc.ColumnName = drv(1).ToString
            dtCalls.Columns.Add(dc)
        Next

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.Int32")
        dc.ColumnName = "Totals"
        dtCalls.Columns.Add(dc)
    End Sub

    Private Sub Button1_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Activate
        Dim selector As New DateSelector
        selector.ShowDialog()
        ComboBox1.Editable = True
        ' The combobox shows the chosen date as text, but the report uses startDate itself.
        ComboBox1.Value = selector.dateSelected.ToString("dd MMM yyyy")
        startDate = selector.dateSelected
        selector.Dispose()
    End Sub

    Private Sub Button2_Activate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Activate
        Dim selector As New DateSelector
        selector.ShowDialog()
        ComboBox2.Editable = True
        ComboBox2.Value = selector.dateSelected.ToString("dd MMM yyyy")
        ' Sets only the end of the range; no check is made that it falls after startDate.
        endDate = selector.dateSelected
        selector.Dispose()
    End Sub

    ''' <summary>
    ''' Moves today back to its Monday, e.g. on a Thursday the offset is -3, and endDate is that
    ''' Monday plus 6 days, the Sunday.
    ''' </summary>
    Sub ThisWeek()
        ' Gets this Monday and ths SUnday
        Try
            Dim firstOffset As Integer
            ' Set offset to put today to monday
            Select Case Date.Today.DayOfWeek
                Case DayOfWeek.Monday
                    firstOffset = 0
                Case DayOfWeek.Tuesday
                    firstOffset = -1
                Case DayOfWeek.Wednesday
                    firstOffset = -2
                Case DayOfWeek.Thursday
                    firstOffset = -3
                Case DayOfWeek.Friday
                    firstOffset = -4
                Case DayOfWeek.Saturday
                    firstOffset = -5
                Case DayOfWeek.Sunday
                    firstOffset = -6

            End Select
            'add offset to monday to
            startDate = Date.Today.AddDays(firstOffset)

            'Use endDate to offset to sunday
            endDate = startDate.AddDays(6)
            ComboBox1.Value = startDate.ToString("dd MMM yyyy")
            ComboBox2.Value = endDate.ToString("dd MMM yyyy")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Heading rows are added before their members and accumulate the members' counts as each one
    ''' is read, so every heading holds its team's totals when the loop ends.
    ''' </summary>
    Private Sub Button3_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Activate

        ' Make report of calls by consultant

        ' Report looks like

        ' A col          B Col      C Col      D Col        E Col   F col       G Col
        '                Billing    Check      Client     Complaint Enq         Accts
        'Consultant 1   12         5          10             2     2           15   (total 46)
        'Consultant 2   17         6           9             1     1            6   (total 40)
        'Totals         29         11         19            3      3           21   Total: 86


        ' For each team in Teams
        '   add column called Teams name with values of 0 (for the totals column)
        '   For each member of TeamUsers
        '       For each call type in dtCalls
        '           if user matches the team then find value of call type and set it and increment total for each call type
        '       Increment total of calls for this user and add entire record
        '       Move onto next team user

        ' if more than one team then
        ' add empty record with row header "Grand Totals" at end of group
        ' for each column add the grand total

        Dim callsSQL As String = "Select count(*) from LogItems Where ShortUser = '{0}' AND Subject Like '{1}%' AND LogDate >='{2}T00:00:00' AND LogDate <= '{3}T23:59:59'"

        ' In callsSQL, {0} is the consultant's ShortUser, {1} the call type matched as a Subject
        ' prefix, and {2} and {3} the start and end dates in yyyy-MM-dd form.
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Removes old rows but keeps the columns made by CreateTable.
            dtCalls.Clear()
            ' Add record definine the team ie team name
            For Each teamName As String In TeamsList

                If String.IsNullOrEmpty(selectedTeam) OrElse teamName = selectedTeam Then
                    ' For each team Add Team name 
                    Dim dr = CreateEmptyRecord()
                    ' teamRow is the same row already added to dtCalls, so adding to it below
                    ' updates the visible heading row.
                    Dim teamRow = dr
                    teamRow("Totals") = 0

                    ' this is a team label record so add team name
                    dr("Consultant") = teamName
                    dr.EndEdit()

                    ' Members are added straight after their heading row, so each team's rows stay
                    ' together in the grid.
                    For Each selectUser As TeamUser In TeamUserList.GetTeamUsers(teamName)

                        dr = dtCalls.NewRow
                        dr("Consultant") = selectUser.User
                        ' The user must be a key in userLookup; a missing key throws, and the
                        ' Catch below shows it and stops with the rows built so far.
                        dr("ShortForm") = userLookup(selectUser.User)

                        dr("Totals") = 0
                        ' for each record run the report query for the selecteduser, and record the counts into the appropriate columns and increment totals in dtCalls rows and colummns
                        For Each drv As DataRowView In dvHeaders

                            ' Single quotes are doubled so a value such as O'Neil becomes O''Neil
                            ' and stays inside its SQL literal; one count query runs per
                            ' consultant per call type.
                            dr.Item(drv(1).ToString()) = DataService.DataProperties.GetCount(String.Format(callsSQL, dr.Item("ShortForm").ToString().Replace("'", "''"), drv(1).ToString().Replace("'", "''"), startDate.ToString("yyyy-MM-dd"), endDate.ToString("yyyy-MM-dd")))

                            ' Each count goes three places: the team's column, the team's Totals
                            ' and the consultant's Totals. E.g. counts 12 and 5 give the
                            ' consultant 17, also added to the heading row.
                            teamRow.Item(drv(1).ToString()) += CInt(dr.Item(drv(1).ToString()))
                            teamRow.Item("Totals") += CInt(dr.Item(drv(1).ToString()))
                            dr.Item("Totals") += CInt(dr.Item(drv(1).ToString()))

                        Next

                        ' Save the record to dtCalls
                        dr.EndEdit()
                        dtCalls.Rows.Add(dr)
                    Next
                End If

            Next

            ' Checks TeamsList, not the filter, so a single chosen team still gets a Grand Totals
            ' row equal to its heading row.
            If TeamsList.Count > 1 Then
                ' Add record definine the teams total ie Grand Totals 
                Dim dr = CreateEmptyRecord()

                dr("Consultant") = "Grand Totals"
                dr.EndEdit()


                ' Consultant rows were left with a null IsTeamName and are set to False here so
                ' they are skipped. Heading rows are summed until the Grand Totals row, which
                ' CreateEmptyRecord appended last, so every heading is counted before the loop
                ' exits.
                For Each row As DataRow In dtCalls.Rows
                    If (row.IsNull("IsTeamName")) Then
                        row("IsTeamName") = False
                    End If

                    If CBool(row("IsTeamName")) = True Then
                        If row("Consultant").ToString = "Grand Totals" Then
                            dr.EndEdit()
                            Exit For
                        Else
                            Dim i = 0
                            For Each column As DataColumn In dtCalls.Columns
                                'lets start summing...
                                If i = 0 OrElse i = 1 OrElse i = 2 Then
                                    i = i + 1
                                Else
                                    dr(column) += CInt(row(column))
                                    i = i + 1
                                End If
                            Next
                        End If
                    End If


                Next

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns a row already added to dtCalls with IsTeamName True, Consultant and ShortForm null,
    ''' and every count column and Totals set to 0, so callers can add to it at once.
    ''' </summary>
    Private Function CreateEmptyRecord() As DataRow
        ' just makes a empty record of teh correct format.

        'Series of team rows with team name and no info and total rows with consultant of total and no info in between
        ' Add record definine the team ie team name
        Dim dr = dtCalls.NewRow
        dr("IsTeamName") = True

        Dim i = 0
        '  For each column add 0 except first 3
        For Each column As DataColumn In dtCalls.Columns
            If i = 0 OrElse i = 1 OrElse i = 2 Then
                i = i + 1
            Else
                dr.Item(i) = 0
                i = i + 1
            End If
        Next

        dr.EndEdit()
        dtCalls.Rows.Add(dr)

        Return dr
    End Function

    ''' <summary>
    ''' Paints heading rows and the Grand Totals row pale yellow; consultant rows may hold a null
    ''' IsTeamName, hence the IsDBNull check before CBool.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Dim isTeamName = BindingSource1.Item(e.RowIndex)("IsTeamName")
        If Not IsDBNull(isTeamName) AndAlso CBool(isTeamName) Then
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.FromArgb(255, 244, 188)
        End If
    End Sub

End Class
