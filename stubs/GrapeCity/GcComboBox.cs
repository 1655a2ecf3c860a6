// Stands in for GrapeCity InputMan (outside code that cannot be had here): GcComboBox, a combo
// editor whose items (ListItem) have several columns (SubItem). It keeps the selected index, item
// and text, raises SelectedIndexChanged, steps through the items with Up/Down and shows the list,
// with or without its header, in a drop-down.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace GrapeCity.Win.Editors
{
    /// <summary>
    /// Keeps a selected index, item and text in step over a list of multi-column items. Choosing by
    /// index or item writes that item's text, while assigned or typed text selects the first item
    /// whose first-column text matches, and SelectedIndexChanged fires only when the index changes.
    /// Insert, RemoveAt and Clear report to ItemsChanged, so the index follows the item that was
    /// selected or drops to -1 once it is gone. The drop-down lists the visible items, each row
    /// tagged with its Items index for Pick, and spinning and DropDownList typing step only to
    /// visible, enabled items.
    /// </summary>
    public class GcComboBox : EditBase
    {
        private int _selectedIndex = -1;
        private bool _selecting;
        private ListView _list;

        public GcComboBox()
        {
            Items = new ListItemCollection(this);
            UpdateSideButtons();
        }

        public ListItemCollection Items { get; }
        public ListHeaderPaneInfo ListHeaderPane { get; } = new ListHeaderPaneInfo();
        public ItemStyle ListDisabledItemStyle { get; } = new ItemStyle();

        /// <summary>The status-bar text for the combo (kept; there is no status bar to show it).</summary>
        public StatusBarInfo StatusBar { get; } = new StatusBarInfo();

        /// <summary>The most items the drop-down shows without scrolling.</summary>
        public int MaxDropDownItems { get; set; } = 10;

        /// <summary>DropDownList: the text is always an item's; typing picks the item that starts with the key.</summary>
        public ComboBoxStyle DropDownStyle { get; set; } = ComboBoxStyle.DropDown;

        public event EventHandler SelectedIndexChanged;

        protected override bool ShowsOwnDropDownButton { get { return true; } }

        public int SelectedIndex
        {
            get { return _selectedIndex; }
            set
            {
                if (value < -1 || value >= Items.Count) throw new ArgumentOutOfRangeException(nameof(value));
                SelectItem(value, true);
            }
        }

        public ListItem SelectedItem
        {
            get { return _selectedIndex >= 0 && _selectedIndex < Items.Count ? Items[_selectedIndex] : null; }
            set { SelectItem(value == null ? -1 : Items.IndexOf(value), true); }
        }

        public bool DroppedDown
        {
            get { return IsDroppedDown; }
            set { if (value != IsDroppedDown) SwitchDropDown(); }
        }

        public override string Text
        {
            get { return base.Text; }
            set
            {
                if (_selecting) { base.Text = value; return; }
                int i = Items.IndexOfText(value ?? "");
                if (i >= 0 || DropDownStyle != ComboBoxStyle.DropDownList) { base.Text = value; SelectItem(i, false); }
            }
        }

        private void SelectItem(int index, bool setText)
        {
            if (setText)
            {
                _selecting = true;
                try { base.Text = index >= 0 ? Items[index].Text : ""; }
                finally { _selecting = false; }
            }
            if (index == _selectedIndex) return;
            _selectedIndex = index;
            OnSelectedIndexChanged(EventArgs.Empty);
        }

        protected virtual void OnSelectedIndexChanged(EventArgs e)
        {
            SelectedIndexChanged?.Invoke(this, e);
        }

        /// <summary>Items were added, removed or cleared: the selection follows its item.</summary>
        internal void ItemsChanged(ListItem selected)
        {
            int i = selected == null ? -1 : Items.IndexOf(selected);
            if (i >= 0) { _selectedIndex = i; return; }
            if (_selectedIndex >= 0) SelectItem(-1, true);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            if (!_selecting && Focused && DropDownStyle != ComboBoxStyle.DropDownList)
                SelectItem(Items.IndexOfText(base.Text), false);
            base.OnTextChanged(e);
        }

        protected internal override bool DropDownKey(Keys key)
        {
            if (_list == null || (key != Keys.Up && key != Keys.Down && key != Keys.Enter)) return base.DropDownKey(key);
            if (key == Keys.Enter) { Pick(); return true; }
            int n = _list.Items.Count;
            if (n == 0) return true;
            int at = _list.SelectedIndices.Count > 0 ? _list.SelectedIndices[0] : -1;
            at = Math.Max(0, Math.Min(n - 1, at + (key == Keys.Down ? 1 : -1)));
            _list.SelectedIndices.Clear();
            _list.Items[at].Selected = true;
            _list.Items[at].Focused = true;
            _list.EnsureVisible(at);
            return true;
        }

        /// <summary>Takes the item chosen in the drop-down list and closes it.</summary>
        private void Pick()
        {
            if (_list != null && _list.SelectedItems.Count > 0)
            {
                int i = (int)_list.SelectedItems[0].Tag;
                if (!Items[i].Enabled) return;
                SelectItem(i, true);
                Modified = true;
                SelectAll();
            }
            CloseDropDown();
        }

        /// <summary>Up and Down (with Spin on) step to the previous or next item that can be chosen.</summary>
        protected override bool OnSpin(int direction)
        {
            int n = Items.Count;
            if (n == 0) return true;
            int i = _selectedIndex;
            for (int tries = 0; tries < n; tries++)
            {
                i -= direction;
                if (i < 0 || i >= n)
                {
                    if (!Spin.Wrap) return true;
                    i = i < 0 ? n - 1 : 0;
                }
                if (Items[i].Visible && Items[i].Enabled)
                {
                    SelectItem(i, true);
                    SelectAll();
                    Modified = true;
                    return true;
                }
            }
            return true;
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (DropDownStyle == ComboBoxStyle.DropDownList && !char.IsControl(e.KeyChar))
            {
                e.Handled = true;
                if (ReadOnly) return;
                string k = e.KeyChar.ToString();
                for (int n = 1; n <= Items.Count; n++)
                {
                    int i = (_selectedIndex + n) % Items.Count;
                    if (Items[i].Visible && Items[i].Enabled && Items[i].Text.StartsWith(k, StringComparison.OrdinalIgnoreCase)) { SelectItem(i, true); SelectAll(); Modified = true; break; }
                }
                return;
            }
            base.OnKeyPress(e);
        }

        protected override bool UserEditAllowed { get { return DropDownStyle != ComboBoxStyle.DropDownList; } }

        public override void ShortcutClear()
        {
            if (ReadOnly) return;
            if (DropDownStyle == ComboBoxStyle.DropDownList) SelectItem(-1, true);
            else Text = "";
        }

        protected override Control CreateDropDownContent()
        {
            var list = new ListView
            {
                View = View.Details,
                FullRowSelect = true,
                MultiSelect = false,
                HideSelection = false,
                HeaderStyle = ListHeaderPane.Visible ? ColumnHeaderStyle.Nonclickable : ColumnHeaderStyle.None,
                Font = Font
            };
            int columns = 1;
            foreach (ListItem item in Items) columns = Math.Max(columns, item.SubItems.Count);
            for (int c = 0; c < columns; c++) list.Columns.Add("", columns == 1 ? Math.Max(40, Width - 8) : 100);
            for (int i = 0; i < Items.Count; i++)
            {
                ListItem item = Items[i];
                if (!item.Visible) continue;
                var row = new ListViewItem(item.SubItems.Count > 0 ? Convert.ToString(item.SubItems[0].Value) : "") { Tag = i };
                for (int c = 1; c < columns; c++)
                    row.SubItems.Add(c < item.SubItems.Count ? Convert.ToString(item.SubItems[c].Value) : "");
                if (!item.Enabled) { row.ForeColor = ListDisabledItemStyle.ForeColor; row.BackColor = ListDisabledItemStyle.BackColor; }
                list.Items.Add(row);
                if (i == _selectedIndex) { row.Selected = true; row.Focused = true; }
            }
            int rows = Math.Max(1, Math.Min(list.Items.Count, MaxDropDownItems));
            int rowHeight = Font.Height + 4;
            int width = 4;
            foreach (ColumnHeader h in list.Columns) width += h.Width;
            list.Size = new Size(Math.Max(Width, width), rows * rowHeight + (ListHeaderPane.Visible ? ListHeaderPane.Height : 0) + 6);
            if (list.SelectedItems.Count > 0) list.EnsureVisible(list.SelectedItems[0].Index);
            list.MouseClick += (s, e) => Pick();
            list.Disposed += (s, e) => { if (_list == list) _list = null; };
            _list = list;
            return list;
        }
    }

    /// <summary>An item of a GcComboBox: one sub-item per column.</summary>
    public class ListItem
    {
        public ListItem() { SubItems = new SubItemCollection(); }

        public ListItem(params SubItem[] subItems) : this() { SubItems.AddRange(subItems); }

        public SubItemCollection SubItems { get; }
        public object Tag { get; set; }

        /// <summary>False: the item is left out of the list and of stepping.</summary>
        public bool Visible { get; set; } = true;

        /// <summary>False: the item is shown in ListDisabledItemStyle and cannot be chosen.</summary>
        public bool Enabled { get; set; } = true;

        /// <summary>The text of the first sub-item, which the combo shows (set: that sub-item's value).</summary>
        public string Text
        {
            get { return SubItems.Count > 0 ? Convert.ToString(SubItems[0].Value) : ""; }
            set { if (SubItems.Count > 0) SubItems[0].Value = value; else SubItems.AddRange(new[] { new SubItem(value) }); }
        }

        public override string ToString() { return Text; }
    }

    /// <summary>One column's value of a ListItem.</summary>
    public class SubItem
    {
        public SubItem() { }

        public SubItem(object value) { Value = value; }

        /// <summary>A sub-item with its cell settings; here only the value is kept.</summary>
        public SubItem(object value, object tag, ContentAlignment contentAlignment, bool wordWrap, bool ellipsis) : this(value) { }

        public object Value { get; set; }

        public override string ToString() { return Convert.ToString(Value); }
    }

    public class SubItemCollection : IEnumerable
    {
        private readonly List<SubItem> _items = new List<SubItem>();

        public int Count { get { return _items.Count; } }

        public SubItem this[int index] { get { return _items[index]; } }

        public void AddRange(SubItem[] subItems) { _items.AddRange(subItems); }

        public IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
    }

    public class ListItemCollection : IEnumerable
    {
        private readonly List<ListItem> _items = new List<ListItem>();
        private readonly GcComboBox _owner;

        internal ListItemCollection(GcComboBox owner) { _owner = owner; }

        public int Count { get { return _items.Count; } }

        public ListItem this[int index] { get { return _items[index]; } }

        /// <summary>Adds an item whose only sub-item is <paramref name="text"/>.</summary>
        public int Add(string text)
        {
            return Add(new ListItem(new SubItem(text)));
        }

        public int Add(ListItem item)
        {
            _items.Add(item);
            return _items.Count - 1;
        }

        public void AddRange(ListItem[] items)
        {
            _items.AddRange(items);
        }

        public void Insert(int index, ListItem item)
        {
            ListItem selected = _owner.SelectedItem;
            _items.Insert(index, item);
            _owner.ItemsChanged(selected);
        }

        public void RemoveAt(int index)
        {
            ListItem selected = _owner.SelectedItem;
            _items.RemoveAt(index);
            _owner.ItemsChanged(selected);
        }

        public void Clear()
        {
            _items.Clear();
            _owner.ItemsChanged(null);
        }

        internal int IndexOf(ListItem item) { return _items.IndexOf(item); }

        internal int IndexOfText(string text)
        {
            for (int i = 0; i < _items.Count; i++)
                if (_items[i].Text == text) return i;
            return -1;
        }

        public IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
    }

    /// <summary>The list's header row.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ListHeaderPaneInfo
    {
        public bool Visible { get; set; } = true;
        public int Height { get; set; } = 20;
    }

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class StatusBarInfo
    {
        public string Text { get; set; } = "";
    }

    /// <summary>Colours of a kind of list item.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ItemStyle
    {
        public Color BackColor { get; set; } = SystemColors.Window;
        public Color ForeColor { get; set; } = SystemColors.GrayText;
    }
}
