// Stand-in for the host API: removing an add-in command by its cookie.
namespace EspritCommands
{
    public partial class AddIn
    {
        public void DeleteCommand(int Cookie) => _commands.RemoveAll(c => c.Cookie == Cookie);
    }
}
