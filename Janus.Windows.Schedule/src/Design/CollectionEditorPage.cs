/*
 * Provides a design-time page that edits one of several schedule collections through a list of
 * items beside a property grid. Setting SelectedObject copies the live collection into a private
 * working list, and picks a CollectionType from its runtime type; that type later decides which
 * item New creates and which commit routine runs. The toolbar buttons and grid edits change only
 * the working list and the list box, and CommitChanges rebuilds the live collection from that
 * list. Both interface events are stored in the component's Events list under static keys. The
 * three converters after the page turn filter conditions, data source field names and dates into
 * display strings.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Collections;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Data;
using System.Reflection;

#pragma warning disable CS0169

namespace Janus.Windows.Schedule.Design
{
	#region CollectionEditorPage

	/// <summary>
	/// Hidden from the toolbox and used only through IDesignerEditorPage; every interface member is
	/// implemented explicitly.
	/// </summary>
	[ToolboxItem(false)]
    internal class CollectionEditorPage : System.Windows.Forms.UserControl, IDesignerEditorPage
	{
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Live collection being edited; it is read on load and rewritten only by the Commit
		/// helpers.
		/// </summary>
		private System.Collections.ICollection Collection;
		/// <summary>
		/// Set by ResetCollection and used by ItemNew and CommitChanges to choose the item type and
		/// the commit routine.
		/// </summary>
		private CollectionType collType;

		private System.Windows.Forms.ToolBar toolBar1;
		private System.Windows.Forms.ToolBarButton btnNew;
		private System.Windows.Forms.ToolBarButton btnDelete;
		private System.Windows.Forms.ToolBarButton btnClear;
		private System.Windows.Forms.ToolBarButton toolBarButton1;
		private System.Windows.Forms.ToolBarButton btnUp;
		private System.Windows.Forms.ToolBarButton btnDown;
		private System.Windows.Forms.ImageList imageList;
		private System.Windows.Forms.ListBox list;
		private System.Windows.Forms.Splitter splitter;
		private System.Windows.Forms.PropertyGrid grid;
		/// <summary>
		/// Working copy of the items, in display order; the list box entries are rebuilt from it by
		/// ResetItems.
		/// </summary>
		private System.Collections.ArrayList objects;
		private System.Drawing.Image itemImage;
		/// <summary>
		/// Flag set checked by Support before any state-specific test.
		/// </summary>
		private ToolbarOptions supportedOptions = ToolbarOptions.All;

		internal CollectionEditorPage()
		{
			InitializeComponent();
			// Runs after InitializeComponent, so it overrides the true value set there.
			grid.CommandsVisibleIfAvailable = false;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if( disposing )
			{
				components?.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Private methods

		/// <summary>
		/// Static keys shared by all instances for the Events list; the SelectedObjectChanged and
		/// RefreshTree accessors store their handlers under these keys.
		/// </summary>
		private static object EventChanged = new object();
		private static object EventRefresh = new object();

		/// <summary>
		/// Raises RefreshTree.
		/// </summary>
		private void RefreshItems(EventArgs e)
		{
			System.EventHandler handler = (System.EventHandler)Events[EventRefresh];
			handler?.Invoke(this, e);
		}

		/// <summary>
		/// Refreshes button states first so handlers of SelectedObjectChanged see the toolbar
		/// already matching the selection.
		/// </summary>
		private void OnChanged(EventArgs e)
		{
			UpdateButtons();
			System.EventHandler handler = (System.EventHandler)Events[EventChanged];
			handler?.Invoke(this, e);
		}

		/// <summary>
		/// Swaps the item with its neighbour above, rebuilds the labels and keeps the moved item
		/// selected; for example index 2 swaps with 1 and index 1 ends up selected. Index 0 does
		/// nothing.
		/// </summary>
		private void MoveUp(int index)
		{
			if(index > 0) 
			{
				object temp = objects[index];
				int targetIndex = index - 1;
				objects[index] = objects[targetIndex];
				objects[targetIndex] = temp;  
				ResetItems();
				list.SelectedIndex = targetIndex;
			} 
		}
		
		/// <summary>
		/// Mirror of MoveUp; the last index does nothing.
		/// </summary>
		private void MoveDown(int index)
		{
			if(index < (objects.Count - 1)) 
			{
				object temp = objects[index];
				int targetIndex = index + 1;
				objects[index] = objects[targetIndex];
				objects[targetIndex] = temp;
				ResetItems();
				list.SelectedIndex = targetIndex;
			} 
		}

		/// <summary>
		/// Compares by reference, so only the exact instance is selected.
		/// </summary>
		private void SelectItem(object obj)
		{
			for(int i = 0; i < objects.Count; i++)
			{
				if(objects[i] == obj)
				{
					list.SelectedIndex = i;
					break;
				}
			}
		}

		/// <summary>
		/// Appends to the working list, rebuilds labels and selects the new item, which also shows
		/// it in the grid.
		/// </summary>
		private void NewObject(object obj)
		{
			objects.Add(obj);
			ResetItems();
			SelectItem(obj);
		}

		private void NewField()
		{
			ScheduleField obj = new ScheduleField();
			// The new item is given a back-reference to the live collection before it has been
			// added to it.
			obj.collection = (ScheduleFieldCollection)Collection;
			obj.Key = GetUniqueKey(typeof(ScheduleField), "Field", 1);
			NewObject(obj);
		}

		private void NewAppointmentOwner()
		{
			ScheduleAppointmentOwner obj = new ScheduleAppointmentOwner();
			obj.owners = (ScheduleAppointmentOwnerCollection)Collection;
			obj.Key = GetUniqueKey(typeof(ScheduleAppointmentOwner), "Owner", 1);
			NewObject(obj);
		}

		private void NewWorkingDaysException()
		{
			WorkingHourException obj = new WorkingHourException();
			obj.m_collection = (WorkingHourExceptionCollection)Collection;
            obj.Key = GetUniqueKey(typeof(WorkingHourException), "WorkingDayException", 1);
			NewObject(obj);
		}

		private void NewHourRange()
		{
            ScheduleHourRange obj = new ScheduleHourRange();
			obj.Key = GetUniqueKey(typeof(ScheduleHourRange), "HourRangeItem", 1);
			NewObject(obj);
		}

        private void NewScheduleStoredFilter()
        {
            ScheduleStoredFilter obj = new ScheduleStoredFilter();
            obj.Key = GetUniqueKey(typeof(ScheduleStoredFilter), "CustomFilter", 1);
            obj.Owner = (ScheduleStoredFilterCollection)Collection;
			NewObject(obj);
		}

		/// <summary>
		/// Returns prefix plus the lowest number, from num upward, that no item's Key matches,
		/// ignoring case. With keys "Field1" and "field2" a call with num 1 fails on 1, recurses to
		/// 2, fails again and returns "Field3". If the type has no Key property it returns an empty
		/// string.
		/// </summary>
		private string GetUniqueKey(Type type, string prefix, int num)
		{
			string key = "";
			PropertyDescriptor prop = TypeDescriptor.GetProperties(type).Find("Key", true);
			if(prop != null)
			{
				key = prefix + num;
				foreach(object obj in objects)
				{
					// Rescans the whole list for each candidate, so every recursion starts again
					// at the first item.
					if(string.Compare((string)prop.GetValue(obj), key, true) == 0)
						return GetUniqueKey(type, prefix, num + 1);
				}
			} 
			return key;
		}

		private void NewFormatCondition()
		{
			ScheduleFormatCondition obj = new ScheduleFormatCondition();
			obj.m_owner = (ScheduleFormatConditionCollection)Collection;
			obj.Key = GetUniqueKey(typeof(ScheduleFormatCondition), "FormatCondition", 1);
			NewObject(obj);
		}

		#endregion

		#region IDesignerEditorPage Members

		/// <summary>
		/// Reading returns the live collection, not the working copy.
		/// </summary>
		object IDesignerEditorPage.SelectedObject
		{
			get
			{
				return Collection;
			}
			set
			{
				// Null is rejected too, since null is not an ICollection.
				if(!(value is ICollection))
					throw new ArgumentException();

				// Reference comparison; assigning the same collection again keeps the current
				// working list and selection.
				if (Collection != value)
				{
					Collection = (ICollection)value;
					ResetCollection();
				}
			}
		}
        /// <summary>
        /// Returning false leaves the live collection untouched and the page open on the offending
        /// item; types without a commit routine report success.
        /// </summary>
        bool IDesignerEditorPage.CommitChanges()
        {
            switch (collType)
            {
                case CollectionType.Fields:
                    return CommitFields();
                case CollectionType.FormatConditions:
                    return CommitFormatConditions();
                case CollectionType.AppointmentOwners:
                    return CommitAppointmentOwners();
                case CollectionType.StoredFilters:
                    return CommitStoredFilters();
                case CollectionType.HourRangeCollection:
                    return CommitHourRangeCollection();
                case CollectionType.WorkingDaysException:
                    return CommitWorkingDaysException();
                default:
                    return true;
            }
        }

        /// <summary>
        /// Setting the image also sizes the rows to fit it: row height is the larger of font height
        /// plus 2 and image height plus 2, so a 13-pixel font with a 16-pixel image gives rows of
        /// 18.
        /// </summary>
        System.Drawing.Image IDesignerEditorPage.ItemImage
        {
            get
            {
                return itemImage;
            }
            set
            {
                itemImage = value;
                int fontHeight = (int)(list.Font.GetHeight()) + 2;
                if (itemImage != null && itemImage.Height + 2 > fontHeight)
                {
                    fontHeight = itemImage.Height + 2;
                }
                list.ItemHeight = fontHeight;
                list.Refresh();
            }
        }
		/// <summary>
		/// Both members are empty.
		/// </summary>
		void IDesignerEditorPage.SetSite(System.ComponentModel.ISite site){}
		void IDesignerEditorPage.Unload(){}
        #region Commit Helpers

        /// <summary>
        /// Stops at the first condition that fails IsValid against the owning schedule, selects it
        /// so the grid shows it, and warns.
        /// </summary>
        private bool ValidateFormatConditions()
        {
            for (int i = 0; i < objects.Count; i++)
            {
                ScheduleFormatCondition formatCondition = (ScheduleFormatCondition)objects[i];
                if (!formatCondition.IsValid(((ScheduleFormatConditionCollection)Collection).Schedule))
                {
                    list.SelectedIndex = i;
                    MessageBox.Show("One of the conditions values are not valid." +
                        "\r\nValid values are:" +
                        "\r\n    - A constant value." +
                        "\r\n    - A value included in the DataSource list of records." +
                        "\r\n    - A Selector object", "Schedule control error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return false;
                }
            }
            return true;
        }

        private bool CommitFormatConditions()
        {
            if (!ValidateFormatConditions())
                return false;

            // Validation has already passed here, so a rejected commit never reaches Clear.
            ScheduleFormatConditionCollection coll = (ScheduleFormatConditionCollection)Collection;
            ((ISupportInitialize)coll.Schedule).BeginInit();
            
            // The collection is emptied and refilled from the working list so it ends up in the
            // edited order.
            coll.Clear();
            ScheduleFormatCondition[] items = new ScheduleFormatCondition[objects.Count];
            objects.CopyTo(items);
            // Back-references set by NewFormatCondition and earlier loads are cleared before the
            // items go back in through AddRange.
            foreach (ScheduleFormatCondition item in items)
                item.m_owner = null;
            coll.AddRange(items);
            ((ISupportInitialize)coll.Schedule).EndInit();

            return true;
        }

        private bool ValidateStoredFilters()
        {
            // Only filters that carry a FilterCondition are checked; those without one always
            // pass.
            Schedule schedule = ((ScheduleStoredFilterCollection)Collection).Schedule;
            for (int i = 0; i < objects.Count; i++)
            {
                ScheduleStoredFilter filterCondition = (ScheduleStoredFilter)objects[i];
                if (filterCondition.FilterCondition != null)
                {
                    if (!filterCondition.FilterCondition.IsSourceChangeable(schedule))
                    {
                        list.SelectedIndex = i;
                        MessageBox.Show("One of the conditions values are not valid." +
                            "\r\nValid values are:" +
                            "\r\n    - A constant value." +
                            "\r\n    - A value included in the DataSource list of records." +
                            "\r\n    - A Selector object", "Schedule control error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        return false;
                    }
                }
            }
            return true;
        }

        private bool CommitStoredFilters()
        {
            if (!ValidateStoredFilters())
                return false;

			ScheduleStoredFilterCollection coll = (ScheduleStoredFilterCollection)Collection;
            // The schedule's active filter is remembered if it is a stored filter, since Clear and
            // AddRange may change FilterCondition.
            ScheduleStoredFilter currentFilter = null;
            if (coll.Schedule.FilterCondition is ScheduleStoredFilter)
                currentFilter = (ScheduleStoredFilter)coll.Schedule.FilterCondition;
			((ISupportInitialize)coll.Schedule).BeginInit();
			
			coll.Clear();
			ScheduleStoredFilter[] items = new ScheduleStoredFilter[objects.Count];
			objects.CopyTo(items);
			foreach (ScheduleStoredFilter item in items)
                item.Owner = null;
			coll.AddRange(items);
            // Restores the remembered filter only when the schedule has no filter now and that
            // filter is again owned by this collection, that is, it survived the edit.
            if (coll.Schedule.FilterCondition == null && currentFilter != null && currentFilter.Owner == coll)
                coll.Schedule.FilterCondition = currentFilter;

			((ISupportInitialize)coll.Schedule).EndInit();

			return true;
		}

		/// <summary>
		/// Same rebuild as the other helpers, bracketed by BeginInit and EndInit on the schedule.
		/// </summary>
		private bool CommitFields()
		{
			ScheduleFieldCollection coll = (ScheduleFieldCollection)Collection;
			((ISupportInitialize)coll.Schedule).BeginInit();
			
			coll.Clear();
			ScheduleField[] items = new ScheduleField[objects.Count];
			objects.CopyTo(items);
			foreach (ScheduleField item in items)
				item.collection = null;
			coll.AddRange(items);

			((ISupportInitialize)coll.Schedule).EndInit();

			return true;
		}

        /// <summary>
        /// Commits without BeginInit or EndInit on any schedule.
        /// </summary>
        private bool CommitWorkingDaysException()
        {
            WorkingHourExceptionCollection coll = (WorkingHourExceptionCollection)Collection;
            coll.Clear();
            WorkingHourException[] items = new WorkingHourException[objects.Count];
            objects.CopyTo(items);
            foreach (WorkingHourException item in items)
                item.m_collection = null;
            coll.AddRange(items);
            return true;
        }

        /// <summary>
        /// Clears the owner field although NewHourRange never sets it.
        /// </summary>
        private bool CommitHourRangeCollection()
        {
			ScheduleHourRangeCollection coll = (ScheduleHourRangeCollection)Collection;
			coll.Clear();
			ScheduleHourRange[] items = new ScheduleHourRange[objects.Count];
			objects.CopyTo(items);
            foreach (ScheduleHourRange item in items)
				item.owner = null;
			coll.AddRange(items);

            return true;
        }

		private bool CommitAppointmentOwners()
		{
			ScheduleAppointmentOwnerCollection coll = (ScheduleAppointmentOwnerCollection)Collection;
			
			coll.Clear();
			ScheduleAppointmentOwner[] items = new ScheduleAppointmentOwner[objects.Count];
			objects.CopyTo(items);
			foreach (ScheduleAppointmentOwner item in items)
				item.owners = null;
			coll.AddRange(items);

			return true;
		}

        #endregion

        /// <summary>
        /// An option first has to be in supportedOptions; then Clear needs items, MoveUp needs a
        /// selection past the first row, MoveDown one before the last row, and Remove any
        /// selection.
        /// </summary>
        bool IDesignerEditorPage.Support(ToolbarOptions option)
        {
            bool result = ((option & supportedOptions) != ToolbarOptions.None);
            if (result)
            {
                switch (option)
                {
                    case ToolbarOptions.Clear:
                        if (objects.Count == 0)
                            result = false;
                        break;
                    case ToolbarOptions.MoveDown:
                        if (list.SelectedIndex == (list.Items.Count - 1))
                            result = false;

                        break;
                    case ToolbarOptions.MoveUp:
                        if (list.SelectedIndex <= 0)
                            result = false;
                        break;
                    case ToolbarOptions.Remove:
                        if (list.SelectedIndex == -1)
                            result = false;
                        break;
                }
            }
            return result;
        }

		/// <summary>
		/// With nothing shown in the grid, every button except New is disabled; otherwise the
		/// buttons follow the list position.
		/// </summary>
		private void UpdateButtons()
		{
            if (grid.SelectedObject == null)
            {
				btnClear.Enabled = false;
				btnDown.Enabled = false;
				btnUp.Enabled = false;
				btnDelete.Enabled = false;
				return;
			}

			btnClear.Enabled = objects.Count > 0;
			btnDown.Enabled = list.SelectedIndex < list.Items.Count - 1;
			btnUp.Enabled = list.SelectedIndex > 0;
			btnDelete.Enabled = list.SelectedIndex != -1;
		}

		/// <summary>
		/// No case matches CollectionType.None, so New does nothing until a collection is loaded.
		/// </summary>
		private void ItemNew()
		{
			switch(collType)
			{
				case CollectionType.AppointmentOwners:
					NewAppointmentOwner();
					break;
				case CollectionType.Fields:
					NewField();
					break;
                case CollectionType.FormatConditions:
					NewFormatCondition();
					break;
                case CollectionType.StoredFilters:
                    NewScheduleStoredFilter();
					break;
                case CollectionType.HourRangeCollection:
					NewHourRange();
					break;
                case CollectionType.WorkingDaysException:
                    NewWorkingDaysException();
                    break;
			}
		}

		/// <summary>
		/// Removes the selected item by reference, then selects the same index or, if that was the
		/// last row, the new last row; deleting index 2 of 3 selects index 1.
		/// </summary>
		private void ItemDelete()
		{
			if(list.SelectedItem != null) 
			{
				int targetIndex = list.SelectedIndex;
				objects.Remove(((ItemObject)list.SelectedItem).Object);
				ResetItems();
				if(targetIndex < list.Items.Count)
				{
					list.SelectedIndex = targetIndex;
				}
				else
				{
					list.SelectedIndex = list.Items.Count - 1;
					// When nothing remains to select the grid is cleared and the change event
					// raised directly.
					if(list.SelectedIndex == -1)
					{
						grid.SelectedObject = null;
						OnChanged(EventArgs.Empty);
					}
				}
			}
		}

		/// <summary>
		/// Empties only the working list; the live collection keeps its items until CommitChanges.
		/// </summary>
		private void ItemClear()
		{
			objects.Clear();
			ResetItems();
			grid.SelectedObject = null;
			OnChanged(EventArgs.Empty);
		}

		private void ItemUp()
		{
			MoveUp(list.SelectedIndex);
		}

		private void ItemDown()
		{
			MoveDown(list.SelectedIndex);
		}
	
		#endregion

		#region Private methods

		/// <summary>
		/// An ICollection of none of the listed types leaves collType as it was.
		/// </summary>
		private void ResetCollection()
		{
			if(Collection == null) 
			{
				collType = CollectionType.None;
			} 
			else if(Collection is ScheduleFieldCollection) 
			{
				collType = CollectionType.Fields;
			} 
			else if(Collection is ScheduleAppointmentOwnerCollection) 
			{
				collType = CollectionType.AppointmentOwners;
			} 
			else if(Collection is ScheduleFormatConditionCollection)
			{
				collType = CollectionType.FormatConditions;
            }
            else if (Collection is ScheduleStoredFilterCollection)
            {
                collType = CollectionType.StoredFilters;
			}
            else if (Collection is ScheduleHourRangeCollection)
            {
                collType = CollectionType.HourRangeCollection;
			}
            else if (Collection is WorkingHourExceptionCollection)
            {
                collType = CollectionType.WorkingDaysException;
            }
			// Shallow copy: the same item instances are edited in the grid before commit.
			objects = new ArrayList(Collection.Count);

			foreach(object obj in Collection) 
			{
				objects.Add(obj);
			}
			ResetItems();
			
			// Selecting the first row shows it in the grid through list_SelectedIndexChanged.
			if(list.Items.Count > 0) 
				list.SelectedIndex = 0;

			UpdateButtons();
		}
       
		/// <summary>
		/// Labels include the index, so every reorder, insert or delete rebuilds all entries.
		/// </summary>
		private void ResetItems()
		{
			list.Items.Clear();
			for(int i = 0; i < objects.Count; i++)
			{
				list.Items.Add(new ItemObject(objects[i], GetItemName(i, objects[i])));
			}
		}

		/// <summary>
		/// Labels read as "[0] Field1" when the Key is non-empty, otherwise the index followed by
		/// the type name.
		/// </summary>
		private string GetItemName(int index, object obj)
		{
			PropertyDescriptor prop = TypeDescriptor.GetProperties(obj).Find("Key", true);
			string key = "";
			if(prop != null)
			{
                key = (string)prop.GetValue(obj);
			} 
			if(key.Length > 0)
				return "[" + index + "] " + key;
			return "[" + index + "]" + obj.GetType().Name;
		}
		#endregion

		#region IDesignerEditorPage Members

		event EventHandler IDesignerEditorPage.SelectedObjectChanged
		{
			add
			{
				Events.AddHandler(EventChanged, value);
			}
			remove
			{
				Events.RemoveHandler(EventChanged, value);
			}
		}

		event EventHandler IDesignerEditorPage.RefreshTree
		{
			add
			{
				Events.AddHandler(EventRefresh, value);
			}
			remove
			{
				Events.RemoveHandler(EventRefresh, value);
			}
		}
		#endregion

		#region Initializing
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(CollectionEditorPage));
			this.toolBar1 = new System.Windows.Forms.ToolBar();
			this.btnNew = new System.Windows.Forms.ToolBarButton();
			this.btnDelete = new System.Windows.Forms.ToolBarButton();
			this.btnClear = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton1 = new System.Windows.Forms.ToolBarButton();
			this.btnUp = new System.Windows.Forms.ToolBarButton();
			this.btnDown = new System.Windows.Forms.ToolBarButton();
			this.imageList = new System.Windows.Forms.ImageList(this.components);
			this.list = new System.Windows.Forms.ListBox();
			this.splitter = new System.Windows.Forms.Splitter();
			this.grid = new System.Windows.Forms.PropertyGrid();
			this.SuspendLayout();
			// 
			// toolBar1
			// 
			this.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
			this.toolBar1.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {this.btnNew,
																						this.btnDelete,
																						this.btnClear,
																						this.toolBarButton1,
																						this.btnUp,
																						this.btnDown});
			this.toolBar1.Divider = false;
			this.toolBar1.DropDownArrows = true;
			this.toolBar1.ImageList = this.imageList;
			this.toolBar1.Name = "toolBar1";
			this.toolBar1.ShowToolTips = true;
			this.toolBar1.Size = new System.Drawing.Size(496, 23);
			this.toolBar1.TabIndex = 3;
			this.toolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
			this.toolBar1.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar1_ButtonClick);
			// 
			// btnNew
			// 
			this.btnNew.ImageIndex = 0;
			this.btnNew.Tag = "New";
			this.btnNew.Text = "New";
			// 
			// btnDelete
			// 
			this.btnDelete.ImageIndex = 1;
			this.btnDelete.Tag = "Delete";
			this.btnDelete.Text = "Delete";
			// 
			// btnClear
			// 
			this.btnClear.ImageIndex = 2;
			this.btnClear.Tag = "Clear";
			this.btnClear.Text = "Clear";
			// 
			// toolBarButton1
			// 
			this.toolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
			// 
			// btnUp
			// 
			this.btnUp.ImageIndex = 3;
			this.btnUp.Tag = "Up";
			// 
			// btnDown
			// 
			this.btnDown.ImageIndex = 4;
			this.btnDown.Tag = "Down";
			// 
			// imageList
			// 
			this.imageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
			this.imageList.ImageSize = new System.Drawing.Size(16, 16);
			this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
			this.imageList.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// list
			// 
			this.list.Dock = System.Windows.Forms.DockStyle.Left;
			this.list.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.list.IntegralHeight = false;
			this.list.Location = new System.Drawing.Point(0, 23);
			this.list.Name = "list";
			this.list.Size = new System.Drawing.Size(168, 385);
			this.list.TabIndex = 4;
			this.list.Resize += new System.EventHandler(this.OnListResize);
			this.list.DrawItem += new System.Windows.Forms.DrawItemEventHandler(this.list_DrawItem);
			this.list.SelectedIndexChanged += new System.EventHandler(this.list_SelectedIndexChanged);
			// 
			// splitter
			// 
			this.splitter.Location = new System.Drawing.Point(168, 23);
			this.splitter.Name = "splitter";
			this.splitter.Size = new System.Drawing.Size(8, 385);
			this.splitter.TabIndex = 6;
			this.splitter.TabStop = false;
			// 
			// grid
			// 
			this.grid.CommandsVisibleIfAvailable = true;
			this.grid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grid.LargeButtons = false;
			this.grid.LineColor = System.Drawing.SystemColors.Control;
			this.grid.Location = new System.Drawing.Point(176, 23);
			this.grid.Name = "grid";
			this.grid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
			this.grid.Size = new System.Drawing.Size(320, 385);
			this.grid.TabIndex = 7;
			this.grid.Text = "Schedule collection editor";
			this.grid.ToolbarVisible = false;
			this.grid.ViewBackColor = System.Drawing.SystemColors.Window;
			this.grid.ViewForeColor = System.Drawing.SystemColors.WindowText;
			this.grid.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this.OnPropertyValueChanged);
			// 
			// CollectionEditorPage
			// 
			this.Controls.Add(this.grid);
			this.Controls.Add(this.splitter);
			this.Controls.Add(this.list);
			this.Controls.Add(this.toolBar1);
			this.Name = "CollectionEditorPage";
			this.Size = new System.Drawing.Size(496, 408);
			this.ResumeLayout(false);

		}
		#endregion

		#region IComponent events
		/// <summary>
		/// Keeps the grid showing the selected item and raises SelectedObjectChanged on every
		/// selection change.
		/// </summary>
		private void list_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if(list.SelectedIndex == -1)
				grid.SelectedObject = null;
			else 
				grid.SelectedObject = ((ItemObject)list.SelectedItem).Object;
            OnChanged(EventArgs.Empty);
        }

		private void OnPropertyValueChanged(object sender, System.Windows.Forms.PropertyValueChangedEventArgs e)
		{
			// A Key edit changes the item's label, so the list is rebuilt and the selection
			// restored by index.
			if(e.ChangedItem.Label == "Key") 
			{
				int index = list.SelectedIndex;
				ResetItems();
				list.SelectedIndex = index;
			} 
			else if(e.ChangedItem.Label == "DataField") 
			{
				// DataField changes raise SelectedObjectChanged even though the selection is
				// unchanged.
				OnChanged(EventArgs.Empty);
			}
		}

		private void toolBar1_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			// The separator has no Tag and is ignored; the other buttons are dispatched by their
			// Tag strings.
			if(e.Button.Tag == null)
				return;

			switch((string)e.Button.Tag)
			{
                case "New":
					ItemNew();
					break;
                case "Delete":
					ItemDelete();
					break;
				case "Clear":
					ItemClear();
					break;
				case "Up":
					ItemUp();
					break;
				case "Down":
					ItemDown();
					break;
			}
		}

		/// <summary>
		/// Owner-draws each row: optional image centred vertically, then the name on one line,
		/// centred vertically. With an 18-pixel row and a 16-pixel image the image sits 1 pixel
		/// below the row top.
		/// </summary>
		private void list_DrawItem(object sender, System.Windows.Forms.DrawItemEventArgs e)
		{
            e.DrawBackground();
			if(e.Index > -1)
			{
				int left = e.Bounds.X + 2;
				if(itemImage != null)
				{
					e.Graphics.DrawImageUnscaled(itemImage, left, e.Bounds.Top + (e.Bounds.Height - itemImage.Height) / 2);
					left += itemImage.Width + 2;
				}
				StringFormat sf = new StringFormat();
				sf.FormatFlags = StringFormatFlags.NoWrap;
				sf.LineAlignment = StringAlignment.Center;
				Rectangle r = new Rectangle(left, e.Bounds.Y, e.Bounds.Right - left, e.Bounds.Height);
				Brush b = new SolidBrush(e.ForeColor);            
				e.Graphics.DrawString(((ItemObject)(list.Items[e.Index])).Name, list.Font, b, r, sf);            
                b.Dispose();
                sf.Dispose();
			}
            if ((e.State & DrawItemState.Focus) != DrawItemState.None)
			{
				e.DrawFocusRectangle();
			}
		}

		private void OnListResize(object sender, System.EventArgs e)
		{
			// Forces a full repaint so owner-drawn rows are redrawn at the new width.
			list.Refresh();
		}



		/// <summary>
		/// Which kind of collection is loaded; None means no collection has been identified.
		/// </summary>
		private enum CollectionType
		{
			None,
			Fields,
			FormatConditions,
			AppointmentOwners,
            StoredFilters,
            HourRangeCollection,
            WorkingDaysException
		}
		#endregion
	}
	#endregion

    [EditorBrowsable(EditorBrowsableState.Advanced), System.ComponentModel.Browsable(false)]
    public class FilterConditionConverter : TypeConverter
    {
        public FilterConditionConverter()
        {
        }

        /// <summary>
        /// Declares conversion to string; ConvertTo below ignores destinationType and always
        /// returns a string.
        /// </summary>
        public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
        {
            if (type == typeof(string))
                return true;

            return base.CanConvertTo(context, type);
        }

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture,
            object value, Type destinationType)
        {
            // A missing condition is shown as "(None)"; any other value is cast to
            // ScheduleFilterCondition and shown through its ToString.
            if (value == null) return "(None)";
            ScheduleFilterCondition cond = (ScheduleFilterCondition)value;
            return cond.ToString();
        }
    }

    [EditorBrowsable(EditorBrowsableState.Advanced), System.ComponentModel.Browsable(false)]
    public class DataSourceFieldsConverter : TypeConverter
    {
        public DataSourceFieldsConverter()
        {
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
        {
            if (type == typeof(string))
                return true;

            return base.CanConvertTo(context, type);
        }

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture,
            object value, Type destinationType)
        {
            // Null becomes "(None)"; strings pass through unchanged and other values go to the
            // base converter.
            if (value == null) return "(None)";
            if (value.GetType() == typeof(string))
                return (string)value;
            else
                return base.ConvertTo(context, culture, value, destinationType);
        }
    }

    [EditorBrowsable(EditorBrowsableState.Advanced), System.ComponentModel.Browsable(false)]
    public class DateTimeConverter : TypeConverter
    {
        public DateTimeConverter()
        {
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
        {
            // Declares support for both DateTime and string targets.
            if (type == typeof(DateTime) || type == typeof(string))
                return true;

            return base.CanConvertTo(context, type);
        }

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture,
            object value, Type destinationType)
        {
            // The direction depends on the value's type, not on destinationType: a DateTime
            // becomes its short date string, and a string is parsed into a DateTime using the
            // culture's date format.
            if (value.GetType() == typeof(DateTime))
                return ((DateTime)value).ToShortDateString();

            if (value.GetType() == typeof(string))
            {
                string v = (string)value;
                return DateTime.Parse(v, culture.DateTimeFormat);
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
