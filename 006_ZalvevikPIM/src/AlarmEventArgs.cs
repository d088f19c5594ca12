/*
 * Holds the data passed with an alarm: an integer index, which the constructor sets to -1 until a
 * caller assigns one, and an appointment item, which starts null.
 */
using System;
namespace Zalvevik.PIM
{
	/// <summary>
	/// Summary description for AlarmEventArgs.
	/// </summary>
	public class AlarmEventArgs
	{
		private int					m_nIndex;
		private zalvevikAppointmentItem	m_objAppoint;

		public AlarmEventArgs()
		{
			m_nIndex = -1;
		}

		public int Index
		{
			get{ return m_nIndex; }
			set{ m_nIndex = value; }
		}

		public zalvevikAppointmentItem Appointment
		{
			get{ return m_objAppoint; }
			set{ m_objAppoint = value; }
		}
	}
}
