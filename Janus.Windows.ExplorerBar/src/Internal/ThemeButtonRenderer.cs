using System;
using System.Drawing;
using System.Security;
using System.Security.Permissions;
using Janus.Windows.ExplorerBar.Internal;
using System.Runtime.Remoting;
using Microsoft.Win32;

namespace Janus.Windows.ExplorerBar.Internal
{
	/// <summary>
	/// Draws parts of a window theme.
	/// </summary>
	internal class ThemeButtonRenderer
	{
		private IntPtr themeHandle = IntPtr.Zero;
		public ThemeButtonRenderer()
		{
			// The handle stays open for the life of this object until CloseTheme is called.
			themeHandle = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒼᒬᒻᒸᒵᒵᒫᒪᒻ"));
        }
        
        /// <summary>
        /// Whether the Theme is being used or not.
        /// </summary>
        public bool IsThemeOpen
        {
            get
            {
	            return themeHandle != System.IntPtr.Zero;
            }
        }
        
        /// <summary>
        /// Closes the theme.
        /// </summary>
        public void CloseTheme()
        {
            if (themeHandle != IntPtr.Zero)
            {
                // The handle is passed by reference; IsThemeOpen relies on it becoming zero after
                // closing.
                NativeMethods.CloseThemeData(ref themeHandle);
            }
        }
        
        /// <summary>
        /// Draws a theming buttons background.
        /// </summary>
        /// <param name="g">Graphics to draw on.</param>
        /// <param name="ArrowRect">Theming button rectangle.</param>
        /// <param name="iPartId">Specifies the parent part.</param>
        /// <param name="iStateId">Specifies the state that requires a glyph drawn.</param>
        public void DrawThemePart(Graphics g, Rectangle ArrowRect, int iPartId, int iStateId)
		{
			// Drawing goes through the device context, so the Graphics object must not be used
			// until the handle is released.
			IntPtr prGraphics = g.GetHdc();

			NativeMethods.RC rect = NativeMethods.RC.FromRectangle(ArrowRect);
			NativeMethods.DrawThemeBackground(themeHandle, prGraphics, iPartId, iStateId, rect, rect);
			// Releasing the device context needs unmanaged code permission, asserted only around
			// that call and always reverted.
			SecurityPermission permission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			permission.Assert();
			try {
				g.ReleaseHdc(prGraphics);
			} finally {
			    CodeAccessPermission.RevertAssert();
			}
		}
		
		/// <summary>
		/// Draws theme part 1 with one of the states 1 to 4.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isDown">Whether the button is in it's "down" state.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public void DrawPartOneFirstButton(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool isEnabled)
		{
			int iStateId = 1;
			// isEnabled is tested first, so it outranks isDown and Clicked; the lowest state of
			// the range is used only when all three are false.
			if (isEnabled)
			{
				iStateId = 4;
			}
			else if (isDown)
			{
				iStateId = 3;
			}
			else if (Clicked)
			{
				iStateId = 2;
			}
			
			DrawThemePart(g, ArrowRect, 1, iStateId);
		}
		
		/// <summary>
		/// Draws theme part 1 with one of the states 5 to 8.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isDown">Whether the button is in it's "down" state.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public void DrawPartOneSecondButton(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool isEnabled)
		{
			int iStateId = 5;
			if (isEnabled)
			{
				iStateId = 8;
			}
			else if (isDown)
			{
				iStateId = 7;
			}
			else if (Clicked)
			{
				iStateId = 6;
			}
			
			DrawThemePart(g, ArrowRect, 1, iStateId);
		}
		
		/// <summary>
		/// Draws theme parts 3 and 9 with one of the states 1 to 3.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public void DrawPartsThreeAndNine(Graphics g, Rectangle ArrowRect, bool Clicked, bool isEnabled)
		{
			int iStateId;
			if (isEnabled)
			{
				iStateId = 3;
			}
			else if (Clicked)
			{
				iStateId = 2;
			}
			else
			{
				iStateId = 1;
			}
			
			// Both parts are drawn into the same rectangle in this order, so part 9 is painted
			// over part 3.
			DrawThemePart(g, ArrowRect, 3, iStateId);
			DrawThemePart(g, ArrowRect, 9, iStateId);
		}

