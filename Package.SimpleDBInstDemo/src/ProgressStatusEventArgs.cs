using System;

namespace Package.SimpleDBInstDemo
{
	/// <summary>
	/// A status line of a running install and its percentage; -1 when there is none.
	/// </summary>
	internal class ProgressStatusEventArgs : EventArgs
	{
		private string m_Message;
		private int m_Percent;

		public ProgressStatusEventArgs(string message, int percent)
		{
			m_Message = message;
			m_Percent = percent;
		}

		public ProgressStatusEventArgs(string message) : this(message, -1)
		{
		}

		public string Message
		{
			get { return m_Message; }
		}

		public int Percent
		{
			get { return m_Percent; }
		}
	}
}
