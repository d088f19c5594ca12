using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Text;
using System.Windows.Forms;
using Zalvevik.PIM;

namespace Zalvevik
{
	/// <summary>
	/// What the calendar and the month controls share: the grid of days, seven to a row from the
	/// machine culture's first day of the week, the day formats painted on a day, and the
	/// appointments laid out and painted as bars.
	/// </summary>
	internal class zalvevikDays
	{
		/// <summary>
		/// One bar of an appointment: one day's piece, or in Sorted format a run of days in a row.
		/// </summary>
		internal class Bar
		{
			internal int m_nIndex;
			internal Rectangle m_rc;
			internal DateTime m_dtLast;
		}

		#region Fields

		internal AppointmentItemCollection m_colAppointments;
		internal DayFormatCollection m_colFormats;
		internal Color m_clrAppointmentBack = SystemColors.Info;
		internal Color m_clrAppointmentFore = SystemColors.InfoText;
		internal int m_nAppointmentHeight = 14;
		internal bool m_bSorted = true;
		internal Color m_clrSelectedBack = SystemColors.Highlight;
		internal Color m_clrSelectedFore = SystemColors.HighlightText;
		internal int m_nSelectedOffset;
		internal Color m_clrDisabled = SystemColors.GrayText;
		internal ContentAlignment m_enumImageAlign = ContentAlignment.MiddleCenter;
		internal Point m_ptImageOffset;

		/// <summary>
		/// Paints the day formats' images.
		/// </summary>
		private galriDex m_objDex = new galriDex();

		#endregion

		internal zalvevikDays(Control ctlOwner)
		{
			m_colAppointments = new AppointmentItemCollection(ctlOwner);
			m_colFormats = new DayFormatCollection(ctlOwner);
		}

		#region Grid

		/// <summary>
		/// The first date of the row (week) that holds the date.
		/// </summary>
		internal static DateTime RowStart(DateTime dt)
		{
			return dt.Date.AddDays(-(((int) dt.DayOfWeek - (int) CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek + 7) % 7));
		}

		/// <summary>
		/// The cell at the row and column of a grid of seven columns.
		/// </summary>
		internal static Rectangle Cell(Rectangle rcGrid, int nRows, int nRow, int nCol)
		{
			int nX = rcGrid.X + (rcGrid.Width * nCol + 6) / 7;
			int nY = rcGrid.Y + (rcGrid.Height * nRow + nRows - 1) / nRows;
			return new Rectangle(nX, nY, rcGrid.X + (rcGrid.Width * (nCol + 1) + 6) / 7 - nX, rcGrid.Y + (rcGrid.Height * (nRow + 1) + nRows - 1) / nRows - nY);
		}

		/// <summary>
		/// The number (row * 7 + column) of the cell under the point, or -1.
		/// </summary>
		internal static int CellAt(Rectangle rcGrid, int nRows, int nX, int nY)
		{
			if(!rcGrid.Contains(nX, nY))
				return -1;
			return (nY - rcGrid.Y) * nRows / rcGrid.Height * 7 + (nX - rcGrid.X) * 7 / rcGrid.Width;
		}

		/// <summary>
		/// The short day names over the columns.
		/// </summary>
		internal static void PaintHeader(Graphics graphics, Rectangle rcHeader, Font fnt, Color clrFore)
		{
			DateTime dt = RowStart(DateTime.Today);
			for(int nCol = 0; nCol < 7; nCol++)
				DrawText(graphics, dt.AddDays(nCol).ToString("ddd"), fnt, clrFore, Cell(rcHeader, 1, 0, nCol), StringAlignment.Center);
		}

		/// <summary>
		/// A rectangle of the size placed in the area as the alignment says, moved by the offset.
		/// </summary>
		internal static Rectangle Align(Rectangle rc, Size sz, ContentAlignment enumAlign, Point ptOffset)
		{
			int nAlign = (int) enumAlign;
			int nX = (nAlign & 0x111) != 0 ? rc.X : (nAlign & 0x222) != 0 ? rc.X + (rc.Width - sz.Width) / 2 : rc.Right - sz.Width;
			int nY = nAlign < 0x10 ? rc.Y : nAlign < 0x100 ? rc.Y + (rc.Height - sz.Height) / 2 : rc.Bottom - sz.Height;
			return new Rectangle(nX + ptOffset.X, nY + ptOffset.Y, sz.Width, sz.Height);
		}

		/// <summary>
		/// One line of text, vertically centred, cut with an ellipsis.
		/// </summary>
		internal static void DrawText(Graphics graphics, string strText, Font fnt, Color clrText, Rectangle rc, StringAlignment enumAlign)
		{
			using(SolidBrush brush = new SolidBrush(clrText))
			using(StringFormat format = new StringFormat(StringFormatFlags.NoWrap))
			{
				format.Alignment = enumAlign;
				format.LineAlignment = StringAlignment.Center;
				format.Trimming = StringTrimming.EllipsisCharacter;
				graphics.DrawString(strText, fnt, brush, rc, format);
			}
		}

