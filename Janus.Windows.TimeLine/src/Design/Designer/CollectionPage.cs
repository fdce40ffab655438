/*
 * Lets a designer page edit a working copy of one of several timeline collections: the list box on
 * the left shows the items, the property grid on the right edits the selected one, and the toolbar
 * adds, removes, clears and reorders them. Setting SelectedObject copies the collection into the
 * private elements list. Every toolbar action and every Key edit changes only that list and then
 * rebuilds the list box from it. The real collection is touched only in CommitChanges, which
 * checks the items for the detected collection kind, clears the collection and re-adds the edited
 * items in list order. Selection changes refresh the toolbar buttons and then raise
 * SelectedObjectChanged.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.TimeLine;

namespace Janus.Windows.TimeLine.Design.Designer
{
    /// <summary>
    /// Kept out of the Toolbox, since the constructor is internal and the page is used through
    /// ICollectionPage.
    /// </summary>
    [ToolboxItem(false)]
    public class CollectionPage : System.Windows.Forms.UserControl, ICollectionPage
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;
        /// <summary>
        /// The live collection being edited; it is replaced only through
        /// ICollectionPage.SelectedObject and written to only by the Commit methods.
        /// </summary>
        private ICollection collection;
        /// <summary>
        /// Kind of collection detected in ReloadCollection; both CommitChanges and the New button
        /// switch on it to pick the matching method.
        /// </summary>
        private CollectionType type;
        private ToolBar toolBar;
        private ToolBarButton buttonNew;
        private ToolBarButton buttonRemove;
        private ToolBarButton buttonClear;
        private ToolBarButton divider1;
        private ToolBarButton buttonUp;
        private ToolBarButton buttonDown;
        private ToolBarButton divider2;
        private ImageList imageList;
        private ListBox listBox;
        private Splitter splitter;
        private PropertyGrid propertyGrid;
        /// <summary>
        /// Working copy of the items in display order; after PopulateElements, list box item i
        /// always wraps elements[i].
        /// </summary>
        private ArrayList elements;
		/// <summary>
		/// Optional icon drawn before every name in the list; setting it through ItemImage also
		/// resizes the rows.
		/// </summary>
		private Image image = null;
        /// <summary>
        /// Starts as All, so Support is narrowed only by the current selection and item count.
        /// </summary>
        private ToolbarOptions options = ToolbarOptions.All;
        /// <summary>
        /// Static keys for the inherited Events list; the keys are shared, but each control
        /// instance has its own handler list.
        /// </summary>
        private static object selectedObjectChanged = new object();
        private static object refreshTree = new object();

        private enum CollectionType
        {
            None, Fields, FormatConditions, Groups, GroupHeaderTotals,
            StoredFilters, HourRangeCollection, WorkingDaysException
        }

        /// <summary>
        /// Internal constructor, so instances are created only inside this assembly.
        /// </summary>
        internal CollectionPage()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();

            // Overrides the true value that InitializeComponent assigns, so the grid's commands
            // pane stays hidden.
            this.propertyGrid.CommandsVisibleIfAvailable = false;
        }

        /// <summary>
        /// Clean up any resources being used
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Only the container created in InitializeComponent is disposed here; base.Dispose
            // handles the child controls.
            if (disposing)
                if (components != null)
                    components.Dispose();

            base.Dispose(disposing);
        }

        #region ICollectionPage Members

        object ICollectionPage.SelectedObject
        {
            get { return collection; }
            set
            {
                // Null also fails this test, because null is never ICollection, so clearing the
                // page with null throws ArgumentException.
                if (!(value is ICollection))
                    throw new ArgumentException();

                // Reference comparison: assigning the same instance again keeps any uncommitted
                // edits instead of reloading.
                if (collection != value)
                {
                    collection = (ICollection)value;
                    ReloadCollection();
                }
            }
        }

        /// <summary>
        /// Detects the collection's concrete class by testing the known classes in order, snapshots
        /// its items, fills the list and selects the first item.
        /// </summary>
        private void ReloadCollection()
        {
            if (collection == null)
            {
                type = CollectionType.None;
            }
            else if (collection is TimeLineFieldCollection)
            {
                type = CollectionType.Fields;
            }
            else if (collection is TimeLineFormatConditionCollection)
            {
                type = CollectionType.FormatConditions;
            }
            else if (collection is TimeLineGroupCollection)
            {
                type = CollectionType.Groups;
            }
            else if (collection is TimeLineGroupHeaderTotalCollection)
            {
                type = CollectionType.GroupHeaderTotals;
            }
            else if (collection is TimeLineStoredFilterCollection)
            {
                type = CollectionType.StoredFilters;
            }
            else if (collection is TimeLineHourRangeCollection)
            {
                type = CollectionType.HourRangeCollection;
            }
            else if (collection is WorkingHourExceptionCollection)
            {
                type = CollectionType.WorkingDaysException;
            }

            // Snapshot taken so edits stay local until commit; a collection with 3 items gives a
            // 3-element list in enumeration order.
            elements = new ArrayList(collection.Count);
            foreach (object item in collection)
            {
                elements.Add(item);
            }

            PopulateElements();

            // Setting SelectedIndex raises SelectedIndexChanged, which loads the first item into
            // the grid and updates the buttons.
            if (listBox.Items.Count > 0)
                listBox.SelectedIndex = 0;

            // Still needed when the list is empty, because no selection event fires in that case.
            ButtonState();
        }
        /// <summary>
        /// Rebuilds the list box from elements. Clearing the items resets the selection to -1, so
        /// every caller that needs a selection sets it again afterwards.
        /// </summary>
        private void PopulateElements()
        {
            listBox.Items.Clear();

            for (int i = 0; i < elements.Count; i++)
				listBox.Items.Add(new ObjectName(elements[i], GetElementName(i, elements[i])));
        }
        /// <summary>
        /// Finds a property named Key, ignoring case, through TypeDescriptor. Index 2 with key
        /// "Field3" gives "[2] (Field3)"; with an empty key it gives "[2] (TimeLineGroup)" for a
        /// group, for example.
        /// </summary>
        private string GetElementName(int index, object value)
        {
            PropertyDescriptor pd = TypeDescriptor.GetProperties(value).Find("Key", true);
            string key = "";
            if (pd != null)
            {
                key = (string)pd.GetValue(value);
            }

            if (key.Length > 0)
                return "[" + index + "] (" + key + ")";
            else
                return "[" + index + "] (" + value.GetType().Name + ")";
        }
        /// <summary>
        /// Returns false only when a check step finds an invalid item; that item is then selected
        /// and a warning shown. A kind not in the switch returns true and writes nothing.
        /// </summary>
        bool ICollectionPage.CommitChanges()
        {
            switch (type)
            {
                case CollectionType.Fields:
                    return CommitFields();

                case CollectionType.FormatConditions:
                    return CommitFormatConditions();

                case CollectionType.Groups:
                    return CommitGroups();

                case CollectionType.GroupHeaderTotals:
                    return CommitGroupHeaderTotals();

                case CollectionType.StoredFilters:
                    return CommitStoredFilters();

                case CollectionType.HourRangeCollection:
                    return CommitHourRangeCollection();

                case CollectionType.WorkingDaysException:
                    return CommitWorkingDaysExceptionCollection();
            }

            return true;
        }

        /// <summary>
        /// Row height is the larger of the font height plus 2 and the image height plus 2; a
        /// 13-pixel font with a 16-pixel icon gives 18.
        /// </summary>
        System.Drawing.Image ICollectionPage.ItemImage
        {
            get { return this.image; }
            set
            {
                image = value;
                int height = (int)this.listBox.Font.GetHeight() + 2;
                if (image != null && image.Height + 2 > height)
                    height = image.Height + 2;

                listBox.ItemHeight = height;
                this.listBox.Refresh();
            }
        }

        /// <summary>
        /// Stops at the first item that fails IsValid against the owning timeline, selects it so
        /// the grid shows it, warns, and returns false.
        /// </summary>
        private bool CheckFormatConditions()
        {
            for (int i = 0; i < this.elements.Count; i++)
            {
                TimeLineFormatCondition item = (TimeLineFormatCondition)this.elements[i];
                if (!item.IsValid(((TimeLineFormatConditionCollection)collection).tLine))
                {
                    this.listBox.SelectedIndex = i;
                    MessageBox.Show("The applies to format condition with root " +
                        ".Record or .DayRecord is invalid for this TimeLine." +
                        "\nPlease specify a valid column name after the .Record of .DayRecord. " +
                        "\nExample: .Record.Date_Start " + System.Environment.NewLine +
                        ".DayRecord.date_start", "Invalid Applies To", MessageBoxButtons.OK,
                        MessageBoxIcon.Warning);
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Runs only after every item passes the check. The rebuild sits between BeginInit and
        /// EndInit on the owning timeline so the changes apply as one batch.
        /// </summary>
        private bool CommitFormatConditions()
        {
            if (!CheckFormatConditions())
            {
                return false;
            }

            TimeLineFormatConditionCollection col = (TimeLineFormatConditionCollection)collection;

			((System.ComponentModel.ISupportInitialize)(col.tLine)).BeginInit();
			// The collection is cleared first and then refilled, so items removed in the page are
			// simply not re-added, and the final order is the list order.
			col.Clear();
			// The ArrayList is copied into a typed array because AddRange takes one.
			TimeLineFormatCondition[] objs = new TimeLineFormatCondition[elements.Count];
            elements.CopyTo(objs);
            // Clears the owner each item was given at creation or held before, so AddRange
            // receives items with no owner set.
            foreach (TimeLineFormatCondition obj in objs)
            {
                obj.SetOwner(null);
            }
			col.AddRange(objs);
			((System.ComponentModel.ISupportInitialize)(col.tLine)).EndInit();

			return true;
        }

        /// <summary>
        /// Checks each group's expression fields against the timeline that owns the collection,
        /// stopping at the first failure.
        /// </summary>
        private bool CheckGroups()
        {
            TimeLine t = ((TimeLineGroupCollection)collection).timeLine;
            for (int i = 0; i < this.elements.Count; i++)
            {
                TimeLineGroup item = (TimeLineGroup)this.elements[i];
                if (!item.CheckGroupExpressionField(t))
                {
                    this.listBox.SelectedIndex = i;
                    MessageBox.Show("The group expression has a Record Field or a Day Field" +
                        " that has the root .Record or .DayRecord and that isn't well specified." + System.Environment.NewLine +
                        "Example: .Record[\"ResourceKey\"] .Record.ResourceKey " + System.Environment.NewLine +
                        ".DayRecord[\"start\"] .DayRecord.start", "Invalid Group Expression", MessageBoxButtons.OK,
                        MessageBoxIcon.Warning);

                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Same clear, detach and re-add sequence as for format conditions, using the
        /// groupCollection field as the owner link.
        /// </summary>
        private bool CommitGroups()
        {
            if (!CheckGroups())
            {
                return false;
            }

            TimeLineGroupCollection col = (TimeLineGroupCollection)collection;

			((System.ComponentModel.ISupportInitialize)(col.timeLine)).BeginInit();
			col.Clear();
			TimeLineGroup[] objs = new TimeLineGroup[elements.Count];
            elements.CopyTo(objs);
            foreach (TimeLineGroup obj in objs)
            {
                obj.groupCollection = null;
            }
			col.AddRange(objs);
			((System.ComponentModel.ISupportInitialize)(col.timeLine)).EndInit();

			return true;
        }

        /// <summary>
        /// Makes two checks per item: IsValid against the owning timeline, then, when a Field is
        /// set, that the field belongs to that same timeline instance.
        /// </summary>
        private bool CheckGroupHeaderTotals()
        {
            TimeLine t = ((TimeLineGroupHeaderTotalCollection)collection).TimeLine;
            for (int i = 0; i < this.elements.Count; i++)
            {
                TimeLineGroupHeaderTotal item = (TimeLineGroupHeaderTotal)this.elements[i];
                if (!item.IsValid(t))
                {
                    this.listBox.SelectedIndex = i;
                    MessageBox.Show("The group header total item has the field key null."
                        , "Group Header Total", MessageBoxButtons.OK,
                        MessageBoxIcon.Warning);
                    return false;
                }
                // Reference comparison of timelines, so a field taken from another timeline is
                // rejected even when IsValid passed.
                if (item.Field != null && t != item.Field.TimeLine)
                {
                    this.listBox.SelectedIndex = i;
                    MessageBox.Show("The group header total item is in an invalid timeline or the field key is not in the timeline field collection."
                        , "Group Header Total", MessageBoxButtons.OK,
                        MessageBoxIcon.Warning);
                    return false;
                }
            }
            return true;
        }
		/// <summary>
		/// Same check-then-rebuild sequence, detaching each total with SetCollection(null).
		/// </summary>
		private bool CommitGroupHeaderTotals()
		{
			if(!CheckGroupHeaderTotals())
			{
				return false;
			}
            TimeLineGroupHeaderTotalCollection col = (TimeLineGroupHeaderTotalCollection)collection;

			((System.ComponentModel.ISupportInitialize)(col.TimeLine)).BeginInit();
			col.Clear();
			TimeLineGroupHeaderTotal[] objs = new TimeLineGroupHeaderTotal[elements.Count];
			elements.CopyTo(objs);
			foreach(TimeLineGroupHeaderTotal obj in objs) 
			{
				obj.SetCollection(null);
			}
			col.AddRange(objs);
			((System.ComponentModel.ISupportInitialize)(col.TimeLine)).EndInit();
			return true;
		}

        /// <summary>
        /// Items whose FilterCondition is null are accepted without any check.
        /// </summary>
        private bool CheckStoredFilter()
        {
            TimeLine t = ((TimeLineStoredFilterCollection)collection).TimeLine;
            for (int i = 0; i < this.elements.Count; i++)
            {
                TimeLineStoredFilter item = (TimeLineStoredFilter)this.elements[i];
                if (item.FilterCondition != null)
                {
					if (!item.FilterCondition.IsValidForTimeLine(t))
					{
						this.listBox.SelectedIndex = i;
						MessageBox.Show("The filter expression has a Record Field or a Day Field" +
							" that has the root .Record or .DayRecord and that isn't well specified." + System.Environment.NewLine +
							"Example: .Record[\"ResourceKey\"] .Record.ResourceKey " + System.Environment.NewLine +
							".DayRecord[\"start\"] .DayRecord.start", "Stored Filters", MessageBoxButtons.OK,
							MessageBoxIcon.Warning);
					  return false;
					}
                    
                }
            }
            return true;
        }
		/// <summary>
		/// Besides the usual rebuild, this keeps the timeline's active filter when that filter is
		/// one of the stored filters.
		/// </summary>
		private bool CommitStoredFilters()
		{
			if(!CheckStoredFilter())
			{
				return false;
			}
            TimeLineStoredFilterCollection col = (TimeLineStoredFilterCollection)collection;

            // The active filter is read before Clear, so it can be put back after the rebuild.
            TimeLineStoredFilter selectedCondition = null;
            if (col.TimeLine.FilterCondition is TimeLineStoredFilter)
                selectedCondition = (TimeLineStoredFilter)col.TimeLine.FilterCondition;
            

			((System.ComponentModel.ISupportInitialize)(col.TimeLine)).BeginInit();
			col.Clear();
			TimeLineStoredFilter[] objs = new TimeLineStoredFilter[elements.Count];
			elements.CopyTo(objs);
			foreach(TimeLineStoredFilter obj in objs) 
			{
				obj.Owner = null;
			}
			col.AddRange(objs);

            // The filter is restored only when the timeline has no active filter after AddRange
            // and the saved filter's Owner is this collection again.
            if (selectedCondition != null && col.TimeLine.FilterCondition == null)
            {
                if (selectedCondition.Owner == col)
                    col.TimeLine.FilterCondition = selectedCondition;
            }

			((System.ComponentModel.ISupportInitialize)(col.TimeLine)).EndInit();
           

			return true;
		}

        /// <summary>
        /// Fields have no check step, so this commit always succeeds.
        /// </summary>
        private bool CommitFields()
        {
            TimeLineFieldCollection col = (TimeLineFieldCollection)collection;

            ((System.ComponentModel.ISupportInitialize)(col.TimeLine)).BeginInit();
            col.Clear();
            TimeLineField[] objs = new TimeLineField[elements.Count];
            elements.CopyTo(objs);
            foreach (TimeLineField obj in objs)
            {
                obj.collection = null;
            }
            col.AddRange(objs);
            ((System.ComponentModel.ISupportInitialize)(col.TimeLine)).EndInit();

            return true;
        }

        /// <summary>
        /// Unlike the timeline collections, this rebuild is not wrapped in BeginInit/EndInit.
        /// </summary>
        private bool CommitWorkingDaysExceptionCollection()
        {
            WorkingHourExceptionCollection col = (WorkingHourExceptionCollection)collection;

            col.Clear();
            WorkingHourException[] objs = new WorkingHourException[elements.Count];
            elements.CopyTo(objs);
            foreach (WorkingHourException obj in objs)
            {
                obj.collection = null;
            }
            col.AddRange(objs);

            return true;
        }

        private bool CommitHourRangeCollection()
        {
            TimeLineHourRangeCollection col = (TimeLineHourRangeCollection)collection;

            col.Clear();
            TimeLineHourRange[] objs = new TimeLineHourRange[elements.Count];
            elements.CopyTo(objs);
            foreach (TimeLineHourRange obj in objs)
            {
                obj.owner = null;
            }
            col.AddRange(objs);

            return true;
        }

        /// <summary>
        /// No-op: the page needs nothing from the site.
        /// </summary>
        void ICollectionPage.SetSite(System.ComponentModel.ISite site)
        {
        }

        void ICollectionPage.Unload()
        {
        }

        /// <summary>
        /// First tests that the requested option overlaps the page's options, then narrows by
        /// state. Remove needs a selection, MoveUp needs an index of at least 1, MoveDown fails at
        /// the last index, and Clear needs at least one element. With 3 items and index 2 selected,
        /// MoveDown is false and MoveUp is true.
        /// </summary>
        bool ICollectionPage.Support(ToolbarOptions option)
        {
            // Check requested options are at least in supporting options
            bool support = (option & options) != 0;

            if (support)
            {
                switch (option)
                {
                    case ToolbarOptions.Add | ToolbarOptions.Remove:
                        break;

                    case ToolbarOptions.Remove:
                        if (listBox.SelectedIndex == -1)
                            support = false;
                        break;

                    case ToolbarOptions.MoveUp:
                        if (listBox.SelectedIndex < 1)
                            support = false;
                        break;

                    case ToolbarOptions.MoveDown:
                        if (listBox.SelectedIndex == listBox.Items.Count - 1)
                            support = false;
                        break;

                    case ToolbarOptions.Clear:
                        if (elements.Count == 0)
                            support = false;
                        break;
                }
            }

            return support;
        }
        /// <summary>
        /// Keyed off the grid's selected object rather than the list; the New button is never
        /// disabled here.
        /// </summary>
        private void ButtonState()
        {
            if (propertyGrid.SelectedObject == null)
            {
                // No items
                this.buttonClear.Enabled = false;
                // With nothing in the grid, every button that needs a selected item is turned off.
                this.buttonDown.Enabled = false;
                this.buttonUp.Enabled = false;
                this.buttonRemove.Enabled = false;
            }
            else
            {
                this.buttonClear.Enabled = elements.Count > 0;
                this.buttonDown.Enabled = listBox.SelectedIndex < listBox.Items.Count - 1;
                this.buttonUp.Enabled = listBox.SelectedIndex > 0;
                this.buttonRemove.Enabled = listBox.SelectedIndex != -1;
            }
        }
        /// <summary>
        /// Handler for the New button: creates an element of the type that matches the detected
        /// collection kind.
        /// </summary>
        private void DoToolBarCommand()
        {
            switch (type)
            {
                case CollectionType.GroupHeaderTotals:
                    DoNewGroupHeaderTotals();
                    break;

                case CollectionType.Fields:
                    DoNewFields();
                    break;

                case CollectionType.FormatConditions:
                    DoNewFormatConditions();
                    break;

                case CollectionType.Groups:
                    DoNewGroups();
                    break;

                case CollectionType.StoredFilters:
                    DoNewStoredFilter();
                    break;

                case CollectionType.HourRangeCollection:
                    DoNewHourRanges();
                    break;

                case CollectionType.WorkingDaysException:
                    DoNewWorkingDayException();
                    break;
            }
        }

        /// <summary>
        /// Removes the selected element by reference, rebuilds the list, and then keeps the same
        /// index so the next item moves into place.
        /// </summary>
        private void DoRemove()
        {
            if (listBox.SelectedItem != null)
            {
                int index = listBox.SelectedIndex;
                elements.Remove(((ObjectName)listBox.SelectedItem).Object);
                PopulateElements();
                if (index < listBox.Items.Count)
                {
                    listBox.SelectedIndex = index;
                }
                else
                {
                    // Used when the last item was removed: removing index 2 of 3 selects the new
                    // last item, at index 1.
                    listBox.SelectedIndex = listBox.Items.Count - 1;
                    // An empty list leaves the index at -1 with no selection event, so the grid is
                    // cleared and the notification raised here.
                    if (listBox.SelectedIndex == -1)
                    {
                        // No more items
                        propertyGrid.SelectedObject = null;
                        OnSelectedObjectChanged(EventArgs.Empty);
                    }
                }
            }
        }

        /// <summary>
        /// Clearing the list raises no selection event, so the grid and the listeners are updated
        /// explicitly.
        /// </summary>
        private void DoClear()
        {
            elements.Clear();
            PopulateElements();
            propertyGrid.SelectedObject = null;
            OnSelectedObjectChanged(EventArgs.Empty);
        }

        private void DoMoveUp()
        {
            MovePreviousIndex(listBox.SelectedIndex);
        }

        private void DoMoveDown()
        {
            MoveNextIndex(listBox.SelectedIndex);
        }

        event EventHandler ICollectionPage.SelectedObjectChanged
        {
            add { Events.AddHandler(selectedObjectChanged, value); }
            remove { Events.RemoveHandler(selectedObjectChanged, value); }
        }
        event EventHandler ICollectionPage.RefreshTree
        {
            add { Events.AddHandler(refreshTree, value); }
            remove { Events.RemoveHandler(refreshTree, value); }
        }

        /// <summary>
        /// Raises RefreshTree to whatever handlers are registered in Events.
        /// </summary>
        private void OnRefreshTree(EventArgs e)
        {
            EventHandler handler = Events[refreshTree] as EventHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Button state is updated before listeners run, so they see the current toolbar.
        /// </summary>
        private void OnSelectedObjectChanged(EventArgs e)
        {
            // Update ToolBar
            ButtonState();

            EventHandler handler = Events[selectedObjectChanged] as EventHandler;
            if (handler != null)
                handler(this, e);
        }
        /// <summary>
        /// Swaps the element with the one before it and moves the selection with it; index 2
        /// becomes 1. An index of 0 or -1 is ignored.
        /// </summary>
        private void MovePreviousIndex(int index)
        {
            if (index > 0)
            {
                object tmp = elements[index];
                int other = index - 1;
                elements[index] = elements[other];
                elements[other] = tmp;
                PopulateElements();
                listBox.SelectedIndex = other;
            }
        }

        /// <summary>
        /// Swaps the element with the one after it; the last index is ignored, so the list never
        /// grows or wraps.
        /// </summary>
        private void MoveNextIndex(int index)
        {
            if (index < elements.Count - 1)
            {
                object tmp = elements[index];
                int other = index + 1;
                elements[index] = elements[other];
                elements[other] = tmp;
                PopulateElements();
                listBox.SelectedIndex = other;
            }
        }

        /// <summary>
        /// Matches by reference. The list was just rebuilt, so setting the index raises
        /// SelectedIndexChanged and loads the element into the grid.
        /// </summary>
        private void SelectObject(object element)
        {
            for (int i = 0; i < elements.Count; i++)
            {
                if (elements[i] == element)
                {
                    // Force select notification
                    listBox.SelectedIndex = i;
                    break;
                }
            }
        }

        /// <summary>
        /// New elements always go to the end of the list and become the selected item.
        /// </summary>
        private void AddItem(object element)
        {
            elements.Add(element);
            PopulateElements();
            SelectObject(element);
        }

        /// <summary>
        /// The owner is set before GetNextKey; the key starts at "Exception1" and skips keys
        /// already in use.
        /// </summary>
        private void DoNewWorkingDayException()
        {
            WorkingHourException ex = new WorkingHourException();
            ex.collection = (WorkingHourExceptionCollection)collection;
            ex.Key = GetNextKey(typeof(WorkingHourException), "Exception", 1);
            AddItem(ex);
        }

        /// <summary>
        /// Gets the first free "HourRange" key.
        /// </summary>
        private void DoNewHourRanges()
        {
            TimeLineHourRange hr = new TimeLineHourRange();
            hr.Key = GetNextKey(typeof(TimeLineHourRange), "HourRange", 1);
            AddItem(hr);
        }
        /// <summary>
        /// Links the field to the collection being edited, then gives it the first free "Field"
        /// key.
        /// </summary>
        private void DoNewFields()
        {
            TimeLineField field = new TimeLineField();
            field.collection = (TimeLineFieldCollection)collection;

            field.Key = GetNextKey(typeof(TimeLineField), "Field", 1);
            AddItem(field);
        }

        /// <summary>
        /// Attaches the total to the collection through SetCollection before choosing its key.
        /// </summary>
        private void DoNewGroupHeaderTotals()
        {
            TimeLineGroupHeaderTotal groupHT = new TimeLineGroupHeaderTotal();
            groupHT.SetCollection((TimeLineGroupHeaderTotalCollection)collection);

            groupHT.Key = GetNextKey(typeof(TimeLineGroupHeaderTotal), "GroupHeaderTotal", 1);
            AddItem(groupHT);
        }

        /// <summary>
        /// Gets the first free "StoredFilter" key and sets Owner to the edited collection.
        /// </summary>
        private void DoNewStoredFilter()
        {
            TimeLineStoredFilter sf = new TimeLineStoredFilter();
            sf.Key = GetNextKey(typeof(TimeLineStoredFilter), "StoredFilter", 1);
            sf.Owner = (TimeLineStoredFilterCollection)collection;
            AddItem(sf);
        }
        /// <summary>
        /// Tries key plus num and, on a match with any element's Key that ignores case, recurses
        /// with num + 1, rescanning every element each time. With "Field1" and "field2" present it
        /// returns "Field3". It returns an empty string when the type has no Key property.
        /// </summary>
        private string GetNextKey(Type elType, string key, int num)
        {
            string nextKey = "";
            PropertyDescriptor propKey = TypeDescriptor.GetProperties(elType).Find("Key", true);

            if (propKey != null)
            {
                nextKey = key + num;
                foreach (object el in elements)
                {
                    string name = (string)propKey.GetValue(el);
                    if (String.Compare(name, nextKey, true) == 0)
                    {
                        // Try next index
                        return GetNextKey(elType, key, num + 1);
                    }
                }
            }

            return nextKey;
        }

        /// <summary>
        /// Owner is set through SetOwner, the same call the commit uses to detach the item.
        /// </summary>
        private void DoNewFormatConditions()
        {
            TimeLineFormatCondition item = new TimeLineFormatCondition();
            item.SetOwner((TimeLineFormatConditionCollection)collection);
            item.Key = GetNextKey(typeof(TimeLineFormatCondition), "FormatCondition", 1);
            AddItem(item);
        }

        /// <summary>
        /// Groups get no generated key; they are only linked to the collection and appended.
        /// </summary>
        private void DoNewGroups()
        {
            TimeLineGroup item = new TimeLineGroup();
            item.groupCollection = (TimeLineGroupCollection)collection;
            AddItem(item);
        }

        /// <summary>
        /// Builds the controls and wires the list's resize, draw and selection events, the grid's
        /// value-change event and the toolbar's click event to the handlers below.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(CollectionPage));
            this.toolBar = new System.Windows.Forms.ToolBar();
            this.buttonNew = new System.Windows.Forms.ToolBarButton();
            this.buttonRemove = new System.Windows.Forms.ToolBarButton();
            this.buttonClear = new System.Windows.Forms.ToolBarButton();
            this.divider1 = new System.Windows.Forms.ToolBarButton();
            this.buttonUp = new System.Windows.Forms.ToolBarButton();
            this.buttonDown = new System.Windows.Forms.ToolBarButton();
            this.divider2 = new System.Windows.Forms.ToolBarButton();
            this.imageList = new System.Windows.Forms.ImageList(this.components);
            this.listBox = new System.Windows.Forms.ListBox();
            this.splitter = new System.Windows.Forms.Splitter();
            this.propertyGrid = new System.Windows.Forms.PropertyGrid();
            this.SuspendLayout();
            // 
            // toolBar
            // 
            this.toolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
            this.toolBar.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
                                                                                        this.buttonNew,
                                                                                        this.buttonRemove,
                                                                                        this.buttonClear,
                                                                                        this.divider1,
                                                                                        this.buttonUp,
                                                                                        this.buttonDown,
                                                                                        this.divider2});
            this.toolBar.Divider = false;
            this.toolBar.DropDownArrows = true;
            this.toolBar.ImageList = this.imageList;
            this.toolBar.Name = "toolBar";
            this.toolBar.ShowToolTips = true;
            this.toolBar.Size = new System.Drawing.Size(496, 23);
            this.toolBar.TabIndex = 3;
            this.toolBar.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
            this.toolBar.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar1_ButtonClick);
            // 
            // buttonNew
            // 
            this.buttonNew.ImageIndex = 0;
            this.buttonNew.Tag = "New";
            this.buttonNew.Text = "New";
            // 
            // buttonRemove
            // 
            this.buttonRemove.ImageIndex = 1;
            this.buttonRemove.Tag = "Remove";
            this.buttonRemove.Text = "Remove";
            // 
            // buttonClear
            // 
            this.buttonClear.ImageIndex = 2;
            this.buttonClear.Tag = "Clear";
            this.buttonClear.Text = "Clear";
            // 
            // divider1
            // 
            this.divider1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            // 
            // buttonUp
            // 
            this.buttonUp.ImageIndex = 3;
            this.buttonUp.Tag = "MoveUp";
            // 
            // buttonDown
            // 
            this.buttonDown.ImageIndex = 4;
            this.buttonDown.Tag = "MoveDown";
            // 
            // divider2
            // 
            this.divider2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            // 
            // imageList
            // 
            this.imageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            this.imageList.ImageSize = new System.Drawing.Size(16, 16);
            this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
            this.imageList.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // listBox
            // 
            this.listBox.Dock = System.Windows.Forms.DockStyle.Left;
            this.listBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.listBox.IntegralHeight = false;
            this.listBox.Location = new System.Drawing.Point(0, 23);
            this.listBox.Name = "listBox";
            this.listBox.Size = new System.Drawing.Size(168, 385);
            this.listBox.TabIndex = 4;
            this.listBox.Resize += new System.EventHandler(this.listBox1_OnResize);
            this.listBox.DrawItem += new System.Windows.Forms.DrawItemEventHandler(this.listBox1_DrawItem);
            this.listBox.SelectedIndexChanged += new System.EventHandler(this.listBox1_SelectedIndexChanged);
            // 
            // splitter
            // 
            this.splitter.Location = new System.Drawing.Point(168, 23);
            this.splitter.Name = "splitter";
            this.splitter.Size = new System.Drawing.Size(8, 385);
            this.splitter.TabIndex = 6;
            this.splitter.TabStop = false;
            // 
            // propertyGrid
            // 
            this.propertyGrid.CommandsVisibleIfAvailable = true;
            this.propertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.propertyGrid.LargeButtons = false;
            this.propertyGrid.LineColor = System.Drawing.SystemColors.Control;
            this.propertyGrid.Location = new System.Drawing.Point(176, 23);
            this.propertyGrid.Name = "propertyGrid";
            this.propertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
            this.propertyGrid.Size = new System.Drawing.Size(320, 385);
            this.propertyGrid.TabIndex = 7;
            this.propertyGrid.Text = "Properties";
            this.propertyGrid.ToolbarVisible = false;
            this.propertyGrid.ViewBackColor = System.Drawing.SystemColors.Window;
            this.propertyGrid.ViewForeColor = System.Drawing.SystemColors.WindowText;
            this.propertyGrid.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this.propertyGrid_PropertyValueChanged);
            // 
            // CollectionPage
            // 
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                          this.propertyGrid,
                                                                          this.splitter,
                                                                          this.listBox,
                                                                          this.toolBar});
            this.Name = "CollectionPage";
            this.Size = new System.Drawing.Size(496, 408);
            this.ResumeLayout(false);

        }
        #endregion

        #region Event Handlers
        /// <summary>
        /// Mirrors the list selection into the grid; -1 clears the grid, and either way listeners
        /// are notified.
        /// </summary>
        private void listBox1_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            if (this.listBox.SelectedIndex == -1)
                this.propertyGrid.SelectedObject = null;
            else
                this.propertyGrid.SelectedObject = ((ObjectName)listBox.SelectedItem).Object;

            this.OnSelectedObjectChanged(EventArgs.Empty);
        }

        private void propertyGrid_PropertyValueChanged(object sender, PropertyValueChangedEventArgs e)
        {
            // Renaming a key changes the item's label, so the list is rebuilt, and the index saved
            // before the rebuild is restored because clearing resets it to -1.
            if (e.ChangedItem.Label == "Key")
            {
                // Update listBox element
                int tmp = listBox.SelectedIndex;
                PopulateElements();
                listBox.SelectedIndex = tmp;
            }
            else if (e.ChangedItem.Label == "UnreadableLabel")
                OnSelectedObjectChanged(EventArgs.Empty);
        }

        /// <summary>
        /// Commands are chosen by Tag rather than Text, since the move buttons have no text; the
        /// dividers have no tag and are ignored.
        /// </summary>
        private void toolBar1_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
        {
            if (e.Button.Tag != null)
            {
                const string txtNew = "New";
                const string txtRemove = "Remove";
                const string txtClear = "Clear";
                const string txtUp = "MoveUp";
                const string txtDown = "MoveDown";

                switch ((string)e.Button.Tag)
                {
                    case txtNew:
                        DoToolBarCommand();
                        break;
                    case txtRemove:
                        DoRemove();
                        break;
                    case txtClear:
                        DoClear();
                        break;
                    case txtUp:
                        DoMoveUp();
                        break;
                    case txtDown:
                        DoMoveDown();
                        break;
                }
            }
        }

        /// <summary>
        /// Owner-draws each row: background, the optional icon, the name, and a focus rectangle
        /// when the row has focus.
        /// </summary>
        private void listBox1_DrawItem(object sender, System.Windows.Forms.DrawItemEventArgs e)
        {
            e.DrawBackground();
            // An index of -1 occurs when the list is empty, so only the background and focus are
            // drawn.
            if (e.Index > -1)
            {
                int xImage = e.Bounds.X + 2;
                if (image != null)
                {
                    // Centers the icon vertically; an 18-pixel row with a 16-pixel image draws it
                    // 1 pixel below the top.
                    e.Graphics.DrawImageUnscaled(image, xImage,
                        e.Bounds.Top + (e.Bounds.Height - image.Height) / 2);

                    // The text starts 2 pixels after the icon, or 2 pixels from the left edge
                    // without one.
                    xImage += image.Width + 2;
                }
                StringFormat fmt = new StringFormat();
                fmt.FormatFlags = StringFormatFlags.NoWrap;
                fmt.LineAlignment = StringAlignment.Center;
                // The text rectangle runs to the right edge of the row, and NoWrap keeps long
                // names on a single line.
                Rectangle rt = new Rectangle(xImage, e.Bounds.Y, e.Bounds.Right - xImage, e.Bounds.Height);
                Brush foreBrush = new SolidBrush(e.ForeColor);
                e.Graphics.DrawString(((ObjectName)listBox.Items[e.Index]).Name, this.listBox.Font,
                    foreBrush, rt, fmt);
                // The brush and the format are created for every row and disposed right after
                // drawing.
                foreBrush.Dispose();
                fmt.Dispose();
            }
            // Focus Rectangle
            if ((e.State & DrawItemState.Focus) != 0)
            {
                e.DrawFocusRectangle();
            }
        }

        /// <summary>
        /// Repaints on resize because each row's text rectangle depends on the current width.
        /// </summary>
        private void listBox1_OnResize(object sender, EventArgs e)
        {
            this.listBox.Refresh();
        }
        #endregion
    }
}
