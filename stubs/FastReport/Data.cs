// Stands in for FastReport's data sources: an object registered with a report under a name.
using System;
using System.Collections;
using System.Linq;
using System.Windows.Forms;

namespace FastReport.Data
{
    public class DataSourceBase
    {
        internal DataSourceBase(string name, object reference) { Name = name; Reference = reference; }

        public string Name { get; private set; }
        public object Reference { get; private set; }
        public bool Enabled { get; set; }

        // The rows: a BindingSource's list, any other list, or the single object itself.
        internal IEnumerable Rows()
        {
            var bs = Reference as BindingSource;
            if (bs != null) return bs.List;
            return Reference as IEnumerable ?? new[] { Reference };
        }

        internal Type ItemType
        {
            get
            {
                var bs = Reference as BindingSource;
                if (bs != null && bs.DataSource != null && !(bs.DataSource is IEnumerable)) return bs.DataSource.GetType();
                var first = Rows().Cast<object>().FirstOrDefault();
                return first != null ? first.GetType() : typeof(object);
            }
        }
    }
}
