/*
 * Saves and restores the schedule control's state through the Janus layout reader and writer. The
 * internal Layout(reader, mode) and Layout(writer, mode) pair use PersistenceMode flags to choose
 * sections: fields, owners, stored filters, filter condition, format conditions, image list,
 * appearance properties, other properties and dates. Data-binding member names and working hours
 * are handled outside those flags, so they are read in every mode and written whenever they hold a
 * non-default value. When reading, most sections get a fresh collection whether or not an entry
 * was saved, so empty collections that the writer skips come back as empty collections.
 */
using System;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using Janus.Windows.Schedule;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	public partial class Schedule
	{
		/// <summary>
		/// Restores the appearance section. Each property falls back to the given default when the
		/// reader has no entry, and each named format style is handed to the three-argument Layout
		/// overload.
		/// </summary>
		void Layout(JanusLayoutReader reader)
		{
			Layout(reader,"AllDayAreaBackgroundStyle", this.allDayAreaBackgroundStyle);
			Layout(reader,"AlternatingHourBackgroundStyle", this.alternatingHourBackgroundStyle);
			Layout(reader,"AlternatingMonthDaysFormatStyle", this.alternatingMonthDaysFormatStyle);
			Layout(reader,"AlternatingWorkingHourBackgroundStyle", this.alternatingWorkingHourBackgroundStyle);
			// Visual style areas and the tooltip style are filled by name through the reader
			// instead of the three-argument overload.
			reader.DeserializeObject("VisualStyleAreas", this.VisualStyleAreas);
			this.appointmentOutLineColor = (Color)JanusLayoutReader.GetPropertyValue(reader, "AppointmentOutLineColor", typeof(Color), SystemColors.WindowFrame);
			Layout(reader,"AppointmentsFormatStyle", this.appointmentsFormatStyle);
			this.BackColor = (Color)JanusLayoutReader.GetPropertyValue(reader, "BackColor", typeof(Color), SystemColors.Window);
			this.blendColor = (Color)JanusLayoutReader.GetPropertyValue(reader, "BlendColor", typeof(Color), SystemColors.Window);
			// A missing DayFont entry stores null here. MonthFont and the week font below do the
			// same.
			this.dayFont = (Font)JanusLayoutReader.GetPropertyValue(reader, "DayFont", typeof(Font), null);
			this.FlatBorderColor = (Color)JanusLayoutReader.GetPropertyValue(reader, "FlatBorderColor", typeof(Color), SystemColors.ControlDark);
			this.gridColor = (Color)JanusLayoutReader.GetPropertyValue(reader, "GridLineColor", typeof(Color), Color.Empty);
			Layout(reader,"HeadersFormatStyle", this.headersFormatStyle);
			Layout(reader,"HourBackgroundStyle", this.hourBackgroundStyle);
			Layout(reader,"MonthDaysFormatStyle", this.monthDaysFormatStyle);
			this.monthFont = (Font)JanusLayoutReader.GetPropertyValue(reader, "MonthFont", typeof(Font), null);
			reader.DeserializeObject("ToolTipFormatStyle", this.ToolTipFormatStyle);
			Layout(reader,"ᒼᓎᓕᓎᓌᓝᓎᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ", this.selectedFormatStyle);
			Layout(reader,"ᒼᓎᓕᓎᓌᓝᓎᓍᒲᓗᓊᓌᓝᓒᓟᓎᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ", this.selectedInactiveFormatStyle);
			Layout(reader,"ᒽᓒᓖᓎᒷᓊᓟᓒᓐᓊᓝᓘᓛᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ", this.timeNavigatorFormatStyle);
			Layout(reader,"ᓀᓎᓎᓔᒭᓊᓢᓜᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒼᓝᓢᓕᓎ", this.weekDaysBackgroundStyle);
			this.weekFont = (Font)JanusLayoutReader.GetPropertyValue(reader, "ᓀᓎᓎᓔᒯᓘᓗᓝ", typeof(Font), null);
			Layout(reader,"ᓀᓘᓛᓔᓒᓗᓐᒱᓘᓞᓛᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒼᓝᓢᓕᓎ", this.workingHourBackgroundStyle);
			// The background alpha defaults to 255 when absent, paired with AlphaMode.Opaque on
			// the next line.
			this.defaultAlpha = (int)JanusLayoutReader.GetPropertyValue(reader, "BackgroundAlpha", typeof(int), 255);
			this.defaultAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader, "BackgroundAlphaMode", typeof(AlphaMode), AlphaMode.Opaque);
			this.defaultBackColorAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader, "BackColorBlendAlpha", typeof(AlphaMode), AlphaMode.Empty);
			this.defaultForeColorAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader, "BlendColorAlpha", typeof(AlphaMode), AlphaMode.Empty);
			this.BackgroundImage = (Image)JanusLayoutReader.GetPropertyValue(reader, "BackgroundImage", typeof(Image), null);
			this.backgroundImageDrawMode = (ImageDrawMode)JanusLayoutReader.GetPropertyValue(reader, "BackgroundImageDrawMode", typeof(ImageDrawMode), ImageDrawMode.Stretched);
			this.BorderStyle = (BorderStyle)JanusLayoutReader.GetPropertyValue(reader, "BorderStyle", typeof(BorderStyle), Janus.Windows.Schedule.BorderStyle.SunkenLight3D);
			this.clockStyle = (ClockStyle)JanusLayoutReader.GetPropertyValue(reader, "ClockStyle", typeof(ClockStyle), Janus.Windows.Schedule.ClockStyle.Enhanced);
			this.flatBorderAlpha = (float)JanusLayoutReader.GetPropertyValue(reader, "FlatBorderAlpha", typeof(float), 0f);
			this.appearance = (Appearance)JanusLayoutReader.GetPropertyValue(reader, "Appearance", typeof(Appearance), Appearance.Light3D);
			this.autoNavigate = (bool)JanusLayoutReader.GetPropertyValue(reader, "AutoNavigate", typeof(bool), true);
			this.showAllDayArea = (bool)JanusLayoutReader.GetPropertyValue(reader, "ColorDate", typeof(bool), true);
			this.ThemedAreas = (ThemedArea)JanusLayoutReader.GetPropertyValue(reader, "ThemedAreas", typeof(ThemedArea), ThemedArea.All);
			this.View = (ScheduleView)JanusLayoutReader.GetPropertyValue(reader, "View", typeof(ScheduleView), ScheduleView.DayView);
			// Font is assigned only when an entry exists. A layout saved without a font therefore
			// leaves the control's current font in place instead of assigning null.
			object font = JanusLayoutReader.GetPropertyValue(reader, "Font", typeof(Font), null);
			if (font != null)
			{
				this.Font = (Font)font;
			}
			// VisualStyle is set after the colors, fonts and modes above have been loaded.
			this.VisualStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(reader, "VisualStyle", typeof(VisualStyle), Janus.Windows.Schedule.VisualStyle.Standard);
			// The watermark is reset first, so when no WatermarkImage entry exists it stays in its
			// reset state rather than keeping the previous image.
			ResetWatermarkImage();
			reader.DeserializeObject("WatermarkImage", this.watermarkImage);
			// Raised once after every appearance value has been loaded, not once per property.
			OnAreaStyleChanged(EventArgs.Empty);
		}

		/// <summary>
		/// The restoringLayout flag stays raised for the whole restore and is cleared only after the working
		/// hours schema has been read.
		/// </summary>
		internal void Layout(JanusLayoutReader reader, PersistenceMode mode)
		{
			restoringLayout = true;
			
			PersistenceMode currentPersistenceMode = mode;
			// The data-binding members and the multi-owner flag are read before the mode is
			// checked, so every restore applies them. Each falls back to an empty string or false
			// when absent.
			this.StartTimeMember = (string)JanusLayoutReader.GetPropertyValue(reader, "StartTimeMember", typeof(string), string.Empty);
			this.EndTimeMember = (string)JanusLayoutReader.GetPropertyValue(reader, "EndTimeMember", typeof(string), string.Empty);
			this.TextMember = (string)JanusLayoutReader.GetPropertyValue(reader, "TextMember", typeof(string), string.Empty);
			this.OwnerMember = (string)JanusLayoutReader.GetPropertyValue(reader, "OwnerMember", typeof(string), string.Empty);
			this.MultiOwner = (bool)JanusLayoutReader.GetPropertyValue(reader, "ShowMultiOwnerList", typeof(bool), false);

			// All section flags start true. This is the PersistenceMode.Layout case, where no flag
			// test is done.
			bool donLoadFields = true;
			bool donLoadImageList = true;
			bool donLoadFormatConditions = true;
			bool donLoadProempty = true;
			bool donLoadOproempty = true;
			bool donLoadStoredFilter = true;
			bool donLoxDate = true;
			bool donLoadFilterCondition = true;
			bool donLoadOwners = true;
			
			// PersistenceMode.Layout restores every section. Any other mode restores only the
			// sections whose flags are set, owners included.
			if (currentPersistenceMode != PersistenceMode.Layout)
			{
				// Each flag is the bitwise test of one mode bit. For example, mode = Fields |
				// Owners restores only fields and owners here, plus the member names read above
				// and the working hours read at the end.
				donLoadFields = ((currentPersistenceMode & PersistenceMode.Fields) != 0);
				donLoadImageList = (currentPersistenceMode & PersistenceMode.InternalImageList) != 0;
				donLoadFormatConditions = ((currentPersistenceMode & PersistenceMode.FormatConditions) != 0);
				donLoadProempty = (currentPersistenceMode & PersistenceMode.AppearanceProperties) != 0;
				donLoadOproempty = ((currentPersistenceMode & PersistenceMode.OtherProperties) != 0);
				donLoadStoredFilter = ((currentPersistenceMode & PersistenceMode.StoredFilters) != 0);
				donLoxDate = (currentPersistenceMode & PersistenceMode.Dates) != 0;
				donLoadFilterCondition = (currentPersistenceMode & PersistenceMode.FilterCondition) != 0;
				donLoadOwners = (currentPersistenceMode & PersistenceMode.Owners) != 0;
			}
			
			if (donLoadFields)
			{
				PropertyValue myFieldsValue = reader["Fields"];
				// A new collection replaces the old one before the entry is checked. A layout
				// without a Fields entry therefore clears any existing fields.
				this.fields = new ScheduleFieldCollection(this);
				if (myFieldsValue != null)
				{
					myFieldsValue.DeserializeObject(this.fields);

				}
			}
			if (donLoadOwners)
			{
				PropertyValue myOwnersvalue = reader["Owners"];
				// Owners follow the same replace-then-fill rule. RefreshOwners(true) runs even
				// when no owners were saved.
				this.owners = new ScheduleAppointmentOwnerCollection(this);
				if (myOwnersvalue != null)
				{
					myOwnersvalue.DeserializeObject(this.owners);
				}				
				this.RefreshOwners(true);
			}

			if (donLoadStoredFilter)
			{
				PropertyValue myOwnersvalue = reader["StoredFilters"];
				// The collection is filled by name through the reader, not through the
				// PropertyValue fetched just above, which serves only as the presence check.
				this.storedFilters = new ScheduleStoredFilterCollection(this);
				if (myOwnersvalue != null)
				{
					reader.DeserializeObject("StoredFilters", this.storedFilters);
				}
			}

			if (donLoadFilterCondition)
			{
				PropertyValue propertyValue = reader["FilterCondition"];
				if (propertyValue != null)
				{
					// The owner link is set before deserializing, and ResolveResolution runs only
					// after the condition's contents are loaded.
					this.filterCondition = new ScheduleFilterCondition();
					this.filterCondition.FilterCondition.owner = this;
					propertyValue.DeserializeObject((ScheduleFilterCondition)this.filterCondition);
					ResolveResolution();
				}
				else
				{
					// When no explicit condition was saved, the first stored filter that reports
					// itself selected becomes the active filter. If none is selected, filterCondition keeps
					// its previous value.
					foreach (ScheduleStoredFilter filter in this.storedFilters)
					{
						// This loop uses whatever storedFilters holds at this point. That is the
						// freshly restored collection when StoredFilters was part of the mode, and
						// the existing collection otherwise.
						if (filter.Applied)
						{
							this.filterCondition = filter;
							break;
						}
					}
				}
			}

			PropertyValue applyToEverything;
			if (donLoadFormatConditions)
			{
				applyToEverything = reader["FormatConditions"];
				// The collection is replaced even when no FormatConditions entry exists, leaving
				// the schedule with no format conditions.
				this.formatConditions = new ScheduleFormatConditionCollection(this);
				if (applyToEverything != null)
				{
					applyToEverything.DeserializeObject(this.formatConditions);
				}
			}

			if (donLoadImageList)
			{
				this.ReadImageList(reader);
			}

			if (donLoadProempty)
			{
				// Appearance properties use the single-argument overload above. Other properties
				// go through LoadLayoutReader.
				this.Layout(reader);
			}
			
			if (donLoadOproempty)
			{
				this.LoadLayoutReader(reader);
			}

			if (donLoxDate)
			{
				// Unlike the other sections, dates are replaced only when a Dates entry exists.
				// Otherwise the current dates are kept.
				applyToEverything = reader["Dates"];
				if(applyToEverything!=null)
				{
					this.dates = new DateCollection(this);
					reader.DeserializeObject("Dates", this.dates);
				}
			}
            // Working hours are read regardless of mode. A fresh range collection is always
            // created, so a layout without WorkingHours leaves no ranges.
            PropertyValue workingHoursValue = reader["WorkingHours"];
            this.hourRanges = new ScheduleHourRangeCollection(this);
            if (workingHoursValue != null)
            {
                workingHoursValue.DeserializeObject(this.hourRanges);
            }
            
			// The schema is built over the range collection just created. It must be constructed
			// after the ranges and deserialized after this point so both refer to the same
			// collection.
			this.workingHoursSchema = new WorkingHoursSchema(this, this.hourRanges);
			
			applyToEverything = reader["WorkingHoursSchema"];
			if (applyToEverything != null)
			{
				applyToEverything.DeserializeObject(this.workingHoursSchema);
			}
			
			restoringLayout = false;
		}

		/// <summary>
		/// Each Write helper skips an empty collection. On read, a missing entry still produces an
		/// empty collection for Fields, Owners, StoredFilters and FormatConditions.
		/// </summary>
		void WriteFields(JanusLayoutWriter writer)
		{
			if (this.fields.Count > 0)
			{
				writer.AddValue("Fields", this.fields);
			}
		}

		void WriteOwners(JanusLayoutWriter writer)
		{
			if (this.owners.Count > 0)
			{
				writer.AddValue("Owners", this.owners);
			}
		}
		
		void WriteDates(JanusLayoutWriter writer)
		{
			if (this.dates.Count > 0)
			{
				writer.AddValue("Dates", this.dates);
			}
		}

		void WriteStoredFilters(JanusLayoutWriter writer)
		{
			if (this.storedFilters.Count > 0)
			{
				writer.AddValue("StoredFilters", this.storedFilters);
			}
		}

		void WriteFilterCondition(JanusLayoutWriter writer)
		{
			// Only an explicit ScheduleFilterCondition is written. A selected stored filter held
			// in filterCondition is restored through its selection state instead.
			if (this.filterCondition != null && this.filterCondition is ScheduleFilterCondition)
			{
				writer.AddValue("FilterCondition", this.filterCondition);
			}
		}

		void WriteFormatConditions(JanusLayoutWriter writer)
		{
			if (this.formatConditions.Count > 0)
			{
				writer.AddValue("FormatConditions", this.formatConditions);
			}
		}

		/// <summary>
		/// Writes the sections selected by mode bits. Unlike the reader, PersistenceMode.Layout
		/// gets no special case here; each section's own flag bit decides whether it is written.
		/// </summary>
		internal void Layout(JanusLayoutWriter writer, PersistenceMode mode)
		{
			if ((mode & PersistenceMode.Fields) != 0)
			{
				this.WriteFields(writer);
			}
			
			if ((mode & PersistenceMode.Owners) != 0)
			{
				this.WriteOwners(writer);
			}
			
			if ((mode & PersistenceMode.FormatConditions) != 0)
			{
				this.WriteFormatConditions(writer);
			}

			if ((mode & PersistenceMode.StoredFilters) != 0)
			{
				this.WriteStoredFilters(writer);
			}
			if ((mode & PersistenceMode.FilterCondition) != 0)
			{
				this.WriteFilterCondition(writer);
			}
			if ((mode & PersistenceMode.InternalImageList) != 0)
			{
				this.WriteImageList(writer);
			}
			
			// Dates are written only in DayView with more than one date. For example, a single
			// selected date in DayView writes nothing, and on read the existing dates are then
			// kept because no Dates entry exists.
			if ((mode & PersistenceMode.Dates) != 0 && this.View == ScheduleView.DayView && this.dates.Count > 1)
			{
				this.WriteDates(writer);
			}
			if ((mode & PersistenceMode.AppearanceProperties) != 0)
			{
				// The appearance section is written through ReadFormatStyles, which the reader
				// pairs with the single-argument Layout overload.
				this.ReadFormatStyles(writer);
			}
			if ((mode & PersistenceMode.OtherProperties) != 0)
			{
				this.SaveToWriter(writer);
			}
			
			// Member names are written outside any mode check, matching the reader, which reads
			// them in every mode. Empty names are omitted because the reader's default is already
			// an empty string.
			if (this.StartTimeMember != string.Empty)
			{
				writer.AddValue("StartTimeMember", this.StartTimeMember);
			}
			if (this.EndTimeMember != string.Empty)
			{
				writer.AddValue("EndTimeMember", this.EndTimeMember);
			}
			if (this.TextMember != string.Empty)
			{
				writer.AddValue("TextMember", this.TextMember);
			}
			if (this.OwnerMember != string.Empty)
			{
				writer.AddValue("OwnerMember", this.OwnerMember);
			}
			// Only a true value is written. A missing entry reads back as false.
			if (this.multiOwner)
			{
				writer.AddValue("ShowMultiOwnerList", this.multiOwner); 
			}
			
			// The schema is written only when it reports that it should be serialized. The reader
			// then builds a schema over the restored ranges without deserializing it.
			if (this.workingHoursSchema.ShouldSerialize())
			{
				writer.AddValue("WorkingHoursSchema", this.workingHoursSchema); 
			}
		}

		/// <summary>
		/// Always replaces the internal image list with a new one. Each property falls back to the
		/// new list's own initial value when its entry is missing.
		/// </summary>
		void ReadImageList(JanusLayoutReader reader)
		{
			if (this.internalImageList != null)
			{
				this.internalImageList = null;
			}
			this.internalImageList = new ImageList();
			this.internalImageList.ColorDepth = (ColorDepth)JanusLayoutReader.GetPropertyValue(reader, "ImageListColorDepth", typeof(ColorDepth), this.internalImageList.ColorDepth);
			this.internalImageList.ImageSize = (System.Drawing.Size)JanusLayoutReader.GetPropertyValue(reader, "ImageListSize", typeof(System.Drawing.Size), this.internalImageList.ImageSize);
			// ImageListImageStream carries the images themselves. ColorDepth and ImageSize are
			// assigned on the lines above, before the stream.
			this.internalImageList.ImageStream = (ImageListStreamer)JanusLayoutReader.GetPropertyValue(reader, "ImageListImageStream", typeof(ImageListStreamer), this.internalImageList.ImageStream);
			this.internalImageList.TransparentColor = (Color)JanusLayoutReader.GetPropertyValue(reader, "ImageListTransparentColor", typeof(Color), this.internalImageList.TransparentColor);
		}

		void WriteImageList(JanusLayoutWriter writer)
		{
			// Nothing is written for a null or empty list. On read, that still yields a new, empty
			// image list with default settings.
			if (this.internalImageList != null && this.internalImageList.Images.Count > 0)
			{
				writer.AddValue("ImageListColorDepth", this.internalImageList.ColorDepth);
				writer.AddValue("ImageListSize", this.internalImageList.ImageSize);
				writer.AddValue("ImageListImageStream", this.internalImageList.ImageStream);
				writer.AddValue("ImageListTransparentColor", this.internalImageList.TransparentColor);
			}
		}
	}
}
