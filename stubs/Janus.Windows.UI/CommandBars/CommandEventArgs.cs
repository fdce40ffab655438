// Stands in for the Janus command bars' CommandEventArgs: the command that was clicked, whose Key
// the handlers of CommandClick and Click compare.
using System;

namespace Janus.Windows.UI.CommandBars
{
    public class CommandEventArgs : EventArgs
    {
        public CommandEventArgs(UICommand command)
        {
            Command = command;
        }

        public UICommand Command { get; }
    }

    public delegate void CommandEventHandler(object sender, CommandEventArgs e);
}
