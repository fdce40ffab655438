// Stands in for the enums of the Janus command bars (namespace Janus.Windows.UI.CommandBars),
// with the values the program names and the default each needs.
namespace Janus.Windows.UI.CommandBars
{
    public enum CommandType
    {
        Command,
        Separator
    }

    // Default shows the image and the text where there is an image, else the text.
    public enum CommandStyle
    {
        Default,
        Image
    }

    public enum CommandMergeType
    {
        Default,
        MergeItems
    }

    public enum CommandBarType
    {
        ToolBar,
        Menu,
        MainMenu
    }
}
