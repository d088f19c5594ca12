''' <summary>
''' The day view's part of the detail form: its contacts and locations fill the lists, and OK
''' writes the edits into the appointment at FormMain's intAppointment2Edit and saves it through
''' SaveAppointment2Table.
''' </summary>
Partial Public Class FormAppointmentDetail

	Private Function Contacts(ByVal fm As FormMain) As Zalvevik.PIM.ContactItemCollection
		Return fm.ZalvevikDayView1.Contacts
	End Function

	Private Function Locations(ByVal fm As FormMain) As Zalvevik.PIM.LocationItemCollection
		Return fm.ZalvevikDayView1.Locations
	End Function

	Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
		Dim fm As FormMain = CType(Owner, FormMain)
		Dim dvAppt As Zalvevik.PIM.zalvevikAppointmentItem = fm.ZalvevikDayView1.Appointments.Item(fm.intAppointment2Edit)
		WriteEdits(fm, dvAppt)
		fm.SaveAppointment2Table(dvAppt)
	End Sub
End Class
