using System;
using System.Drawing;
using System.Globalization;
using System.ComponentModel;
using System.Windows.Forms;
using Zalvevik.PIM;

namespace Zalvevik.WinControl.Date
{
	#region Enumerations

	/// <summary>
	/// Where the week numbers are shown: not at all, left or right of the days.
	/// </summary>
	public enum enumWeekNumbersPosition
	{
		None,
		Left,
		Right
	}

	/// <summary>
	/// Which navigation buttons the title shows.
	/// </summary>
	public enum enumButtonType
	{
		Both,
		Left,
		Right,
		None
	}

	/// <summary>
	/// Whether a click on a day selects it: None leaves Date as it is, Single makes the day Date.
	/// </summary>
	public enum enumSelectType
	{
		None,
		Single
	}

	#endregion

	#region Class zalvevikDateButton

	/// <summary>
	/// The look of the navigation buttons. Every change redraws the owning control.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class zalvevikDateButton
	{
		private Control			m_ctlOwner;
		private Color			m_clrBack		= SystemColors.Control;
		private Color			m_clrBackTo		= Color.Empty;
		private Color			m_clrOver		= Color.Empty;
		private Color			m_clrOverTo		= Color.Empty;
		private Color			m_clrFore		= SystemColors.ControlText;
		private Font			m_fntFont		= Control.DefaultFont;
		private enumBorderType	m_enumBorder	= enumBorderType.Raised;
		private enumFillType	m_enumFill		= enumFillType.Solid;
		private enumArrowType	m_enumArrow		= enumArrowType.Solid;
		private enumVisualStyle	m_enumStyle		= enumVisualStyle.Solid;

		public zalvevikDateButton(Control ctlOwner)
		{
			m_ctlOwner = ctlOwner;
		}

		private void Changed()
		{
			m_ctlOwner.Invalidate();
		}

		#region Properties

		/// <summary>
		/// The colour the button is filled with.
		/// </summary>
		[Description("The colour the button is filled with.")]
		[DefaultValue(typeof(Color), "Control")]
		public Color BackColor
		{
			get { return m_clrBack; }
			set { m_clrBack = value; Changed(); }
		}

		/// <summary>
		/// The second colour of the fill; empty fills plainly with BackColor.
		/// </summary>
		[Description("The second colour of the fill; empty fills plainly with BackColor.")]
		public Color BackColorTo
		{
			get { return m_clrBackTo; }
			set { m_clrBackTo = value; Changed(); }
		}

		/// <summary>
		/// The fill colour while the mouse is over the button; empty keeps BackColor.
		/// </summary>
		[Description("The fill colour while the mouse is over the button; empty keeps BackColor.")]
		public Color OverColor
		{
			get { return m_clrOver; }
			set { m_clrOver = value; Changed(); }
		}

		/// <summary>
		/// The second fill colour while the mouse is over the button.
		/// </summary>
		[Description("The second fill colour while the mouse is over the button.")]
		public Color OverColorTo
		{
			get { return m_clrOverTo; }
			set { m_clrOverTo = value; Changed(); }
		}

		/// <summary>
		/// The colour of the arrow.
		/// </summary>
		[Description("The colour of the arrow.")]
		[DefaultValue(typeof(Color), "ControlText")]
		public Color ForeColor
		{
			get { return m_clrFore; }
			set { m_clrFore = value; Changed(); }
		}

		/// <summary>
		/// The arrow is drawn as large as this font's characters.
		/// </summary>
		[Description("The arrow is drawn as large as this font's characters.")]
		public Font Font
		{
			get { return m_fntFont; }
			set { m_fntFont = value; Changed(); }
		}

		/// <summary>
		/// The border drawn around the button.
		/// </summary>
		[Description("The border drawn around the button.")]
		[DefaultValue(enumBorderType.Raised)]
		public enumBorderType BorderType
		{
			get { return m_enumBorder; }
			set { m_enumBorder = value; Changed(); }
		}

		/// <summary>
		/// How BackColor runs into BackColorTo.
		/// </summary>
		[Description("How BackColor runs into BackColorTo.")]
		[DefaultValue(enumFillType.Solid)]
		public enumFillType FillType
		{
			get { return m_enumFill; }
			set { m_enumFill = value; Changed(); }
		}

		/// <summary>
		/// The arrow drawn on the button.
		/// </summary>
		[Description("The arrow drawn on the button.")]
		[DefaultValue(enumArrowType.Solid)]
		public enumArrowType ArrowType
		{
			get { return m_enumArrow; }
			set { m_enumArrow = value; Changed(); }
		}

		/// <summary>
		/// Solid buttons are filled; Clear buttons show only their border and arrow.
		/// </summary>
		[Description("Solid buttons are filled; Clear buttons show only their border and arrow.")]
		[DefaultValue(enumVisualStyle.Solid)]
		public enumVisualStyle VisualStyle
		{
			get { return m_enumStyle; }
			set { m_enumStyle = value; Changed(); }
		}

		#endregion

		/// <summary>
		/// Fills, arrows and borders one button through the painter.
		/// </summary>
		internal void Paint(Graphics graphics, Rectangle rcButton, bool bLeft, bool bOver)
		{
			if(m_enumStyle == enumVisualStyle.Solid)
			{
				if(bOver && !m_clrOver.IsEmpty)
					zalvevikPainter.PaintBackground(graphics, rcButton, m_clrOver, m_clrOverTo, m_enumFill);
				else
					zalvevikPainter.PaintBackground(graphics, rcButton, m_clrBack, m_clrBackTo, m_enumFill);
			}

			int nSide = m_fntFont.Height * 3 / 2;
			Rectangle rcArrow = new Rectangle(rcButton.X + (rcButton.Width - nSide) / 2, rcButton.Y + (rcButton.Height - nSide) / 2, nSide, nSide);
			zalvevikPainter.PaintArrow(graphics, Rectangle.Intersect(rcArrow, rcButton), m_enumArrow, bLeft, m_clrFore);
			zalvevikPainter.PaintBorder(graphics, rcButton, m_enumBorder, Color.Empty);
		}
	}

