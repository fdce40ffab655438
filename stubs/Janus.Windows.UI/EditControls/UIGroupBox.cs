// Stands in for the Janus edit controls' UIGroupBox: a GroupBox; with FrameStyle None or NoFrame
// it draws neither frame nor caption and its controls may use the whole of it, as on a panel.
// Background and visual styles are plain settings.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.UI.Dock;

namespace Janus.Windows.EditControls
{
    public class UIGroupBox : GroupBox, ISupportInitialize
    {
        private FrameStyle frameStyle;

        public FrameStyle FrameStyle
        {
            get { return frameStyle; }
            set { frameStyle = value; PerformLayout(); Invalidate(); }
        }

        public BackgroundStyle BackgroundStyle { get; set; }

        public PanelVisualStyle VisualStyle { get; set; }

        public Color BorderColor { get; set; }

        private bool Framed
        {
            get { return frameStyle != FrameStyle.None && frameStyle != FrameStyle.NoFrame; }
        }

        public override Rectangle DisplayRectangle
        {
            get { return Framed ? base.DisplayRectangle : ClientRectangle; }
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            if (Framed) base.OnPaint(e);
        }
    }
}
