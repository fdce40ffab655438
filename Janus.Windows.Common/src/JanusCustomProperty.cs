using System;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents a collection custom property for any object.
	/// </summary>
	/// <remarks>Your custom property Value should implement the ISerializable interface directly or use a TypeConverter class to ensure control state will be loaded/saved.</remarks>
	public class JanusCustomProperty : IJanusXmlLayoutsSupport
	{
		private string name;
		private object propertyValue;
		private JanusCustomPropertyCollection owner;

		/// <summary>
		/// Initializes a new instance of the <see cref="JanusCustomProperty"/> class.
		/// </summary>
		public JanusCustomProperty()
			: this(null, string.Empty, null)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="JanusCustomProperty"/> class.
		/// </summary>
		public JanusCustomProperty(string name, object propertyValue)
			: this(null, name, propertyValue)
		{
		}
		
		internal JanusCustomProperty(JanusCustomPropertyCollection owner, string name, object propertyValue)
		{
			this.name = name;
			this.propertyValue = propertyValue;
			this.owner = owner;
		}

        internal JanusCustomPropertyCollection CustomProperties
        {
            get { return owner; }
            set { owner = value; }
        }

        /// <summary>
		/// Gets/sets the custom property name.
		/// </summary>
		public string Name
		{
			get { return name; }
			set
			{
				if(name != value)
				{
					if (owner != null) throw new InvalidOperationException("A bound custom property object can't be ranamed, because will broken the relation with the selected control. You must create a new instance of the JanusCustomProperty class and assign it to the Controls.CustomProperties collection");
					name = value;
				}
			}
		}

		/// <summary>
		/// Gets/sets the custom property value.
		/// </summary>
		public object Value
		{
			get { return propertyValue; }
			set { propertyValue = value; }
		}

		#region IXmlSupport Members

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			name = (string)JanusLayoutReader.GetPropertyValue(info, "Name", typeof(string), string.Empty);
			string type = (string)JanusLayoutReader.GetPropertyValue(info, "Value_Type", typeof(string), string.Empty);
			if (type == string.Empty)
			{
				this.propertyValue = JanusLayoutReader.GetPropertyValue(info, "Value", typeof(string), null);
			}
			else
			{
				this.propertyValue = JanusLayoutReader.GetPropertyValue(info, "Value", typeof(string), null);
				try
				{
					this.propertyValue = PropertyValue.ConvertValue((string)this.propertyValue, Type.GetType(type));
				}
				catch
				{
				}
			}
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter writer)
		{
			if (name != null && name.Length > 0)
				writer.AddValue("Name", name);
			if (propertyValue != null)
			{
				if (!(propertyValue is string))
					writer.AddValue("Value_Type", propertyValue.GetType().FullName);
				writer.AddValue("Value", propertyValue);
			}
		}

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return null; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}
		#endregion
	}
}
