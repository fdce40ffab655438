/*
 * Declares the public and internal enumerations, event delegates and the owner interface shared
 * across the explorer bar. They cover appearance choices such as alpha, gradient, border, theme
 * and scroll bar styles, along with item kinds, hit-test results and scroll bar orientation.
 * Several enums start with Empty, which is their default zero value. OwnerDrawnArea and ThemedArea
 * are flag sets whose All member is the union of their named bits.
 */
using System;
namespace Janus.Windows.ExplorerBar
{

	public enum AlphaMode
	{
		Empty,
		Opaque,
		Transparent,
		UseAlpha
	}

	public enum BackgroundGradientMode
	{
		Empty,
		Solid,
		Horizontal,
		Vertical,
		Diagonal,
		DiagonalBackwards
	}

	public enum BackgroundThemeStyle
	{
		Empty,
		ControlBackground,
		GroupHeader,
		GroupHeaderInverted,
		SpecialGroupHeader,
		Items,
		None
	}

	public enum BorderStyle
	{
		None,
		Flat,
		RaisedLight3D,
		Raised,
		SunkenLight3D,
		Sunken
	}

	public enum ButtonAlignment
	{
		Left,
		Right
	}

	internal enum ButtonType
	{
		GroupButton,
		ItemButton
	}

	public enum Alignment
	{
		Near,
		Center,
		Far
	}

	internal enum EdgeStyle
	{
		SunkenHeavy,
		SunkenLight,
		RaisedHeavy,
		RaisedLight,
		Flat,
		NoBorder,
		Disable
	}

	public enum Effect
	{
		Fade,
		Scroll,
		None
	}

	internal enum ExplorerArea
	{
		/// <summary>
		/// Starts at 1, so the zero value of this enum is not a named member; ExplorerBarArea below
		/// does the same.
		/// </summary>
		Border = 1,
		Background,
		GroupHeader,
		Items,
		HoverItem,
		SelectedItem
	}

	public delegate void DrawExplorerBarAreaEventHandler(object sender, DrawExplorerBarAreaEventArgs e);

	public enum ExplorerBarArea
	{
		Border = 1,
		Background,
		GroupHeader,
		Items
	}

	public enum ForegroundThemeStyle
	{
		Empty,
		GroupHeader,
		SpecialGroupHeader,
		Item,
		None
	}

	public enum ImageDrawMode
	{
		Stretched,
		Tiled,
		Centered
	}

	public delegate void GroupCancelEventHandler(object sender, GroupCancelEventArgs e);

	public delegate void GroupEventHandler(object sender, GroupEventArgs e);

	public enum HeaderRoundCorners
	{
		UseDefault,
		Left,
		Right,
		Both,
		None
	}

	public enum HitTest
	{
		ExplorerBarItem,
		ExplorerBarGroup,
		ScrollBar,
		None
	}

	public delegate void ItemEventHandler(object sender, ItemEventArgs e);

	internal enum ItemState
	{
		Normal,
		Selected,
		Focus,
		SelectedFocus,
		Disable
	}

	public enum ItemType
	{
		LinkButton,
		Description,
		Separator
	}

	/// <summary>
	/// Lets an object hand out the ExplorerBar it belongs to.
	/// </summary>
	internal interface IExplorerBarOwner
	{
		ExplorerBar ExplorerBar { get; }
	}

	[Flags()]
	public enum OwnerDrawnArea
	{
		None = 0,
		Background = 1,
		GroupHeader = 2,
		Item = 4,
		/// <summary>
		/// 7 is Background, GroupHeader and Item combined.
		/// </summary>
		All = 7
	}

	internal enum PredefinedStyle
	{
		None,
		Group,
		GroupBackground,
		SpecialGroup,
		ControlBackground,
		Hot,
		Selected
	}

	public enum ScrollBarAppearance
	{
		Regular,
		Light3D,
		Flat,
		FlatBorderless,
		PopUp
	}

	internal enum ScrollBarType
	{
		Vertical,
		Horizontal
	}

	[Flags()]
	public enum ThemedArea
	{
		None = 0,
		Background = 1,
		Border = 2,
		GroupHeader = 4,
		ScrollBar = 8,
		Items = 16,
		/// <summary>
		/// 31 is all five named bits: 1 + 2 + 4 + 8 + 16.
		/// </summary>
		All = 31
	}

	public enum TriState
	{
		Empty,
		False,
		True
	}

	public enum VerticalScrollBar
	{
		Automatic,
		Always,
		Never
	}

	public enum VisualStyle
	{
		Default,
		Standard,
		Office2003
	}

	public enum WashMode
	{
		System,
		UseWashColor
	}

}