	#endregion

	/// <summary>
	/// A monthly calendar: a title with the month of ShowDate between two navigation buttons, the
	/// day names, and six week rows of day numbers with optional week numbers.
	/// </summary>
	[ToolboxItem(true)]
	public class zalvevikDate : System.Windows.Forms.Control
	{
		#region Private Attributes

		private zalvevikDateButton		m_objButton;
		private DayFormatCollection		m_collDayFormats;
		private enumButtonType			m_enumButtonType	= enumButtonType.Both;
		private Point					m_ptButtonPos		= Point.Empty;
		private Size					m_szButtonSize		= Size.Empty;
		private int						m_nScrollChange		= 1;
		private DateTime				m_dtDate			= DateTime.Today;
		private DateTime				m_dtShowDate		= DateTime.Today;
		private enumSelectType			m_enumSelectType	= enumSelectType.Single;
		private int						m_nTitleHeightOffset = 0;
		private enumTitleTextType		m_enumTodayFormat	= enumTitleTextType.None;
		private enumWeekNumbersPosition	m_enumWeekNumbers	= enumWeekNumbersPosition.None;
		private bool					m_bWeekLine			= false;
		private CalendarWeekRule		m_enumWeekRule		= CalendarWeekRule.FirstDay;

		/// <summary>
		/// The button under the mouse: -1 left, 1 right, 0 none.
		/// </summary>
		private int						m_nOver				= 0;

		#endregion

