/*
 * Borderless popup form with manual placement that stays off the taskbar and passes true to its
 * optional handler whenever it loses activation.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
namespace Janus.Windows.TimeLine {
internal class DropDownForm : Form {
  public DropDownDeactivateHandler DeactivateHandler;
  public DropDownForm() {
    this.InitializeComponent();
  }

  protected override void OnDeactivate(EventArgs e) {
    base.OnDeactivate(e);

    // Deactivation runs only the base behaviour if no handler is set.
    if(DeactivateHandler != null) {
      DeactivateHandler(true);
    }
  }

  private void InitializeComponent() {
    base.AutoScale = false;
    AutoScaleBaseSize = new Size(5, 13);
    base.ClientSize = new Size(8, 8);
    base.ControlBox = false;
    base.FormBorderStyle = FormBorderStyle.None;
    base.MaximizeBox = false;
    base.MinimizeBox = false;
    base.Name = b.a("ᒶᓊᓗᓊᓐᓎᓍᒭᓛᓘᓙᒭᓘᓠᓗ");
    base.ShowInTaskbar = false;
    base.StartPosition = FormStartPosition.Manual;
  }
}
}
