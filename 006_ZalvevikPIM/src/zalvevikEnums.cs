using System;

namespace Zalvevik
{
	#region Enumerations

	/// <summary>
	/// The ways a background is filled. None leaves the area unpainted; the items store Blank
	/// (day formats) and the zero value (appointments) as their own default.
	/// </summary>
	public enum enumFillType
	{
		None,
		Blank,
		Solid,
		OneColor,
		Gradient,
		Horizontal,
		Vertical,
		Diagonal,
		Reverse_Diagonal,
		Horizontal_Bump,
		Vertical_Bump,
		VerticalMirror,
		Diamond,
		Pyramid,
		Circle,
		Ellipse,
		TwoColorLeftToRight,
		TwoColorLeftToRightInverted,
		TwoColorTopToBottom
	}

	/// <summary>
	/// The borders drawn around an area. The zero value, None, draws nothing; appointments store
	/// it as ThreeD.
	/// </summary>
	public enum enumBorderType
	{
		None,
		Regular,
		ThreeD,
		Raised,
		Lowered,
		Raised_Thin,
		Lowered_Thin,
		Rounded_Edge,
		ActiveControl
	}

	/// <summary>
	/// The arrows drawn on navigation buttons.
	/// </summary>
	public enum enumArrowType
	{
		None,
		Solid,
		Line_Type1,
		Line_Type2,
		Line_Type3
	}

	/// <summary>
	/// Solid buttons are filled; Clear buttons show only their border and arrow.
	/// </summary>
	public enum enumVisualStyle
	{
		Solid,
		Clear
	}

	/// <summary>
	/// How today is shown: None marks nothing, Today marks today's date.
	/// </summary>
	public enum enumTitleTextType
	{
		None,
		Today
	}

	/// <summary>
	/// How many days a click selects. See <see cref="Zalvevik.PIM.SelectionsDates"/>.
	/// </summary>
	public enum enumSelectedMode
	{
		None,
		Single,
		Multiple
	}

	#endregion
}