		public zalvevikDate()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.DoubleBuffer | ControlStyles.ResizeRedraw, true);
			BackColor = SystemColors.Window;
			m_objButton = new zalvevikDateButton(this);
			m_collDayFormats = new DayFormatCollection(this);
		}

		#region Properties

		/// <summary>
		/// The look of the navigation buttons.
		/// </summary>
		[Category("Buttons")]
		[Description("The look of the navigation buttons.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public zalvevikDateButton Button
		{
			get { return m_objButton; }
		}

		/// <summary>
		/// Which navigation buttons are shown.
		/// </summary>
		[Category("Buttons")]
		[Description("Which navigation buttons are shown.")]
		[DefaultValue(enumButtonType.Both)]
		public enumButtonType ButtonType
		{
			get { return m_enumButtonType; }
			set { m_enumButtonType = value; Invalidate(); }
		}

		/// <summary>
		/// Moves the buttons in from the sides (X) and down (Y).
		/// </summary>
		[Category("Buttons")]
		[Description("Moves the buttons in from the sides (X) and down (Y).")]
		[DefaultValue(typeof(Point), "0, 0")]
		public Point ButtonPosOffset
		{
			get { return m_ptButtonPos; }
			set { m_ptButtonPos = value; Invalidate(); }
		}

		/// <summary>
		/// Added to the buttons' size, which is by default the title's height.
		/// </summary>
		[Category("Buttons")]
		[Description("Added to the buttons' size, which is by default the title's height.")]
		[DefaultValue(typeof(Size), "0, 0")]
		public Size ButtonSizeOffset
		{
			get { return m_szButtonSize; }
			set { m_szButtonSize = value; Invalidate(); }
		}

		/// <summary>
		/// The number of months a navigation button moves ShowDate.
		/// </summary>
		[Category("Buttons")]
		[Description("The number of months a navigation button moves ShowDate.")]
		[DefaultValue(1)]
		public int ScrollChange
		{
			get { return m_nScrollChange; }
			set { m_nScrollChange = value; }
		}

		/// <summary>
		/// The selected day.
		/// </summary>
		[Category("Calendar")]
		[Description("The selected day.")]
		public DateTime Date
		{
			get { return m_dtDate; }
			set { m_dtDate = value; Invalidate(); }
		}

		/// <summary>
		/// A day of the month shown.
		/// </summary>
		[Category("Calendar")]
		[Description("A day of the month shown.")]
		public DateTime ShowDate
		{
			get { return m_dtShowDate; }
			set { m_dtShowDate = value; Invalidate(); }
		}

		/// <summary>
		/// Whether a click on a day selects it.
		/// </summary>
		[Category("Calendar")]
		[Description("Whether a click on a day selects it.")]
		[DefaultValue(enumSelectType.Single)]
		public enumSelectType SelectType
		{
			get { return m_enumSelectType; }
			set { m_enumSelectType = value; }
		}

		/// <summary>
		/// Added to the title's height.
		/// </summary>
		[Category("Appearance")]
		[Description("Added to the title's height.")]
		[DefaultValue(0)]
		public int TitleHeightOffset
		{
			get { return m_nTitleHeightOffset; }
			set { m_nTitleHeightOffset = value; Invalidate(); }
		}

		/// <summary>
		/// Today marks today's date with a frame; None marks nothing.
		/// </summary>
		[Category("Appearance")]
		[Description("Today marks today's date with a frame; None marks nothing.")]
		[DefaultValue(enumTitleTextType.None)]
		public enumTitleTextType TodayFormat
		{
			get { return m_enumTodayFormat; }
			set { m_enumTodayFormat = value; Invalidate(); }
		}

		/// <summary>
		/// Where each week row's number is shown.
		/// </summary>
		[Category("Week Numbers")]
		[Description("Where each week row's number is shown.")]
		[DefaultValue(enumWeekNumbersPosition.None)]
		public enumWeekNumbersPosition WeekNumbers
		{
			get { return m_enumWeekNumbers; }
			set { m_enumWeekNumbers = value; Invalidate(); }
		}

		/// <summary>
		/// Draws a line between the week numbers and the days.
		/// </summary>
		[Category("Week Numbers")]
		[Description("Draws a line between the week numbers and the days.")]
		[DefaultValue(false)]
		public bool WeekLine
		{
			get { return m_bWeekLine; }
			set { m_bWeekLine = value; Invalidate(); }
		}

		/// <summary>
		/// How the first week of the year is found.
		/// </summary>
		[Category("Week Numbers")]
		[Description("How the first week of the year is found.")]
		[DefaultValue(CalendarWeekRule.FirstDay)]
		public CalendarWeekRule WeekRule
		{
			get { return m_enumWeekRule; }
			set { m_enumWeekRule = value; Invalidate(); }
		}

		/// <summary>
		/// The formats that paint single days or ranges of days.
		/// </summary>
		[Category("Calendar")]
		[Description("The formats that paint single days or ranges of days.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public DayFormatCollection DayFormats
		{
			get { return m_collDayFormats; }
		}

		#endregion

		#region Layout

		private int TitleHeight
		{
			get { return Math.Max(0, Font.Height * 2 + 8 + m_nTitleHeightOffset); }
		}

		private int WeekWidth
		{
			get { return m_enumWeekNumbers == enumWeekNumbersPosition.None ? 0 : Font.Height * 2; }
		}

		/// <summary>
		/// The area of the six week rows.
		/// </summary>
		private Rectangle DaysArea
		{
			get
			{
				int nTop = TitleHeight + Font.Height + 4;
				int nLeft = m_enumWeekNumbers == enumWeekNumbersPosition.Left ? WeekWidth : 0;
				return new Rectangle(nLeft, nTop, Width - WeekWidth, Height - nTop);
			}
		}

		/// <summary>
		/// The first day drawn: the first day of the week that holds the 1st of ShowDate's month.
		/// </summary>
		private DateTime FirstDay
		{
			get { return zalvevikDays.RowStart(new DateTime(m_dtShowDate.Year, m_dtShowDate.Month, 1)); }
		}

		/// <summary>
		/// The cell of a day, or an empty rectangle when the day is not shown.
		/// </summary>
		internal Rectangle DayRectangle(DateTime dtDay)
		{
			int nIndex = (int) (dtDay.Date - FirstDay).TotalDays;
			if(nIndex < 0 || nIndex >= 42)
				return Rectangle.Empty;
			return zalvevikDays.Cell(DaysArea, 6, nIndex / 7, nIndex % 7);
		}

		/// <summary>
		/// The week number of a row (0 to 5), as the machine's calendar counts it by WeekRule.
		/// The row's last day decides, so a row that holds 1 January is week 1 when the rule
		/// puts that day in the new year's first week.
		/// </summary>
		internal int WeekNumber(int nRow)
		{
			DateTimeFormatInfo info = CultureInfo.CurrentCulture.DateTimeFormat;
			return info.Calendar.GetWeekOfYear(FirstDay.AddDays(nRow * 7 + 6), m_enumWeekRule, info.FirstDayOfWeek);
		}

		/// <summary>
		/// The left (bLeft) or right navigation button, or an empty rectangle when ButtonType
		/// hides it.
		/// </summary>
		private Rectangle ButtonRectangle(bool bLeft)
		{
			if(m_enumButtonType == enumButtonType.None || m_enumButtonType == (bLeft ? enumButtonType.Right : enumButtonType.Left))
				return Rectangle.Empty;

			int nWidth = TitleHeight - 4 + m_szButtonSize.Width;
			int nHeight = TitleHeight - 4 + m_szButtonSize.Height;
			int nLeft = bLeft ? 2 + m_ptButtonPos.X : Width - 2 - m_ptButtonPos.X - nWidth;
			return new Rectangle(nLeft, (TitleHeight - nHeight) / 2 + m_ptButtonPos.Y, nWidth, nHeight);
		}

		#endregion

		#region Painting

		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics graphics = e.Graphics;
			Rectangle rcDays = DaysArea;
			DateTimeFormatInfo info = CultureInfo.CurrentCulture.DateTimeFormat;
			TextFormatFlags flags = TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine;

			// Title and buttons
			TextRenderer.DrawText(graphics, m_dtShowDate.ToString("MMMM yyyy"), Font, new Rectangle(0, 0, Width, TitleHeight), ForeColor, flags);
			for(int nSide = -1; nSide <= 1; nSide += 2)
			{
				Rectangle rcButton = ButtonRectangle(nSide < 0);
				if(!rcButton.IsEmpty)
					m_objButton.Paint(graphics, rcButton, nSide < 0, m_nOver == nSide);
			}

			// Day names, with a line under them
			for(int nCol = 0; nCol < 7; nCol++)
			{
				Rectangle rcCell = DayRectangle(FirstDay.AddDays(nCol));
				TextRenderer.DrawText(graphics, info.AbbreviatedDayNames[((int) info.FirstDayOfWeek + nCol) % 7], Font, new Rectangle(rcCell.X, TitleHeight, rcCell.Width, rcDays.Y - TitleHeight), ForeColor, flags);
			}
			graphics.DrawLine(SystemPens.ControlDark, rcDays.Left, rcDays.Top - 1, rcDays.Right, rcDays.Top - 1);

			// Days
			for(int nIndex = 0; nIndex < 42; nIndex++)
			{
				DateTime dtDay = FirstDay.AddDays(nIndex);
				Rectangle rcCell = DayRectangle(dtDay);
				Color clrText = dtDay.Month == m_dtShowDate.Month ? ForeColor : SystemColors.GrayText;
				Font fntText = Font;

				// Each format covering the day paints its background; later formats win.
				foreach(zalvevikDayFormat format in m_collDayFormats)
				{
					if(!zalvevikDays.Covers(format.Start, format.End, dtDay))
						continue;
					enumFillType enumFill = format.FillType == enumFillType.None ? enumFillType.Solid : format.FillType;
					zalvevikPainter.PaintBackground(graphics, rcCell, format.BackColor, format.BackColorTo, enumFill);
					if(!format.ForeColor.IsEmpty)
						clrText = format.ForeColor;
					if(format.Font != null)
						fntText = format.Font;
				}

				if(dtDay == m_dtDate.Date)
				{
					graphics.FillRectangle(SystemBrushes.Highlight, rcCell);
					clrText = SystemColors.HighlightText;
				}
				if(m_enumTodayFormat == enumTitleTextType.Today && dtDay == DateTime.Today)
					graphics.DrawRectangle(Pens.Red, rcCell.X, rcCell.Y, rcCell.Width - 1, rcCell.Height - 1);

				TextRenderer.DrawText(graphics, dtDay.Day.ToString(), fntText, rcCell, clrText, flags);
			}

			// Week numbers, and the line between them and the days
			if(m_enumWeekNumbers != enumWeekNumbersPosition.None)
			{
				int nLeft = m_enumWeekNumbers == enumWeekNumbersPosition.Left ? 0 : rcDays.Right;
				for(int nRow = 0; nRow < 6; nRow++)
				{
					Rectangle rcCell = DayRectangle(FirstDay.AddDays(nRow * 7));
					TextRenderer.DrawText(graphics, WeekNumber(nRow).ToString(), Font, new Rectangle(nLeft, rcCell.Y, WeekWidth, rcCell.Height), SystemColors.GrayText, flags);
				}
				if(m_bWeekLine)
				{
					int nX = m_enumWeekNumbers == enumWeekNumbersPosition.Left ? rcDays.Left - 1 : rcDays.Right;
					graphics.DrawLine(SystemPens.ControlDark, nX, rcDays.Top, nX, rcDays.Bottom);
				}
			}
		}

		#endregion

		#region Mouse

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);

			if(ButtonRectangle(true).Contains(e.X, e.Y))
				ShowDate = m_dtShowDate.AddMonths(-m_nScrollChange);
			else if(ButtonRectangle(false).Contains(e.X, e.Y))
				ShowDate = m_dtShowDate.AddMonths(m_nScrollChange);
			else if(m_enumSelectType == enumSelectType.Single)
			{
				int nIndex = zalvevikDays.CellAt(DaysArea, 6, e.X, e.Y);
				if(nIndex >= 0)
					Date = FirstDay.AddDays(nIndex);
			}
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);

			int nOver = ButtonRectangle(true).Contains(e.X, e.Y) ? -1 : ButtonRectangle(false).Contains(e.X, e.Y) ? 1 : 0;
			if(nOver != m_nOver)
			{
				m_nOver = nOver;
				Invalidate();
			}
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);

			m_nOver = 0;
			Invalidate();
		}

		#endregion
	}
}
