/*
 * Saves and restores the TimeLine control's behavior and appearance settings through a Janus
 * layout writer and reader. Each Save method writes an entry only when its value differs from a
 * default. Where that test compares with a constant, the matching Load method passes the same
 * constant as its fallback, so a value left out on save comes back unchanged on load. For every
 * value both read and written here, the load call and the save call pass the same argument to b.a.
 * The timescale tiers are rebuilt from constructor defaults and then filled from their entries,
 * while format styles and a few other objects are filled in place.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Globalization;
using System.Resources;
using System.Windows.Forms;
using System.Xml.Serialization;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine.Design;

namespace Janus.Windows.TimeLine
{
    public partial class TimeLine : ScrollableBase, ITimeLineOwner, IHourRangeOwner, IDropListOwner, ITimeLineFieldOwner, ISupportInitialize, IJanusXmlLayoutsSupport,
        IJanusControl, IJanusFieldOwner, ITextBoxOwner
    {

        /// <summary>
        /// Reads every behavior value from the reader, each with a fallback. Most values go
        /// straight into backing fields. MouseWheelBehavior, VerticalScrollBar and TimescaleTiers
        /// are assigned through their properties, so whatever their setters do runs partway through
        /// the load, while layoutApplied is still false. The three timescale tiers are replaced
        /// with new objects on every call, whether or not the layout holds entries for them.
        /// </summary>
        private void LoadBehaviorLayout(JanusLayoutReader reader)
        {
            // layoutApplied stays false while the values below are read and is set back to true only at the
            // end. If a read throws, it is left false.
            this.layoutApplied = false;
            // GetPropertyValue returns an object, so each result is cast to the field's type. The
            // last argument is the fallback, and it matches the value SaveBehaviorLayout compares
            // against before writing; here that is true.
            this.acceptsTab = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒪᓌᓌᓎᓙᓝᓜᒽᓊᓋ"), typeof(bool), true);
            this.allowEdit =
                (bool)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒪᓕᓕᓘᓠᒮᓍᓒᓝ"), typeof(bool),
                    true);
            // Falls back to AllowItemDrag.All, the only value SaveBehaviorLayout leaves unwritten.
            this.allowItemDrag = (AllowItemDrag) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒪᓕᓕᓘᓠᒲᓝᓎᓖᒭᓛᓊᓐ"),
                typeof(AllowItemDrag), Janus.Windows.TimeLine.AllowItemDrag.All);

            this.dropDownNavigator = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒭᓛᓘᓙᒭᓘᓠᓗᒷᓊᓟᓒᓐᓊᓝᓘᓛ"),
                typeof(bool), true);
            // Sunday is the fallback, and SaveBehaviorLayout writes firstDayOfWeek only when it is
            // another day.
            this.firstDayOfWeek = (DayOfWeek) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒯᓒᓛᓜᓝᒭᓊᓢᒸᓏᓀᓎᓎᓔ"), typeof(DayOfWeek),
                DayOfWeek.Sunday);
            this.hideSelection = (HideSelection) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒱᓒᓍᓎᒼᓎᓕᓎᓌᓝᓒᓘᓗ"),
                typeof(HideSelection), Janus.Windows.TimeLine.HideSelection.HighlightInactive);
            this.imageSource =
                (ImageSource)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒲᓖᓊᓐᓎᒼᓘᓞᓛᓌᓎ"), typeof(ImageSource),
                    Janus.Windows.TimeLine.ImageSource.ExternalImageList);
            // Both tooltip strings fall back to string.Empty. SaveBehaviorLayout's != test on
            // strings compares contents, so an empty string is never written and comes back as
            // empty.
            this.itemToolTipMember = (string) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒲᓝᓎᓖᓜᒹᓛᓎᓏᓒᓡ"), typeof(string),
                string.Empty);
            this.itemToolTipFormat = (string) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒲᓝᓎᓖᓜᒼᓞᓏᓏᓒᓡ"), typeof(string),
                string.Empty);
            // The fallback range runs from one month after DateTime.MinValue to one year before
            // DateTime.MaxValue. Whether the dates are saved is decided by ShouldSerializeMinDate
            // and ShouldSerializeMaxDate, not by comparing with these fallbacks.
            this.minDate =
                (DateTime)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒶᓒᓗᒭᓊᓝᓎ"), typeof(DateTime),
                    DateTime.MinValue.AddMonths(1));
            this.maxDate = (DateTime) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒶᓊᓡᒭᓊᓝᓎ"), typeof(DateTime),
                DateTime.MaxValue.AddYears(-1));
            this.forceDropOnIntervals = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒯᓘᓛᓌᓎᒭᓛᓘᓙᒸᓗᒲᓗᓝᓎᓛᓟᓊᓕᓜ"),
                typeof(bool), true);
            // Assigned through the property rather than the field, unlike most values in this
            // method, so the property setter runs during the load.
            this.MouseWheelBehavior =
                (MouseWheelBehavior)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒶᓘᓞᓜᓎᓀᓑᓎᓎᓕᒫᓎᓑᓊᓟᓒᓘᓛ"),
                    typeof(MouseWheelBehavior), Janus.Windows.TimeLine.MouseWheelBehavior.Automatic);
            // Also goes through the property; the fallback Automatic is the value
            // SaveBehaviorLayout skips.
            this.VerticalScrollBar =
                (Janus.Windows.TimeLine.VerticalScrollBar)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒿᓎᓛᓝᓒᓌᓊᓕᒼᓌᓛᓘᓕᓕᒫᓊᓛ"),
                    typeof(Janus.Windows.TimeLine.VerticalScrollBar),
                    Janus.Windows.TimeLine.VerticalScrollBar.Automatic);
            this.calendarWeekRule =
                (CalendarWeekRule)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓎᓎᓔᒻᓞᓕᓎ"), typeof(CalendarWeekRule),
                    CalendarWeekRule.FirstDay);
            // The fallback text and the value SaveBehaviorLayout compares yearText against come
            // from the same b.a argument. The text is therefore written only when it differs from
            // that fallback. weekText below works the same way with its own argument.
            this.yearText = (string) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓂᓎᓊᓛᒽᓎᓡᓝ"), typeof(string),
                global::b.a("ᓂᓎᓊᓛ"));
            this.weekText = (string) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓎᓎᓔᒽᓎᓡᓝ"), typeof(string),
                global::b.a("ᓀᓎᓎᓔ"));
            this.showWeekNumbers = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒼᓑᓘᓠᓀᓎᓎᓔᒷᓞᓖᓋᓎᓛᓜ"), typeof(bool),
                false);
            this.itemToolTip =
                (ItemToolTip)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒲᓝᓎᓖᒽᓘᓘᓕᒽᓒᓙ"), typeof(ItemToolTip),
                    Janus.Windows.TimeLine.ItemToolTip.UseToolTipText);
            // Set through the property before the tiers are rebuilt below; TwoTiers is both the
            // fallback and the unsaved value.
            this.TimescaleTiers =
                (TimescaleTiers)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒽᓒᓖᓎᓜᓌᓊᓕᓎᒽᓒᓎᓛᓜ"),
                    typeof(TimescaleTiers), Janus.Windows.TimeLine.TimescaleTiers.TwoTiers);
            // Each tier is first built by the Timescale constructor with an 8-point font and its
            // own interval: Day for the bottom tier, Week for the middle and Month for the top.
            // Each call creates a separate Font object.
            this.bottomTier = new Timescale(this, new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 8f), TimeLineInterval.Day);
            // The null check covers a layout with no entry for this tier, which is what
            // SaveBehaviorLayout produces when the tier's ShouldSerialize returns false. In that
            // case the freshly constructed tier is kept as it is.
            PropertyValue propertyValue = reader[global::b.a("ᒫᓘᓝᓝᓘᓖᒽᓒᓎᓛ")];
            if (propertyValue != null)
                propertyValue.DeserializeObject(this.bottomTier);

            // Same pattern as the bottom tier, with a Week interval and its own entry name.
            this.middleTier = new Timescale(this, new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 8f), TimeLineInterval.Week);
            propertyValue = reader[global::b.a("ᒶᓒᓍᓍᓕᓎᒽᓒᓎᓛ")];
            if (propertyValue != null)
                propertyValue.DeserializeObject(this.middleTier);

            // Same pattern again for the top tier, with a Month interval.
            this.topTier = new Timescale(this, new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 8f), TimeLineInterval.Month);
            propertyValue = reader[global::b.a("ᒽᓘᓙᒽᓒᓎᓛ")];
            if (propertyValue != null)
                propertyValue.DeserializeObject(this.topTier);

            // InvalidateLayout is called only after all three timescales have been replaced, and before the
            // remaining values are read.
            this.InvalidateLayout();
            // Working hours fall back to 8:00 and 17:00 as TimeSpans from midnight.
            // SaveBehaviorLayout writes them only when ShouldSerializeWorkStartTime or
            // ShouldSerializeWorkEndTime returns true.
            this.dayStart =
                (TimeSpan)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓘᓛᓔᒼᓝᓊᓛᓝᒽᓒᓖᓎ"), typeof(TimeSpan),
                    new TimeSpan(8, 0, 0));
            this.dayEnd =
                (TimeSpan)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓘᓛᓔᒮᓗᓍᒽᓒᓖᓎ"), typeof(TimeSpan),
                    new TimeSpan(17, 0, 0));
            // ORing the DayOfWeek values Monday (1) through Friday (5) gives 7. SaveBehaviorLayout
            // builds the identical expression, so a change to one must be made to both, or the
            // default would be written and then read back differently.
            DayOfWeek defaultValue = DayOfWeek.Monday | DayOfWeek.Tuesday | DayOfWeek.Wednesday | DayOfWeek.Thursday |
                                     DayOfWeek.Friday;
            this.workWeekStart =
                (DayOfWeek)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓘᓛᓔᓀᓎᓎᓔ"), typeof(DayOfWeek),
                    defaultValue);
            // An int fallback of 5000. SaveBehaviorLayout skips writing only that exact value.
            this.toolTipDelay =
                (int)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒽᓘᓘᓕᒽᓒᓙᒭᓎᓕᓊᓢ"), typeof(int), 5000);
            this.allowExpandRowHeader =
                (bool)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒪᓕᓕᓘᓠᒮᓡᓙᓊᓗᓍᒻᓘᓠᒱᓎᓊᓍᓎᓛ"),
                    typeof(bool), true);
            this.groupMode =
                (GroupMode)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᒰᓛᓘᓞᓙᒶᓘᓍᓎ"), typeof(GroupMode),
                    Janus.Windows.TimeLine.GroupMode.Default);
            // A fallback width of 120, the value SaveBehaviorLayout leaves out.
            this.rowHeaderWidth =
                (int)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᓀᓒᓍᓝᓑ"), typeof(int),
                    120);
            this.showLastGroupAsRowHeader =
                (bool)
                JanusLayoutReader.GetPropertyValue(reader,
                    global::b.a("ᒼᓑᓘᓠᒵᓊᓜᓝᒰᓛᓘᓞᓙᒪᓜᒻᓘᓠᒱᓎᓊᓍᓎᓛ"), typeof(bool), false);
            // Falls back to true. SaveBehaviorLayout writes this value only when it is false.
            this.allowMultiSelect =
                (bool)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒶᓞᓕᓝᓒᒼᓎᓕᓎᓌᓝ"), typeof(bool), true);
            // Reached only if every read above completed without throwing, so a true value marks a
            // fully applied behavior layout.
            this.layoutApplied = true;
        }

        /// <summary>
        /// Writes each behavior value only when it differs from its default, so a control left at
        /// its defaults produces no entries here. Some tests read a property while writing the
        /// backing field: AcceptsTab, AllowItemDrag, DropDownNavigator, AllowEdit and ItemToolTip.
        /// The writes come in a different order from the reads in LoadBehaviorLayout, which finds
        /// each entry by its name.
        /// </summary>
        private void SaveBehaviorLayout(JanusLayoutWriter writer)
        {
            // For a bool, != true is the same as a plain negation, so acceptsTab is written only
            // when it is false.
            if (this.AcceptsTab != true)
                writer.AddValue(global::b.a("ᒪᓌᓌᓎᓙᓝᓜᒽᓊᓋ"), this.acceptsTab);
            if (this.AllowItemDrag != Janus.Windows.TimeLine.AllowItemDrag.All)
                writer.AddValue(global::b.a("ᒪᓕᓕᓘᓠᒲᓝᓎᓖᒭᓛᓊᓐ"), this.allowItemDrag);
            if (this.DropDownNavigator != true)
                writer.AddValue(global::b.a("ᒭᓛᓘᓙᒭᓘᓠᓗᒷᓊᓟᓒᓐᓊᓝᓘᓛ"), this.dropDownNavigator);
            if (this.AllowEdit != true)
                writer.AddValue(global::b.a("ᒪᓕᓕᓘᓠᒮᓍᓒᓝ"), this.allowEdit);
            if (this.firstDayOfWeek != DayOfWeek.Sunday)
                writer.AddValue(global::b.a("ᒯᓒᓛᓜᓝᒭᓊᓢᒸᓏᓀᓎᓎᓔ"), this.firstDayOfWeek);
            if (this.hideSelection != Janus.Windows.TimeLine.HideSelection.HighlightInactive)
                writer.AddValue(global::b.a("ᒱᓒᓍᓎᒼᓎᓕᓎᓌᓝᓒᓘᓗ"), this.hideSelection);
            if (this.imageSource != Janus.Windows.TimeLine.ImageSource.ExternalImageList)
                writer.AddValue(global::b.a("ᒲᓖᓊᓐᓎᒼᓘᓞᓛᓌᓎ"), this.imageSource);
            // string inequality compares contents, so any non-empty member name is written.
            if (this.itemToolTipMember != string.Empty)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒹᓛᓎᓏᓒᓡ"), this.itemToolTipMember);
            if (this.itemToolTipFormat != string.Empty)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒼᓞᓏᓏᓒᓡ"), this.itemToolTipFormat);
            // The date limits use ShouldSerialize methods instead of a constant comparison, unlike
            // most neighbouring values.
            if (this.ShouldSerializeMinDate() != false)
                writer.AddValue(global::b.a("ᒶᓒᓗᒭᓊᓝᓎ"), this.minDate);
            if (this.ShouldSerializeMaxDate() != false)
                writer.AddValue(global::b.a("ᒶᓊᓡᒭᓊᓝᓎ"), this.maxDate);
            // Compared and written through the property, which matches the property assignment in
            // LoadBehaviorLayout.
            if (this.MouseWheelBehavior != Janus.Windows.TimeLine.MouseWheelBehavior.Automatic)
                writer.AddValue(global::b.a("ᒶᓘᓞᓜᓎᓀᓑᓎᓎᓕᒫᓎᓑᓊᓟᓒᓘᓛ"), this.MouseWheelBehavior);
            if (this.VerticalScrollBar != Janus.Windows.TimeLine.VerticalScrollBar.Automatic)
                writer.AddValue(global::b.a("ᒿᓎᓛᓝᓒᓌᓊᓕᒼᓌᓛᓘᓕᓕᒫᓊᓛ"), this.VerticalScrollBar);
            if (this.calendarWeekRule != CalendarWeekRule.FirstDay)
                writer.AddValue(global::b.a("ᓀᓎᓎᓔᒻᓞᓕᓎ"), this.calendarWeekRule);
            if (this.yearText != global::b.a("ᓂᓎᓊᓛ"))
                writer.AddValue(global::b.a("ᓂᓎᓊᓛᒽᓎᓡᓝ"), this.yearText);
            if (this.weekText != global::b.a("ᓀᓎᓎᓔ"))
                writer.AddValue(global::b.a("ᓀᓎᓎᓔᒽᓎᓡᓝ"), this.weekText);
            if (this.showWeekNumbers != false)
                writer.AddValue(global::b.a("ᒼᓑᓘᓠᓀᓎᓎᓔᒷᓞᓖᓋᓎᓛᓜ"), this.showWeekNumbers);
            if (this.forceDropOnIntervals != true)
                writer.AddValue(global::b.a("ᒯᓘᓛᓌᓎᒭᓛᓘᓙᒸᓗᒲᓗᓝᓎᓛᓟᓊᓕᓜ"), this.forceDropOnIntervals);
            // Tested and written from the field, while LoadBehaviorLayout restores it through the
            // TimescaleTiers property.
            if (this.timescaleTiers != Janus.Windows.TimeLine.TimescaleTiers.TwoTiers)
                writer.AddValue(global::b.a("ᒽᓒᓖᓎᓜᓌᓊᓕᓎᒽᓒᓎᓛᓜ"), this.timescaleTiers);
            // A timescale is written only when its ShouldSerialize returns true. Otherwise loading rebuilds it
            // from the constructor defaults.
            if (this.bottomTier.ShouldSerialize() != false)
                writer.AddValue(global::b.a("ᒫᓘᓝᓝᓘᓖᒽᓒᓎᓛ"), this.bottomTier);
            if (this.middleTier.ShouldSerialize() != false)
                writer.AddValue(global::b.a("ᒶᓒᓍᓍᓕᓎᒽᓒᓎᓛ"), this.middleTier);
            if (this.topTier.ShouldSerialize() != false)
                writer.AddValue(global::b.a("ᒽᓘᓙᒽᓒᓎᓛ"), this.topTier);
            // Only the exact value 5000 is skipped; any other delay, including 0, is written.
            if (this.toolTipDelay != 5000)
                writer.AddValue(global::b.a("ᒽᓘᓘᓕᒽᓒᓙᒭᓎᓕᓊᓢ"), this.toolTipDelay);
            if (this.ItemToolTip !=
                Janus.Windows.TimeLine.ItemToolTip.UseToolTipText)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᒽᓘᓘᓕᒽᓒᓙ"), this.itemToolTip);
            // Writes the backing fields dayStart and dayEnd, under the names LoadBehaviorLayout
            // reads them from.
            if (this.ShouldSerializeWorkStartTime() != false)
                writer.AddValue(global::b.a("ᓀᓘᓛᓔᒼᓝᓊᓛᓝᒽᓒᓖᓎ"), this.dayStart);
            if (this.ShouldSerializeWorkEndTime() != false)
                writer.AddValue(global::b.a("ᓀᓘᓛᓔᒮᓗᓍᒽᓒᓖᓎ"), this.dayEnd);
            // Must stay the same expression as the fallback in LoadBehaviorLayout; both evaluate
            // to 7.
            DayOfWeek dayOfWeek = DayOfWeek.Monday | DayOfWeek.Tuesday | DayOfWeek.Wednesday | DayOfWeek.Thursday |
                                  DayOfWeek.Friday;
            if (this.workWeekStart != dayOfWeek)
                writer.AddValue(global::b.a("ᓀᓘᓛᓔᓀᓎᓎᓔ"), this.workWeekStart);
            if (this.allowExpandRowHeader != true)
                writer.AddValue(global::b.a("ᒪᓕᓕᓘᓠᒮᓡᓙᓊᓗᓍᒻᓘᓠᒱᓎᓊᓍᓎᓛ"), this.allowExpandRowHeader);
            if (this.groupMode != Janus.Windows.TimeLine.GroupMode.Default)
                writer.AddValue(global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᒰᓛᓘᓞᓙᒶᓘᓍᓎ"), this.groupMode);
            // Written for any width other than 120, matching the load fallback.
            if (this.rowHeaderWidth != 120)
                writer.AddValue(global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᓀᓒᓍᓝᓑ"), this.rowHeaderWidth);
            if (this.showLastGroupAsRowHeader != false)
                writer.AddValue(global::b.a("ᒼᓑᓘᓠᒵᓊᓜᓝᒰᓛᓘᓞᓙᒪᓜᒻᓘᓠᒱᓎᓊᓍᓎᓛ"), this.showLastGroupAsRowHeader);
            // When allowMultiSelect is true the method returns here. Any value added after this point would be
            // skipped in that case, so new entries belong above it.
            if (this.allowMultiSelect == true)
                return;
            // Reached only when allowMultiSelect is false, so the value written is always false.
            writer.AddValue(global::b.a("ᒶᓞᓕᓝᓒᒼᓎᓕᓎᓌᓝ"), this.allowMultiSelect);
        }

        /// <summary>
        /// Writes dropDownCalendar on every call, with no default test, unlike the other Save
        /// methods in this class.
        /// </summary>
        private void SaveCalendarLayout(JanusLayoutWriter writer)
        {
            writer.AddValue(global::b.a("ᒭᓛᓘᓙᒭᓘᓠᓗᒬᓊᓕᓎᓗᓍᓊᓛ"), this.dropDownCalendar);
        }

        /// <summary>
        /// Writes the appearance values that differ from their defaults. BackColor, the blend
        /// color, most format styles, ScrollBarStyle and the watermark image are tested with
        /// ShouldSerialize methods on the control. The working-time, time-line and row-header
        /// styles are asked through ShouldSerialize on the style object itself. The remaining
        /// values mostly compare with a constant that LoadAppearanceProperties uses as its
        /// fallback.
        /// </summary>
        private void SaveAppearanceLayout(JanusLayoutWriter writer)
        {
            if (this.ShouldSerializeBackColor() != false)
                writer.AddValue(global::b.a("ᒫᓊᓌᓔᒬᓘᓕᓘᓛ"), this.BackColor);
            if (this.ShouldSerializeBlendColor() != false)
                writer.AddValue(global::b.a("ᒫᓕᓎᓗᓍᒬᓘᓕᓘᓛ"), this.blendColor);
            if (this.ShouldSerializeGroupRowsFormatStyle() != false)
                writer.AddValue(global::b.a("ᒰᓛᓘᓞᓙᒻᓘᓠᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.groupRowFormatStyle);
            if (this.ShouldSerializeItemsBarFormatStyle() != false)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒫᓊᓛᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.itemsBarFormatStyle);
            if (this.ShouldSerializeItemsFormatStyle() != false)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.itemFormatStyle);
            if (this.ShouldSerializeLowerScaleTierFormatStyle() != false)
                writer.AddValue(global::b.a("ᒵᓘᓠᓎᓛᒼᓌᓊᓕᓎᒽᓒᓎᓛᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.lowerScaleTierFormatStyle);
            if (this.ShouldSerializeUpperScaleTiersFormatStyle() != false)
                writer.AddValue(global::b.a("ᒾᓙᓙᓎᓛᒼᓌᓊᓕᓎᒽᓒᓎᓛᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.upperScaleTiersFormatStyle);
            // These three styles decide for themselves whether they hold anything worth saving,
            // through their own ShouldSerialize.
            if (this.workingTimeFormatStyle.ShouldSerialize() != false)
                writer.AddValue(global::b.a("ᓀᓘᓛᓔᓒᓗᓐᒽᓒᓖᓎᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.workingTimeFormatStyle);
            if (this.timeLineFormatStyle.ShouldSerialize() != false)
                writer.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.timeLineFormatStyle);
            if (this.rowHeadersFormatStyle.ShouldSerialize() != false)
                writer.AddValue(global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.rowHeadersFormatStyle);
            if (this.ShouldSerializeScrollBarStyle() != false)
                writer.AddValue(global::b.a("ᒼᓌᓛᓘᓕᓕᒫᓊᓛᒼᓝᓢᓕᓎ"), this.ScrollBarStyle);
            if (this.ShouldSerializeSelectedFormatStyle() != false)
                writer.AddValue(global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.selectedFormatStyle);
            if (this.ShouldSerializeSelectedInactiveFormatStyle() != false)
                writer.AddValue(global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍᒲᓗᓊᓌᓝᓒᓟᓎᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.selectedInactiveFormatStyle);
            // A null image is not written, and LoadAppearanceProperties falls back to null.
            if (this.BackgroundImage != null)
                writer.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎ"), this.BackgroundImage);
            if (this.backgroundImageDrawMode !=
                Janus.Windows.TimeLine.BackgroundImageDrawMode.Stretch)
                writer.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎᒭᓛᓊᓠᒶᓘᓍᓎ"), this.backgroundImageDrawMode);
            if (this.BorderStyle != Janus.Windows.TimeLine.BorderStyle.SunkenLight3D)
                writer.AddValue(global::b.a("ᒫᓘᓛᓍᓎᓛᒼᓝᓢᓕᓎ"), this.BorderStyle);
            // alphaLevel is written for any value other than 255, matching the load fallback.
            if (this.alphaLevel != 255)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒪᓕᓙᓑᓊ"), this.alphaLevel);
            if (this.alphaMode != AlphaMode.Opaque)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), this.alphaMode);
            if (this.backColorAlphaMode != AlphaMode.Empty)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒫᓊᓌᓔᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), this.backColorAlphaMode);
            // blend is widened to double and written only when it is nonzero.
            if ((double) this.blend != 0.0)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒫᓕᓎᓗᓍ"), this.blend);
            if (this.foreColorAlphaMode != AlphaMode.Empty)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒯᓘᓛᓎᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), this.foreColorAlphaMode);
            // -1 is the unwritten value for the item image index, and LoadAppearanceProperties
            // falls back to it.
            if (this.itemImageIndex != -1)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒲᓝᓎᓖᓜᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), this.itemImageIndex);
            if (this.groupIndent != 20)
                writer.AddValue(global::b.a("ᒰᓛᓘᓞᓙᒲᓗᓍᓎᓗᓝ"), this.groupIndent);
            if (this.appearance != Appearance.Light3D)
                writer.AddValue(global::b.a("ᒱᓎᓊᓍᓎᓛᒪᓙᓙᓎᓊᓛᓊᓗᓌᓎ"), this.appearance);
            if (this.itemsLineStyle != Janus.Windows.TimeLine.ItemsLineStyle.None)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒵᓒᓗᓎᒼᓝᓢᓕᓎ"), this.itemsLineStyle);
            if (this.gridLineStyle != Janus.Windows.TimeLine.GridLineStyle.SmallDots)
                writer.AddValue(global::b.a("ᒰᓛᓒᓍᒵᓒᓗᓎᒼᓝᓢᓕᓎ"), this.gridLineStyle);
            if (this.gridLines != Janus.Windows.TimeLine.GridLines.None)
                writer.AddValue(global::b.a("ᒰᓛᓒᓍᒵᓒᓗᓎᓜ"), this.gridLines);
            // Color equality in System.Drawing compares the name and known-color state as well as
            // the ARGB value. A color built with FromArgb to the same channels as
            // SystemColors.ControlDark therefore counts as different and is written.
            if (this.FlatBorderColor != SystemColors.ControlDark)
                writer.AddValue(global::b.a("ᒯᓕᓊᓝᒫᓘᓛᓍᓎᓛᒬᓘᓕᓘᓛ"), this.FlatBorderColor);
            // The test reads the MaximumLabelLength property, but the value written is the
            // maximumLabelLength field.
            if (this.MaximumLabelLength != -1)
                writer.AddValue(global::b.a("ᒶᓊᓡᓒᓖᓞᓖᒵᓊᓋᓎᓕᓀᓒᓍᓝᓑ"), this.maximumLabelLength);
            if (this.ShowItemsDurationBar != true)
                writer.AddValue(global::b.a("ᒼᓑᓘᓠᒲᓝᓎᓖᓜᒭᓞᓛᓊᓝᓒᓘᓗᒫᓊᓛ"), this.showItemsDurationBar);
            if (this.showLabel != true)
                writer.AddValue(global::b.a("ᒼᓑᓘᓠᒵᓊᓋᓎᓕ"), this.showLabel);

            // Read once into a local, so the property getter runs a single time for both the test
            // and the write.
            ThemedArea themedAreas = this.ThemedAreas;
            if (themedAreas != Janus.Windows.TimeLine.ThemedArea.All)
                writer.AddValue(global::b.a("ᒽᓑᓎᓖᓎᓍᒪᓛᓎᓊᓜ"), themedAreas);

            if (this.ShouldSerializeWatermarkImage() != false)
                writer.AddValue(global::b.a("ᓀᓊᓝᓎᓛᓖᓊᓛᓔᒲᓖᓊᓐᓎ"), this.watermarkImage);
            // Font.Equals compares font attributes such as family, size, style and unit, not the
            // object reference. A separately created font that matches Control.DefaultFont in
            // those attributes is therefore not written.
            if (!this.Font.Equals(Control.DefaultFont))
                writer.AddValue(global::b.a("ᒯᓘᓗᓝ"), this.Font);
            if (this.VisualStyle != Janus.Windows.TimeLine.VisualStyle.Standard)
                writer.AddValue(global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎ"), this.VisualStyle);
            // Returns early when VisualStyleAreas.Override() is false. Nothing should be added after the
            // final write, or it would be skipped in that case.
            if (!VisualStyleAreas.Override())
                return;

            writer.AddValue(global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎᒪᓛᓎᓊᓜ"), VisualStyleAreas);
        }


        /// <summary>
        /// Reads back what SaveAppearanceLayout writes, under the same names; an entry that is
        /// missing gives the default that SaveAppearanceLayout leaves out.
        /// </summary>
        private void LoadAppearanceProperties(JanusLayoutReader reader)
        {
            // BackColor is set through the property and blendColor through the field, and both
            // fall back to SystemColors.Window.
            this.BackColor = (Color) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒫᓊᓌᓔᒬᓘᓕᓘᓛ"), typeof(Color), SystemColors.Window);
            this.blendColor = (Color) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒫᓕᓎᓗᓍᒬᓘᓕᓘᓛ"), typeof(Color), SystemColors.Window);
            // Each format style is handled by LoadFormatStyle, which resets it before reading its
            // entry.
            LoadFormatStyle(reader, global::b.a("ᒰᓛᓘᓞᓙᒻᓘᓠᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.groupRowFormatStyle);
            LoadFormatStyle(reader, global::b.a("ᒲᓝᓎᓖᓜᒫᓊᓛᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.itemsBarFormatStyle);
            LoadFormatStyle(reader, global::b.a("ᒲᓝᓎᓖᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.itemFormatStyle);
            LoadFormatStyle(reader, global::b.a("ᒵᓘᓠᓎᓛᒼᓌᓊᓕᓎᒽᓒᓎᓛᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.lowerScaleTierFormatStyle);
            LoadFormatStyle(reader, global::b.a("ᒾᓙᓙᓎᓛᒼᓌᓊᓕᓎᒽᓒᓎᓛᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.upperScaleTiersFormatStyle);
            LoadFormatStyle(reader, global::b.a("ᓀᓘᓛᓔᓒᓗᓐᒽᓒᓖᓎᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.workingTimeFormatStyle);
            LoadFormatStyle(reader, global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.timeLineFormatStyle);
            LoadFormatStyle(reader, global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.rowHeadersFormatStyle);
            // ScrollBarStyle is not reset first; the reader fills the existing object as it
            // stands.
            reader.DeserializeObject(global::b.a("ᒼᓌᓛᓘᓕᓕᒫᓊᓛᒼᓝᓢᓕᓎ"), this.ScrollBarStyle);
            LoadFormatStyle(reader, global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.selectedFormatStyle);
            LoadFormatStyle(reader, global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍᒲᓗᓊᓌᓝᓒᓟᓎᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.selectedInactiveFormatStyle);
            // Falls back to null, matching the null test in SaveAppearanceLayout.
            this.BackgroundImage = (Image) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎ"), typeof(Image), null);
            this.backgroundImageDrawMode = (BackgroundImageDrawMode) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎᒭᓛᓊᓠᒶᓘᓍᓎ"), typeof(BackgroundImageDrawMode), Janus.Windows.TimeLine.BackgroundImageDrawMode.Stretch);
            this.BorderStyle = (BorderStyle) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒫᓘᓛᓍᓎᓛᒼᓝᓢᓕᓎ"), typeof(BorderStyle), Janus.Windows.TimeLine.BorderStyle.SunkenLight3D);
            this.alphaLevel = (int) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒪᓕᓙᓑᓊ"), typeof(int), 255);
            this.alphaMode = (AlphaMode) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), typeof(AlphaMode), AlphaMode.Opaque);
            this.backColorAlphaMode = (AlphaMode) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒫᓊᓌᓔᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), typeof(AlphaMode), AlphaMode.Empty);
            // Read as a float with a 0f fallback. SaveAppearanceLayout widens the value to double
            // and writes it only when it is nonzero.
            this.blend = (float) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒫᓕᓎᓗᓍ"), typeof(float), 0f);
            this.foreColorAlphaMode = (AlphaMode) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒯᓘᓛᓎᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), typeof(AlphaMode), AlphaMode.Empty);
            this.itemImageIndex = (int) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒲᓝᓎᓖᓜᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), typeof(int), -1);
            this.groupIndent = (int) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒰᓛᓘᓞᓙᒲᓗᓍᓎᓗᓝ"), typeof(int), 20);
            this.appearance = (Appearance) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒱᓎᓊᓍᓎᓛᒪᓙᓙᓎᓊᓛᓊᓗᓌᓎ"), typeof(Appearance), Appearance.Light3D);
            this.itemsLineStyle = (ItemsLineStyle) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒲᓝᓎᓖᓜᒵᓒᓗᓎᒼᓝᓢᓕᓎ"), typeof(ItemsLineStyle), Janus.Windows.TimeLine.ItemsLineStyle.None);
            this.gridLineStyle = (GridLineStyle) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒰᓛᓒᓍᒵᓒᓗᓎᒼᓝᓢᓕᓎ"), typeof(GridLineStyle), Janus.Windows.TimeLine.GridLineStyle.SmallDots);
            this.gridLines = (GridLines) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒰᓛᓒᓍᒵᓒᓗᓎᓜ"), typeof(GridLines), Janus.Windows.TimeLine.GridLines.None);
            // Set through the property with SystemColors.ControlDark as the fallback, the color
            // SaveAppearanceLayout leaves out.
            this.FlatBorderColor = (Color) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒯᓕᓊᓝᒫᓘᓛᓍᓎᓛᒬᓘᓕᓘᓛ"), typeof(Color), SystemColors.ControlDark);
            this.maximumLabelLength = (int) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒶᓊᓡᓒᓖᓞᓖᒵᓊᓋᓎᓕᓀᓒᓍᓝᓑ"), typeof(int), -1);
            this.showItemsDurationBar = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒼᓑᓘᓠᒲᓝᓎᓖᓜᒭᓞᓛᓊᓝᓒᓘᓗᒫᓊᓛ"), typeof(bool), true);
            this.showLabel = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒼᓑᓘᓠᒵᓊᓋᓎᓕ"), typeof(bool), true);
            // Assigned through the property, as SaveAppearanceLayout reads it through the
            // property.
            this.ThemedAreas = (ThemedArea) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒽᓑᓎᓖᓎᓍᒪᓛᓎᓊᓜ"), typeof(ThemedArea), Janus.Windows.TimeLine.ThemedArea.All);
            // The watermark image object is filled in place without a reset, like ScrollBarStyle.
            reader.DeserializeObject(global::b.a("ᓀᓊᓝᓎᓛᓖᓊᓛᓔᒲᓖᓊᓐᓎ"), this.watermarkImage);
            // Falls back to Control.DefaultFont, which SaveAppearanceLayout leaves out when the
            // fonts are equal.
            this.Font = (Font) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒯᓘᓗᓝ"), typeof(Font), Control.DefaultFont);
            this.VisualStyle = (VisualStyle) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎ"), typeof(VisualStyle), Janus.Windows.TimeLine.VisualStyle.Standard);
            // VisualStyle is set just before this, and VisualStyleAreas is then filled in place.
            // SaveAppearanceLayout writes this entry only when VisualStyleAreas.Override() is
            // true.
            reader.DeserializeObject(global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎᒪᓛᓎᓊᓜ"), VisualStyleAreas);
        }

        /// <summary>
        /// Resets the style and then fills it from the entry under key. The result depends only on
        /// the reset defaults and what the entry supplies, not on the style's earlier settings. The
        /// style object passed in is changed in place and is never replaced.
        /// </summary>
        private void LoadFormatStyle(JanusLayoutReader reader, string key, TimeLineFormatStyle formatStyle)
        {
            formatStyle.Reset();
            reader.DeserializeObject(key, formatStyle);
        }
    }
}
