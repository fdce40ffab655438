using System;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// The base class TimeLineGroup names (written from that use): an object handed across
	/// application domains by reference.
	/// </summary>
	public class ObjectSafeMarshalByRefObject : MarshalByRefObject
	{
	}
}
