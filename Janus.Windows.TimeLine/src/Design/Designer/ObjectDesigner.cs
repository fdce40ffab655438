/*
 * Edits one object in a property grid that fills the page, behind the ICollectionPage contract.
 * Every member is implemented explicitly, so callers must go through the interface. Setting the
 * selected object hands it to the grid and raises SelectedObjectChanged. Each value edited in the
 * grid raises RefreshTree.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine.Design.Designer
{
	/// <summary>
	/// The designer page for a single object (not a collection): a property grid over it.
	/// </summary>
	internal class ObjectDesigner : UserControl, ICollectionPage
	{
		private PropertyGrid grid = new PropertyGrid();
		private Image itemImage;
		private EventHandler selectedObjectChanged;
		private EventHandler refreshTree;

		internal ObjectDesigner()
		{
			grid.Dock = DockStyle.Fill;
			grid.PropertyValueChanged += new PropertyValueChangedEventHandler(OnPropertyValueChanged);
			this.Controls.Add(grid);
		}

		/// <summary>
		/// Raised once per edited value, whatever the property. With no subscriber, nothing
		/// happens.
		/// </summary>
		private void OnPropertyValueChanged(object sender, PropertyValueChangedEventArgs e)
		{
			if (refreshTree != null)
				refreshTree(this, EventArgs.Empty);
		}

		object ICollectionPage.SelectedObject
		{
			get { return grid.SelectedObject; }
			set
			{
				grid.SelectedObject = value;
				if (selectedObjectChanged != null)
					selectedObjectChanged(this, EventArgs.Empty);
			}
		}

		/// <summary>
		/// No edits are ever held back here, so commit always succeeds.
		/// </summary>
		bool ICollectionPage.CommitChanges()
		{
			return true;
		}

		/// <summary>
		/// Offers no toolbar command: only None returns true, so Add, All or any combination
		/// returns false.
		/// </summary>
		bool ICollectionPage.Support(ToolbarOptions option)
		{
			return option == ToolbarOptions.None;
		}

		Image ICollectionPage.ItemImage
		{
			get { return itemImage; }
			set { itemImage = value; }
		}

		event EventHandler ICollectionPage.SelectedObjectChanged
		{
			add { selectedObjectChanged += value; }
			remove { selectedObjectChanged -= value; }
		}

		event EventHandler ICollectionPage.RefreshTree
		{
			add { refreshTree += value; }
			remove { refreshTree -= value; }
		}

		void ICollectionPage.SetSite(ISite site)
		{
			grid.Site = site;
		}

		/// <summary>
		/// Clears the grid directly, bypassing the SelectedObject setter, so no
		/// SelectedObjectChanged is raised.
		/// </summary>
		void ICollectionPage.Unload()
		{
			grid.SelectedObject = null;
		}
	}
}
