' Lets the user pick one date on a calendar; OK puts it in dateSelected and closes.
Public Class DateSelector

    Public dateSelected As Date

    Private Sub OkButton_Click(sender As System.Object, e As System.EventArgs) Handles OkButton.Click
        dateSelected = MonthCalendar1.SelectionStart.Date
        Me.Close()
    End Sub

End Class
