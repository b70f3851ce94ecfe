// Stand-in for the host API: the ribbon's tabs, by key, and which one is active.
using System;
using System.Collections;
using System.Collections.Generic;

namespace ESPRIT.NetApi.Ribbon
{
    public partial class RibbonTabs : IRibbonTabs
    {
        private readonly List<IRibbonTab> _tabs = new List<IRibbonTab>();

        public IRibbonTab this[string key] => _tabs.Find(t => t.Key == key) ?? throw new ArgumentException("No ribbon tab " + key);

        /// <summary>The tab made active last, or null.</summary>
        public IRibbonTab ActiveTab { get; private set; }

        public bool Contains(string key) => _tabs.Exists(t => t.Key == key);

        public IRibbonTab Add(string key, string caption)
        {
            if (Contains(key)) throw new ArgumentException("Ribbon tab " + key + " exists already");
            var tab = new RibbonTab(key, caption);
            _tabs.Add(tab);
            return tab;
        }

        public void Activate(string key) => ActiveTab = this[key];

        public IEnumerator<IRibbonTab> GetEnumerator() => _tabs.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
