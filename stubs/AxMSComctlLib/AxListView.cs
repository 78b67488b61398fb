// Stands in for the Windows Common Controls ActiveX ListView (AxMSComctlLib.AxListView with MSComctlLib's
// ListItems/ListItem), which cannot run under Mono: a WinForms ListView with the members, events and event
// classes that the programs use. Items carry a Key (here the ListViewItem's Name) beside their Text; labels are
// edited in place, and AfterLabelEdit hands the new text to the form before the item takes it.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using MSComctlLib;

namespace MSComctlLib
{
    public class ListItem
    {
        internal readonly ListViewItem Item;

        internal ListItem(ListViewItem item)
        {
            Item = item;
        }

        public string Key { get { return Item.Name; } set { Item.Name = value; } }
        public string Text { get { return Item.Text; } set { Item.Text = value; } }
        /// <summary>1-based, as in the ActiveX control.</summary>
        public int Index { get { return Item.Index + 1; } }

        public bool Selected
        {
            get { return Item.Selected; }
            set
            {
                Item.Selected = value;
                if (value) Item.Focused = true;
            }
        }
    }

    public class ListItems
    {
        private readonly ListView owner;

        internal ListItems(ListView owner)
        {
            this.owner = owner;
        }

        public int Count { get { return owner.Items.Count; } }

        /// <summary>By 1-based index or by key.</summary>
        public ListItem this[object Index]
        {
            get
            {
                ListViewItem item = Index is string ? owner.Items[(string)Index] : owner.Items[Convert.ToInt32(Index) - 1];
                if (item == null)
                    throw new ArgumentException("Element not found");
                return new ListItem(item);
            }
        }

        public void Clear()
        {
            owner.Items.Clear();
        }

        /// <summary>Adds an item at the 1-based Index (else at the end) with a unique Key and its Text.</summary>
        public ListItem Add(object Index = null, object Key = null, object Text = null, object Icon = null, object SmallIcon = null)
        {
            string key = Key == null ? "" : Convert.ToString(Key);
            if (key.Length > 0 && owner.Items.ContainsKey(key))
                throw new ArgumentException("Key is not unique in collection");
            ListViewItem item = new ListViewItem(Text == null ? "" : Convert.ToString(Text)) { Name = key };
            if (Index == null)
                owner.Items.Add(item);
            else
                owner.Items.Insert(Convert.ToInt32(Index) - 1, item);
            return new ListItem(item);
        }
    }
}

namespace AxMSComctlLib
{
    public class ListViewEvents_AfterLabelEditEvent
    {
        public short cancel;
        public string newString;

        public ListViewEvents_AfterLabelEditEvent(short cancel, string newString)
        {
            this.cancel = cancel;
            this.newString = newString;
        }
    }

    public class ListViewEvents_KeyDownEvent
    {
        public short keyCode;
        public short shift;

        public ListViewEvents_KeyDownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class ListViewEvents_MouseMoveEvent
    {
        public short button;
        public short shift;
        public int x;
        public int y;

        public ListViewEvents_MouseMoveEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    public class ITabStripEvents_KeyDownEvent
    {
        public short keyCode;
        public short shift;

        public ITabStripEvents_KeyDownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class ITreeViewEvents_KeyDownEvent
    {
        public short keyCode;
        public short shift;

        public ITreeViewEvents_KeyDownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public delegate void ListViewEvents_AfterLabelEditEventHandler(object sender, ListViewEvents_AfterLabelEditEvent e);
    public delegate void ListViewEvents_KeyDownEventHandler(object sender, ListViewEvents_KeyDownEvent e);
    public delegate void ListViewEvents_MouseMoveEventHandler(object sender, ListViewEvents_MouseMoveEvent e);

    public class AxListView : ListView, ISupportInitialize
    {
        private readonly ListItems listItems;

        public AxListView()
        {
            listItems = new ListItems(this);
            View = View.List;
            LabelEdit = true;
            HideSelection = false;
            MultiSelect = false;
        }

        public new event ListViewEvents_AfterLabelEditEventHandler AfterLabelEdit;
        public event EventHandler DblClick;
        public event ListViewEvents_KeyDownEventHandler KeyDownEvent;
        public event ListViewEvents_MouseMoveEventHandler MouseMoveEvent;

        /// <summary>The ActiveX control's saved state; nothing of it is used here.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ListItems ListItems { get { return listItems; } }

        /// <summary>The focused (else the first selected) item; Nothing where none is.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ListItem SelectedItem
        {
            get
            {
                ListViewItem item = FocusedItem != null && FocusedItem.Selected ? FocusedItem : SelectedItems.Count > 0 ? SelectedItems[0] : null;
                return item == null ? null : new ListItem(item);
            }
        }

        /// <summary>The item whose text is sz (ignoring case); Nothing where none is.</summary>
        public ListItem FindItem(string sz, object Where = null, object Index = null, object fPartial = null)
        {
            foreach (ListViewItem item in Items)
            {
                if (string.Equals(item.Text, sz, StringComparison.OrdinalIgnoreCase))
                    return new ListItem(item);
            }
            return null;
        }

        /// <summary>Starts editing the selected item's label.</summary>
        public void StartLabelEdit()
        {
            ListItem item = SelectedItem;
            if (item != null)
                item.Item.BeginEdit();
        }

        protected override void OnAfterLabelEdit(LabelEditEventArgs e)
        {
            base.OnAfterLabelEdit(e);
            if (e.CancelEdit || e.Label == null || e.Item < 0 || e.Item >= Items.Count)
                return;
            ListViewItem item = Items[e.Item];
            var args = new ListViewEvents_AfterLabelEditEvent(0, e.Label);
            ListViewEvents_AfterLabelEditEventHandler handler = AfterLabelEdit;
            if (handler != null)
                handler(this, args);
            // The item takes the new text here, unless the form cancelled or rebuilt the list meanwhile.
            e.CancelEdit = true;
            if (args.cancel == 0 && item.ListView == this)
                item.Text = args.newString;
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            EventHandler handler = DblClick;
            if (handler != null)
                handler(this, e);
        }

        private static short Shift(Keys modifiers)
        {
            return (short)(((modifiers & Keys.Shift) != 0 ? 1 : 0) | ((modifiers & Keys.Control) != 0 ? 2 : 0) | ((modifiers & Keys.Alt) != 0 ? 4 : 0));
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            ListViewEvents_KeyDownEventHandler handler = KeyDownEvent;
            if (handler != null)
                handler(this, new ListViewEvents_KeyDownEvent((short)e.KeyCode, Shift(e.Modifiers)));
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            ListViewEvents_MouseMoveEventHandler handler = MouseMoveEvent;
            if (handler != null)
            {
                short button = (short)(((e.Button & MouseButtons.Left) != 0 ? 1 : 0) | ((e.Button & MouseButtons.Right) != 0 ? 2 : 0) | ((e.Button & MouseButtons.Middle) != 0 ? 4 : 0));
                handler(this, new ListViewEvents_MouseMoveEvent(button, Shift(ModifierKeys), e.X, e.Y));
            }
        }
    }
}
