/*
 * Pairs an arbitrary object with a display name; ToString returns the name, so anything showing
 * the item through ToString displays the name while carrying the object.
 */
using System;

namespace Janus.Windows.ExplorerBar
{
	public class ON
	{
		private object objectValue = null;
		private string name = "";
		internal ON(object obj, string name)
		{
			objectValue = obj;
			this.name = name;
		}
		public object Object
		{
			get
			{
				return objectValue;
			}
			set
			{
				objectValue = value;
			}
		}
		public string Name
		{
			get
			{
				return name;
			}
			set
			{
				name = value;
			}
		}
		public override string ToString()
		{
			return Name;
		}
	}
}
