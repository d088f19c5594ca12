Imports Zalvevik.WinControl.Calendar
Imports Zalvevik.PIM
Imports System.Data.Oledb
Imports System.IO

''' <summary>
''' All queries share one connection and one command object. Each method closes its reader before
''' the next command runs on the shared command.
''' </summary>
Public Class FormMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        System.Windows.Forms.Application.EnableVisualStyles()
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public odbConn As OleDb.OleDbConnection
    Dim cmdString As String
    Dim odbCommand As New OleDb.OleDbCommand  ''Holds SQL commands
    Dim odbDataReader As OleDb.OleDbDataReader
    Public intAppointmentContactID As Integer     ''id of contact associated with appointment
    Public intAppointmentLocationID As Integer    ''id of location associated with appointment
    Public intAppointment2Edit As Integer         ''Index of appointment being edited
    Public bNewAppointment As Boolean             ''Is the appointment a new one?
    Dim nButtonClicked As Integer                 ''Which mouse button has been clicked?
    Dim dtCalendarDateOver As Date                ''The date the mouse was over
    ''' <summary>
    ''' -1 means the pointer is not over an appointment; any other value is an index into
    ''' ZalvevikCalendar1.Appointments.
    ''' </summary>
    Dim intAppointmentOver As Integer             ''Index of Appointment being moused over

#Region "Main Entry Point"
    ''' <summary>
    ''' Windows Forms and the common file dialog need a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New FormMain)
    End Sub ' Main
#End Region

#Region "Form Event Handlers"

