// Stands in for GrapeCity InputMan (outside code that cannot be had here): GcShortcut, which maps
// keys on a control (or on a whole form) to actions. An action is a receiver and the name of one
// of its public methods without parameters, run when the key is pressed: an editor's
// "ShortcutClear", "SwitchDropDown", "SetNow", "SetZero", "SwitchSign", "ApplyRecommendedValue",
// a button's "PerformClick", or "NextControl"/"PreviousControl" on any control to move the focus.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using System.Windows.Forms;

namespace GrapeCity.Win.Editors
{
    public class GcShortcut : Component
    {
        private readonly Dictionary<Component, ShortcutCollection> _shortcuts = new Dictionary<Component, ShortcutCollection>();

        public GcShortcut(IContainer container) { container?.Add(this); }

        /// <summary>Sets the keys of <paramref name="target"/>, a control or a form (then they work on all its controls).</summary>
        public void SetShortcuts(Component target, ShortcutCollection shortcuts)
        {
            if (target == null) throw new ArgumentNullException(nameof(target));
            bool hooked = _shortcuts.ContainsKey(target);
            _shortcuts[target] = shortcuts;
            if (hooked) return;
            var control = target as Control;
            if (control == null) return;
            if (control is Form) ((Form)control).KeyPreview = true;
            control.PreviewKeyDown += OnPreviewKeyDown;
            control.KeyDown += OnKeyDown;
            control.Disposed += (s, e) => _shortcuts.Remove(target);
        }

        /// <summary>The keys of <paramref name="target"/>; keys added to it work at once.</summary>
        public ShortcutCollection GetShortcuts(Component target)
        {
            ShortcutCollection c;
            if (!_shortcuts.TryGetValue(target, out c))
            {
                c = new ShortcutCollection(new Keys[0], new object[0], new string[0]);
                SetShortcuts(target, c);
            }
            return c;
        }

        private ShortcutCollection.Entry Find(object target, Keys key)
        {
            ShortcutCollection c;
            var component = target as Component;
            return component != null && _shortcuts.TryGetValue(component, out c) ? c.Find(key) : null;
        }

        private void OnPreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            // Tab, Enter and the arrows reach KeyDown only as input keys
            if (!(sender is Form) && Find(sender, e.KeyData) != null) e.IsInputKey = true;
        }

        private void OnKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Handled) return;
            var entry = Find(sender, e.KeyData);
            if (entry == null) return;
            var form = sender as Form;
            Control active = form != null ? FocusedControl(form) : sender as Control;
            // keys go to an open drop-down first
            if (active is EditBase && ((EditBase)active).IsDroppedDown) return;
            // a key that the focused control has itself is left to that control
            if (form != null && active != null && Find(active, e.KeyData) != null) return;
            e.Handled = true;
            e.SuppressKeyPress = true;
            Run(entry.Receiver, entry.Action);
        }

        /// <summary>The control that has the focus on <paramref name="form"/>, inside containers too.</summary>
        private static Control FocusedControl(Form form)
        {
            Control active = form.ActiveControl;
            while (active is ContainerControl && ((ContainerControl)active).ActiveControl != null)
                active = ((ContainerControl)active).ActiveControl;
            return active;
        }

        private static void Run(object receiver, string action)
        {
            if (receiver == null || string.IsNullOrEmpty(action)) return;
            var control = receiver as Control;
            if (control != null && (action == "NextControl" || action == "PreviousControl"))
            {
                MoveFocus(control, action == "NextControl");
                return;
            }
            MethodInfo m = receiver.GetType().GetMethod(action,
                BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase, null, Type.EmptyTypes, null);
            if (m != null) m.Invoke(receiver, null);
        }

        /// <summary>Moves the focus from <paramref name="from"/> (from its focused control if it is a form) in tab order.</summary>
        private static void MoveFocus(Control from, bool forward)
        {
            Form form = from as Form ?? from.FindForm();
            if (form == null) return;
            Control current = from is Form ? FocusedControl(form) : from;
            form.SelectNextControl(current ?? form, forward, true, true, true);
        }
    }

    /// <summary>Keys with, for each, the receiver and the name of the action to run.</summary>
    public class ShortcutCollection
    {
        internal class Entry
        {
            public Keys Key;
            public object Receiver;
            public string Action;
        }

        private readonly List<Entry> _entries = new List<Entry>();

        public ShortcutCollection(Keys[] keys, object[] receivers, string[] actions)
        {
            if (keys.Length != receivers.Length || keys.Length != actions.Length)
                throw new ArgumentException("keys, receivers and actions differ in length");
            for (int i = 0; i < keys.Length; i++) Add(keys[i], receivers[i], actions[i]);
        }

        /// <summary>Runs <paramref name="action"/> on <paramref name="receiver"/> for <paramref name="key"/>; a key set again is replaced.</summary>
        public void Add(Keys key, object receiver, string action)
        {
            _entries.RemoveAll(x => x.Key == key);
            _entries.Add(new Entry { Key = key, Receiver = receiver, Action = action });
        }

        internal Entry Find(Keys key)
        {
            return _entries.Find(x => x.Key == key);
        }
    }
}
