// Stands in for GrapeCity InputMan (outside code that cannot be had here): the side buttons that
// the designers put on editors (a drop-down button opens the editor's drop-down).
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;

namespace GrapeCity.Win.Editors
{
    public abstract class SideButtonBase : Component
    {
        private ButtonVisibility _visible = ButtonVisibility.ShowAlways;
        private bool _enabled = true;
        internal EditBase Owner;

        public string Name { get; set; } = "";

        public ButtonVisibility Visible
        {
            get { return _visible; }
            set { _visible = value; Owner?.UpdateSideButtons(); }
        }

        public bool Enabled
        {
            get { return _enabled; }
            set { _enabled = value; Owner?.UpdateSideButtons(); }
        }
    }

    public class DropDownButton : SideButtonBase
    {
    }

    public class SpinButton : SideButtonBase
    {
    }

    public class SideButtonCollection : IEnumerable
    {
        private readonly List<SideButtonBase> _items = new List<SideButtonBase>();
        private readonly EditBase _owner;

        internal SideButtonCollection(EditBase owner) { _owner = owner; }

        public int Count { get { return _items.Count; } }

        public SideButtonBase this[int index] { get { return _items[index]; } }

        public void AddRange(SideButtonBase[] buttons)
        {
            foreach (var b in buttons) { b.Owner = _owner; _items.Add(b); }
            _owner.UpdateSideButtons();
        }

        public void Clear()
        {
            foreach (var b in _items) b.Owner = null;
            _items.Clear();
            _owner.UpdateSideButtons();
        }

        public IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
    }
}