#Region "Form Load"
    ''The form load procedure initializes the information
    ''displayed for the user
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strConn As String               ''Connection string to the database
        Dim strDataBase2Open As String      ''Database to open for this application
        bNewAppointment = False             ''Initially just a scetch

        ''Locate the database.   Ought to reside in the same folder as
        ''the executing application.   If it is not there, ask the user
        ''to choose the location of the database.
        strDataBase2Open = Application.StartupPath & "\CTdotNetDemoData.mdb"
        ' If the file dialog is cancelled, the default path is kept and Open fails. That error is
        ' only shown, and the form goes on loading with a connection that is not open.
        Try
            If Not File.Exists(strDataBase2Open) Then
                OpenFileDialogData.InitialDirectory = Application.StartupPath
                OpenFileDialogData.FileName = "CTdotNetDemoData.mdb"
                If OpenFileDialogData.ShowDialog() = DialogResult.OK Then
                    strDataBase2Open = OpenFileDialogData.FileName
                End If
            End If
            odbConn = New OleDb.OleDbConnection()
            ' The Jet 4.0 OLE DB provider exists only as 32-bit, so the process has to run as
            ' 32-bit to open the .mdb file.
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDataBase2Open
            odbConn.ConnectionString = strConn
            odbConn.Open()           ''Open the connection to the database
        Catch errOpen As Exception
            MessageBox.Show("Error: " & errOpen.ToString, "Error")
        End Try
    End Sub
    ''Make sure the information is current.    If the date of this application and
    ''the date of the database are different adjust the date information
    ''so the sample information is updated to the current application date.
    Private Sub MakeAppointmentsCurrent()
        Dim dtChangeDate As Date
        Dim intDaysChange As Integer
        cmdString = "SELECT System.DataBaseDate FROM System"
        odbCommand.Connection = odbConn
        odbCommand.CommandText = cmdString
        ''Open the data reader and retrieve the current
        ''date of the application.   Only one record in the
        ''system table.
        odbDataReader = odbCommand.ExecuteReader()
        ' The loop keeps the last row read. If the System table has no rows, dtChangeDate stays at
        ' its default value.
        Do While odbDataReader.Read()
            dtChangeDate = odbDataReader("DataBaseDate")
        Loop
        odbDataReader.Close()

        ''If the dates are different, apply the difference
        ''between the two to all appointment information, adjusting the
        ''appointment to the application date.
        intDaysChange = CInt(DateDiff(DateInterval.Day, dtChangeDate.Date, Today))
        ' The shift is the number of days between the stored date and today. For example, a stored
        ' date 3 days before today gives 3, and every Start and End moves 3 days later.
        ' When it is 0, neither update runs, so starting again on the same day changes nothing.
        If intDaysChange <> 0 Then
            ' Start and End are shifted by the same amount, so every appointment keeps its
            ' duration.
            cmdString = "UPDATE Appointments SET Appointments.StartDateTime = DateAdd('d', " & _
            intDaysChange.ToString & ",[Appointments]![StartDateTime]), " & _
            "Appointments.EndDateTime = DateAdd('d'," & intDaysChange.ToString & " ,[Appointments]![EndDateTime])"
            odbCommand.CommandText = cmdString
            odbCommand.Connection = odbConn
            odbCommand.ExecuteNonQuery()
            ''Change the database date to the current application date.
            cmdString = "UPDATE System SET System.DataBaseDate = NOW()"
            ' NOW() stores the time of day as well as the date.
            odbCommand.CommandText = cmdString
            odbCommand.Connection = odbConn
            odbCommand.ExecuteNonQuery()
        End If
    End Sub
    ''Load the contact information from the database
    Private Sub LoadContacts()
        Dim zalvevikContactItem As zalvevikContactItem
        ' Contacts are added in name order, so the collection keeps that order.
        cmdString = "SELECT Contacts.ContactID, Contacts.LastName, Contacts.FirstName FROM Contacts ORDER BY Contacts.LastName, Contacts.FirstName"
        odbCommand.Connection = odbConn
        odbCommand.CommandText = cmdString
        odbDataReader = odbCommand.ExecuteReader()
        ''Clear out any items that might already be in the Contacts Collection
        ZalvevikCalendar1.Contacts.Clear()
        ''Load the contact information from the database
        Do While odbDataReader.Read()
            zalvevikContactItem = New zalvevikContactItem()
            zalvevikContactItem.LastName = odbDataReader("LastName")
            zalvevikContactItem.FirstName = odbDataReader("FirstName")
            ''Note that the Contact database is ID number convention
            ''and not GUID.   We will store the database ID number in the
            ''Record ID property and the Entry ID Property as a string value.
            zalvevikContactItem.RecordID = odbDataReader("ContactID")
            zalvevikContactItem.EntryID = odbDataReader("ContactID")
            ZalvevikCalendar1.Contacts.Add(zalvevikContactItem)
        Loop
        odbDataReader.Close()
    End Sub
    ''Load the Location information from the database
    Private Sub LoadLocations()
        Dim zalvevikLocationItem As zalvevikLocationItem
        ' Locations are added in title order, so the collection keeps that order.
        cmdString = "SELECT Locations.* FROM Locations ORDER BY Locations.LocationTitle"
        odbCommand.Connection = odbConn
        odbCommand.CommandText = cmdString
        odbDataReader = odbCommand.ExecuteReader()
        ''Clear out any items that might already be in the Locations Collection
        ZalvevikCalendar1.Locations.Clear()
        ''Load the Location information from the database
        Do While odbDataReader.Read()
            zalvevikLocationItem = New zalvevikLocationItem()
            zalvevikLocationItem.Title = odbDataReader("LocationTitle")
            ''Note that the Location database is ID number convention
            ''and not GUID.   We will store the database ID number in the
            ''Record ID property and the Entry ID Property as a string value.
            zalvevikLocationItem.RecordID = odbDataReader("LocationID")
            zalvevikLocationItem.EntryID = odbDataReader("LocationID")
            ZalvevikCalendar1.Locations.Add(zalvevikLocationItem)
        Loop
        odbDataReader.Close()
    End Sub
    ''Load the appointment information for our calendar
    Private Sub LoadAppointments(ByVal dtDate2LoadStart As Date, ByVal dtDate2LoadEnd As Date)
        Dim zalvevikAppointmentItem As zalvevikAppointmentItem
        ''Protect against possible database errors.
        Try
            ' Jet OLE DB matches parameters by position, not by name, so the two Add calls must
            ' stay in the same order as the two placeholders in the query text.
            odbCommand.Parameters.Add("@apptDate2Start", dtDate2LoadStart)
            odbCommand.Parameters.Add("@apptDate2End", dtDate2LoadEnd)

            ''Pick the items needed from the Appointments Table.    We
            ''will use these in the code running the Calendar Control

            cmdString = "SELECT Appointments.AppointmentID, Appointments.StartDateTime, " & _
            "Appointments.EndDateTime, Appointments.LocationID, " & _
            "Appointments.ContactID, Appointments.AppointmentText, Appointments.AllDayEvent " & _
            "FROM Appointments " & _
            "WHERE (Appointments.StartDateTime >= @apptDate2Start AND Appointments.StartDateTime <= @apptDate2End)"

            odbCommand.Connection = odbConn
            odbCommand.CommandText = cmdString
            odbDataReader = odbCommand.ExecuteReader()
            ''Clear out any items that might already be
            ''in the Appointment information to be re-loaded
            ZalvevikCalendar1.Appointments.Clear()
            ' Items are added in reader order, so an item's index in ZalvevikCalendar1.Appointments is
            ' its row position, not its AppointmentID. The mouse, edit and delete handlers all
            ' work with that index.
            Do While odbDataReader.Read()
                ''Create an appointment item and fill its properties
                zalvevikAppointmentItem = New zalvevikAppointmentItem()
                zalvevikAppointmentItem.Start = odbDataReader("StartDateTime")
                zalvevikAppointmentItem.End = odbDataReader("EndDateTime")
                zalvevikAppointmentItem.AllDayEvent = odbDataReader("AllDayEvent")
                ' IIf evaluates both branches before choosing one. A null text becomes an empty
                ' string.
                zalvevikAppointmentItem.Text = IIf(IsDBNull(odbDataReader("AppointmentText")), _
                "", odbDataReader("AppointmentText"))
                zalvevikAppointmentItem.ContactID = odbDataReader("ContactID")
                zalvevikAppointmentItem.LocationID = odbDataReader("LocationID")
                ''Note that the Contact database is ID number convention
                ''and not GUID.   We will store the database ID number in the
                ''Record ID property and the Entry ID Property as a string value.
                zalvevikAppointmentItem.RecordID = odbDataReader("AppointmentID")
                ' The ID is stored as the text of an integer so the save and delete statements can
                ' append it directly as the numeric key.
                zalvevikAppointmentItem.EntryID = CInt(odbDataReader("AppointmentID")).ToString
                ''Add the appointment to the Appointment collection for
                ''the Calendar Control to draw it.
                ZalvevikCalendar1.Appointments.Add(zalvevikAppointmentItem)
            Loop
            odbDataReader.Close()
        Catch errConn As Exception
            ' A row that fails to read leaves the reader open, which would block the shared
            ' command, so it is closed here.
            If Not odbDataReader Is Nothing Then odbDataReader.Close()
            MessageBox.Show("Error: " & errConn.ToString, "Error")
        End Try
    End Sub
