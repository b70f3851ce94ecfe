// Stand-in for the host API: the windows' active one and new windows.
namespace Esprit
{
    public partial class Windows
    {
        private Window _activeWindow;

        /// <summary>The active window (the first one when none was set).</summary>
        public Window ActiveWindow
        {
            get => _activeWindow ?? (Count > 0 ? this[1] : null);
            set => _activeWindow = value;
        }

        public Window Add(string Caption)
        {
            var window = new Window { Caption = Caption ?? "" };
            Add(window);
            return window;
        }
    }
}
