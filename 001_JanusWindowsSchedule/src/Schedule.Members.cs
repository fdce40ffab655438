using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Members of the Schedule that its other parts and classes call but no part holds, written
	/// from those calls.
	/// </summary>
	public partial class Schedule
	{
		/// <summary>The right edge of the area the Schedule draws in.</summary>
		internal int GetClientRight()
		{
			return this.ClientRectangle.Right;
		}

		/// <summary>The bottom edge of the area the Schedule draws in.</summary>
		internal int GetClientBottom()
		{
			return this.ClientRectangle.Bottom;
		}
	}
}
