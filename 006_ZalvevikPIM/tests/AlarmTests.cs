/*
 * Exercises the alarm path of galriDex by putting reminder appointments in its Alarms list and
 * calling OnTimer by hand in place of a timer tick. The tests then check the Alarm event, each
 * item's ReminderSet flag and what stays in the list. With ReminderDialog on, OnTimer shows the
 * reminder form m_objRemind, so handlers on its Shown or VisibleChanged events, or a Windows Forms
 * timer, press its buttons while the test thread waits inside OnTimer.
 */
using System;
using System.Windows.Forms;
using Xunit;
using Zalvevik.PIM;

namespace Zalvevik.PIM.Tests
{
	public class AlarmTests
	{
		/// <summary>
		/// An armed appointment whose due time (Start less the reminder minutes) has passed.
		/// </summary>
		private static zalvevikAppointmentItem Due(int nStartInMinutes, int nReminderMinutes)
		{
			// Start is nStartInMinutes from now and End half an hour later. With Due(1, 5) the due
			// time is four minutes ago; with Due(60, 5) it is fifty-five minutes ahead.
			zalvevikAppointmentItem item = new zalvevikAppointmentItem(DateTime.Now.AddMinutes(nStartInMinutes), DateTime.Now.AddMinutes(nStartInMinutes + 30), "Call Ann");
			item.ReminderMinutesBeforeStart = nReminderMinutes;
			item.ReminderSet = true;
			return item;
		}

		/// <summary>
		/// Clicks the named button of the first open form of type T.
		/// </summary>
		private static bool Click<T>(string strButton) where T : Form
		{
			// Returns false when no visible form of type T is open, so callers must time the click
			// for when the dialog is up.
			foreach(Form form in Application.OpenForms)
			{
				if(form is T && form.Visible)
				{
					((Button) form.Controls[strButton]).PerformClick();
					return true;
				}
			}
			return false;
		}

		[Fact]
		public void DueAlarmFiresOnTheTickThenAutoClearsWhileAFutureOneWaits()
		{
			using(galriDex dex = new galriDex())
			{
				// Added after the later item, so it sits at index 1. The asserts expect the event
				// to report that index, and the fired item to leave the list while index 0 stays.
				zalvevikAppointmentItem due = Due(1, 5);
				zalvevikAppointmentItem later = Due(60, 5);
				dex.Alarms.Add(later);
				dex.Alarms.Add(due);
				int nFired = -1;
				zalvevikAppointmentItem fired = null;
				dex.Alarm += delegate(object sender, AlarmEventArgs e) { nFired = e.Index; fired = e.Appointment; };

				// Called directly with a null sender; no timer runs in this test.
				dex.OnTimer(null, EventArgs.Empty);

				Assert.Equal(1, nFired);
				Assert.Same(due, fired);
				// Firing clears ReminderSet, so the same item cannot fire on a later tick.
				Assert.False(due.ReminderSet);
				Assert.Single(dex.Alarms);
				Assert.Same(later, dex.Alarms[0]);
			}
		}

		[Fact]
		public void SnoozeRearmsTheAlarmAndDismissDisarmsIt()
		{
			using(galriDex dex = new galriDex())
			{
				dex.ReminderDialog = true;
				// Due two minutes ago; the default snooze of 5 minutes makes it due in three.
				zalvevikAppointmentItem snoozed = Due(10, 12);
				dex.Alarms.Add(snoozed);
				// Shown fires once the dialog is on screen, so the click lands while OnTimer is
				// still waiting on it.
				dex.m_objRemind.Shown += delegate { Click<zalvevikReminderDialog>("btnSnooze"); };

				dex.OnTimer(null, EventArgs.Empty);

				Assert.True(snoozed.ReminderSet);
				// A start ten minutes away with a reminder seven minutes before it gives the new
				// due time three minutes ahead. Snooze is expected to rewrite the reminder minutes
				// and leave Start alone.
				Assert.Equal(7, snoozed.ReminderMinutesBeforeStart);
				Assert.Single(dex.Alarms);
			}
			using(galriDex dex = new galriDex())
			{
				dex.ReminderDialog = true;
				zalvevikAppointmentItem dismissed = Due(10, 15);
				dex.Alarms.Add(dismissed);
				int nAlarms = 0;
				dex.Alarm += delegate { nAlarms++; };
				// Close follows Dismiss so that no dialog is up for the second tick.
				dex.m_objRemind.Shown += delegate { Click<zalvevikReminderDialog>("btnDismiss"); dex.m_objRemind.Close(); };

				dex.OnTimer(null, EventArgs.Empty);
				// The second tick checks that the dismissed item does not fire again: nAlarms must
				// stay at 1.
				dex.OnTimer(null, EventArgs.Empty);

				Assert.False(dismissed.ReminderSet);
				Assert.Equal(1, nAlarms);
			}
		}

