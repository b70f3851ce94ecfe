// Stand-in for the host API: the tools of a document as a collection (Item by number or ToolID), with
// the events the host raises when a tool is deleted or changed, and the host-side delete and rename.
using System;
using System.Collections.Generic;
using Esprit;
using EspritTechnology;

namespace EspritTools
{
    public delegate void _IToolsEvents_OnDeleteEventHandler(object Tool);
    public delegate void _IToolsEvents_OnModifyEventHandler(string OldName, int CLCode, object Tool);

    public partial class Tools : EspritCollection<Tool>
    {
        public event _IToolsEvents_OnDeleteEventHandler OnDelete;
        public event _IToolsEvents_OnModifyEventHandler OnModify;

        /// <summary>By number (1-based) or by ToolID.</summary>
        public override Tool this[object index]
        {
            get
            {
                if (index is string s && !int.TryParse(s, out _))
                    foreach (var tool in _items)
                        if (string.Equals(tool.ToolID, s, StringComparison.OrdinalIgnoreCase)) return tool;
                return base[index];
            }
        }

        /// <summary>Host side: the user deletes a tool (raises OnDelete).</summary>
        public override void Remove(object index)
        {
            var tool = index as Tool ?? this[index];
            if (_items.Remove(tool)) OnDelete?.Invoke(tool);
        }

        /// <summary>Host side: the user gives a tool a new ID (raises OnModify with the old ID).</summary>
        public void RenameTool(object index, string newToolID)
        {
            var tool = index as Tool ?? this[index];
            string oldName = tool.ToolID;
            tool.ToolID = newToolID;
            OnModify?.Invoke(oldName, 0, tool);
        }
    }
}
