/*
 * Reads and writes the timeline control's layout: its appearance settings, its items, its named
 * layouts and its data binding. Saved state passes through layout writers into layout objects,
 * layout strings or streams, and comes back through layout readers that are keyed by section name.
 * Assigning CurrentLayout detaches the old layout, attaches the new one and reloads the control
 * from it unless initialization is in progress; LoadLayout, LayoutData and LoadLayoutFile instead
 * push saved values straight into the control. Several members share the fields currentLayout,
 * layoutItems, dataSource/dataMember and the serialize/deserialize flags that LoadItems and
 * SaveItems set and restore around their reads and writes.
 */
using System;
using System.IO;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;
using System.Globalization;
using System.Windows.Forms;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Common;

namespace Janus.Windows.TimeLine
{
	#region TimeLine

	public partial class TimeLine
    {
        /// <summary>
        /// Resets the control, then reapplies every stored value, falling back to a fixed default
        /// for any key the reader lacks. Properties are assigned through their setters where side
        /// effects are needed (BackgroundImage, BorderStyle, BackColor, Font, VisualStyle); the
        /// rest go straight into fields, and a single InvalidateLayout at the end covers those
        /// field writes.
        /// </summary>
        private void Deserialize(JanusLayoutReader reader)
        {
            // Reset.
            Reset();

            // Items can sit under the root key or under any of four named sections; each present
            // section is merged into the same layoutItems collection in this order, and absent
            // ones are skipped.
            DeserializeItems(reader, string.Empty);
            DeserializeItems(reader, "NormalItems");
            DeserializeItems(reader, "LogicalItems");
            DeserializeItems(reader, TimeLineLayout.FilterSourceItemsKey);
            DeserializeItems(reader, TimeLineLayout.FilteredItemsKey);

            // BackgroundImage.
            BackgroundImage = (Image)JanusLayoutReader.GetPropertyValue(reader, "BackgroundImage", typeof(Image), null);

            // BackgroundImageDrawMode.
            backgroundImageDrawMode = (BackgroundImageDrawMode)JanusLayoutReader.GetPropertyValue(reader, "BackgroundImageDrawMode", typeof(BackgroundImageDrawMode), BackgroundImageDrawMode.Stretch);

            // BorderStyle.
            BorderStyle = (BorderStyle)JanusLayoutReader.GetPropertyValue(reader, "BorderStyle", typeof(BorderStyle), BorderStyle.SunkenLight3D);

            // CurrentGroundAlphaValue.
            currentGroundAlphaValue = (int)JanusLayoutReader.GetPropertyValue(reader, "CurrentGroundAlphaValue", typeof(int), 255);

            // Filter modes, alpha value and the filter update flag have no setter side effects, so
            // they are written to their fields directly.
            currentGroundFilterMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader, "CurrentGroundFilterMode", typeof(AlphaMode), AlphaMode.Opaque);
            defaultGroundFilterMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader, "DefaultGroundFilterMode", typeof(AlphaMode), AlphaMode.Empty);
            defaultAlphaValue = (float)JanusLayoutReader.GetPropertyValue(reader, "DefaultAlphaValue", typeof(float), 0f);
            groundFilterMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader, "GroundFilterMode", typeof(AlphaMode), AlphaMode.Empty);
            immediateUpdateItemsOnFilter = (int)JanusLayoutReader.GetPropertyValue(reader, "ImmediateUpdateItemsOnFilter", typeof(int), -1);

            // A missing ItemHeight falls back to 20.
            itemHeight = (int)JanusLayoutReader.GetPropertyValue(reader, "ItemHeight", typeof(int), 20);

            itemsAppearance = (Appearance)JanusLayoutReader.GetPropertyValue(reader, "ItemsAppearance", typeof(Appearance), Appearance.Light3D);

            itemsLineStyle = (ItemsLineStyle)JanusLayoutReader.GetPropertyValue(reader, "ItemsLineStyle", typeof(ItemsLineStyle), ItemsLineStyle.None);

            gridLineStyle = (GridLineStyle)JanusLayoutReader.GetPropertyValue(reader, "GridLineStyle", typeof(GridLineStyle), GridLineStyle.SmallDots);

            gridLines = (GridLines)JanusLayoutReader.GetPropertyValue(reader, "GridLines", typeof(GridLines), GridLines.None);

            itemHeightDefaultValue = (int)JanusLayoutReader.GetPropertyValue(reader, "ItemHeightDefaultValue", typeof(int), -1);

            // BackColor goes through its setter, while emptyBackGround is stored directly in its
            // field.
            BackColor = (Color)JanusLayoutReader.GetPropertyValue(reader, "BackColor", typeof(Color), SystemColors.Window);
            emptyBackGround = (Color)JanusLayoutReader.GetPropertyValue(reader, "EmptyBackGround", typeof(Color), SystemColors.Window);
            showWeekNumbers = (bool)JanusLayoutReader.GetPropertyValue(reader, "ShowWeekNumbers", typeof(bool), true);
            FlatBorderColor = (Color)JanusLayoutReader.GetPropertyValue(reader, "FlatBorderColor", typeof(Color), SystemColors.ControlDark);
            themedAreas = (bool)JanusLayoutReader.GetPropertyValue(reader, "ThemedAreas", typeof(bool), true);
            ThemedAreas = (ThemedArea)JanusLayoutReader.GetPropertyValue(reader, "ThemedAreas", typeof(ThemedArea), ThemedArea.All);

            // The control's current Font is passed as the default, so a layout without a font
            // entry leaves the font unchanged.
            Font = (Font)JanusLayoutReader.GetPropertyValue(reader, PropNames.Font, typeof(Font), Font);

            // The visual style areas and watermark are reset before reading so that entries absent
            // from the reader fall back to defaults.
            VisualStyleAreas.Reset();
            reader.DeserializeObject(PropNames.VisualBuilder, VisualStyleAreas);

            ResetWatermarkImage();
            reader.DeserializeObject(PropNames.WatermarkImage, watermarkImage);

            // This second section is read into the same VisualStyleAreas object after the first,
            // so any value it holds overrides the one just read.
            reader.DeserializeObject(PropNames.HierarchicalResourceViewStyle, VisualStyleAreas);

            // VisualStyle is applied after the visual style areas have been loaded.
            VisualStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(reader, PropNames.VisualStyle, typeof(VisualStyle), VisualStyle.Standard);

            InvalidateLayout();
        }

        /// <summary>
        /// Reads the item section stored under key, if there is one, into the layout items.
        /// </summary>
        private void DeserializeItems(JanusLayoutReader reader, string key)
        {
            // The reader returns null for an absent key, which leaves layoutItems as it is.
            PropertyValue section = reader[key];
            if (section != null)
            {
                section.DeserializeObject(layoutItems);
            }
        }

        [DefaultValue(null)]
        [Browsable(false)]
        public TimeLineItem CurrentItem
        {
            // Reads focusedItem, the same field the setter writes and hit-tests from.
            get
            {
                return focusedItem;
            }
            set
            {
                // Null is accepted and clears the focus; a non-null item has to be in the items
                // collection or an ArgumentException is thrown before any state changes.
                if (value != null)
                {
                    if (!items.Contains(value))
                    {
                        throw new System.ArgumentException("focusedItem cannot be a column at this collection.");
                    }
                }

                // Focus moves to the items zone even when the focus is being cleared.
                this.FocusZone = FocusZone.Items;
                // The editor item is cleared before focus changes, so it never points at the
                // previous item while the new one is scrolled into view.
                visibleEditorItem = null;
                focusedItem = value;
                if (value != null)
                {
                    // Scrolls the item into view and repaints only its layout rectangle.
                    this.EnsureVisible(value);
                    Invalidate(Utilities.ToRectangle(value.proposedLayoutRectangle));
                }
                // Processes the pending repaint synchronously before the editor item is looked up.
                base.Update();
                if (value != null)
                {
                    // The editor item is found by hit-testing the top-left corner of the focused
                    // item's layout rectangle, with its float coordinates truncated to integers.
                    visibleEditorItem = HitTest((int)focusedItem.proposedLayoutRectangle.Location.X, (int)focusedItem.proposedLayoutRectangle.Location.Y);
                }
            }
        }

        [DefaultValue(null)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public TimeLineLayout CurrentLayout
        {
            get
            {
                return currentLayout;
            }
            // Only a layout owned by this control and still editable can be assigned; null is
            // allowed and detaches the current layout.
            set
            {
                if (value != null &&
                    value.GetOwnerControl() != this)
                {
                    throw new InvalidOperationException("currentLayout cannot be a layout from another timeline." +
                                                        "The layout should be a given timeline's layouts." +
                                                        "Load a layout from another grid is done by assigning <TImeLine>.LayoutString property to layout string (native Layots persistence method)");
                }

                if (value != null &&
                    !value.AllowEdit
                    )
                {
                    throw new InvalidOperationException("currentLayout cannot be set to a layout that does not allow modification." +
                                                        "The timeline layout has been loaded with allowEdit = false (default allowEdit = true)." +
                                                        "(Reload the layout with allowEdit = true).");
                }

                // Assigning the layout that is already current does nothing and raises no events.
                if (currentLayout != value)
                {
                    CancelEventArgs ce = new CancelEventArgs(false);
                    // Handlers of the changing event can cancel the switch, leaving the old layout
                    // attached.
                    OnCurrentLayoutChanging(ce);
                    if (ce.Cancel)
                        return;
                    if (currentLayout != null)
                    {
                        currentLayout.SetControl(null);
                        // The detached layout is made read-only, so it cannot be reassigned here
                        // until it has been reloaded with editing allowed.
                        currentLayout.AllowEdit = false;
                    }
                    currentLayout = value;
                    if (currentLayout != null)
                    {
                        currentLayout.SetControl(this);
                    }

                    // While inInit, only the reference is swapped; the control state is not
                    // reloaded from the layout.
                    if (inInit)
                        return;

                    // The control's state is reloaded from the new layout before the value lists
                    // are rebuilt from it.
                    UpdateLayout();
                    InitializeValueLists();
                }
            }
        }

        /// <summary>
        /// Applies currentLayout to the control. With no layout, or an inherited layout whose
        /// string is empty, the control returns to defaults through an empty reader and is unbound
        /// from data. Otherwise the timeline section is deserialized into the control and the
        /// layout's DataSource and DataMember are bound. CurrentLayoutChanged is raised on both
        /// paths, LayoutLoad only on the second and only outside initialization.
        /// </summary>
        private void UpdateLayout()
        {
            // Records the layout being applied as previousLayout before anything is loaded.
            this.previousLayout = currentLayout;
            TimeLineLayout tempLayout = null;
            if (currentLayout != null)
                tempLayout = currentLayout.GetInheritedLayout();
            if (tempLayout == null || tempLayout.LayoutString == string.Empty)
            {
                LoadLayoutProperties(new JanusLayoutReader(), PersistenceMode.None);
                this.SetDataBinding(null, new BindingMemberInfo(string.Empty), true);
            }
            else
            {
                JanusLayoutReader reader = JanusLayoutReader.FromLayout(tempLayout);
                PropertyValue data = reader[PropNames.TimeLine];
                if (data != null)
                {
                    data.DeserializeObject(this);
                }
                // currentLayout cannot be null here, because a non-null tempLayout only comes from
                // a non-null currentLayout.
                this.SetDataBinding(currentLayout.DataSource, new BindingMemberInfo(currentLayout.DataMember), true);
                if (!inInit)
                    OnLayoutLoad(EventArgs.Empty);
            }

            OnCurrentLayoutChanged(EventArgs.Empty);
        }

        /// <summary>
        /// Loads the specified layout.
        /// </summary>
        /// <param name="layout">The layout to load.</param>
        public void LoadLayout(TimeLineLayout layout)
        {
            // A layout with an empty layout string is rejected with the same ArgumentNullException
            // as a null layout.
            if (layout == null || layout.LayoutString == string.Empty)
            {
                throw new ArgumentNullException();
            }
            if (!layout.AllowEdit)
            {
                throw new InvalidOperationException("Can not load the provided layout for this timeline.\n" +
                                                    "Reload the layout with allowEdit = true.");
            }

            // Unlike assigning CurrentLayout, this applies the layout's values without changing
            // currentLayout and without raising layout events.
            TimeLineLayout tempLayout = layout.GetInheritedLayout();
            JanusLayoutReader reader = JanusLayoutReader.FromLayout(tempLayout);
            PropertyValue data = reader[PropNames.TimeLine];
            if (data != null)
            {
                // Only the parts selected by the layout's own persistence mode are read, and the
                // control's existing data source and member are then rebound.
                this.LoadLayoutProperties(data.GetLayoutReader(), tempLayout.GetPersistenceMode());
                this.SetDataBinding(dataSource, dataMember, true);
            }
        }

        [LocalizableAttribute(true)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public string LayoutData
        {
            // When a current layout exists, the control's state is flushed into that layout and an
            // empty string is returned. Without one, the string carries the fixed set of parts
            // below; the Items flag is not among them.
            get
            {
                if (currentLayout != null)
                {
                    currentLayout.Update();
                    return string.Empty;
                }
                else
                    return this.GetLayoutStr(
                        PersistenceMode.Fields |
                        PersistenceMode.StoredFilters |
                        PersistenceMode.FilterCondition |
                        PersistenceMode.GroupHeaderTotals |
                        PersistenceMode.InternalImageList |
                        PersistenceMode.FormatConditions |
                        PersistenceMode.Groups |
                        PersistenceMode.WorkingHourSchema
                                                );
            }
            set
            {
                // Null or empty text resets the control to defaults through an empty reader with
                // no parts selected.
                if (value != null && value != string.Empty)
                {
                    try
                    {
                        // Any failure while parsing or loading, including text with no timeline
                        // section, is rethrown as an ArgumentException naming the value parameter,
                        // with the original exception kept as the inner exception.
                        JanusLayoutReader reader = JanusLayoutReader.FromString(value);

                        PropertyValue data = reader[PropNames.TimeLine];
                        this.LoadLayoutProperties(data.GetLayoutReader(),
                                         PersistenceMode.Fields |
                                         PersistenceMode.StoredFilters |
                                         PersistenceMode.FilterCondition |
                                         PersistenceMode.GroupHeaderTotals |
                                         PersistenceMode.InternalImageList |
                                         PersistenceMode.FormatConditions |
                                         PersistenceMode.Groups |
                                         PersistenceMode.WorkingHourSchema
                                         );
                    }
                    catch (Exception ex)
                    {
                        throw new ArgumentException("The text is not a valid layout.", "value", ex);
                    }
                }
                else
                    this.LoadLayoutProperties(new JanusLayoutReader(),
                        PersistenceMode.None);
            }
        }

        /// <summary>
        /// Content visibility makes the designer serialize the members of the collection rather
        /// than replace the collection object.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public TimeLineLayoutCollection Layouts
        {
            get
            {
                return layouts;
            }
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        [Browsable(false)]
        public TimeLineLayout DesignTimeLayout
        {
            get
            {
                // Builds a new layout only when ShouldSerializeDesignTimeLayout reports state that
                // the current layout does not persist, and returns null otherwise.
                if (ShouldSerializeDesignTimeLayout())
                {
                    TimeLineLayout layout = new TimeLineLayout();
                    layout.SetPersistenceMode(PersistenceMode.Fields |
                                                PersistenceMode.StoredFilters |
                                                PersistenceMode.FilterCondition |
                                                PersistenceMode.GroupHeaderTotals |
                                                PersistenceMode.InternalImageList |
                                                PersistenceMode.FormatConditions |
                                                PersistenceMode.Groups |
                                                PersistenceMode.WorkingHourSchema);
                    JanusLayoutWriter jlw = new JanusLayoutWriter();
                    // The control's state is written with the same fixed set of parts that
                    // LayoutData uses, then stored in the layout under the timeline key.
                    this.SaveLayoutProperties(jlw, layout.GetPersistenceMode());

                    JanusLayoutWriter.StoreInLayout(PropNames.TimeLine, jlw, layout);

                    layout.DataMember = this.DataMember;
                    layout.DataSource = this.DataSource;
                    return layout;
                }
                return null;
            }

            set
            {
                if (value != null)
                {
                    // The incoming layout's persistence mode is overwritten with the fixed
                    // design-time set before it is loaded.
                    value.SetPersistenceMode(PersistenceMode.Fields |
                                                PersistenceMode.StoredFilters |
                                                PersistenceMode.FilterCondition |
                                                PersistenceMode.GroupHeaderTotals |
                                                PersistenceMode.InternalImageList |
                                                PersistenceMode.FormatConditions |
                                                PersistenceMode.Groups |
                                                PersistenceMode.WorkingHourSchema);
                }
                // A null value reaches LoadLayout, which throws ArgumentNullException.
                LoadLayout(value);
            }
        }

        /// <summary>
        /// Gets a value that indicate if <see cref="DesignTimeLayout"/> property should be serialized in design time.
        /// </summary>
        public bool ShouldSerializeDesignTimeLayout()
        {
            // Returns true as soon as one non-empty part of the control is not covered by the
            // current layout's persistence mode, or when there is no current layout at all. For
            // example, three fields together with a current layout whose mode lacks Fields give
            // true; an empty control gives false whatever the mode.
            if (this.fields.Count > 0)
            {
                if (currentLayout == null ||
                    (currentLayout.GetPersistenceMode() & PersistenceMode.Fields) == 0)
                    return true;
            }
            // Items are checked against the Items flag, which is not part of the mode the
            // DesignTimeLayout getter writes with.
            if (this.layoutItems.Count > 0)
            {
                if (currentLayout == null ||
                    (currentLayout.GetPersistenceMode() & PersistenceMode.Items) == 0)
                    return true;
            }
            if (this.groupHeaderTotals.Count > 0)
            {
                if (currentLayout == null ||
                    (currentLayout.GetPersistenceMode() & PersistenceMode.GroupHeaderTotals) == 0)
                    return true;
            }
            if (this.storedFilters.Count > 0)
            {
                if (currentLayout == null ||
                    (currentLayout.GetPersistenceMode() & PersistenceMode.StoredFilters) == 0)
                    return true;
            }
            if (this.FilterCondition != null)
            {
                if (currentLayout == null ||
                    (currentLayout.GetPersistenceMode() & PersistenceMode.FilterCondition) == 0)
                    return true;
            }
            if (this.InternalImageList != null &&
                this.InternalImageList.Images.Count > 0)
            {
                if (currentLayout == null ||
                    (currentLayout.GetPersistenceMode() & PersistenceMode.InternalImageList) == 0)
                    return true;
            }
            // The working hours schema counts as present if it has either ranges or exceptions.
            if (this.workingHoursSchema.WorkingHoursRange.Count > 0 ||
                this.workingHoursSchema.Exceptions.Count > 0)
            {
                if (currentLayout == null ||
                    (currentLayout.GetPersistenceMode() & PersistenceMode.WorkingHourSchema) == 0)
                    return true;
            }
            return false;
        }


        /// <summary>
        /// Gets the current layout of the grid.
        /// </summary>
        public TimeLineLayout GetLayout()
        {
            // A snapshot of every part; the returned layout is new and is not added to Layouts.
            return this.GetLayout(PersistenceMode.All);
        }

        internal TimeLineLayout GetLayout(PersistenceMode mode)
        {
            TimeLineLayout layout = new TimeLineLayout();
            // The mode is set first, and SaveLayoutProperties reads it back from the layout so the
            // writer and the layout agree on which parts were saved.
            layout.SetPersistenceMode(mode);

            // Serialize layout. Not layout string.
            JanusLayoutWriter jlw = new JanusLayoutWriter();
            this.SaveLayoutProperties(jlw, layout.GetPersistenceMode());

            JanusLayoutWriter.StoreInLayout(PropNames.TimeLine, jlw, layout);

            layout.DataMember = this.DataMember;
            // The snapshot keeps the control's current binding, so assigning it later rebinds to
            // the same source.
            layout.DataSource = this.DataSource;

            return layout;
        }

        internal string GetLayoutStr(PersistenceMode mode)
        {
            JanusLayoutWriter jlw = new JanusLayoutWriter();
            this.SaveLayoutProperties(jlw, mode);

            // The control's output is wrapped as raw XML under the timeline key, giving the same
            // nesting that the LayoutData setter looks up with that key.
            PropertyValue pv = new PropertyValue(PropNames.TimeLine, new RawXML(jlw.ToString()));

            JanusLayoutWriter jlt = new JanusLayoutWriter(pv, false);

            return jlt.ToString();
        }

        /// <summary>
        /// Loads the layout from the specified file.
        /// </summary>
        /// <param name="stream">The stream where the layout is loaded from.</param>
        public void LoadLayoutFile(System.IO.Stream stream)
        {
            // Nothing changes if the stream has no "TimeLine" section. Otherwise the current
            // layout is detached first, which resets the control and unbinds data, before the
            // stored properties and the layout collection are replaced.
            JanusLayoutReader jlr = JanusLayoutReader.FromStream(stream);
            PropertyValue row = jlr["TimeLine"];
            if (row != null)
            {
                this.CurrentLayout = null;
                JanusLayoutReader oldLayouts = row.GetLayoutReader();
                // No parts are selected here; the layout collection is read separately under the
                // "Layouts" key just below.
                this.LoadLayoutProperties(oldLayouts, PersistenceMode.None);
                this.layouts.Clear();
                row = oldLayouts["Layouts"];
                if (row != null)
                {
                    row.DeserializeObject(this.layouts);
                }
                // The layout picked by ValidationLayout becomes current and so is fully applied;
                // when there is none, LayoutLoad is raised directly, since no layout assignment
                // would raise it.
                TimeLineLayout l = this.layouts.ValidationLayout();
                if (l != null)
                {
                    this.CurrentLayout = l;
                }
                else
                {
                    this.CurrentLayout = null;
                    OnLayoutLoad(EventArgs.Empty);
                }
            }
        }

        /// <summary>
        /// Saves the layout to the specified file.
        /// </summary>
        /// <param name="stream">The stream where the layout is saved to.</param>
        public void SaveLayoutFile(Stream stream)
        {
            // The current layout is updated first so that its stored string matches the control
            // when the control is serialized with all its layouts.
            if (currentLayout != null)
                currentLayout.Update();
            PropertyValue data = new PropertyValue("TimeLine", this);
            // The layout type marks this stream as a whole-control layout file rather than a file
            // holding only items.
            data.LayoutType = "ComplexObject.TimeLine.Layout.TimeLines";
            JanusLayoutWriter jlw = new JanusLayoutWriter(data, true);
            jlw.FillStream(stream);
        }

        /// <summary>
        /// Saves the items to the provided <see cref="Stream"/>.
        /// </summary>
        /// <param name="stream">The <see cref="Stream"/> where the Items are being saved to.</param>
        public void SaveItems(Stream stream)
        {
            // With serializeFullLayout cleared, writing the control stores only its item data; the
            // flag is set back to true after the stream is filled.
            serializeFullLayout = false;
            PropertyValue data = new PropertyValue(PropNames.TimeLine, this);
            JanusLayoutWriter jlw = new JanusLayoutWriter(data, true);
            jlw.FillStream(stream);
            serializeFullLayout = true;
        }

        /// <summary>
        /// Loads the items from the provided <see cref="Stream"/>.
        /// </summary>
        /// <param name="stream">The <see cref="Stream"/> from where the Items are being read from.</param>
        public void LoadItems(Stream stream)
        {
            // The default overload replaces the field collection with the fields read from the
            // stream.
            this.LoadItems(stream, true);
        }

        /// <summary>
        /// Loads the items from the provided <see cref="Stream"/>.
        /// </summary>
        /// <param name="stream">The <see cref="Stream"/> from where the Items are being read from.</param>
        /// <param name="overwriteFields">True if <see cref="FieldCollection"/> will be overwriten by the Stream
        /// contents or false otherwise (Field Collection wont be changed).</param>
        public void LoadItems(Stream stream, bool overwriteFields)
        {
            // The flags cleared or set here govern how the control deserializes itself and are
            // restored at the end. The data source is removed first, so the loaded items are not
            // bound data.
            tempLoad = true;
            deserializeFullLayout = false;
            deserializeFields = overwriteFields;
            DataSource = null;

            // Fields are cleared only when they are to be overwritten, so a stream read with false
            // keeps the existing field collection.
            if (deserializeFields)
                this.fields.Clear();

            JanusLayoutReader jlr = JanusLayoutReader.FromStream(stream);
            PropertyValue data = jlr[PropNames.TimeLine];
            if (data != null)
            {
                data.DeserializeObject(this);
            }
            // Value lists are rebuilt from the loaded fields and items before the repaint and the
            // ItemsLoaded event.
            this.InitializeValueLists();
            Invalidate();
            OnItemsLoaded(EventArgs.Empty);
            deserializeFullLayout = true;
            tempLoad = false;
        }

        /// <summary>
        /// Specifies how the width of the items will be calculated.
        /// </summary>
        [DefaultValue(ItemSizeMode.TextBased)]
        [Category("TimeLine Items")]
        [Description("Specifies how the width of the items will be calculated")]
        public ItemSizeMode ItemSizeMode
        {
            get { return itemSizeMode; }
            set
            {
                // Undefined enum values are rejected; setting the value already in use does no
                // work.
                if (!Enum.IsDefined(typeof(ItemSizeMode), value))
                    throw new InvalidEnumArgumentException();
                if (itemSizeMode != value)
                {
                    itemSizeMode = value;
                    // Item sizes depend on this mode, so items are invalidated and rows rebuilt
                    // after a change.
                    InvalidateItems();
                    RebuildRows();
                }
            }
        }

        /// <summary>
        /// Finds a layout object identified by the given key. The key should be unique.
        /// </summary>
        /// <param name="key">The layout key to find.</param>
        /// <returns>The found layout if the key is found, otherwise null.</returns>
        public TimeLineLayout FindLayout(string key)
        {
            return FindLayout(this.Layouts, key);
        }

        /// <summary>
        /// Depth-first search that checks each layout before its child layouts and returns the
        /// first match in collection order. Keys compare case-insensitively with the invariant
        /// culture, so "Main" matches "MAIN".
        /// </summary>
        private TimeLineLayout FindLayout(TimeLineLayoutCollection layoutsCollection, string key)
        {
            foreach (TimeLineLayout layout in layoutsCollection)
            {
                if (string.Compare(layout.Key, key, true, CultureInfo.InvariantCulture) == 0)
                    return layout;
                TimeLineLayout l = this.FindLayout(layout.ChildLayouts, key);
                if (l != null)
                    return l;
            }

            return null;
        }

        /// <summary>
        /// Sets visibleMinColumnWidth from the widest date label the bottom tier can show. It finds
        /// the widest abbreviated day name and the widest full month name, builds a date in that
        /// month falling on that day, formats it with the bottom tier's format and measures it. A
        /// Graphics object is created and later disposed only when none is passed in.
        /// </summary>
        private void CalculateMinColumnWidth(Graphics g)
        {
            bool disposed = false;
            if (g == null)
            {
                g = this.CreateGraphics();
                disposed = true;
            }

            DateTimeFormatInfo dtfi = DateTimeFormatInfo.CurrentInfo;

            StringFormat sf = new StringFormat();
            sf.FormatFlags |= StringFormatFlags.NoWrap;

            string s = string.Empty;
            string defaultFormat = BottomTier.CustomFormat;
            // Tracks the widest measured text; the +1 on each measurement is included in the
            // comparison.
            float width = 0;
            int maxDayOfWeek = 1;
            int maxMonth = 1;

            DateTime dt;
            dt = new DateTime(8888, 1, 1);

            int i;
            // Seven consecutive days cover every weekday once, so the widest abbreviated name and
            // its day of week are found.
            for (i = 0; i < 7; i++)
            {
                s = dt.ToString("ddd");
                float wth = g.MeasureString(s, BottomTier.Font, 0, sf).Width + 1;
                if (wth > width)
                {
                    width = wth;
                    maxDayOfWeek = (int)dt.DayOfWeek;
                }
                dt = dt.AddDays(1);
            }

            // The width is reset so the month search compares month names only; dt continues from
            // the day after the weekday loop, and adding a month at a time still visits all twelve
            // months.
            width = 0;
            int k;
            for (k = 0; k < 12; k++)
            {
                s = dt.ToString("MMMM");
                float wth = g.MeasureString(s, BottomTier.Font, 0, sf).Width + 1;
                if (wth > width)
                {
                    width = wth;
                    maxMonth = dt.Month;
                }
                dt = dt.AddMonths(1);
            }

            // Starting on the 20th and moving forward at most six days finds the wanted weekday no
            // later than the 26th, so the date never leaves the widest month.
            dt = new DateTime(8888, maxMonth, 20, 10, 58, 58, 58);
            for (i = 0; i < 7; i++)
            {
                if ((int)dt.DayOfWeek == maxDayOfWeek)
                    break;
                dt = dt.AddDays(1);
            }

            string check = string.Empty;
            // "t" is passed straight to the standard short time pattern; any other format that
            // throws while formatting is measured as its raw text instead.
            if (defaultFormat == "t")
                check = dt.ToString("t");
            else
            {
                try
                {
                    check = dt.ToString(defaultFormat);
                }
                catch
                {
                    check = defaultFormat;
                }
            }

            // With week numbers shown on a weekly bottom tier, the week text and one extra
            // character are prefixed, so the column also fits the week label.
            if (showWeekNumbers && BottomTier.Interval == TimeLineInterval.Week)
                check = weekText + "x" + check;

            // Adds 4 pixels of padding, then 10% by integer division, then scales by intervalSize
            // as a percentage. For example, a measured width of 60 gives 64, then 64 + 6 = 70, and
            // with an intervalSize of 150 the result is 70 * 150 / 100 = 105.
            this.visibleMinColumnWidth = (int)(g.MeasureString(check, BottomTier.Font, 0, sf).Width + 4);
            this.visibleMinColumnWidth += visibleMinColumnWidth / 10; // we add 10% more
            this.visibleMinColumnWidth = (int)((visibleMinColumnWidth * intervalSize) / 100);

            sf.Dispose();
            sf = null;

            // Only a Graphics object created here is disposed; a caller's object is left open.
            if (disposed)
            {
                g.Dispose();
                g = null;
            }
        }

        [Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", typeof(UITypeEditor))]
        [Description("The name of a list in a data source from which the control displays its data.")]
        [Category("Data")]
        [DefaultValue("")]
        public string DataMember
        {
            get
            {
                // Returns the member name held in dataMember.
                return dataMember.BindingMember;
            }
            set
            {
                // Binds the same data source under the new member.
                SetDataBinding(this.dataSource, new BindingMemberInfo(value), false);
            }
        }
        #endregion
    }
}
