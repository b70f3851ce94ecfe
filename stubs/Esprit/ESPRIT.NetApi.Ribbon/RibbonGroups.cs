// Stand-in for the host API: the groups of a ribbon tab, by key.
using System;
using System.Collections;
using System.Collections.Generic;

namespace ESPRIT.NetApi.Ribbon
{
    public partial class RibbonGroups : IRibbonGroups
    {
        private readonly IRibbonTab _parent;
        private readonly List<IRibbonGroup> _groups = new List<IRibbonGroup>();

        public RibbonGroups(IRibbonTab parent) { _parent = parent; }

        public IRibbonGroup this[string key] => _groups.Find(g => g.Key == key) ?? throw new ArgumentException("No ribbon group " + key);

        public bool Contains(string key) => _groups.Exists(g => g.Key == key);

        public IRibbonGroup Add(string key, string caption)
        {
            if (Contains(key)) throw new ArgumentException("Ribbon group " + key + " exists already");
            var group = new RibbonGroup(_parent, key, caption);
            _groups.Add(group);
            return group;
        }

        public void Remove(string key) => _groups.Remove(this[key]);

        public IEnumerator<IRibbonGroup> GetEnumerator() => _groups.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
