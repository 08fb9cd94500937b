// Stands in for Microsoft.VisualBasic.PowerPacks' DataRepeater, DataRepeaterItem and
// DataRepeaterItemEventArgs: only the members LicenseManager's forms use, written from those callers.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.PowerPacks
{
    /// <summary>One row of a DataRepeater: the direct parent of the row's copies of the template controls.</summary>
    public class DataRepeaterItem : Panel
    {
        public int ItemIndex { get; internal set; } = -1;
    }

    public class DataRepeaterItemEventArgs : EventArgs
    {
        public DataRepeaterItemEventArgs(DataRepeaterItem item) { DataRepeaterItem = item; }
        public DataRepeaterItem DataRepeaterItem { get; }
    }

    public delegate void DataRepeaterItemEventHandler(object sender, DataRepeaterItemEventArgs e);

    /// <summary>
    /// Shows one row per item of DataSource, stacked vertically, each a copy of ItemTemplate. The template
    /// stays outside the control tree; each copy gets the template controls' own event handlers and their
    /// data bindings with an empty data source, re-bound to the row's item. DrawItem is raised per row.
    /// </summary>
    public class DataRepeater : Panel
    {
        object dataSource;

        public DataRepeater()
        {
            AutoScroll = true;
        }

        public bool AllowUserToAddItems { get; set; }
        public bool AllowUserToDeleteItems { get; set; }
        public bool ItemHeaderVisible { get; set; }
        public DataRepeaterItem ItemTemplate { get; } = new DataRepeaterItem();

        public event DataRepeaterItemEventHandler DrawItem;

        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; CreateItems(); }
        }

        void CreateItems()
        {
            foreach (var old in Controls.OfType<DataRepeaterItem>().ToList())
            {
                Controls.Remove(old);
                old.Dispose();
            }
            var list = dataSource as IList;
            if (list == null) return;
            for (int i = 0; i < list.Count; i++)
            {
                var row = new DataRepeaterItem { ItemIndex = i, Size = ItemTemplate.Size, Location = new Point(AutoScrollPosition.X, AutoScrollPosition.Y + i * ItemTemplate.Height) };
                foreach (Control template in ItemTemplate.Controls)
                    row.Controls.Add(CopyControl(template, list[i]));
                Controls.Add(row);
                DrawItem?.Invoke(this, new DataRepeaterItemEventArgs(row));
            }
        }

        static Control CopyControl(Control template, object item)
        {
            var copy = (Control)Activator.CreateInstance(template.GetType());
            foreach (PropertyDescriptor p in TypeDescriptor.GetProperties(template))
            {
                var visibility = (DesignerSerializationVisibilityAttribute)p.Attributes[typeof(DesignerSerializationVisibilityAttribute)];
                if (!p.IsReadOnly && visibility.Visibility != DesignerSerializationVisibility.Hidden && p.ShouldSerializeValue(template))
                    p.SetValue(copy, p.GetValue(template));
            }
            foreach (Binding b in template.DataBindings)
                if ("".Equals(b.DataSource))
                    copy.DataBindings.Add(b.PropertyName, item, b.BindingMemberInfo.BindingField);
            CopyHandlers(template, copy);
            return copy;
        }

        /// <summary>Adds to the copy the handlers that code outside WinForms hooked on the template (the form's Handles).</summary>
        static void CopyHandlers(Control template, Control copy)
        {
            var events = typeof(Component).GetProperty("Events", BindingFlags.Instance | BindingFlags.NonPublic);
            var from = (EventHandlerList)events.GetValue(template, null);
            var to = (EventHandlerList)events.GetValue(copy, null);
            var all = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;
            var entryType = typeof(EventHandlerList).GetNestedTypes(BindingFlags.NonPublic).First();
            var entry = typeof(EventHandlerList).GetFields(all).First(f => f.FieldType == entryType).GetValue(from);
            var fields = entryType.GetFields(all);
            while (entry != null)
            {
                var key = fields.First(f => f.FieldType == typeof(object)).GetValue(entry);
                var handler = (Delegate)fields.First(f => f.FieldType == typeof(Delegate)).GetValue(entry);
                foreach (var d in handler?.GetInvocationList() ?? new Delegate[0])
                    if (d.Method.DeclaringType.Assembly != typeof(Control).Assembly)
                        to.AddHandler(key, d);
                entry = fields.First(f => f.FieldType == entryType).GetValue(entry);
            }
        }
    }
}
