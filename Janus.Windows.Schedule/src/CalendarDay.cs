using System;
using System.Drawing;

namespace Janus.Windows.Schedule 
{
	internal partial class CalendarDay
	{ 
		/// <summary>
		/// Plain layout and state holder for one week entry or one day cell of the month display.
		/// </summary>
		internal CalendarDay()
		{  }
		// ==================== Private Members ==================
		private DateTime _dt ; 
		private bool _empty; 
		/// <summary>
		/// Starts true, so a new entry counts as holding type values until it is told otherwise.
		/// </summary>
		private bool _typeEntry = true ;
		private bool _unavailable ;
		private Rectangle _bounds;
		private string _text;
		/// <summary>
		/// Both text flags start false; an entry shows no top or bottom text until one is set.
		/// </summary>
		private bool _topText = false;
		private bool _bottomText = false ;

		// ==================== Internal Interface ==================

		/// <summary>
		/// the date that this instance is working on
		/// </summary>
		internal DateTime _Date { 
			get { return _dt; }
			set { _dt = value ;}
		}

		/// <summary>
		/// indicates that the DateEntry is EMPTY and should be drawn as such.
		/// </summary>
		internal bool _EmptyCell 
		{
			get { return _empty; }
			set { _empty = value; }
			}

		/// <summary>
		/// indicates that the DateEntry is NOT EMPTY and should be shown as such
		/// and CONTAIN TYPE VALUES.
		/// </summary>
		internal bool _TypeValues
	{
		get { return _typeEntry ; }
		set { _typeEntry = value ;}
	}

		/// <summary>
		/// indicates that the Date is unselectable and should be shown as such.
		/// </summary>
		internal bool _Unavailable
	{
		get { return _unavailable ; }
		set { _unavailable = value ;}
	}

		/// <summary>
		/// the layout-extent of the DateEntry
		/// </summary>
		internal Rectangle _Bounds
	{
		get { return _bounds ; }
		set { _bounds = value ;}
	}

		/// <summary>
		/// the current text to be displayed in the entry
		/// </summary>
		internal string _Text
		{
			get { return _text ; }
			set { _text = value ;}
		}
		
		/// <summary>
		/// indicates that the entry has Text to be displayed at its top
		/// </summary>
		internal bool _HasTopText
	{
		get { return _topText ; }
		set { _topText = value ;}
	}

		/// <summary>
		/// indicates that the entry has Text to be displayed at its bottom.
		/// </summary>
		internal bool _HasBottomText
	{
		get { return _bottomText ; }
		set { _bottomText = value ;}
	}
	}
}