		/// <summary>
		/// A date written by the codes of a DateFormat: d the day name, D the short day name, M the
		/// month name from astrMonthNames, n the day of the month, Y the year (two digits when
		/// bTwoDigitYear); other characters are kept. "D M n/Y" gives "Mon Nov 29/04".
		/// </summary>
		internal static string FormatDate(string strFormat, DateTime dt, string[] astrMonthNames, bool bTwoDigitYear)
		{
			StringBuilder sb = new StringBuilder();
			foreach(char ch in strFormat)
			{
				switch(ch)
				{
					case 'd': sb.Append(dt.ToString("dddd")); break;
					case 'D': sb.Append(dt.ToString("ddd")); break;
					case 'M': sb.Append(astrMonthNames[dt.Month - 1]); break;
					case 'n': sb.Append(dt.Day); break;
					case 'Y': sb.Append(dt.ToString(bTwoDigitYear ? "yy" : "yyyy")); break;
					default: sb.Append(ch); break;
				}
			}
			return sb.ToString();
		}

		#endregion

		#region Day formats

		internal static bool Covers(DateTime dtStart, DateTime dtEnd, DateTime dt)
		{
			return dtStart.Date <= dt && dt <= dtEnd.Date;
		}

		/// <summary>
		/// False when a format with Enabled = False covers the date: it is greyed and can't be
		/// selected.
		/// </summary>
		internal bool IsEnabled(DateTime dt)
		{
			foreach(zalvevikDayFormat dayFormat in m_colFormats)
				if(!dayFormat.Enabled && Covers(dayFormat.Start, dayFormat.End, dt))
					return false;
			return true;
		}

		/// <summary>
		/// Paints over the day's background every format that covers it (its colours, a plain
		/// fill when it has no fill type), the selection, the date text and the formats' images
		/// and texts. The text colour is the formats' ForeColor, else clrFore; selected days use
		/// the selected colour and disabled days the disabled colour.
		/// </summary>
		internal void PaintDay(Graphics graphics, Rectangle rc, DateTime dt, string strDate, Font fntDate, ContentAlignment enumDateAlign, Point ptDateOffset, Color clrFore, bool bSelected)
		{
			bool bEnabled = IsEnabled(dt);
			List<zalvevikDayFormat> arrFormats = new List<zalvevikDayFormat>();

			foreach(zalvevikDayFormat dayFormat in m_colFormats)
			{
				if(!Covers(dayFormat.Start, dayFormat.End, dt))
					continue;
				arrFormats.Add(dayFormat);
				zalvevikPainter.PaintBackground(graphics, rc, dayFormat.BackColor, dayFormat.BackColorTo, dayFormat.FillType == enumFillType.None ? enumFillType.Solid : dayFormat.FillType);
				if(!dayFormat.ForeColor.IsEmpty)
					clrFore = dayFormat.ForeColor;
			}
			if(bSelected && bEnabled)
			{
				zalvevikPainter.PaintBackground(graphics, Rectangle.Inflate(rc, -m_nSelectedOffset, -m_nSelectedOffset), m_clrSelectedBack, Color.Empty, enumFillType.Solid);
				clrFore = m_clrSelectedFore;
			}
			if(!bEnabled)
				clrFore = m_clrDisabled;

			Size szDate = Size.Ceiling(graphics.MeasureString(strDate, fntDate)) + new Size(2, 0);
			DrawText(graphics, strDate, fntDate, clrFore, Align(rc, szDate, enumDateAlign, ptDateOffset), StringAlignment.Near);

			foreach(zalvevikDayFormat dayFormat in arrFormats)
			{
				m_objDex.PaintPIMImage(graphics, Align(rc, new Size(16, 16), m_enumImageAlign, m_ptImageOffset), dayFormat.Image);
				Font fnt = dayFormat.Font ?? fntDate;
				DrawText(graphics, dayFormat.Text, fnt, clrFore, Align(rc, new Size(rc.Width - 4, fnt.Height), ContentAlignment.BottomLeft, new Point(2, -1)), StringAlignment.Near);
			}
		}

		#endregion

		#region Appointments

		private static bool Overlaps(zalvevikAppointmentItem objAppoint, DateTime dtFrom, DateTime dtTo)
		{
			return objAppoint.Start.Date <= dtTo && dtFrom <= objAppoint.End.Date;
		}