#End Region

#Region "Form Controls Event Handlers"
    ''This event handler performs the heavy outside database work for the
    ''calendar control since actual appointment operations
    ''such as change date, change time, add appointments, and
    ''delete appointments happen within the calendar control.
    ''Also since the majority of the items used in this application
    ''will not change during run time, the contact, location, and appointment
    ''information are not updated when needed, as their values change 
    ''within the Calendar Control.
    Private Sub ZalvevikCalendar1_FirstDraw(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZalvevikCalendar1.FirstDraw
        ''Show a full month when the calendar is first drawn
        ZalvevikCalendar1.DateStart = Date.Today.AddDays(1 - Date.Today.Day)
        ' The end is counted from today, not from the 1st. On day 10 of a 30-day month it becomes
        ' 10 + 28 days, which is the 8th of the next month.
        ZalvevikCalendar1.DateEnd = Date.Today.AddDays(Date.DaysInMonth(Date.Today.Year, Date.Today.Month) - 2)
        ''Need to check to see if the dates in the calendar need to
        ''be updated
        MakeAppointmentsCurrent()
        ''Load the needed contact info into the Calendar's Contact Collection
        LoadContacts()
        ''Load the needed location info into the Calendar's Locations Collection
        LoadLocations()
        ''Load the needed appointments into the Calendar's Appointment Collection
        ' The range shown, from DateStart to the end of DateEnd's day.
        LoadAppointments(ZalvevikCalendar1.DateStart, ZalvevikCalendar1.DateEnd.AddDays(1))
        ''Default the calendar date to today
        ''Satisfy all the binding operations and start the calendar
        ZalvevikCalendar1.Date = Today
        ' This gives the calendar keyboard focus once loading is done.
        ZalvevikCalendar1.Select()
    End Sub
    ''Handle the double click operation on the Calendar
    Private Sub ZalvevikCalendar1_AppointmentDoubleClick(ByVal sender As Object, ByVal e As Zalvevik.WinControl.Calendar.AppointmentIndexEventArgs) Handles ZalvevikCalendar1.AppointmentDoubleClick
        Dim intIDApt2Edit As Integer    ''Id of the appointment to be edited
        ''Note the id is the index of the contact in the appointment collection
        ''and is not the record Id, record Id stored in RecordID property, or 
        ''Entry ID, which is stored in EntryID property
        intIDApt2Edit = e.Index
        ' e.Index is the position in the calendar's collection, the same kind of value that
        ' MouseMove stores in intAppointmentOver.
        EditAppointment(intIDApt2Edit)
    End Sub
    ''The following procedure is called by the child form that was used
    ''to edit the selected appointment.    This procedure is called
    ''by that child form so the changes made can be saved
    Public Sub SaveAppointment2Table(ByVal dvAppt2Save As zalvevikAppointmentItem)
        ''Save the appointment information back to the database
        cmdString = "UPDATE Appointments SET Appointments.StartDateTime = " & Date2Parameter(dvAppt2Save.Start) & ", " & _
        "Appointments.EndDateTime = " & Date2Parameter(CDate(dvAppt2Save.End.ToString)) & ", " & _
        "Appointments.AppointmentText = ?, " & _
        "Appointments.AllDayEvent = " & dvAppt2Save.AllDayEvent.ToString & ", " & _
        "Appointments.LocationID = " & _
        IIf(dvAppt2Save.LocationID = "", "0", dvAppt2Save.LocationID) & ", " & _
        "Appointments.ContactID = " & _
        IIf(dvAppt2Save.ContactID = "", "0", dvAppt2Save.ContactID) & " " & _
        "WHERE Appointments.AppointmentID = " & dvAppt2Save.EntryID
        ''The appointment text is passed as a parameter
        Dim odbUpdateCommand As New OleDb.OleDbCommand(cmdString, odbConn)
        ' This value fills the single "?" in the statement by position; the name given here is not
        ' used for matching. A Nothing text is stored as an empty string.
        odbUpdateCommand.Parameters.AddWithValue("@AppointmentText", If(dvAppt2Save.Text, ""))
        ' Empty location or contact IDs are written as 0. The row is matched on EntryID, so if no
        ' AppointmentID equals it, nothing is updated.
        odbUpdateCommand.ExecuteNonQuery()
    End Sub
    ''Edit an existing appintment.   Note the since the example only has 10 appointments,
    ''the Appointment Index and the Entry ID are the same.   If an application has
    ''a large number of appointments it will be necessary to either locate the Entry ID
    ''by searching the calendar appointment collection or calculating the appointment
    ''index in BOTH this procedure and the LoadAppointments procedure.
    Private Sub EditAppointment(ByVal intAppt2EditIndex As Integer)
        ' A new detail form is built for each edit. All of its fields are set before the modal
        ' ShowDialog call at the end.
        Dim frmAppointmentDetail As New FormAppointmentDetail()
        Dim zalvevikAppointmentItem As New zalvevikAppointmentItem()
        ''Not a new appointment
        bNewAppointment = False
        ''Transfer the appointment information from the Calendar's control appointment collection
        zalvevikAppointmentItem = ZalvevikCalendar1.Appointments(intAppt2EditIndex)
        ''Get the information relating to 
        ''Start and End Times and Dates of the appointment
        frmAppointmentDetail.DateTimePickerStartDate.Value = zalvevikAppointmentItem.Start
        frmAppointmentDetail.DateTimePickerStartTime.Value = zalvevikAppointmentItem.Start
        frmAppointmentDetail.DateTimePickerEndDate.Value = zalvevikAppointmentItem.End
        frmAppointmentDetail.DateTimePickerEndTime.Value = zalvevikAppointmentItem.End
        '' If the event is an all day event then check the proper check box
        frmAppointmentDetail.CheckBoxAllDay.Checked = zalvevikAppointmentItem.AllDayEvent
        ''Place the appoinment relating to the appointment
        frmAppointmentDetail.TextBoxSubject.Text = zalvevikAppointmentItem.Text
        ''Load the ID of the contact and the location for
        ''use when picking the contact and location for 
        ''the comboboxes
        ''The contact ID of the appointment.
        frmAppointmentDetail.intContactIDStart = Val(zalvevikAppointmentItem.ContactID)
        ''The location ID of the appointment.
        frmAppointmentDetail.intLocationIDStart = Val(zalvevikAppointmentItem.LocationID)
        ''The index of the appointment to be edited, so the changes can be made
        ''This value is checked upon the closing of the dialog.
        intAppointment2Edit = intAppt2EditIndex
        ''Voila!   Pop out!   Show it!   Woof!
        frmAppointmentDetail.ShowDialog(Me)
        frmAppointmentDetail.Dispose()
    End Sub
    ''Change from date time format to the data base date format
    Function Date2Parameter(ByVal dt2Convert As Date) As Object
        ' Month and day are not zero-padded, but the time is. For example, March 7 at 9:30 gives
        ' "#yyyy-3-7 09:30:00#". The result is returned as an Object holding a String.
        Dim strZalvevik As String
        ''#yyyy-mm-dd hh:mm:ss#
        strZalvevik = "#" & _
        dt2Convert.Year.ToString & "-"
        strZalvevik += dt2Convert.Month.ToString & "-"
        strZalvevik += dt2Convert.Day.ToString & " "
        strZalvevik += dt2Convert.TimeOfDay.ToString & "#"
        Date2Parameter = strZalvevik
    End Function

    ''This procedure toggles the view of the calendar from the weekly view
    ''to the monthly view and back.    Showdate is used to specify a date to
    ''show and the type of view we want to see.   Since we just want to change
    ''the view but keep the date, we will ask the calendar what date it is.
    ''With the weekly view, the calendar always shows the full week based on the 
    ''WeekStart property of the calendar.   When returning to the monthly view,
    ''the day is set to the first date of the month
    Private Sub ButtonToggleView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonToggleView.Click
        If (ZalvevikCalendar1.ViewType) = enumViewType.WeekView Then
            ' Going back to the month view moves to the 1st of the month. On the 17th, AddDays(-17
            ' + 1) steps back 16 days.
            ZalvevikCalendar1.ViewType = enumViewType.MonthView
            ' The button label names the view that the next click switches to.
            ButtonToggleView.Text = "Weekly View"
            ''Set the date to the first day of the month
            ZalvevikCalendar1.ShowDate(ZalvevikCalendar1.Date.AddDays(-1 * ZalvevikCalendar1.Date.Day + 1), True)
        Else
            ' The week view keeps the current date; the calendar picks the surrounding week.
            ZalvevikCalendar1.ViewType = enumViewType.WeekView
            ButtonToggleView.Text = "Monthly View"
            ZalvevikCalendar1.ShowDate(ZalvevikCalendar1.Date, True)
        End If
    End Sub
    ''The following procedure deals with deletes from the appointment database
    ''based on the appointment being worked with at the time of delete.  Since
    ''this example has less than 10 appointments, the index is the 
    ''same for both collections.  In most applications the indexes will
    ''different, so reworking of codes for index discrepancy is mandatory
    Private Sub DeleteAppointment(ByVal intApptIndex As Integer)
        Dim zalvevikAppointmentItem As zalvevikAppointmentItem
        ''Get the appointment information relating to the appointment
        ''being worked with at the current time from the calendar controls
        ''appointment collection
        zalvevikAppointmentItem = ZalvevikCalendar1.Appointments(intApptIndex)
        ' EntryID is read from the calendar collection at this index, so this must run before the
        ' item is removed from the collection. Otherwise the neighbouring appointment's record
        ' would be deleted.
        cmdString = "DELETE FROM Appointments WHERE Appointments.AppointmentID = " & _
        zalvevikAppointmentItem.EntryID
        odbCommand.CommandText = cmdString
        odbCommand.Connection = odbConn
        odbCommand.ExecuteNonQuery()
    End Sub
    ''The following procedures set the Context menu based on the point of
    ''the right button press.   
    Private Sub ZalvevikCalendar1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZalvevikCalendar1.MouseDown
        ' intAppointmentOver is the value from the last MouseMove, not a fresh hit test at the
        ' click point. Any button other than the right one gets the blank menu.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If intAppointmentOver > -1 Then
                ''If the right button was on an appointment, then set the
                ''context menu to one that will handle delete and edit
                ''of appointments
                ZalvevikCalendar1.ContextMenu = ContextMenuAppointment
            Else
                ''If the right button was on a date, then set the context menu
                ''to one that handles a new appointment
                ZalvevikCalendar1.ContextMenu = ContextMenuNoAppointment
            End If
        Else
            ''If the condition is neither appointment or date, then remove
            ''the context menu.
            ZalvevikCalendar1.ContextMenu = ContextMenuBlank
        End If
    End Sub
    ''Edit the appointment that was right clicked and whose information
    ''was stored in the public variable intAppointmentOver
    Private Sub MenuItemAppointmentEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAppointmentEdit.Click
        EditAppointment(intAppointmentOver)
    End Sub
    ''The following procedure deletes the selected appointment.   Since
    ''this application makes reference to a specific database there
    ''is no way that it could be utilized by any other database, so the
    ''index is used to calculate which appointment to delete.  
    '' NOTE that this app will only have 10 appointments so both the indexes in 
    ''calendar control's appointment collection and the database appointment table
    ''will have the same number!   If you app will have more than that
    ''a method of relating the index number in the calendar's collection
    ''to the proper index number in the database collection will have
    ''to be created.
    Private Sub MenuItemAppointmentDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAppointmentDelete.Click
        ''Extra step here just confirm the delete operation
        If MessageBox.Show("Do you wish to delete the appointment?", _
        "Confirm Delete Appointment", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ''Call the deletion procedure
            DeleteAppointment(intAppointmentOver)
            ''Remove the appointment from the calendar's appointment collection
            ZalvevikCalendar1.Appointments.RemoveAt(intAppointmentOver)
        End If
    End Sub
    ''Store information about appointment to be deleted and place
    ''it in a public variable
    ''Get the information dealing with the appointment held under the 
    ''mouse that will be affected by the subsequent right click on the
    ''mouse.    
    Private Sub ZalvevikCalendar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZalvevikCalendar1.MouseMove
        ''We do want to know what appointment index the pointer is over
        intAppointmentOver = ZalvevikCalendar1.AppointmentAt(e.X, e.Y)
        ''We would also like to know what appointment the pointer is over
        ''so we can set the ToolTip so the user can see what appointment
        ''they will be editing or deleting
        If intAppointmentOver = -1 Then
            ' An empty string clears the tooltip when the pointer leaves an appointment.
            ToolTipCalendar.SetToolTip(ZalvevikCalendar1, "")
        Else
            ToolTipCalendar.SetToolTip(ZalvevikCalendar1, GetAppointmentInfo(intAppointmentOver))
        End If
        ''If going to add a new appointment, we need to know what date we are pointing
        ''to when we are adding it.
        dtCalendarDateOver = ZalvevikCalendar1.DateAt(e.X, e.Y)
    End Sub
    ''The starts date and time, end time and date, location and contact
    ''of the appointment, and the text of the appointment is returned as a 
    ''string in case of future use!   If there
    ''is a missing portion of the appointment information it will not be 
    ''included in the string
    Function GetAppointmentInfo(ByVal intAppointmentID) As Object
        ' The parameter is an index into the calendar's Appointments collection, converted with
        ' CInt below, not a database ID.
        Dim zalvevikAppointmentItem As New zalvevikAppointmentItem()
        ''Given the appointment ID get 
        ''The appointment item from the calendar collection
        zalvevikAppointmentItem = ZalvevikCalendar1.Appointments(CInt(intAppointmentID))
        Dim strLine As String
        If zalvevikAppointmentItem.AllDayEvent Then
            strLine = "* * All Day * *"
        Else
            ''Get the start time and the end time of the appointment
            strLine = zalvevikAppointmentItem.Start.ToShortTimeString & " - " & zalvevikAppointmentItem.End.ToShortTimeString
        End If

        ''Get the location (if available) item to the text line which is being
        ''returned by this function.
        If CDbl(zalvevikAppointmentItem.LocationID) > -1 Then
            ' An ID of 0 still passes this check and is looked up.
            strLine += vbCrLf & getLocationTitle(CInt(zalvevikAppointmentItem.LocationID))
        End If
        ''Get the contact (if available) and add it to the text line which is being
        ''returned by this appointment
        If CDbl(zalvevikAppointmentItem.ContactID) > -1 Then
            strLine += vbCrLf & getContactName(CInt(zalvevikAppointmentItem.ContactID))
        End If
        ' The appointment text is always the last line, even when it is empty. Lines are separated
        ' by CR/LF.
        strLine += vbCrLf & zalvevikAppointmentItem.Text
        ''Return the entire line to the calling routine
        GetAppointmentInfo = strLine
    End Function
    ''Load information stored in html file
    ''and display when the info button is selected
    Private Sub ButtonInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInfo.Click
        ''See if the htm file documentation exists
        If File.Exists(Application.StartupPath & "\zalvevikCalendarDataBinding.htm") Then
            ' The file opens in the program associated with .htm files.
            System.Diagnostics.Process.Start(Application.StartupPath & "\zalvevikCalendarDataBinding.htm")
        Else
            MessageBox.Show("Unable to find zalvevikCalendarDataBinding.htm", _
            "zalvevik CalendarTools for .NET Info", MessageBoxButtons.OK)
        End If
    End Sub
    ''Add new appointments into our collections
    Private Sub MenuItemAddNewAppointment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAddNewAppointment.Click
        ' Both dates come from dtCalendarDateOver, which is the date under the pointer at the last
        ' MouseMove, not at the right click.
        Dim frmAppointmentDetail As New FormAppointmentDetail()
        ''Scetch a new appointment.
        bNewAppointment = True
        ''All that is needed entered are begin dates and times and end dates and times
        ''The rest are merely convenience items.
        frmAppointmentDetail.DateTimePickerStartDate.Value = dtCalendarDateOver
        ''Set to the top of the hour
        frmAppointmentDetail.DateTimePickerStartTime.Value = Date.Today.AddHours(Date.Now.Hour)
        ' 14:37:25 becomes 14:00:00, and the end time below is then 15:00:00.
        frmAppointmentDetail.DateTimePickerEndDate.Value = dtCalendarDateOver
        ''Add an hour to the event, otherwise users might not want to change anything.
        frmAppointmentDetail.DateTimePickerEndTime.Value = frmAppointmentDetail.DateTimePickerStartTime.Value.AddHours(1)
        frmAppointmentDetail.TextBoxSubject.Text = ""
        ''Pop outside and play
        frmAppointmentDetail.ShowDialog(Me)
        frmAppointmentDetail.Dispose()
    End Sub
#End Region

#Region "Database Support Routines"
    ''Given the location id, return the location
    Function getLocationTitle(ByVal intIDLocation2Get As Integer) As Object
        Dim strTitle As String
        ' This reuses the shared command and relies on its Connection already being set by the
        ' loading methods. It runs once for each mouse move over an appointment.
        cmdString = "SELECT Locations.LocationTitle FROM Locations " & _
        "WHERE Locations.LocationID = " & intIDLocation2Get.ToString
        odbCommand.CommandText = cmdString
        odbDataReader = odbCommand.ExecuteReader
        Do While odbDataReader.Read()
            strTitle = odbDataReader("LocationTitle")
        Loop
        odbDataReader.Close()
        ' If no row matches, this returns Nothing and the caller adds an empty line.
        getLocationTitle = strTitle
    End Function
    ''Given the contact id, return the contact name
    Function getContactName(ByVal intIDContact2Get As Integer) As Object
        Dim strName As String
        cmdString = "SELECT Contacts.LastName, Contacts.FirstName FROM Contacts " & _
        "WHERE Contacts.ContactID = " & intIDContact2Get.ToString
        odbCommand.CommandText = cmdString
        odbDataReader = odbCommand.ExecuteReader
        Do While odbDataReader.Read()
            strName = odbDataReader("LastName") + ", " + odbDataReader("FirstName")
        Loop
        odbDataReader.Close()
        ' If no row matches, this returns Nothing. The name is built as "Last, First".
        getContactName = strName
    End Function

#End Region

#End Region

End Class
