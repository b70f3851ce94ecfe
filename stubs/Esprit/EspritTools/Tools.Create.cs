// Stand-in for the host API: the event the host raises when a tool is added to the tools.
using EspritTechnology;

namespace EspritTools
{
    public delegate void _IToolsEvents_OnCreateEventHandler(object Tool);

    public partial class Tools
    {
        public event _IToolsEvents_OnCreateEventHandler OnCreate;

        /// <summary>Adds the tool and raises OnCreate.</summary>
        public override void Add(Tool item)
        {
            if (item == null || _items.Contains(item)) return;
            _items.Add(item);
            OnCreate?.Invoke(item);
        }
    }
}