		/// <summary>
		/// The bars of the appointments on nDays days from dtFirst. fnArea gives the area of a
		/// day that holds its bars (empty for a day not shown). Stacked: a piece a day, each
		/// day's pieces packed from the top in collection order. Sorted: an appointment keeps one
		/// line on all its days (earlier starts first, then longer ones, each on the lowest line
		/// free over its days) and is one bar for its days in a row.
		/// </summary>
		internal List<Bar> Layout(DateTime dtFirst, int nDays, Func<DateTime, Rectangle> fnArea)
		{
			List<Bar> arrBars = new List<Bar>();
			int nCount = m_colAppointments.Count;
			int[] anLine = new int[nCount];
			DateTime dtLast = dtFirst.AddDays(nDays - 1);

			if(m_bSorted)
			{
				List<int> arrOrder = new List<int>();
				for(int i = 0; i < nCount; i++)
					if(Overlaps(m_colAppointments[i], dtFirst, dtLast))
						arrOrder.Add(i);
				arrOrder.Sort(delegate(int nFirst, int nSecond)
				{
					int nCompare = m_colAppointments[nFirst].Start.Date.CompareTo(m_colAppointments[nSecond].Start.Date);
					if(nCompare == 0)
						nCompare = m_colAppointments[nSecond].End.Date.CompareTo(m_colAppointments[nFirst].End.Date);
					return nCompare != 0 ? nCompare : nFirst.CompareTo(nSecond);
				});
				for(int i = 0; i < arrOrder.Count; i++)
				{
					zalvevikAppointmentItem objAppoint = m_colAppointments[arrOrder[i]];
					int nLine = 0;
					for(int j = 0; j < i; j++)
						if(anLine[arrOrder[j]] == nLine && Overlaps(m_colAppointments[arrOrder[j]], objAppoint.Start.Date, objAppoint.End.Date))
						{
							nLine++;
							j = -1;
						}
					anLine[arrOrder[i]] = nLine;
				}
			}

			for(DateTime dt = dtFirst; dt <= dtLast; dt = dt.AddDays(1))
			{
				Rectangle rcArea = fnArea(dt);
				int nPiece = 0;
				for(int i = 0; i < nCount && !rcArea.IsEmpty; i++)
				{
					if(!Covers(m_colAppointments[i].Start, m_colAppointments[i].End, dt))
						continue;
					int nLine = m_bSorted ? anLine[i] : nPiece++;
					Rectangle rc = new Rectangle(rcArea.X, rcArea.Y + nLine * (m_nAppointmentHeight + 1), rcArea.Width, m_nAppointmentHeight);
					if(rc.Bottom > rcArea.Bottom)
						continue;
					Bar objBar = m_bSorted ? arrBars.FindLast(delegate(Bar objLast) { return objLast.m_nIndex == i; }) : null;
					if(objBar != null && objBar.m_dtLast == dt.AddDays(-1) && objBar.m_rc.Y == rc.Y)
						objBar.m_rc = Rectangle.Union(objBar.m_rc, rc);
					else
					{
						objBar = new Bar();
						objBar.m_nIndex = i;
						objBar.m_rc = rc;
						arrBars.Add(objBar);
					}
					objBar.m_dtLast = dt;
				}
			}
			return arrBars;
		}

		/// <summary>
		/// Paints the bars in the appointments' own colours, fill and border, or the default
		/// colours, with their text.
		/// </summary>
		internal void PaintBars(Graphics graphics, List<Bar> arrBars, Font fnt)
		{
			foreach(Bar objBar in arrBars)
			{
				zalvevikAppointmentItem objAppoint = m_colAppointments[objBar.m_nIndex];
				zalvevikPainter.PaintBackground(graphics, objBar.m_rc, objAppoint.BackColor.IsEmpty ? m_clrAppointmentBack : objAppoint.BackColor, objAppoint.BackColorTo, objAppoint.FillType);
				zalvevikPainter.PaintBorder(graphics, objBar.m_rc, objAppoint.BorderType, Color.Empty);
				DrawText(graphics, objAppoint.Text, objAppoint.Font ?? fnt, objAppoint.ForeColor.IsEmpty ? m_clrAppointmentFore : objAppoint.ForeColor, Rectangle.Inflate(objBar.m_rc, -2, 0), StringAlignment.Near);
			}
		}

		/// <summary>
		/// The index of the appointment whose bar holds the point, or -1.
		/// </summary>
		internal static int BarAt(List<Bar> arrBars, int nX, int nY)
		{
			for(int n = arrBars.Count - 1; n >= 0; n--)
				if(arrBars[n].m_rc.Contains(nX, nY))
					return arrBars[n].m_nIndex;
			return -1;
		}

		/// <summary>
		/// Opens the default appointment dialog on the appointment; OK writes the edits into it,
		/// and the collection redraws the owner. True after OK.
		/// </summary>
		internal static bool EditAppointment(IWin32Window owner, zalvevikAppointmentItem objAppoint)
		{
			using(zalvevikAppointmentDialog dlg = new zalvevikAppointmentDialog(objAppoint))
				return dlg.ShowDialog(owner) == DialogResult.OK;
		}

		#endregion
	}
}
