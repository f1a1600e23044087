Partial Public Class admin_passwordresetportal_auditing_graphs
    Inherits System.Web.UI.Page

    ' createChart draws in the Kendo theme named by graphStyle: Metro, the skin of the page's lists.
    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        graphStyle.Text = "metro"
    End Sub

    ' Counts the audit events of each month of the chosen duration, ending with this month, and hands
    ' them to the chart as auditDataSource.
    Private Sub RefreshButton_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click
        ' Duration's value is the number of months to chart, and it must parse as an integer.
        Dim months = CInt(Duration.SelectedValue)
        ' The first day of this month, moved back months-1 months. For example, a 12-month
        ' duration in March starts on 1 April of last year, so the window ends with the current
        ' month.
        Dim firstMonth = New Date(Today.Year, Today.Month, 1).AddMonths(1 - months)
        Dim counts As New Dictionary(Of Date, Long)
        ' date_trunc groups each event under the first instant of its month. The query has a lower
        ' bound only, so any later events are counted too.
        Dim sql = "SELECT date_trunc('month', event_time), count(*) FROM audit_event WHERE event_time >= @first"
        Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("AuditDatabase").ConnectionString),
              command As New NpgsqlCommand() With {.Connection = connection}
            command.Parameters.AddWithValue("first", firstMonth)
            ' A filter is added only for a specific choice. Its value goes in as a parameter, and
            ' the platform value is converted to an integer.
            If Platform.SelectedValue <> "All Platforms" Then
                sql &= " AND platform = @platform"
                command.Parameters.AddWithValue("platform", CInt(Platform.SelectedValue))
            End If
            If ActivityTypeComboBox.SelectedValue <> "All Activities" Then
                sql &= " AND activity_type = @activity"
                command.Parameters.AddWithValue("activity", ActivityTypeComboBox.SelectedValue)
            End If
            ' GROUP BY 1 groups on the first selected column, the truncated month.
            command.CommandText = sql & " GROUP BY 1"
            connection.Open()
            Using reader = command.ExecuteReader()
                While reader.Read()
                    ' Each key is a month start, so it compares equal to monthStart in the loop
                    ' below.
                    counts(reader.GetDateTime(0)) = reader.GetInt64(1)
                End While
            End Using
        End Using

        Dim rows As New List(Of Object)
        For i = 0 To months - 1
            Dim monthStart = firstMonth.AddMonths(i)
            Dim count As Long
            ' Months with no events are absent from counts. TryGetValue then sets count to 0, so
            ' those months still get a zero point.
            counts.TryGetValue(monthStart, count)
            ' LastDateMonth is the month's last day: 1 February moves to 1 March, then back one
            ' day to 28 or 29 February.
            rows.Add(New With {
                .LastDateMonth = monthStart.AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd"),
                .MonthValue = monthStart.ToString("MMM", CultureInfo.InvariantCulture),
                .YearValue = monthStart.Year,
                .Value = count,
                .QueryType = ActivityTypeComboBox.SelectedValue})
        Next
        ' The data source is defined as a startup script. It is grouped by QueryType, so the chart
        ' gets one series named after the chosen activity.
        ScriptManager.RegisterStartupScript(MainPanel, Me.GetType(), "auditDataSource",
            "window.auditDataSource = new kendo.data.DataSource({ data: " & New JavaScriptSerializer().Serialize(rows) &
            ", group: { field: ""QueryType"" } });", True)
    End Sub
End Class
