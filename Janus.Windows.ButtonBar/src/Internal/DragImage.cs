/*
 * Draws a dragged button bar item's image straight onto the desktop and later puts back what was
 * underneath. The caller supplies the item and size through SetItem or the constructor, then draws
 * into the image using GetGraphics. Show first copies the screen area at the target point into a
 * background bitmap, then paints the image there. RestoreBackground paints that saved bitmap back
 * at the same bounds, so it only undoes a prior Show. FreeBitmaps disposes both bitmaps and resets
 * them to null.
 */
namespace Janus.Windows.ButtonBar.Internal
{
  using System;
  using System.Drawing;
  using System.Security;
  using System.Security.Permissions;

  internal partial class DragImage
  {
    internal ButtonBarItem item;
    private Rectangle bounds;
    private Bitmap image;
    private Bitmap background;
    internal DragImage(ButtonBarItem item, int width, int height)
    {
      SetItem(item, width, height);
    }
    /// <summary>
    /// Takes the dragged item and an empty image of the given size for the caller to draw it
    /// into (through GetGraphics()); nothing is on the screen yet.
    /// </summary>
    internal void SetItem(ButtonBarItem item, int width, int height)
    {
      this.item = item;
      this.bounds = new Rectangle(0, 0, width, height);
      // The bitmap is at least 1×1 because Bitmap rejects a zero size, while bounds keep the
      // requested size.
      this.image = new Bitmap(Math.Max(1, width), Math.Max(1, height));
    }
    internal void Show(Point location)
    {
      // Bounds store the location so RestoreBackground repaints the same spot. The screen is
      // captured before drawing, so the background never contains the drag image.
      this.bounds.Location = location;
      IntPtr screenDC = IntPtr.Zero;
      Graphics graphics = null;
      try
      {
        screenDC = NativeMethods.GetDC(NativeMethods.GetDesktopWindow());
        graphics = Graphics.FromHdc(screenDC);
        background = CaptureArea(screenDC, location.X, location.Y, bounds.Width, bounds.Height);
        graphics.DrawImageUnscaled(image, location.X, location.Y);
      }
      finally
      {
        if (graphics != null)
        {
          graphics.Dispose();
          graphics = null;
        }
        NativeMethods.ReleaseDC(NativeMethods.GetDesktopWindow(), screenDC);
      }
    }
    public Graphics GetGraphics()
    {
      return Graphics.FromImage(this.image);
    }
    public void RestoreBackground()
    {
      IntPtr screenDC = IntPtr.Zero;
      IntPtr window = IntPtr.Zero;
      System.Drawing.Graphics graphics = null;
      try
      {
        if (background != null)
        {
          window = NativeMethods.GetDesktopWindow();
          screenDC = NativeMethods.GetDC(window);

          graphics = System.Drawing.Graphics.FromHdc(screenDC);
          graphics.DrawImageUnscaled(background, bounds.X, bounds.Y);

        }
      }
      finally
      {
        if (graphics != null)
        {
          graphics.Dispose();
        }
        NativeMethods.ReleaseDC(window, screenDC);
      }
    }
    /// <summary>
    /// BitBlt copies the screen region into a new bitmap through that bitmap's device context. The
    /// context must be released before the Graphics is disposed, and the release runs under an
    /// asserted unmanaged-code permission that is always reverted.
    /// </summary>
    private Bitmap CaptureArea(IntPtr sourceDC, int x, int y, int width, int height)
    {
      Bitmap bitmap;
      Graphics graphics = null;
      IntPtr targetDC = IntPtr.Zero;
      try
      {
        bitmap = new Bitmap(width, height);
        graphics = Graphics.FromImage(bitmap);
        targetDC = graphics.GetHdc();
        NativeMethods.BitBlt(targetDC, 0, 0, width, height, sourceDC, x, y, 0x00CC0020);
      }
      finally
      {
        if (graphics != null)
        {
          SecurityPermission permission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
          permission.Assert();
          try
          {
            graphics.ReleaseHdc(targetDC);
          }
          finally
          {
            CodeAccessPermission.RevertAssert();
          }
          graphics.Dispose();
          graphics = null;
        }
      }
      return bitmap;
    }
    /// <summary>
    /// Fields are set to null, so repeated calls are harmless and RestoreBackground then does
    /// nothing.
    /// </summary>
    public void FreeBitmaps()
    {
      if (this.image != null)
      {
        this.image.Dispose();
        this.image = null;
      }
      if (background != null)
      {
        background.Dispose();
        this.background = null;
      }
    }
  }
}
