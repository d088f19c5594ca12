Imports Zalvevik
Imports Zalvevik.WinControl.Calendar
Imports Zalvevik.PIM

Public Class Form1

	Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Application.EnableVisualStyles()

    End Sub

	Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub

'##------------------------------------------------
'The following are default procedures created in the VS .Net IDE 
'to handle some of the base properties of the calendar control
'These are just for demo purposes, and are listed here as a reference
'for users new to .NET.
#Region " Calendar Control DOT NET Demo "

	''' <summary>
	''' Closing the main form ends Application.Run in Main, and with it the program.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		'kill the app
		Me.Close()
	End Sub

    ''' <summary>
    ''' CheckedChanged fires on uncheck as well as on check, and Checked is not tested here, so
    ''' every switch of view runs both this handler and optWeekly's. The designer sets
    ''' optMonthly.Checked, so this also runs inside InitializeComponent.
    ''' </summary>
    Private Sub optMonthly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMonthly.CheckedChanged
		'set the calendar to montly mode
		ZalvevikCalendar1.ViewType = enumViewType.Monthly
	End Sub

    Private Sub optWeekly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optWeekly.CheckedChanged
		'set the calendar to weekly mode
		ZalvevikCalendar1.ViewType = enumViewType.Weekly

		'show the date, the date will be made visible at the first row
		ZalvevikCalendar1.ShowDate(Date.Now, False)
	End Sub

	Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'set the property grid's object
		Me.PropertyGrid1.SelectedObject = ZalvevikCalendar1

		'set the date range to show us 14 days before today and 
		'365 days after today. 
		Me.ZalvevikCalendar1.DateStart = Date.Now.AddDays(-14)
		' Both ends are taken from Date.Now, so they keep the time of day at load.
		Me.ZalvevikCalendar1.DateEnd = Date.Now.AddDays(365)

		'populate the tips type drop down
		cmbTipsType.Items.Add("Verbose")
		cmbTipsType.Items.Add("mm/dd/yy")
		cmbTipsType.Items.Add("dd/mm/yy")
		' Setting SelectedIndex raises SelectedIndexChanged, so TipsType is already set to
		' NumericMMDDYY when loading ends. The order of the items added here must match the index
		' tests in cmbTipsType_SelectedIndexChanged.
		cmbTipsType.SelectedIndex = 1
	End Sub
#End Region


'#########################################
'The following are Day Format procedures 
#Region " Day Format Procedures "

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
		'This click event demonstrates one way that we can set the background
		'and text color of a date or range of dates. This range is defined 
		'by the daystart and dayend date. We can also add a text value to 
		'the date ranges if we want to display some text along with the daynumber.

		Dim df As New zalvevikDayFormat

		'if the view is set to monthly, we will have to mess with dates a bit 
		If (Me.ZalvevikCalendar1.ViewType = enumViewType.Monthly) Then
			'set the start and end dates of the background and text color change
			df.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(8)		'8 days along in the calendar should align with the 2nd row of dates
			' With seven days to a row, offset n lies in row n \ 7 + 1. Offsets 8 to 12 are five
			' dates in row 2, which matches the label text.
			df.End = Me.ZalvevikCalendar1.FirstDate.AddDays(12)

			'set the text 
			Me.lblAction.Text = "There should now be 5 dates in the 2nd row containing a custom colors and fill types."


			'else the view is set to weekly, so things might align a little better
		Else
			'set the start and end dates of the background and text color change
			df.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(2)		'2 days along in the calendar should align with the 3rd and 4th date in the view
			df.End = Me.ZalvevikCalendar1.FirstDate.AddDays(3)


			'set the text 
			Me.lblAction.Text = "The 3rd and 4th date in this view should now contain custom colors and a new fill type."
		End If

		'set additional properties that will be active for any dates within the day formats daystart and dayend range
		df.BackColor = Color.PaleTurquoise
		df.BackColorTo = Color.MediumOrchid
		df.FillType = enumFillType.Gradient
		df.ForeColor = Color.White
		df.Text = "Colors"

		'add this day format to the colleciton, which will cause the control to redraw taking the new elements into account
		Me.ZalvevikCalendar1.DayFormats.Add(df)
		' Each format button adds its format once and is then disabled, so repeated clicks can't
		' pile up duplicate formats. btnClearFormats enables it again.
		btnColor.Enabled = False
	End Sub

    Private Sub btnClearFormats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearFormats.Click
		' All formats are removed at once, so all four buttons are enabled again together.
		Me.ZalvevikCalendar1.DayFormats.Clear()
		Me.btnText.Enabled = True
		Me.btnColor.Enabled = True
		Me.btnImages.Enabled = True
		Me.btnDisable.Enabled = True
		Me.lblAction.Text = ""
	End Sub

    Private Sub btnImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImages.Click
		'This click event demonstrates one way that we can add images to a 
		'date or range of dates. This date range is defined
		'within the dates establish by the daystart and dayend date. 

		''Like the alignment and offset properties of the zalvevikCalendar control,
		''the image positioning properties of the day format class represent 
		''an offset from within the region of a day. To place images within
		''the date, we must set the enumImageAlign property.The alignment properties
		''for both the day format class and zalvevikCalendar are based on the 
		''System.ContentAlignment enumeration so you should not have any
		''problems with their representations.

		Dim df As New zalvevikDayFormat

		'if the view is set to monthly, we will have to mess with dates a bit 
		If (Me.ZalvevikCalendar1.ViewType = enumViewType.Monthly) Then
			'set the start and end dates of the background and text color change
			df.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(14)	'14 days along in the calendar should align with the 3rd row of dates
			' Offsets 14 to 16 are three dates in row 3 (14 \ 7 + 1 = 3).
			df.End = Me.ZalvevikCalendar1.FirstDate.AddDays(16)

			'set the text 
			Me.lblAction.Text = "There should now be 3 dates in the 3rd row containing a custom image."

			'else the view is set to weekly, so things might align a little better
		Else
			'set the start and end dates of the background and text color change
			df.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(5)	'5 days along in the weekly view is the 6th date in the view
			df.End = Me.ZalvevikCalendar1.FirstDate.AddDays(5)

			'set the text 
			Me.lblAction.Text = "The 6th day in this view should now contain a custom image."
		End If

		'set additional properties that will be active for any dates within the day formats daystart and dayend range
		'set the image id = -2 to invoke a special image instance
		df.Image = -2

		'add this day format to the colleciton, which will cause the control to redraw,
		'taking the new elements into account
		Me.ZalvevikCalendar1.DayFormats.Add(df)
		btnImages.Enabled = False
	End Sub

    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
		'This click event demonstrates one way that we can draw text on 
		'the background of a date or range of dates within the calendar control.
		'This may be desirable if we are writing a reminder for a special date.

		Dim df As New zalvevikDayFormat

		'if the view is set to monthly, we will have to mess with dates a bit 
		If (Me.ZalvevikCalendar1.ViewType = enumViewType.Monthly) Then
			'set the start and end dates of the background and text color change
			df.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(22)	'22 days along in the calendar is along the 4th row
			df.End = Me.ZalvevikCalendar1.FirstDate.AddDays(22)

			'set the text 
			Me.lblAction.Text = "A date along the 4th line of the calendar should now contain some new text with a custom font."

			'else the view is set to weekly, so things might align a little better
		Else
			'set the start and end dates of the background and text color change
			df.Start = Me.ZalvevikCalendar1.FirstDate
			df.End = Me.ZalvevikCalendar1.FirstDate

			'set the text 
			Me.lblAction.Text = "The first date in this view should now contain some new text with a custom font."
		End If

		'set additional properties that will be active for any dates within the day formats daystart and dayend range
		df.Text = "My Text"
		' lblFont is hidden and only carries the font set in the designer (Times New Roman, 12pt,
		' bold). Change it there to change the font of this text.
		df.Font = Me.lblFont.Font
		df.ForeColor = Color.IndianRed

		'add this day format to the colleciton, which will cause the control to redraw,
		'taking the new elements into account
		Me.ZalvevikCalendar1.DayFormats.Add(df)
		btnText.Enabled = False
	End Sub

    Private Sub btnDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisable.Click
		'This click event demonstrates how we can disable a date or range of dates,
		'also known as graying out a date.

		Dim df As New zalvevikDayFormat

		'if the view is set to monthly, we will have to mess with dates a bit 
		If (Me.ZalvevikCalendar1.ViewType = enumViewType.Monthly) Then
			'set the start and end dates of the background and text color change
			df.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(23)	'23 days along in the calendar is on the 4th row
			' Offsets 23 to 25 are three dates in row 4 (23 \ 7 + 1 = 4).
			df.End = Me.ZalvevikCalendar1.FirstDate.AddDays(25)

			'set the text 
			Me.lblAction.Text = "There should now be 3 days disabled (grayed out) out along the 4th line in the calendar. You will no longer be able to click and select these dates."

			'else the view is set to weekly, so things might align a little better
		Else
			'set the start and end dates of the background and text color change
			df.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(4)		'the 5th date in the weekly view
			df.End = Me.ZalvevikCalendar1.FirstDate.AddDays(4)

			'set the text 
			Me.lblAction.Text = "The 5th date in this view has been disabled (grayed out). You will no longer be able to click and select these dates."
		End If

		'set additional properties that will be active for any dates within the day formats daystart and dayend range
		df.BackColor = SystemColors.ControlLight
		df.Enabled = False	'marking the enabled property = false, ensures that the user can't select this date and also grays the date out.

		'add this day format to the colleciton, which will cause the control to redraw,
		'taking the new elements into account
		Me.ZalvevikCalendar1.DayFormats.Add(df)
		btnDisable.Enabled = False
	End Sub

#End Region

'#######################################
'These are Tips procedures
#Region " Tips Procedures "
    Private Sub chkTips_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTips.CheckedChanged
		'tips on calendar
		Me.ZalvevikCalendar1.TipsDisplay = chkTips.Checked
		' The type list can only be changed while tips are shown. The chosen TipsType is left as
		' it is when tips are turned off.
		Me.cmbTipsType.Enabled = chkTips.Checked
	End Sub

    Private Sub cmbTipsType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipsType.SelectedIndexChanged
		' Any index other than 0 or 1 falls to the dd/mm/yy branch, including -1 when nothing is
		' selected.
		If (Me.cmbTipsType.SelectedIndex = 0) Then
			'verbose
			Me.ZalvevikCalendar1.TipsType = enumTipsType.Verbose
		ElseIf (Me.cmbTipsType.SelectedIndex = 1) Then
			'mm/dd/yy
			Me.ZalvevikCalendar1.TipsType = enumTipsType.NumericMMDDYY
		Else
			'dd/mm/yy
			Me.ZalvevikCalendar1.TipsType = enumTipsType.NumericDDMMYY
		End If
	End Sub
#End Region

'#######################################
'These are Appointments procedures
#Region " Appointments Procedures "
    Private Sub btnAddApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddApp.Click
		'adds some new appointments
		Dim Appointment As New zalvevikAppointmentItem

		'first appointment
		If (Me.ZalvevikCalendar1.ViewType = enumViewType.Monthly) Then
			'if the view is set to monthly, we will have to mess with dates a bit 
			'since the appointment object wants a date and time

			'set the start and end dates of the appointment
			Appointment.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(7)	'to start this off in a nice spot, 7 days along is right at the 2nd row
			' Offsets 7 to 17 span eleven dates, starting at the first date of row 2 (7 \ 7 + 1 =
			' 2).
			Appointment.End = Me.ZalvevikCalendar1.FirstDate.AddDays(17)	'this makes an appointment that is a little longer than 1 week
		Else
			'else the view is set to weekly, so things might align a little better
			Appointment.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(2)	'start it on the first row 
			Appointment.End = Me.ZalvevikCalendar1.FirstDate.AddDays(5)	'end it a few days later in the row.
		End If

		'set the text
		Appointment.Text = "My First Appointment"

		'add this appointment to the control
		Me.ZalvevikCalendar1.Appointments.Add(Appointment)


		'add a few more appointments that may overlap just to demonstrate
		'the sorting that happens
		If (Me.ZalvevikCalendar1.ViewType = enumViewType.Monthly) Then
			' The second appointment (7 to 11) and the third (13 to 15) both lie inside the first
			' one's 7 to 17, so the overlap shows the difference between sorted and stacked. The
			' weekly view only gets the first appointment.
			Appointment = New zalvevikAppointmentItem

			'if the view is set to monthly, we will have to mess with dates a bit 
			'since the appointment object wants a date and time
			Appointment.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(7)
			Appointment.End = Me.ZalvevikCalendar1.FirstDate.AddDays(11)
			Appointment.Text = "My Second Appointment"
			Appointment.BackColor = Color.Khaki
			Appointment.ForeColor = Color.Indigo
			Me.ZalvevikCalendar1.Appointments.Add(Appointment)

			Appointment = New zalvevikAppointmentItem
			Appointment.Start = Me.ZalvevikCalendar1.FirstDate.AddDays(13)
			Appointment.End = Me.ZalvevikCalendar1.FirstDate.AddDays(15)
			Appointment.Text = "My Third Appointment"
			Appointment.BackColor = Color.Lavender
			Appointment.ForeColor = Color.Brown
			Me.ZalvevikCalendar1.Appointments.Add(Appointment)
		End If

		' Disabled so the sample set is added only once; btnClearApp enables it again.
		btnAddApp.Enabled = False
		Me.lblEditApp.Text = "The control provides a default Appointment Dialog in order to edit the appointments. " & _
		"Double click on an appointment to invoke the dialog."
	End Sub

    Private Sub btnClearApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearApp.Click
		btnAddApp.Enabled = True
		Me.ZalvevikCalendar1.Appointments.Clear()
		Me.lblEditApp.Text = ""
	End Sub

    ''' <summary>
    ''' Like the view buttons, this runs on uncheck too, so switching format runs both this handler
    ''' and optStacked's.
    ''' </summary>
    Private Sub optSorted_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSorted.CheckedChanged
		'set appointment format to sorted
		Me.ZalvevikCalendar1.AppointmentFormat = enumAppointmentFormat.Sorted
	End Sub

    Private Sub optStacked_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStacked.CheckedChanged
		'set appointment format to stacked
		Me.ZalvevikCalendar1.AppointmentFormat = enumAppointmentFormat.Stacked
	End Sub
#End Region

End Class
