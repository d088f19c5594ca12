using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Zalvevik
{
	/// <summary>
	/// Paints the fill types, border types and arrow types for every control, so one fill type
	/// looks the same wherever it is used.
	/// </summary>
	public class zalvevikPainter
	{
		#region Fill

		/// <summary>
		/// Fills the area from clrBack to clrBackTo as the fill type says. None and Blank paint
		/// nothing; Solid and OneColor, or an empty clrBackTo, fill plainly with clrBack.
		/// </summary>
		public static void PaintBackground(Graphics graphics, Rectangle rcArea, Color clrBack, Color clrBackTo, enumFillType enumFill)
		{
			if(rcArea.Width <= 0 || rcArea.Height <= 0 || clrBack.IsEmpty || enumFill == enumFillType.None || enumFill == enumFillType.Blank)
				return;

			if(clrBackTo.IsEmpty || enumFill == enumFillType.Solid || enumFill == enumFillType.OneColor)
			{
				using(SolidBrush brush = new SolidBrush(clrBack))
					graphics.FillRectangle(brush, rcArea);
				return;
			}

			switch(enumFill)
			{
				case enumFillType.Horizontal:
				case enumFillType.TwoColorLeftToRight:
					PaintLinear(graphics, rcArea, clrBack, clrBackTo, LinearGradientMode.Horizontal, null);
					break;
				case enumFillType.TwoColorLeftToRightInverted:
					PaintLinear(graphics, rcArea, clrBackTo, clrBack, LinearGradientMode.Horizontal, null);
					break;
				case enumFillType.Diagonal:
					PaintLinear(graphics, rcArea, clrBack, clrBackTo, LinearGradientMode.ForwardDiagonal, null);
					break;
				case enumFillType.Reverse_Diagonal:
					PaintLinear(graphics, rcArea, clrBack, clrBackTo, LinearGradientMode.BackwardDiagonal, null);
					break;
				case enumFillType.Horizontal_Bump:
					PaintLinear(graphics, rcArea, clrBack, clrBackTo, LinearGradientMode.Horizontal, "bell");
					break;
				case enumFillType.Vertical_Bump:
					PaintLinear(graphics, rcArea, clrBack, clrBackTo, LinearGradientMode.Vertical, "bell");
					break;
				case enumFillType.VerticalMirror:
					PaintLinear(graphics, rcArea, clrBack, clrBackTo, LinearGradientMode.Vertical, "mirror");
					break;
				case enumFillType.Diamond:
				case enumFillType.Pyramid:
					PaintFacets(graphics, rcArea, clrBack, clrBackTo, enumFill == enumFillType.Diamond);
					break;
				case enumFillType.Circle:
				{
					float fRadius = Math.Min(rcArea.Width, rcArea.Height) / 2f;
					PaintPath(graphics, rcArea, clrBack, clrBackTo, new RectangleF(
						rcArea.Left + rcArea.Width / 2f - fRadius, rcArea.Top + rcArea.Height / 2f - fRadius, 2 * fRadius, 2 * fRadius));
					break;
				}
				case enumFillType.Ellipse:
					PaintPath(graphics, rcArea, clrBack, clrBackTo, new RectangleF(
						rcArea.Left - rcArea.Width * 0.21f, rcArea.Top - rcArea.Height * 0.21f, rcArea.Width * 1.42f, rcArea.Height * 1.42f));
					break;
				default:
					// Gradient, Vertical and TwoColorTopToBottom run from top to bottom.
					PaintLinear(graphics, rcArea, clrBack, clrBackTo, LinearGradientMode.Vertical, null);
					break;
			}
		}

		/// <summary>
		/// A linear gradient; "bell" puts clrBackTo in the middle with soft edges, "mirror" in
		/// the middle with straight ramps.
		/// </summary>
		private static void PaintLinear(Graphics graphics, Rectangle rcArea, Color clrFrom, Color clrTo, LinearGradientMode enumMode, string strShape)
		{
			using(LinearGradientBrush brush = new LinearGradientBrush(rcArea, clrFrom, clrTo, enumMode))
			{
				if(strShape == "bell")
					brush.SetSigmaBellShape(0.5f);
				if(strShape == "mirror")
					brush.SetBlendTriangularShape(0.5f);
				graphics.FillRectangle(brush, rcArea);
			}
		}

		/// <summary>
		/// Four facets meeting at the centre, each shaded from clrFrom at the area's corner
		/// (bDiamond) or edge to clrTo at the centre.
		/// </summary>
		private static void PaintFacets(Graphics graphics, Rectangle rcArea, Color clrFrom, Color clrTo, bool bDiamond)
		{
			PointF ptCentre = new PointF(rcArea.Left + rcArea.Width / 2f, rcArea.Top + rcArea.Height / 2f);
			PointF[] aptCorner = { new PointF(rcArea.Left, rcArea.Top), new PointF(rcArea.Right, rcArea.Top), new PointF(rcArea.Right, rcArea.Bottom), new PointF(rcArea.Left, rcArea.Bottom) };
			PointF[] aptMid = new PointF[4];
			for(int n = 0; n < 4; n++)
				aptMid[n] = new PointF((aptCorner[n].X + aptCorner[(n + 1) % 4].X) / 2, (aptCorner[n].Y + aptCorner[(n + 1) % 4].Y) / 2);

			for(int n = 0; n < 4; n++)
			{
				PointF[] aptFacet = bDiamond ? new PointF[] { aptCorner[n], aptMid[n], ptCentre, aptMid[(n + 3) % 4] } : new PointF[] { aptCorner[n], aptCorner[(n + 1) % 4], ptCentre };
				using(LinearGradientBrush brush = new LinearGradientBrush(bDiamond ? aptCorner[n] : aptMid[n], ptCentre, clrFrom, clrTo))
				{
					brush.WrapMode = WrapMode.TileFlipXY;
					graphics.FillPolygon(brush, aptFacet);
				}
			}
		}

		/// <summary>
		/// A path gradient with clrTo at the centre and clrFrom at the edge of the ellipse in
		/// rcEllipse, clipped to the area.
		/// </summary>
		private static void PaintPath(Graphics graphics, Rectangle rcArea, Color clrFrom, Color clrTo, RectangleF rcEllipse)
		{
			using(GraphicsPath path = new GraphicsPath())
			{
				path.AddEllipse(rcEllipse);

				using(SolidBrush brushBack = new SolidBrush(clrFrom))
					graphics.FillRectangle(brushBack, rcArea);

				using(PathGradientBrush brush = new PathGradientBrush(path))
				{
					brush.CenterColor = clrTo;
					brush.SurroundColors = new Color[] { clrFrom };
					brush.CenterPoint = new PointF(rcArea.Left + rcArea.Width / 2f, rcArea.Top + rcArea.Height / 2f);
					graphics.FillRectangle(brush, rcArea);
				}
			}
		}

		#endregion

		#region Border

		/// <summary>
		/// Draws the border inside the area. Regular, Rounded_Edge and ActiveControl are drawn in
		/// clrBorder (the window frame colour when empty); the others in the system's 3D colours.
		/// </summary>
		public static void PaintBorder(Graphics graphics, Rectangle rcArea, enumBorderType enumBorder, Color clrBorder)
		{
			if(rcArea.Width <= 1 || rcArea.Height <= 1)
				return;

			if(clrBorder.IsEmpty)
				clrBorder = SystemColors.WindowFrame;

			switch(enumBorder)
			{
				case enumBorderType.Regular:
					using(Pen pen = new Pen(clrBorder))
						graphics.DrawRectangle(pen, rcArea.X, rcArea.Y, rcArea.Width - 1, rcArea.Height - 1);
					break;
				case enumBorderType.ActiveControl:
					using(Pen pen = new Pen(clrBorder, 2))
						graphics.DrawRectangle(pen, rcArea.X + 1, rcArea.Y + 1, rcArea.Width - 2, rcArea.Height - 2);
					break;
				case enumBorderType.ThreeD:
					ControlPaint.DrawBorder3D(graphics, rcArea, Border3DStyle.Etched);
					break;
				case enumBorderType.Raised:
					ControlPaint.DrawBorder3D(graphics, rcArea, Border3DStyle.Raised);
					break;
				case enumBorderType.Lowered:
					ControlPaint.DrawBorder3D(graphics, rcArea, Border3DStyle.Sunken);
					break;
				case enumBorderType.Raised_Thin:
					ControlPaint.DrawBorder3D(graphics, rcArea, Border3DStyle.RaisedInner);
					break;
				case enumBorderType.Lowered_Thin:
					ControlPaint.DrawBorder3D(graphics, rcArea, Border3DStyle.SunkenOuter);
					break;
				case enumBorderType.Rounded_Edge:
				{
					int nRadius = Math.Min(8, Math.Min(rcArea.Width, rcArea.Height) / 2);
					Rectangle rc = new Rectangle(rcArea.X, rcArea.Y, rcArea.Width - 1, rcArea.Height - 1);
					using(GraphicsPath path = new GraphicsPath())
					using(Pen pen = new Pen(clrBorder))
					{
						path.AddArc(rc.Left, rc.Top, nRadius * 2, nRadius * 2, 180, 90);
						path.AddArc(rc.Right - nRadius * 2, rc.Top, nRadius * 2, nRadius * 2, 270, 90);
						path.AddArc(rc.Right - nRadius * 2, rc.Bottom - nRadius * 2, nRadius * 2, nRadius * 2, 0, 90);
						path.AddArc(rc.Left, rc.Bottom - nRadius * 2, nRadius * 2, nRadius * 2, 90, 90);
						path.CloseFigure();
						SmoothingMode enumSmoothing = graphics.SmoothingMode;
						graphics.SmoothingMode = SmoothingMode.AntiAlias;
						graphics.DrawPath(pen, path);
						graphics.SmoothingMode = enumSmoothing;
					}
					break;
				}
			}
		}

		#endregion

		#region Arrow

		/// <summary>
		/// Draws a navigation arrow centred in the area, pointing left or right: Solid a filled
		/// triangle, Line_Type1 a chevron, Line_Type2 a double chevron, Line_Type3 an arrow with a
		/// shaft. None draws nothing.
		/// </summary>
		public static void PaintArrow(Graphics graphics, Rectangle rcArea, enumArrowType enumArrow, bool bLeft, Color clrArrow)
		{
			int nSize = Math.Min(rcArea.Width, rcArea.Height) / 3;
			if(enumArrow == enumArrowType.None || nSize < 2)
				return;

			// The tip lies on the side the arrow points to; nDir is -1 for left, 1 for right.
			int nDir = bLeft ? -1 : 1;
			int nX = rcArea.Left + rcArea.Width / 2;
			int nY = rcArea.Top + rcArea.Height / 2;
			Point ptTip = new Point(nX + nDir * nSize / 2, nY);
			Point ptTop = new Point(nX - nDir * nSize / 2, nY - nSize);
			Point ptBottom = new Point(nX - nDir * nSize / 2, nY + nSize);

			using(SolidBrush brush = new SolidBrush(clrArrow))
			using(Pen pen = new Pen(clrArrow, 2))
			{
				switch(enumArrow)
				{
					case enumArrowType.Solid:
						graphics.FillPolygon(brush, new Point[] { ptTip, ptTop, ptBottom });
						break;
					case enumArrowType.Line_Type1:
						graphics.DrawLines(pen, new Point[] { ptTop, ptTip, ptBottom });
						break;
					case enumArrowType.Line_Type2:
						graphics.DrawLines(pen, new Point[] { ptTop, ptTip, ptBottom });
						ptTop.X -= nDir * nSize / 2 + nDir * 2;
						ptTip.X -= nDir * nSize / 2 + nDir * 2;
						ptBottom.X -= nDir * nSize / 2 + nDir * 2;
						graphics.DrawLines(pen, new Point[] { ptTop, ptTip, ptBottom });
						break;
					case enumArrowType.Line_Type3:
						graphics.DrawLines(pen, new Point[] { ptTop, ptTip, ptBottom });
						graphics.DrawLine(pen, ptTip, new Point(nX - nDir * nSize * 3 / 2, nY));
						break;
				}
			}
		}

		#endregion
	}
}
