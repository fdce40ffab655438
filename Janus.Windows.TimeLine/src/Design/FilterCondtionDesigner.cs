/*
 * Holds the dialog used by FilterConditionEditor and a small owner-drawn control that displays a
 * filter condition. The dialog wraps a TimeLineFilterEditorPanel. SetValue and SetTimeLine hand it
 * the condition and the owner's TimeLine, GetValue reads the panel's current filter, and OK calls
 * UpdateConditionsValues on that filter before closing. FilterConditionControl renders a
 * condition's text and, when a nested condition is selected, highlights just that part of the
 * text.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine.Design
{
	internal class FilterConditionDesigner : System.Windows.Forms.Form
	{
		private TimeLineFilterEditorPanel conditionControl;
		private System.Windows.Forms.Button btnOk;
		private System.Windows.Forms.Button btnCancel;
		private ITimeLineOwner m_TimeLineBase;
		private System.ComponentModel.Container components = null;

		internal FilterConditionDesigner()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
		    this.conditionControl = new TimeLineFilterEditorPanel();
		    this.btnOk = new System.Windows.Forms.Button();
		    this.btnCancel = new System.Windows.Forms.Button();
		    this.SuspendLayout();
            		    this.conditionControl.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            		                | System.Windows.Forms.AnchorStyles.Left) 
            		                | System.Windows.Forms.AnchorStyles.Right)));
            		    this.conditionControl.DockPadding.All = 1;
            		    this.conditionControl.Filter = null;
            		    this.conditionControl.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            		    this.conditionControl.Location = new System.Drawing.Point(0, 2);
            		    this.conditionControl.Name = "conditionControl";
            		    this.conditionControl.Size = new System.Drawing.Size(559, 293);
            		    this.conditionControl.TabIndex = 0;
            		    this.conditionControl.TimeLine = null;
            		    this.btnOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            		    this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            		    this.btnOk.Location = new System.Drawing.Point(388, 297);
            		    this.btnOk.Name = "btnOk";
            		    this.btnOk.Size = new System.Drawing.Size(80, 24);
            		    this.btnOk.TabIndex = 1;
            		    this.btnOk.Text = "&Ok";
            		    this.btnOk.Click += new System.EventHandler(this.OnOkClick);
            		    this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            		    this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            		    this.btnCancel.Location = new System.Drawing.Point(473, 297);
            		    this.btnCancel.Name = "btnCancel";
            		    this.btnCancel.Size = new System.Drawing.Size(80, 24);
            		    this.btnCancel.TabIndex = 2;
            		    this.btnCancel.Text = "&Cancel";
            		    this.btnCancel.Click += new System.EventHandler(this.OnCancelClick);
            		    this.AcceptButton = this.btnOk;
            		    this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            		    this.CancelButton = this.btnCancel;
            		    this.ClientSize = new System.Drawing.Size(560, 326);
            		    this.Controls.AddRange(new System.Windows.Forms.Control[] {
            										  this.btnCancel,
            										  this.btnOk,
            										  this.conditionControl});
            		    this.DockPadding.Top = 4;
            		    this.Name = "FilterConditionEditor";
            		    this.Text = "FilterConditionEditor";
            		    this.ResumeLayout(false);
		}
		#endregion


		private void OnCancelClick(object sender, System.EventArgs e)
		{
		    this.Close();
		}

		/// <summary>
		/// Both buttons carry a DialogResult, which the editor reads after ShowDialog. On OK the
		/// panel's filter first goes through UpdateConditionsValues, so the editor receives it
		/// after that call.
		/// </summary>
		private void OnOkClick(object sender, System.EventArgs e)
		{
		    if (this.GetValue() != null)
		        this.GetValue().UpdateConditionsValues();
		    this.Close();
		}

		public TimeLineFilterCondition GetValue()
		{
		    return conditionControl.Filter;
		}

		public void SetValue(TimeLineFilterCondition value)
		{
		    conditionControl.Filter = value;
		}

		internal ITimeLineOwner GetTimeLine()
		{
		    return m_TimeLineBase;
		}

		internal void SetTimeLine(ITimeLineOwner value)
		{
		    m_TimeLineBase = value;
		    if (m_TimeLineBase != null)
				conditionControl.TimeLine = m_TimeLineBase.TimeLine;
		    else
				conditionControl.TimeLine = null;
		}
	}


	/// <summary>
	/// Read-only display of a filter condition; setting the condition or the selected sub-condition
	/// repaints it.
	/// </summary>
	internal class FilterConditionControl : Control
	{
		private TimeLineFilterCondition condition = null;
		private TimeLineFilterCondition selectedCondition = null;
		public FilterConditionControl()
		{
			// Owner-draws with double buffering to avoid flicker, and repaints on resize because
			// text placement depends on the client size.
			SetStyle(ControlStyles.UserPaint, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(ControlStyles.DoubleBuffer, true);
			SetStyle(ControlStyles.ResizeRedraw, true);
		}

		public TimeLineFilterCondition GetValue()
		{
			return condition;
		}

		public void SetValue(TimeLineFilterCondition value)
		{
			condition = value;
			this.Invalidate();
		}

		public TimeLineFilterCondition GetSelectedValue()
		{
			return selectedCondition;
		}

		public void SetSelectedValue(TimeLineFilterCondition value)
		{
			selectedCondition = value;
			this.Invalidate();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint (e);
			System.Drawing.Brush brush;
			brush = new System.Drawing.SolidBrush(this.BackColor);
			e.Graphics.FillRectangle(brush, this.ClientRectangle);
			brush.Dispose();
			Rectangle rect = this.ClientRectangle;
			// The border sits 4 pixels in from the left and right edges, and the text sits a
			// further 4 pixels in on every side.
			rect.Inflate(-4,0);
			Utilities.DrawRectangleBorder(e.Graphics, System.Drawing.SystemPens.ControlDark, rect);
			rect.Inflate(-4,-4);
			brush = null;
			if (this.condition != null) {
				string text = this.condition.ToString();
				// With no selection the whole condition is centered. With a selection the text is
				// drawn from the top-left with the same rectangle and format used for measuring,
				// so the highlight lines up with it.
				if (this.selectedCondition == null) {
					StringFormat f=new StringFormat();
					f.LineAlignment = StringAlignment.Center;
					f.Alignment = StringAlignment.Center;
					brush = new SolidBrush(this.ForeColor);
					e.Graphics.DrawString(text, this.Font, brush, rect, f);
					brush.Dispose();
				} else {
					RectangleF textRect = new RectangleF(rect.Left, rect.Top, rect.Width, rect.Height);
					StringFormat f=new StringFormat();
					brush = new SolidBrush(this.ForeColor);
					e.Graphics.DrawString(this.condition.ToString(), this.Font, brush, textRect, f);
					brush.Dispose();
					// Selecting the whole condition draws it plainly; only a nested selection is
					// highlighted.
					if (this.selectedCondition != this.condition) {
						bool intersect = false;
						// The selected span starts where the text up to it ends and runs
						// for the length of the selected condition's text.
						string textBefore = condition.ToString(selectedCondition, ref intersect);
						string selectedText = this.selectedCondition.ToString();
						// For example, a prefix of 10 characters and a selected text of 5 gives
						// CharacterRange(10, 5).
						f.SetMeasurableCharacterRanges(new CharacterRange[] { new CharacterRange(textBefore.Length, selectedText.Length) });
						Region[] regions = e.Graphics.MeasureCharacterRanges(text, this.Font, textRect, f);
						f.Dispose();
						// Fills the measured region with the highlight color, then redraws the
						// whole text clipped to that region in the highlight text color, so only
						// the selected characters appear inverted.
						e.Graphics.FillRegion(SystemBrushes.Highlight, regions[0]);
						e.Graphics.Clip = regions[0];
						e.Graphics.DrawString(text, this.Font, SystemBrushes.HighlightText, textRect, f);
						// A new Region is infinite, which removes the clip.
						e.Graphics.Clip = new Region();
					}
				}
			} else {
			    System.Drawing.StringFormat f=new StringFormat();
				f.LineAlignment = StringAlignment.Center;
				f.Alignment = StringAlignment.Center;
			    string text = "Click the ... button to build your condition";
			    brush = new SolidBrush(this.ForeColor);
			    e.Graphics.DrawString(text, this.Font, brush, rect, f);
			    brush.Dispose();
			}
		}
	}
}
