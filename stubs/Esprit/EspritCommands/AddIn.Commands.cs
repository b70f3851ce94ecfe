// Stand-in for the host API: the add-in services of the host, the commands add-ins register
// (by cookie and user id) and the events by which the host asks for their state and runs them.
using System;
using System.Collections.Generic;
using System.Linq;

namespace EspritCommands
{
    public delegate void _IAddInEvents_OnCommandEventHandler(int Cookie, int UserId);
    public delegate void _IAddInEvents_OnUpdateCommandEventHandler(int Cookie, int UserId, ref bool Enabled);

    /// <summary>A command that an add-in registered with the host.</summary>
    public class AddInCommand
    {
        public int Cookie { get; set; }
        public int UserId { get; set; }
        public string Name { get; set; }
        public string ScreenTip { get; set; }
        public string HelpString { get; set; }
        public string SmallBitmapFileName { get; set; }
        public string LargeBitmapFileName { get; set; }
    }

    public partial class AddIn
    {
        private int _lastCookie;
        private readonly List<AddInCommand> _commands = new List<AddInCommand>();

        /// <summary>The host runs a registered command.</summary>
        public event _IAddInEvents_OnCommandEventHandler OnCommand;

        /// <summary>The host asks whether a registered command is enabled.</summary>
        public event _IAddInEvents_OnUpdateCommandEventHandler OnUpdateCommand;

        /// <summary>A new cookie that identifies one add-in's commands.</summary>
        public int GetCookie() => ++_lastCookie;

        public void AddCommand(int Cookie, int UserId, string Name, string ScreenTip = "", string HelpString = "", string SmallBitmapFileName = "", string LargeBitmapFileName = "")
        {
            RemoveCommand(Cookie, UserId);
            _commands.Add(new AddInCommand { Cookie = Cookie, UserId = UserId, Name = Name, ScreenTip = ScreenTip, HelpString = HelpString, SmallBitmapFileName = SmallBitmapFileName, LargeBitmapFileName = LargeBitmapFileName });
        }

        public void RemoveCommand(int Cookie, int UserId) => _commands.RemoveAll(c => c.Cookie == Cookie && c.UserId == UserId);

        /// <summary>Host side: the registered commands.</summary>
        public IList<AddInCommand> Commands => _commands.AsReadOnly();

        /// <summary>Host side: the command registered under this name (case-insensitive), or null.</summary>
        public AddInCommand FindCommand(string name) => _commands.FirstOrDefault(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));

        /// <summary>Host side: asks the add-in whether the command is enabled.</summary>
        public bool IsCommandEnabled(AddInCommand command)
        {
            bool enabled = true;
            OnUpdateCommand?.Invoke(command.Cookie, command.UserId, ref enabled);
            return enabled;
        }

        /// <summary>Host side: runs the command (as a click on its button).</summary>
        public void RunCommand(AddInCommand command) => OnCommand?.Invoke(command.Cookie, command.UserId);
    }
}
