using System;
using System.Runtime.InteropServices;

namespace lorbeVia {
	/// <summary>
	/// Enumerated type representing the style of border around an image or hyperlink.
	/// </summary>

	[Guid("45749F33-3BC9-42DE-840A-D92AE0153DC0")]
	public enum EdBorderStyle {
		/// <summary>
		/// Values are explicit and the enum carries a COM Guid, so existing numbers must stay as
		/// they are.
		/// </summary>
		None      = 0,	// No border.
		Solid     = 1,	// A solid border.
	}
	/// <summary>
	/// Enumerated type representing a highlight or result style.
	/// </summary>
	[Guid("B570E03C-FA12-456D-B6F7-BEB797DE40CE")]
	public enum EdHighLightStyle {
		/// <summary>
		/// Same rule applies here. Values run from 0 to 8 with no gaps.
		/// </summary>
		edNone       = 0,	// No highlight style
		edSolid      = 1,	// Solid border
		edDashed     = 2,	// Dashed border
		edDotted     = 3,	// Dotted border
		edDouble     = 4,	// Double border
		edGroove     = 5,	// Groove border
		edRidge      = 6,	// Ridge border
		edInset      = 7,	// Inset border
		edOutset     = 8,	// Outset border
	}
}