		[Fact]
		public void ATickWhileTheReminderIsOpenNeitherReopensItNorClearsItsAlarm()
		{
			using(galriDex dex = new galriDex())
			{
				dex.ReminderDialog = true;
				zalvevikAppointmentItem first = Due(10, 12);
				zalvevikAppointmentItem later = Due(60, 5);
				zalvevikAppointmentItem second = Due(10, 12);
				dex.Alarms.Add(first);
				dex.Alarms.Add(later);
				dex.Alarms.Add(second);
				// Each time the reminder shows: the tick that Windows Forms' timer makes while the
				// modal dialog waits, then Snooze.
				dex.m_objRemind.VisibleChanged += delegate
				{
					if(dex.m_objRemind.Visible)
					{
						// BeginInvoke queues the Snooze click so that it runs only after the
						// nested OnTimer below has returned, while the dialog is still showing.
						dex.m_objRemind.BeginInvoke(new MethodInvoker(((Button) dex.m_objRemind.Controls["btnSnooze"]).PerformClick));
						// A reentrant tick while the reminder is visible. The asserts require that
						// it neither shows the dialog again nor drops the item being shown.
						dex.OnTimer(null, EventArgs.Empty);
					}
				};

				dex.OnTimer(null, EventArgs.Empty);

				// first and second are each snoozed from 12 to 7 minutes. later, due in fifty-five
				// minutes, keeps 5, and all three items stay in Alarms.
				Assert.Equal(new int[] { 7, 5, 7 }, new int[] { first.ReminderMinutesBeforeStart, later.ReminderMinutesBeforeStart, second.ReminderMinutesBeforeStart });
				Assert.Equal(3, dex.Alarms.Count);
			}
		}

		[Fact]
		public void OpenItemEditsTheAppointmentThroughTheAppointmentDialog()
		{
			using(galriDex dex = new galriDex())
			using(Timer timer = new Timer())
			{
				dex.ReminderDialog = true;
				zalvevikAppointmentItem item = Due(10, 15);
				dex.Alarms.Add(item);
				bool bOpened = false;
				// Polls every 50 ms, because the test thread is inside OnTimer while the modal
				// dialogs are up.
				timer.Interval = 50;
				timer.Tick += delegate
				{
					foreach(Form form in Application.OpenForms)
					{
						if(form is zalvevikAppointmentDialog && form.Visible)
						{
							// The edited subject is expected to reach item.Text once OK is
							// pressed.
							form.Controls["txtSubject"].Text = "Call Ann back";
							Click<zalvevikAppointmentDialog>("btnOK");
							bOpened = true;
							return;
						}
					}
					// Open Item shows its dialog modally, so it is clicked after this tick returns.
					if(!bOpened && dex.m_objRemind.Visible)
						dex.m_objRemind.BeginInvoke(new MethodInvoker(delegate { if(!bOpened) Click<zalvevikReminderDialog>("btnOpen"); }));
					// After OK the reminder is still open; closing it lets OnTimer return.
					if(bOpened)
						dex.m_objRemind.Close();
				};
				timer.Start();

				dex.OnTimer(null, EventArgs.Empty);

				Assert.True(bOpened);
				Assert.Equal("Call Ann back", item.Text);
			}
		}
	}
}
