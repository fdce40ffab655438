using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design; 

namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// Summary description for FlagsEnumEditor.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(EditorBrowsableState.Advanced),Browsable(false)]
	internal class FlagsEnumEditor:UITypeEditor 
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public FlagsEnumEditor()
		{						
		}

		/// <summary>
		/// Can be used to add a set of checkboxes with the values of the enumeration type represented by value to a CheckedListBox control.
		/// </summary>
		/// <param name="value"> An instance of an enumeration type, eg. ThemedArea.All </param>
		/// <param name="editor"> The CheckedListBox that will contain the set of checkboxes </param>
		protected virtual void SetEditorProps(object value,CheckedListBox editor) 
		{
			Type type = value.GetType();
			Array members = Enum.GetValues(type);

			for(int i=0;i<members.Length;i++) 
			{
				// Item indexes match the order of the enum values, so SetItemChecked(i) lines up
				// with members[i].
				editor.Items.Add(members.GetValue(i));
				// A zero member is checked only when the value itself is zero, because every value
				// includes zero.
				if ((int) members.GetValue(i) != 0) 
				{
					if (((int)value & (int) members.GetValue(i)) == (int) members.GetValue(i))
					{
						editor.SetItemChecked(i,true);
					}
				}
				else if ((int) value == 0) 
				{
					editor.SetItemChecked(i,true);
				}
			}
			editor.BorderStyle=System.Windows.Forms.BorderStyle.None;
		}

		/// <summary>
		/// These are set for each edit so the ItemCheck handler knows which items mean None and All
		/// for the current enum type.
		/// </summary>
		object oNone,oAll;
		/// <summary>
		/// Overridden <see cref="UITypeEditor.EditValue(ITypeDescriptorContext, IServiceProvider, object)"/>
		/// </summary>
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value) 
		{
			if (context != null && context.Instance != null && provider != null) 
			{				
				editorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if (editorService != null) 
				{
					if(value.GetType()==typeof(ThemedArea))
					{
						oNone=ThemedArea.None;
						oAll=ThemedArea.All;
					}
					else if(value.GetType()==typeof(OwnerDrawnArea))
					{
						oNone=OwnerDrawnArea.None;
						oAll=OwnerDrawnArea.All;
					}
					CheckedListBox Editor=new CheckedListBox();
					Editor.CheckOnClick=true;
					Editor.ItemCheck +=new ItemCheckEventHandler(Editor_ItemCheck);
					SetEditorProps(value,Editor);
					// This blocks until the drop-down closes. The result is then the OR of every
					// checked item, which is None when nothing is checked.
					editorService.DropDownControl(Editor);
					if(value.GetType()==typeof(ThemedArea))
					{
						ThemedArea ret=ThemedArea.None;
						for(int i=0;i<Editor.CheckedItems.Count;i++)
						{
							ret|=(ThemedArea)Editor.CheckedItems[i];
						}
						value=ret;
					}
					else if(value.GetType()==typeof(OwnerDrawnArea))
					{
						OwnerDrawnArea ret=OwnerDrawnArea.None;
						for(int i=0;i<Editor.CheckedItems.Count;i++)
						{
							ret|=(OwnerDrawnArea)Editor.CheckedItems[i];
						}
						value=ret;
					}
				}
			}
			return value;
		}

		/// <summary>
		/// Override the <see cref="UITypeEditor.GetEditStyle(ITypeDescriptorContext)"/>.
		/// </summary>
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context) 
		{
			if (context != null && context.Instance != null) 
			{
				return UITypeEditorEditStyle.DropDown ;
			}
			return base.GetEditStyle(context);
		}

		/// <summary>
		/// The editor service for windows forms
		/// </summary>
		IWindowsFormsEditorService editorService = null;

		/// <summary>
		/// Handles the item check
		/// </summary>
		/// <param name="sender">the source sending the event</param>
		/// <param name="e">The Item check event parameters</param>
		void Editor_ItemCheck(object sender, ItemCheckEventArgs e)
		{
			CheckedListBox src=(CheckedListBox)sender;
			object val=src.Items[e.Index];			
			// Checking All also checks every ordinary flag and clears None.
			if(DesignHelper.Compare(oAll,val,null)==0)
			{
				if(e.NewValue==CheckState.Checked)
				{
					for(int i=0;i<src.Items.Count;i++)
					{
						if(DesignHelper.Compare(src.Items[i],oNone,null)==0)
						{
							src.SetItemChecked(i,false);							
						}
						else if(DesignHelper.Compare(src.Items[i],oAll,null)!=0)
						{
							src.SetItemChecked(i,true);							
						}
					}				
				}
			}
			else if(DesignHelper.Compare(val,oNone,null)==0)
			{
				// Checking None clears every other item.
				if(e.NewValue==CheckState.Checked)
				{
					for(int i=0;i<src.Items.Count;i++)
					{
						if(DesignHelper.Compare(src.Items[i],oNone,null)!=0)
						{
							src.SetItemChecked(i,false);							
						}
					}		
				}
			}
			else
			{
				// Changing an ordinary flag clears the first and last items. This assumes None is
				// listed first and All last in the enum.
				src.SetItemChecked(0,false);
				src.SetItemChecked(src.Items.Count-1,false);
			}
		}
		
	}
}
