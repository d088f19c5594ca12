''' <summary>
''' The calendar's part of the detail form (the rest is 004's FormAppointmentDetail.vb): its
''' contacts and locations fill the lists. On OK an edit is written into the appointment at
''' FormMain's intAppointment2Edit and saved through SaveAppointment2Table; a new appointment is
''' inserted into the table and added to the calendar.
''' </summary>
Partial Public Class FormAppointmentDetail

    Private Function Contacts(ByVal fm As FormMain) As Zalvevik.PIM.ContactItemCollection
        Return fm.ZalvevikCalendar1.Contacts
    End Function

    Private Function Locations(ByVal fm As FormMain) As Zalvevik.PIM.LocationItemCollection
        Return fm.ZalvevikCalendar1.Locations
    End Function

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim fm As FormMain = CType(Owner, FormMain)
        Dim appt As Zalvevik.PIM.zalvevikAppointmentItem = If(fm.bNewAppointment, New Zalvevik.PIM.zalvevikAppointmentItem(), fm.ZalvevikCalendar1.Appointments.Item(fm.intAppointment2Edit))
        WriteEdits(fm, appt)
        If Not fm.bNewAppointment Then
            fm.SaveAppointment2Table(appt)
            Return
        End If
        Dim odbInsert As New OleDb.OleDbCommand("INSERT INTO Appointments (StartDateTime, EndDateTime, AppointmentText, AllDayEvent, LocationID, ContactID) VALUES (?, ?, ?, ?, ?, ?)", fm.odbConn)
        odbInsert.Parameters.AddWithValue("@StartDateTime", appt.Start)
        odbInsert.Parameters.AddWithValue("@EndDateTime", appt.End)
        odbInsert.Parameters.AddWithValue("@AppointmentText", appt.Text)
        odbInsert.Parameters.AddWithValue("@AllDayEvent", appt.AllDayEvent)
        odbInsert.Parameters.AddWithValue("@LocationID", fm.intAppointmentLocationID)
        odbInsert.Parameters.AddWithValue("@ContactID", fm.intAppointmentContactID)
        odbInsert.ExecuteNonQuery()
        appt.RecordID = New OleDb.OleDbCommand("SELECT @@IDENTITY", fm.odbConn).ExecuteScalar()
        appt.EntryID = appt.RecordID.ToString
        fm.ZalvevikCalendar1.Appointments.Add(appt)
    End Sub
End Class
