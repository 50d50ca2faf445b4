/*
 * Caches one ResourceManager per resource base name in a static list shared by all instances, so
 * every StringResource built for the same source looks strings up through the same manager from
 * the executing assembly.
 */
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using System.Resources;
using System.Collections;
using System.Reflection;

namespace AlvaNo.Common
{
    public class StringResource
    {
        private static SortedList _managers = new SortedList();
        private System.Resources.ResourceManager _manager;

        public StringResource(string source)
        {
            // Reuse a manager already created for this source; only the first request for a source
            // creates and caches a new one.
            _manager = (ResourceManager)_managers[source];
            if (_manager == null)
            {
                _manager = new ResourceManager(source, Assembly.GetExecutingAssembly());
                _managers[source] = _manager;
            }

        }

        public string GetString(string name)
        {
            if (_manager == null)
                return name;
            // ResourceManager.GetString returns null when the name is not in the resources.
            return _manager.GetString(name);
        }
    }
}
