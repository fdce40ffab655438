// Stands in for the enums of the Janus edit controls (namespace Janus.Windows.EditControls), with
// the values the program names and the default each needs.
namespace Janus.Windows.EditControls
{
    public enum FrameStyle
    {
        Etched,
        Flat,
        None,
        NoFrame
    }

    // How a group box's background is painted: a plain setting here.
    public enum BackgroundStyle
    {
        Default,
        Alternate,
        ColorBlend4,
        Control,
        ControlBorder,
        ControlContainer,
        ControlLight,
        ControlLight3DColors,
        DoubleBorderBump,
        Etched,
        ExplorerBarBackground,
        ExplorerBarGroupBackground,
        Gradient,
        GradientGreenMetallic,
        Image,
        Office2003,
        Painted,
        Panel,
        PanelInactive,
        PanelInherit,
        TabGroupBackground,
        TabPage,
        Transparent,
        TransparentGradient,
        TransparentLowerLeft,
        TransparentStrong,
        WindowsXPExplorerBarItem
    }

    public enum ComboStyle
    {
        Combo,
        DropDownList
    }

    public enum TextAlignment
    {
        Center,
        Near,
        Far
    }

    public enum ButtonStyle
    {
        Normal,
        DropDown
    }
}
