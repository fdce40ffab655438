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
    public partial class TimeLine : ScrollableBase, JNSAA, JNSAK, JNSAC, JNSAL, ISupportInitialize, IJanusXmlLayoutsSupport,
        IJanusControl, IJanusFieldOwner, ITextBoxOwner
    {

        /// <summary>
        /// Reads every behaviour setting from the layout. A key missing from the layout gets the
        /// default passed here, and each default must equal the value SaveBehaviorLayout compares
        /// against, because saving leaves out any value equal to its default.
        /// </summary>
        private void LoadBehaviorLayout(JanusLayoutReader reader)
        {
            // yw stays false while the values below are read and is set back to true only at the
            // end. If a read throws, it is left false.
            this.yw = false;
            // Each cast unboxes whatever GetPropertyValue returns, so the stored value and the
            // default must have exactly the given type. For example, 5000 and 120 must stay int
            // literals.
            this.afk = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒪᓌᓌᓎᓙᓝᓜᒽᓊᓋ"), typeof(bool), true);
            this.yi =
                (bool)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒪᓕᓕᓘᓠᒮᓍᓒᓝ"), typeof(bool),
                    true);
            this.yk = (AllowItemDrag) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒪᓕᓕᓘᓠᒲᓝᓎᓖᒭᓛᓊᓐ"),
                typeof(AllowItemDrag), Janus.Windows.TimeLine.AllowItemDrag.All);

            this.yl = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒭᓛᓘᓙᒭᓘᓠᓗᒷᓊᓟᓒᓐᓊᓝᓘᓛ"),
                typeof(bool), true);
            this.afa = (DayOfWeek) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒯᓒᓛᓜᓝᒭᓊᓢᒸᓏᓀᓎᓎᓔ"), typeof(DayOfWeek),
                DayOfWeek.Sunday);
            this.adx = (HideSelection) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒱᓒᓍᓎᒼᓎᓕᓎᓌᓝᓒᓘᓗ"),
                typeof(HideSelection), Janus.Windows.TimeLine.HideSelection.HighlightInactive);
            this.aev =
                (ImageSource)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒲᓖᓊᓐᓎᒼᓘᓞᓛᓌᓎ"), typeof(ImageSource),
                    Janus.Windows.TimeLine.ImageSource.ExternalImageList);
            this.aal = (string) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒲᓝᓎᓖᓜᒹᓛᓎᓏᓒᓡ"), typeof(string),
                string.Empty);
            this.aam = (string) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒲᓝᓎᓖᓜᒼᓞᓏᓏᓒᓡ"), typeof(string),
                string.Empty);
            // The default is one month after DateTime.MinValue. Whether it gets written on save is
            // decided by ShouldSerializeMinDate, not by comparing against this default.
            this.abt =
                (DateTime)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒶᓒᓗᒭᓊᓝᓎ"), typeof(DateTime),
                    DateTime.MinValue.AddMonths(1));
            // The default is one year before DateTime.MaxValue. It is saved only when
            // ShouldSerializeMaxDate returns true.
            this.abu = (DateTime) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒶᓊᓡᒭᓊᓝᓎ"), typeof(DateTime),
                DateTime.MaxValue.AddYears(-1));
            this.yj = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒯᓘᓛᓌᓎᒭᓛᓘᓙᒸᓗᒲᓗᓝᓎᓛᓟᓊᓕᓜ"),
                typeof(bool), true);
            // Assigned through the property rather than the field, so the property setter runs
            // during loading. The same applies to VerticalScrollBar and TimescaleTiers.
            this.MouseWheelBehavior =
                (MouseWheelBehavior)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒶᓘᓞᓜᓎᓀᓑᓎᓎᓕᒫᓎᓑᓊᓟᓒᓘᓛ"),
                    typeof(MouseWheelBehavior), Janus.Windows.TimeLine.MouseWheelBehavior.Automatic);
            this.VerticalScrollBar =
                (Janus.Windows.TimeLine.VerticalScrollBar)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒿᓎᓛᓝᓒᓌᓊᓕᒼᓌᓛᓘᓕᓕᒫᓊᓛ"),
                    typeof(Janus.Windows.TimeLine.VerticalScrollBar),
                    Janus.Windows.TimeLine.VerticalScrollBar.Automatic);
            this.aez =
                (CalendarWeekRule)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓎᓎᓔᒻᓞᓕᓎ"), typeof(CalendarWeekRule),
                    CalendarWeekRule.FirstDay);
            // The default text comes from the same b.a argument that SaveBehaviorLayout compares
            // against, so both sides must change together.
            this.afe = (string) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓂᓎᓊᓛᒽᓎᓡᓝ"), typeof(string),
                global::b.a("ᓂᓎᓊᓛ"));
            this.afg = (string) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓎᓎᓔᒽᓎᓡᓝ"), typeof(string),
                global::b.a("ᓀᓎᓎᓔ"));
            this.aff = (bool) JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒼᓑᓘᓠᓀᓎᓎᓔᒷᓞᓖᓋᓎᓛᓜ"), typeof(bool),
                false);
            this.aan =
                (ItemToolTip)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒲᓝᓎᓖᒽᓘᓘᓕᒽᓒᓙ"), typeof(ItemToolTip),
                    Janus.Windows.TimeLine.ItemToolTip.UseToolTipText);
            this.TimescaleTiers =
                (TimescaleTiers)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒽᓒᓖᓎᓜᓌᓊᓕᓎᒽᓒᓎᓛᓜ"),
                    typeof(TimescaleTiers), Janus.Windows.TimeLine.TimescaleTiers.TwoTiers);
            // Each timescale is rebuilt from scratch with an 8-point font and its own interval.
            // Its stored entry is applied only if one exists, so a layout without it keeps the
            // fresh default.
            this.aee = new Timescale(this, new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 8f), TimeLineInterval.Day);
            PropertyValue propertyValue = reader[global::b.a("ᒫᓘᓝᓝᓘᓖᒽᓒᓎᓛ")];
            if (propertyValue != null)
                propertyValue.DeserializeObject(this.aee);

            this.aed = new Timescale(this, new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 8f), TimeLineInterval.Week);
            propertyValue = reader[global::b.a("ᒶᓒᓍᓍᓕᓎᒽᓒᓎᓛ")];
            if (propertyValue != null)
                propertyValue.DeserializeObject(this.aed);

            this.aec = new Timescale(this, new Font(global::b.a("ᒽᓊᓑᓘᓖᓊ"), 8f), TimeLineInterval.Month);
            propertyValue = reader[global::b.a("ᒽᓘᓙᒽᓒᓎᓛ")];
            if (propertyValue != null)
                propertyValue.DeserializeObject(this.aec);

            // P is called only after all three timescales have been replaced, and before the
            // remaining values are read.
            this.P();
            this.adt =
                (TimeSpan)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓘᓛᓔᒼᓝᓊᓛᓝᒽᓒᓖᓎ"), typeof(TimeSpan),
                    new TimeSpan(8, 0, 0));
            this.adu =
                (TimeSpan)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓘᓛᓔᒮᓗᓍᒽᓒᓖᓎ"), typeof(TimeSpan),
                    new TimeSpan(17, 0, 0));
            // This combined value is both the load default here and the value that
            // SaveBehaviorLayout compares against. Both expressions must stay identical.
            DayOfWeek defaultValue = DayOfWeek.Monday | DayOfWeek.Tuesday | DayOfWeek.Wednesday | DayOfWeek.Thursday |
                                     DayOfWeek.Friday;
            this.adv =
                (DayOfWeek)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᓀᓘᓛᓔᓀᓎᓎᓔ"), typeof(DayOfWeek),
                    defaultValue);
            this.acw =
                (int)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒽᓘᓘᓕᒽᓒᓙᒭᓎᓕᓊᓢ"), typeof(int), 5000);
            this.za =
                (bool)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒪᓕᓕᓘᓠᒮᓡᓙᓊᓗᓍᒻᓘᓠᒱᓎᓊᓍᓎᓛ"),
                    typeof(bool), true);
            this.zc =
                (GroupMode)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᒰᓛᓘᓞᓙᒶᓘᓍᓎ"), typeof(GroupMode),
                    Janus.Windows.TimeLine.GroupMode.Default);
            this.zb =
                (int)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᓀᓒᓍᓝᓑ"), typeof(int),
                    120);
            this.zd =
                (bool)
                JanusLayoutReader.GetPropertyValue(reader,
                    global::b.a("ᒼᓑᓘᓠᒵᓊᓜᓝᒰᓛᓘᓞᓙᒪᓜᒻᓘᓠᒱᓎᓊᓍᓎᓛ"), typeof(bool), false);
            this.aca =
                (bool)
                JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒶᓞᓕᓝᓒᒼᓎᓕᓎᓌᓝ"), typeof(bool), true);
            this.yw = true;
        }

        /// <summary>
        /// Writes a behaviour value only when it differs from its default, keeping layouts small.
        /// Loading fills the gaps with the matching defaults.
        /// </summary>
        private void SaveBehaviorLayout(JanusLayoutWriter writer)
        {
            if (this.AcceptsTab != true)
                writer.AddValue(global::b.a("ᒪᓌᓌᓎᓙᓝᓜᒽᓊᓋ"), this.afk);
            if (this.AllowItemDrag != Janus.Windows.TimeLine.AllowItemDrag.All)
                writer.AddValue(global::b.a("ᒪᓕᓕᓘᓠᒲᓝᓎᓖᒭᓛᓊᓐ"), this.yk);
            if (this.DropDownNavigator != true)
                writer.AddValue(global::b.a("ᒭᓛᓘᓙᒭᓘᓠᓗᒷᓊᓟᓒᓐᓊᓝᓘᓛ"), this.yl);
            if (this.AllowEdit != true)
                writer.AddValue(global::b.a("ᒪᓕᓕᓘᓠᒮᓍᓒᓝ"), this.yi);
            if (this.afa != DayOfWeek.Sunday)
                writer.AddValue(global::b.a("ᒯᓒᓛᓜᓝᒭᓊᓢᒸᓏᓀᓎᓎᓔ"), this.afa);
            if (this.adx != Janus.Windows.TimeLine.HideSelection.HighlightInactive)
                writer.AddValue(global::b.a("ᒱᓒᓍᓎᒼᓎᓕᓎᓌᓝᓒᓘᓗ"), this.adx);
            if (this.aev != Janus.Windows.TimeLine.ImageSource.ExternalImageList)
                writer.AddValue(global::b.a("ᒲᓖᓊᓐᓎᒼᓘᓞᓛᓌᓎ"), this.aev);
            if (this.aal != string.Empty)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒹᓛᓎᓏᓒᓡ"), this.aal);
            if (this.aam != string.Empty)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒼᓞᓏᓏᓒᓡ"), this.aam);
            if (this.ShouldSerializeMinDate() != false)
                writer.AddValue(global::b.a("ᒶᓒᓗᒭᓊᓝᓎ"), this.abt);
            if (this.ShouldSerializeMaxDate() != false)
                writer.AddValue(global::b.a("ᒶᓊᓡᒭᓊᓝᓎ"), this.abu);
            if (this.MouseWheelBehavior != Janus.Windows.TimeLine.MouseWheelBehavior.Automatic)
                writer.AddValue(global::b.a("ᒶᓘᓞᓜᓎᓀᓑᓎᓎᓕᒫᓎᓑᓊᓟᓒᓘᓛ"), this.MouseWheelBehavior);
            if (this.VerticalScrollBar != Janus.Windows.TimeLine.VerticalScrollBar.Automatic)
                writer.AddValue(global::b.a("ᒿᓎᓛᓝᓒᓌᓊᓕᒼᓌᓛᓘᓕᓕᒫᓊᓛ"), this.VerticalScrollBar);
            if (this.aez != CalendarWeekRule.FirstDay)
                writer.AddValue(global::b.a("ᓀᓎᓎᓔᒻᓞᓕᓎ"), this.aez);
            if (this.afe != global::b.a("ᓂᓎᓊᓛ"))
                writer.AddValue(global::b.a("ᓂᓎᓊᓛᒽᓎᓡᓝ"), this.afe);
            if (this.afg != global::b.a("ᓀᓎᓎᓔ"))
                writer.AddValue(global::b.a("ᓀᓎᓎᓔᒽᓎᓡᓝ"), this.afg);
            if (this.aff != false)
                writer.AddValue(global::b.a("ᒼᓑᓘᓠᓀᓎᓎᓔᒷᓞᓖᓋᓎᓛᓜ"), this.aff);
            if (this.yj != true)
                writer.AddValue(global::b.a("ᒯᓘᓛᓌᓎᒭᓛᓘᓙᒸᓗᒲᓗᓝᓎᓛᓟᓊᓕᓜ"), this.yj);
            if (this.aef != Janus.Windows.TimeLine.TimescaleTiers.TwoTiers)
                writer.AddValue(global::b.a("ᒽᓒᓖᓎᓜᓌᓊᓕᓎᒽᓒᓎᓛᓜ"), this.aef);
            // A timescale is written only when its ary returns true. Otherwise loading rebuilds it
            // from the constructor defaults.
            if (this.aee.ary() != false)
                writer.AddValue(global::b.a("ᒫᓘᓝᓝᓘᓖᒽᓒᓎᓛ"), this.aee);
            if (this.aed.ary() != false)
                writer.AddValue(global::b.a("ᒶᓒᓍᓍᓕᓎᒽᓒᓎᓛ"), this.aed);
            if (this.aec.ary() != false)
                writer.AddValue(global::b.a("ᒽᓘᓙᒽᓒᓎᓛ"), this.aec);
            // 5000 must match the default used when loading.
            if (this.acw != 5000)
                writer.AddValue(global::b.a("ᒽᓘᓘᓕᒽᓒᓙᒭᓎᓕᓊᓢ"), this.acw);
            if (this.ItemToolTip !=
                Janus.Windows.TimeLine.ItemToolTip.UseToolTipText)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᒽᓘᓘᓕᒽᓒᓙ"), this.aan);
            if (this.ShouldSerializeWorkStartTime() != false)
                writer.AddValue(global::b.a("ᓀᓘᓛᓔᒼᓝᓊᓛᓝᒽᓒᓖᓎ"), this.adt);
            if (this.ShouldSerializeWorkEndTime() != false)
                writer.AddValue(global::b.a("ᓀᓘᓛᓔᒮᓗᓍᒽᓒᓖᓎ"), this.adu);
            DayOfWeek dayOfWeek = DayOfWeek.Monday | DayOfWeek.Tuesday | DayOfWeek.Wednesday | DayOfWeek.Thursday |
                                  DayOfWeek.Friday;
            if (this.adv != dayOfWeek)
                writer.AddValue(global::b.a("ᓀᓘᓛᓔᓀᓎᓎᓔ"), this.adv);
            if (this.za != true)
                writer.AddValue(global::b.a("ᒪᓕᓕᓘᓠᒮᓡᓙᓊᓗᓍᒻᓘᓠᒱᓎᓊᓍᓎᓛ"), this.za);
            if (this.zc != Janus.Windows.TimeLine.GroupMode.Default)
                writer.AddValue(global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᒰᓛᓘᓞᓙᒶᓘᓍᓎ"), this.zc);
            if (this.zb != 120)
                writer.AddValue(global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᓀᓒᓍᓝᓑ"), this.zb);
            if (this.zd != false)
                writer.AddValue(global::b.a("ᒼᓑᓘᓠᒵᓊᓜᓝᒰᓛᓘᓞᓙᒪᓜᒻᓘᓠᒱᓎᓊᓍᓎᓛ"), this.zd);
            // When aca is true the method returns here. Any value added after this point would be
            // skipped in that case, so new entries belong above it.
            if (this.aca == true)
                return;
            writer.AddValue(global::b.a("ᒶᓞᓕᓝᓒᒼᓎᓕᓎᓌᓝ"), this.aca);
        }

        /// <summary>
        /// Unlike the other save methods, this one always writes its value, with no comparison to a
        /// default.
        /// </summary>
        private void SaveCalendarLayout(JanusLayoutWriter writer)
        {
            writer.AddValue(global::b.a("ᒭᓛᓘᓙᒭᓘᓠᓗᒬᓊᓕᓎᓗᓍᓊᓛ"), this.xy);
        }

        /// <summary>
        /// Writes appearance values that differ from their defaults. Styles and colours use their
        /// ShouldSerialize checks, and the rest compare against literal defaults.
        /// </summary>
        private void SaveAppearanceLayout(JanusLayoutWriter writer)
        {
            if (this.ShouldSerializeBackColor() != false)
                writer.AddValue(global::b.a("ᒫᓊᓌᓔᒬᓘᓕᓘᓛ"), this.BackColor);
            if (this.ShouldSerializeBlendColor() != false)
                writer.AddValue(global::b.a("ᒫᓕᓎᓗᓍᒬᓘᓕᓘᓛ"), this.abo);
            if (this.ShouldSerializeGroupRowsFormatStyle() != false)
                writer.AddValue(global::b.a("ᒰᓛᓘᓞᓙᒻᓘᓠᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.aek);
            if (this.ShouldSerializeItemsBarFormatStyle() != false)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒫᓊᓛᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.aei);
            if (this.ShouldSerializeItemsFormatStyle() != false)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.adz);
            if (this.ShouldSerializeLowerScaleTierFormatStyle() != false)
                writer.AddValue(global::b.a("ᒵᓘᓠᓎᓛᒼᓌᓊᓕᓎᒽᓒᓎᓛᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.aeg);
            if (this.ShouldSerializeUpperScaleTiersFormatStyle() != false)
                writer.AddValue(global::b.a("ᒾᓙᓙᓎᓛᒼᓌᓊᓕᓎᒽᓒᓎᓛᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.aeh);
            if (this.aeb.ShouldSerialize() != false)
                writer.AddValue(global::b.a("ᓀᓘᓛᓔᓒᓗᓐᒽᓒᓖᓎᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.aeb);
            if (this.aea.ShouldSerialize() != false)
                writer.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.aea);
            if (this.aej.ShouldSerialize() != false)
                writer.AddValue(global::b.a("ᒻᓘᓠᒱᓎᓊᓍᓎᓛᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.aej);
            if (this.ShouldSerializeScrollBarStyle() != false)
                writer.AddValue(global::b.a("ᒼᓌᓛᓘᓕᓕᒫᓊᓛᒼᓝᓢᓕᓎ"), this.hs);
            if (this.ShouldSerializeSelectedFormatStyle() != false)
                writer.AddValue(global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.adw);
            if (this.ShouldSerializeSelectedInactiveFormatStyle() != false)
                writer.AddValue(global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍᒲᓗᓊᓌᓝᓒᓟᓎᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.ady);
            // Only a non-null image is written, so a missing entry on load means no background
            // image.
            if (this.BackgroundImage != null)
                writer.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎ"), this.BackgroundImage);
            if (this.ads !=
                Janus.Windows.TimeLine.BackgroundImageDrawMode.Stretch)
                writer.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎᒭᓛᓊᓠᒶᓘᓍᓎ"), this.ads);
            if (this.BorderStyle != Janus.Windows.TimeLine.BorderStyle.SunkenLight3D)
                writer.AddValue(global::b.a("ᒫᓘᓛᓍᓎᓛᒼᓝᓢᓕᓎ"), this.BorderStyle);
            if (this.abm != 255)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒪᓕᓙᓑᓊ"), this.abm);
            if (this.abj != AlphaMode.Opaque)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), this.abj);
            if (this.abk != AlphaMode.Mask)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒫᓊᓌᓔᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), this.abk);
            // abn is widened to double and written only when it is nonzero.
            if ((double) this.abn != 0.0)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒫᓕᓎᓗᓍ"), this.abn);
            if (this.abl != AlphaMode.Mask)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒯᓘᓛᓎᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), this.abl);
            if (this.abg != -1)
                writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒲᓝᓎᓖᓜᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), this.abg);
            if (this.ael != 20)
                writer.AddValue(global::b.a("ᒰᓛᓘᓞᓙᒲᓗᓍᓎᓗᓝ"), this.ael);
            if (this.aem != Appearance.Light3D)
                writer.AddValue(global::b.a("ᒱᓎᓊᓍᓎᓛᒪᓙᓙᓎᓊᓛᓊᓗᓌᓎ"), this.aem);
            if (this.aen != Janus.Windows.TimeLine.ItemsLineStyle.None)
                writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒵᓒᓗᓎᒼᓝᓢᓕᓎ"), this.aen);
            if (this.afc != Janus.Windows.TimeLine.GridLineStyle.None)
                writer.AddValue(global::b.a("ᒰᓛᓒᓍᒵᓒᓗᓎᒼᓝᓢᓕᓎ"), this.afc);
            if (this.afb != Janus.Windows.TimeLine.GridLines.None)
                writer.AddValue(global::b.a("ᒰᓛᓒᓍᒵᓒᓗᓎᓜ"), this.afb);
            if (this.FlatBorderColor != SystemColors.ControlDark)
                writer.AddValue(global::b.a("ᒯᓕᓊᓝᒫᓘᓛᓍᓎᓛᒬᓘᓕᓘᓛ"), this.FlatBorderColor);
            if (this.MaximumLabelLength != -1)
                writer.AddValue(global::b.a("ᒶᓊᓡᓒᓖᓞᓖᒵᓊᓋᓎᓕᓀᓒᓍᓝᓑ"), this.abz);
            if (this.ShowItemsDurationBar != true)
                writer.AddValue(global::b.a("ᒼᓑᓘᓠᒲᓝᓎᓖᓜᒭᓞᓛᓊᓝᓒᓘᓗᒫᓊᓛ"), this.abx);
            if (this.aby != true)
                writer.AddValue(global::b.a("ᒼᓑᓘᓠᒵᓊᓋᓎᓕ"), this.aby);

            // The property is read once into a local, so the same value is compared and written.
            ThemedArea themedAreas = this.ThemedAreas;
            if (themedAreas != Janus.Windows.TimeLine.ThemedArea.All)
                writer.AddValue(global::b.a("ᒽᓑᓎᓖᓎᓍᒪᓛᓎᓊᓜ"), themedAreas);

            if (this.ShouldSerializeWatermarkImage() != false)
                writer.AddValue(global::b.a("ᓀᓊᓝᓎᓛᓖᓊᓛᓔᒲᓖᓊᓐᓎ"), this.afi);
            // Compared by Equals rather than by reference, so a separate Font instance equal to
            // Control.DefaultFont is not written.
            if (!this.Font.Equals(Control.DefaultFont))
                writer.AddValue(global::b.a("ᒯᓘᓗᓝ"), this.Font);
            if (this.VisualStyle != Janus.Windows.TimeLine.VisualStyle.Standard)
                writer.AddValue(global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎ"), this.VisualStyle);
            // Returns early when VisualStyleAreas.a() is false. Nothing should be added after the
            // final write, or it would be skipped in that case.
            if (!VisualStyleAreas.a())
                return;

            writer.AddValue(global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎᒪᓛᓎᓊᓜ"), VisualStyleAreas);
        }


        /// <summary>
        /// Reloads one format style from the entry named by key.
        /// </summary>
        private void LoadFormatStyle(JanusLayoutReader reader, string key, TimeLineFormatStyle formatStyle)
        {
            // Reset runs first so the style starts from its defaults before any stored values are
            // applied. Swapping the two calls would discard what was just read.
            formatStyle.Reset();
            reader.DeserializeObject(key, formatStyle);
        }
    }
}