		/// <summary>
		/// Draws theme part 6 with one of the states 1 to 4.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isDown">Whether the button is in it's "down" state.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public void DrawPartSix(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool isEnabled)
		{
			int iStateId = 1;
			if (isEnabled)
			{
				iStateId = 4;
			}
			else if (isDown)
			{
				iStateId = 3;
			}
			else if (Clicked)
			{
				iStateId = 2;
			}
			
			DrawThemePart(g, ArrowRect, 6, iStateId);
		}
		
		/// <summary>
		/// Draws theme part 7 with one of the states 1 to 4.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isDown">Whether the button is in it's "down" state.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public void DrawPartSeven(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool isEnabled)
		{
			int iStateId = 1;
			if (isEnabled)
			{
				iStateId = 4;
			}
			else if (isDown)
			{
				iStateId = 3;
			}
			else if (Clicked)
			{
				iStateId = 2;
			}
			
			DrawThemePart(g, ArrowRect, 7, iStateId);
		}
		
		/// <summary>
		/// Draws theme part 1 with one of the states 9 to 12.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isDown">Whether the button is in it's "down" state.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public void DrawPartOneThirdButton(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool isEnabled)
		{
			int iStateId = 9;
			if (isEnabled)
			{
				iStateId = 12;
			}
			else if (isDown)
			{
				iStateId = 11;
			}
			else if (Clicked)
			{
				iStateId = 10;
			}
			
			DrawThemePart(g, ArrowRect, 1, iStateId);
		}
		
		/// <summary>
		/// Draws theme part 1 with one of the states 13 to 16.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isDown">Whether the button is in it's "down" state.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public void DrawPartOneFourthButton(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool isEnabled)
		{
			int iStateId = 13;
			if (isEnabled)
			{
				iStateId = 16;
			}
			else if (isDown)
			{
				iStateId = 15;
			}
			else if (Clicked)
			{
				iStateId = 14;
			}
			
			DrawThemePart(g, ArrowRect, 1, iStateId);
		}
		
		/// <summary>
		/// Draws theme parts 2 and 8 with one of the states 1 to 3.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public void DrawPartsTwoAndEight(Graphics g, Rectangle ArrowRect, bool Clicked, bool isEnabled)
		{
			int iStateId;
			if (isEnabled)
			{
				iStateId = 3;
			}
			else if (Clicked)
			{
				iStateId = 2;
			}
			else
			{
				iStateId = 1;
			}
			
			// Part 8 is painted over part 2 in the same rectangle.
			DrawThemePart(g, ArrowRect, 2, iStateId);
			DrawThemePart(g, ArrowRect, 8, iStateId);
		}

		/// <summary>
		/// Draws theme part 4 with one of the states 1 to 4.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isDown">Whether the button is in it's "down" state.</param>
		/// <param name="isEnabled">Wether the button is enabled.</param>
		public void DrawPartFour(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool isEnabled)
		{
			int iStateId = 1;
			if (isEnabled)
			{
				iStateId = 4;
			}
			else if (isDown)
			{
				iStateId = 3;
			}
			else if (Clicked)
			{
				iStateId = 2;
			}
			
			DrawThemePart(g, ArrowRect, 4, iStateId);
		}
		
		/// <summary>
		/// Draws theme part 5 with one of the states 1 to 4.
		/// </summary>
		/// <param name="g">Graphics to draw on.</param>
		/// <param name="ArrowRect">Theming button rectangle.</param>
		/// <param name="Clicked">Whether the button is being hovered over.</param>
		/// <param name="isDown">Whether the button is in it's "down" state.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public void DrawPartFive(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool isEnabled)
		{
			int iStateId = 1;
			if (isEnabled)
			{
				iStateId = 4;
			}
			else if (isDown)
			{
				iStateId = 3;
			}
			else if (Clicked)
			{
				iStateId = 2;
			}
			
			DrawThemePart(g, ArrowRect, 5, iStateId);
		}
    }
}
