' Drives Form1 as the program does, on databases made from src/Data, and prints
' "N passed, N failed". Run from the repository root.
Imports System.IO
Imports Mono.Data.Sqlite

Module Program
    Private passed, failed As Integer
    ''' <summary>
    ''' DayOfWeek counts from Sunday as 0, so (d + 6) Mod 7 is the number of days since Monday: a
    ''' Wednesday (3) steps back 2 days, and a Sunday (0) steps back 6 days to the Monday before it.
    ''' </summary>
    Private ReadOnly monday As Date = Date.Today.AddDays(-((CInt(Date.Today.DayOfWeek) + 6) Mod 7))
    ''' <summary>
    ''' Color equality also compares the known-colour name, so a grid row matches only if its colour
    ''' is an unnamed colour with these ARGB values.
    ''' </summary>
    Private ReadOnly shaded As Color = Color.FromArgb(255, 244, 188)

    ''' <summary>
    ''' Runs the checks in order and returns exit code 0 only when none failed; several checks reuse
    ''' the same "teams" database file.
    ''' </summary>
    Function Main() As Integer
        Dim teams = MakeDatabase("teams", "")
        Check("start shows this week", AddressOf StartShowsThisWeek, teams)
        Check("start date picked", AddressOf StartDatePicked, teams)
        Check("end date picked", AddressOf EndDatePicked, teams)
        Check("report with teams, a quote in a short name", AddressOf ReportWithTeams, teams)
        Check("team filter", AddressOf TeamFilter, teams)
        ' Each extra script is appended to the sample script, so it changes the sample data after
        ' that data is created.
        Check("no Teams table", AddressOf NoTeamsTable, MakeDatabase("noteams", File.ReadAllText("src/Data/no-teams.sql")))
        Check("empty Teams table", AddressOf EmptyTeamsTable, MakeDatabase("emptyteams", "DELETE FROM Teams;"))
        Check("teams with no members", AddressOf TeamsWithNoMembers, MakeDatabase("nomembers", "UPDATE Users SET TeamId = NULL;"))
        Check("heading rows shaded", AddressOf HeadingRowsShaded, teams)
        Check("Teams lookups", AddressOf TeamsLookups, teams)
        Console.WriteLine("{0} passed, {1} failed", passed, failed)
        Return If(failed = 0, 0, 1)
    End Function

    ''' <summary>
    ''' Deletes the old file first so each run starts fresh from src/Data/sample.sql, read relative
    ''' to the working directory; the sample script and extraSql are sent as one command text.
    ''' </summary>
    Function MakeDatabase(name As String, extraSql As String) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "callsreport-" & name & ".db")
        File.Delete(path)
        Using connection As New SqliteConnection("Data Source=" & path)
            connection.Open()
            Using command As New SqliteCommand(File.ReadAllText("src/Data/sample.sql") & extraSql, connection)
                command.ExecuteNonQuery()
            End Using
        End Using
        Return path
    End Function

    Sub Check(name As String, test As Action(Of Form1), database As String)
        ' The variable must be set before the form is built, because the stub's Connect and
        ' CustomTables read it on every call; CustomTables reloads only when the path differs from
        ' the one it cached.
        Environment.SetEnvironmentVariable("RSOBJECTMODEL_DATABASE", database)
        Dim form As New Form1
        Try
            ' Show raises Load, and DoEvents clears pending messages, so the form is ready before
            ' the test touches it.
            form.Show()
            Application.DoEvents()
            test(form)
            passed += 1
            Console.WriteLine("ok   " & name)
        Catch ex As Exception
            failed += 1
            Console.WriteLine("FAIL " & name & ": " & ex.Message)
        Finally
            form.Dispose()
        End Try
    End Sub

    Sub Expect(expected As Object, actual As Object)
        ' Shared Object.Equals compares boxed values, so the expected value must have the same
        ' type as the actual one (Integer 9 against an Integer row count, not a Long).
        If Not Equals(expected, actual) Then Throw New Exception(String.Format("expected <{0}>, got <{1}>", expected, actual))
    End Sub

    ' Each grid row as "Consultant:count,count,...,Totals", rows joined by "|".
    Function Report(form As Form1) As String
        Dim rows As New List(Of String)
        For Each row As DataGridViewRow In form.DataGridView1.Rows
            Dim cells As New List(Of String)
            ' The first three cells are skipped, so the joined values run from the first count
            ' column to Totals; a cell holding Nothing throws here and fails the check.
            For i = 3 To row.Cells.Count - 1
                cells.Add(row.Cells(i).Value.ToString)
            Next
            rows.Add(row.Cells("Consultant").Value.ToString & ":" & String.Join(",", cells))
        Next
        Return String.Join("|", rows)
    End Function

    ' Answers the DateSelector that the button opens with the given date.
    Sub PickDate(button As Divelements.SandRibbon.Button, day As Date)
        ' A Windows Forms timer ticks on the UI thread through the message loop, so it can answer
        ' the selector while PerformActivate is still waiting for it; it is started before the
        ' activation for that reason.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       Dim selector = TryCast(open, DateSelector)
                                       If selector IsNot Nothing AndAlso selector.Visible Then
                                           ' The timer is stopped first so no second tick tries to
                                           ' answer a selector that is closing.
                                           timer.Stop()
                                           selector.MonthCalendar1.SetDate(day)
                                           selector.OkButton.PerformClick()
                                           ' Clicking OK closes the form and changes OpenForms, so
                                           ' the loop must stop rather than go on enumerating.
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        button.PerformActivate()
        ' Disposing also stops the timer if no selector ever appeared.
        timer.Dispose()
    End Sub

    Sub StartShowsThisWeek(form As Form1)
        ' Both sides format with the current culture, so the month abbreviations agree; the
        ' default range runs from this week's Monday to its Sunday.
        Expect(monday.ToString("dd MMM yyyy"), form.ComboBox1.Value)
        Expect(monday.AddDays(6).ToString("dd MMM yyyy"), form.ComboBox2.Value)
    End Sub

    Sub StartDatePicked(form As Form1)
        PickDate(form.Button1, monday.AddDays(1))
        Expect(monday.AddDays(1).ToString("dd MMM yyyy"), form.ComboBox1.Value)
        form.Button3.PerformActivate()
        ' Anna's Billing call on Monday falls outside the range now.
        Expect("Sales:1,1,1,3", Report(form).Split("|"c)(3))
    End Sub

    Sub EndDatePicked(form As Form1)
        PickDate(form.Button2, monday.AddDays(5))
        Expect(monday.AddDays(5).ToString("dd MMM yyyy"), form.ComboBox2.Value)
        form.Button3.PerformActivate()
        ' The two Sunday complaints in Accounts fall outside the range now.
        Expect("Accounts:1,1,1,3", Report(form).Split("|"c)(0))
    End Sub

    Sub ReportWithTeams(form As Form1)
        form.Button3.PerformActivate()
        ' Each team heading holds its members' sums: Accounts is Cara 1,1,1,3 plus Sean 0,2,0,2,
        ' giving 1,3,1,5. Grand Totals adds the heading rows, 1+2+1 = 4 … 5+4+1 = 10. The O'Neil
        ' row shows a name with a quote reaching the grid.
        Expect("Accounts:1,3,1,5|Cara Brown:1,1,1,3|Sean O'Neil:0,2,0,2|" &
               "Sales:2,1,1,4|Anna Smith:2,1,0,3|Ben Jones:0,0,1,1|" &
               "Not in Team:1,0,0,1|Dan Grey:1,0,0,1|Grand Totals:4,4,2,10", Report(form))
    End Sub

    Sub TeamFilter(form As Form1)
        ' IndexOf returns -1 when "Sales" is missing, which would clear the selection instead of
        ' filtering.
        form.WindowsComboBox1.ComboBox.SelectedIndex = form.WindowsComboBox1.Items.IndexOf("Sales")
        form.Button3.PerformActivate()
        Expect("Sales:2,1,1,4|Anna Smith:2,1,0,3|Ben Jones:0,0,1,1|Grand Totals:2,1,1,4", Report(form))
        form.WindowsComboBox1.ComboBox.SelectedIndex = 0
        form.Button3.PerformActivate()
        ' Index 0 brings back the full report, whose 9 rows are the 3 Accounts rows, the 3 Sales
        ' rows, the 2 "Not in Team" rows and Grand Totals.
        Expect(9, form.DataGridView1.Rows.Count)
    End Sub

    Sub NoTeamsTable(form As Form1)
        Expect(False, form.WindowsComboBox1.Enabled)
        form.Button3.PerformActivate()
        ' Without teams the report is a single "All Consultants" heading followed by the five
        ' consultants, with no Grand Totals row.
        Expect("All Consultants:4,4,2,10|Anna Smith:2,1,0,3|Ben Jones:0,0,1,1|Cara Brown:1,1,1,3|" &
               "Sean O'Neil:0,2,0,2|Dan Grey:1,0,0,1", Report(form))
    End Sub

    Sub EmptyTeamsTable(form As Form1)
        Expect(False, form.WindowsComboBox1.Enabled)
        form.Button3.PerformActivate()
        Expect("All Consultants:4,4,2,10", Report(form).Split("|"c)(0))
        ' 6 rows means the heading and five consultants, with no Grand Totals row, the same as
        ' with no Teams table.
        Expect(6, form.DataGridView1.Rows.Count)
    End Sub

    Sub TeamsWithNoMembers(form As Form1)
        form.Button3.PerformActivate()
        ' Teams with no members still get zero heading rows, and all consultants then fall into
        ' the "All Consultants" group.
        Expect("Accounts:0,0,0,0|Sales:0,0,0,0|All Consultants:4,4,2,10|Anna Smith:2,1,0,3|Ben Jones:0,0,1,1|" &
               "Cara Brown:1,1,1,3|Sean O'Neil:0,2,0,2|Dan Grey:1,0,0,1|Grand Totals:4,4,2,10", Report(form))
    End Sub

    Sub HeadingRowsShaded(form As Form1)
        form.Button3.PerformActivate()
        ' Refresh and DoEvents force a repaint, so handlers that run while painting have done so
        ' before the colours are read.
        form.DataGridView1.Refresh()
        Application.DoEvents()
        Dim colours As New List(Of String)
        For Each row As DataGridViewRow In form.DataGridView1.Rows
            colours.Add(If(row.DefaultCellStyle.BackColor = shaded, "shaded", "plain"))
        Next
        ' The shaded positions 0, 3, 6 and 8 are the Accounts, Sales, "Not in Team" and Grand
        ' Totals rows of the 9-row report.
        Expect("shaded,plain,plain,shaded,plain,plain,shaded,plain,shaded", String.Join(",", colours))
    End Sub

    Sub TeamsLookups(form As Form1)
        ' Needs no form: a user lookup ignores case, team names are matched case-sensitively, and
        ' the first lookup of an unknown user answers "Not in Team" and adds that user there, so
        ' later lookups return "".
        Dim list As New Teams
        list.AddItem(New TeamUser("Sales", "jsmith"))
        Expect("", list.CheckUser("JSmith"))
        Expect("Not in Team", list.CheckUser("Kim"))
        Expect("", list.CheckUser("Kim"))
        Expect(1, list.GetTeamUsers("Sales").Count)
        Expect(0, list.GetTeamUsers("sales").Count)
        Expect("Kim", list.GetTeamUsers("Not in Team")(0).User)
    End Sub
End Module
