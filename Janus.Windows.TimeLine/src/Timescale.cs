using System;
using System.Security.Permissions;
using System.Reflection;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Drawing.Design;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// Lets the designer configure the Timescale options.
    /// </summary>
    /// <remarks>
    /// This class defines the Timescale options in the <see cref="TimeLine"/> control.
    /// </remarks>
    [
    TypeConverter("System.ComponentModel.ExpandableObjectConverter")
    ]
	public class Timescale : IJanusXmlLayoutsSupport
	{
		TimeLine parentRef = null;
 
		Font defaultFont = null;
		TimeLineInterval defaultFormatIntervalValue = TimeLineInterval.Month;

		/// <summary>
		/// Defines the count value.
		/// </summary>
		private int countValue = 1;

		/// <summary>
		/// Custom format.
		/// </summary>
 		private string customFormat = "";

		/// <summary>
		/// Holds the format style object.
		/// </summary>
		private TimeLineFormatStyle formatStyleValue = null;

		/// <summary>
		/// Defines the font value.
		/// </summary>
		private Font fontValue = null;

		/// <summary>
		/// Defines the interval value.
		/// </summary>
		private TimeLineInterval intervalValue = TimeLineInterval.Month;

		/// <summary>
		/// Internal use, only.
		/// </summary>
		internal Timescale(TimeLine timeLine, Font defaultFont, TimeLineInterval defaultInterval)
		{
			// The default interval is kept separately so Interval serialization and reset compare
			// against it.
			this.parentRef = timeLine;
			this.defaultFont = defaultFont;
			this.defaultFormatIntervalValue = defaultInterval;
			this.intervalValue = defaultInterval;
		}

		/// <summary>
		/// Gets or sets the count of divisions represented by each timescale interval.
		/// </summary>
		[
		DefaultValue(1),
		Description("Specifies the frequency of unit labels on the timescale.")
		]
		public int Count
		{
			get { return this.countValue; }		
			set
			{ 
				// Counts below 1 are rejected. A valid count that the tier check refuses is rolled
				// back before throwing, so the property keeps its old value.
				if (value < 1)
                    throw new ArgumentException();
                //
				if (this.countValue != value)
				{
					int oldValue = this.countValue;
					this.countValue = value;
					if(CheckTimescaleTiers())
					{
						this.Invalidate();
					}
					else
					{
						this.countValue = oldValue;
						throw new ArgumentException("The timescale settings are not valid for the timescale tiers.");
					}
				}
			}
		}

		/// <summary>
		/// Gets or sets the strings used to parse dates.
		/// </summary>
		[
		DefaultValue(""),
		Description("Indicates the custom date-time format string for this timescale")
		]
		public string CustomFormat
		{
			get { return this.customFormat;	}
			set 
			{ 
				if (this.customFormat != value)
				{
					this.customFormat = value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating the format style used to display the timescale.
		/// </summary>
		[
		Description("Represents the TimeLineFormatStyle used to draw this Timescale in the TimeLine control."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public TimeLineFormatStyle FormatStyle
		{
			get 
			{
				// The style is created lazily, so the Serialize check that it is not null skips
				// one that was never read.
				if (this.formatStyleValue == null)
				{
					this.formatStyleValue = new TimeLineFormatStyle((ITimeLineOwner) parentRef, PredefinedStyle.None);						
				}
				return this.formatStyleValue;
			}
		}

		/// <summary>
		/// Gets or sets the font.
		/// </summary>
		[Description("Represents the font of the text displayed by the timescale.")]
		public Font Font
		{
			get 
			{
				// A null font falls back to the default given at construction; only an explicit
				// font is serialized.
				if (this.fontValue != null)
					return this.fontValue;
				return this.defaultFont;
			}
			set
			{
				if (this.fontValue != value)
				{
					this.fontValue = value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Determines whether the Font of this timescale tier should be serialized.
		/// </summary>
		/// <returns></returns>
		public bool ShouldSerializeFont()
		{
			return (this.fontValue != null);
		}

		/// <summary>
		/// Resets the Font.
		/// </summary>
		public void ResetFont()
		{
			this.Font = null;
		}

		/// <summary>
		/// Determines whether the value should be serialized or not.
		/// </summary>
		/// <returns></returns>
		public bool ShouldSerializeInterval()
		{
			return (this.intervalValue != this.defaultFormatIntervalValue);
		}

		/// <summary>
		/// Resets the value of the object.
		/// </summary>
		public void ResetInterval()
		{
			this.Interval = this.defaultFormatIntervalValue;
		}
		
		/// <summary>
		/// Gets or sets the timescale interval.
		/// </summary>
		[
		Localizable(true),
		Description("Specifies the time interval in which the timescale is divided.")
		]
		public TimeLineInterval Interval
		{
			get { return this.intervalValue; }		
			set
			{
				if (!Enum.IsDefined(typeof(TimeLineInterval), value))
					throw new InvalidEnumArgumentException();
				//
				if (this.intervalValue != value)
				{					
					// Like Count, the new interval is applied before the tier check sees it, and
					// it is restored if the check fails.
					TimeLineInterval oldValue = this.intervalValue;
					this.intervalValue = value;
					if(CheckTimescaleTiers())
					{
						this.Invalidate();
					}
					else
					{
						this.intervalValue = oldValue;
						throw new ArgumentException("The timescale settings are not valid for the timescale tiers.");
					}
				}
			}
		}

		private bool newSchedule = false;

        internal bool NewSchedule
		{
			get { return this.newSchedule; }
			set { this.newSchedule = value; }
		}

		private Rectangle rectValue = Rectangle.Empty;

		internal Rectangle Bounds
		{
			get { return this.rectValue; }
			set { this.rectValue = value; }
		}

		private int heightValue = 0;

		/// <summary>
		/// The height the TimeLine gives the tier from its font (0 while the tier is not shown).
		/// </summary>
		internal int Height
		{
			get { return this.heightValue; }
			set { this.heightValue = value; }
		}

		private bool focusedValue = false;

		/// <summary>
		/// Set while the TimeLine's focus zone is this tier's scale.
		/// </summary>
		internal bool Focused
		{
			get { return this.focusedValue; }
			set { this.focusedValue = value; }
		}

		private int startPositionValue = 0;

        internal int StartPosition
		{
			get { return this.startPositionValue; }
			set { this.startPositionValue = value; }
		}

		private bool plusYear = true;

        internal bool PlusYear
		{
			get { return this.plusYear; }
			// The setter stores the given value.
			set { this.plusYear = value; }
		}

		private void Invalidate()
		{
			newSchedule = true;
			if (parentRef != null)
				parentRef.InvalidateLayout();
		}

		private bool CheckTimescaleTiers()
		{
			// With no parent, any setting passes the check.
			return (parentRef == null || parentRef.ValidateTimescales(parentRef.TimescaleTiers));
		}	

		int tweakCount = 1;
		TimeLineInterval tweakInterval;

        /// <summary>
        /// Holds a copy of Count and Interval that RestoreTweakValues writes back directly, with no
        /// tier check or repaint.
        /// </summary>
        internal void SaveTweakValues()
        {
            this.tweakCount = this.countValue;
            tweakInterval = this.intervalValue;
        }

        internal void RestoreTweakValues()
        {
            this.countValue = tweakCount;
            this.intervalValue = tweakInterval;
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get { return false; }
        }

        // Uses by janus serializer.
        string IJanusXmlLayoutsSupport.Identifier
        {
            get { return null; }
        }

		/// <summary>
		/// Serializes the component to XML.
		/// </summary>
		/// <param name="info">The layout writer.</param>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (countValue != 1)
				info.AddValue("Count", countValue);
			if (customFormat.Length > 0)
				info.AddValue("CustomFormat", customFormat);
			if (fontValue != null)
				info.AddValue("Font", fontValue);
			if (intervalValue != defaultFormatIntervalValue)
				info.AddValue("Interval", intervalValue);
			if (formatStyleValue != null && formatStyleValue.ShouldSerialize())
				info.AddValue("FormatLabelStyle", formatStyleValue);
		}

		/// <summary>
		/// Count and Interval are read into the fields directly, skipping the range and tier checks
		/// in their setters.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			this.countValue = (int) JanusLayoutReader.GetPropertyValue(info, "Count", typeof(int), 1);
			this.customFormat = (string) JanusLayoutReader.GetPropertyValue(info, "CustomFormat", typeof(string), "");

			// Font.
			object objFont = JanusLayoutReader.GetPropertyValue(info, "Font", typeof(Font), null);
			fontValue = objFont != null ? (Font) objFont : null;

            // Interval.
            intervalValue = (TimeLineInterval)JanusLayoutReader.GetPropertyValue(info, "Interval", typeof(TimeLineInterval), defaultFormatIntervalValue);

			info.DeserializeObject("FormatLabelStyle", FormatStyle);			
		}

        internal bool ShouldSerialize()
        {
            if (countValue != 1)
                return true;
            if (customFormat.Length > 0)
                return true;
            if (fontValue != null)
                return true;
            if (intervalValue != defaultFormatIntervalValue)
                return true;
            if (formatStyleValue != null && formatStyleValue.ShouldSerialize())
                return true;
            return false;
        }
	}
}
