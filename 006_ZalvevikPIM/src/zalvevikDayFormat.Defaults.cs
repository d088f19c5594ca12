using System;
using System.Drawing;

namespace Zalvevik.PIM
{
	public partial class zalvevikDayFormat
	{
		/// <summary>
		/// Sets every field to the value that XMLString leaves out, so a format read back from
		/// its XML equals the one written. The range starts and ends today.
		/// </summary>
		public void SetDefaults()
		{
			m_dtStart = DateTime.Today;
			m_dtEnd = DateTime.Today;
			m_strText = "";
			m_strContactID = "";
			m_strLocationID = "";
			m_strTaskID = "";
			m_clrBackColor = Color.Empty;
			m_clrBackColorTo = Color.Empty;
			m_clrForeColor = Color.Empty;
			m_bEnabled = true;
			m_nImage = -1;
			m_fntFont = null;
			m_enumFillType = enumFillType.None;
		}
	}
}
