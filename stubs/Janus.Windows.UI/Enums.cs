// Stands in for the shared enums of the Janus UI library (namespace Janus.Windows.UI):
// InheritableBoolean (a state that is set, or taken from the owner), VisualStyle, BorderStyle.
// Only the values the program names.
namespace Janus.Windows.UI
{
    public enum InheritableBoolean
    {
        Default,
        True,
        False
    }

    public enum VisualStyle
    {
        Standard,
        OfficeXP,
        Office2003,
        VS2005
    }

    public enum BorderStyle
    {
        None,
        FlatBorder,
        Sunken
    }
}
