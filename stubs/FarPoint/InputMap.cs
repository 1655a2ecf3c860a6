// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// the key-to-action maps that decide what a key does in the grid.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace FarPoint.Win.Spread
{
    /// <summary>Which map a key is looked up in: while the grid has focus, or while a cell is being edited.</summary>
    public enum InputMapMode { WhenFocused, WhenAncestorOfFocused }

    /// <summary>A key with its modifiers.</summary>
    public struct Keystroke : IEquatable<Keystroke>
    {
        public Keystroke(Keys keyCode, Keys modifiers) { KeyCode = keyCode & Keys.KeyCode; Modifiers = modifiers & Keys.Modifiers; }
        public Keys KeyCode { get; }
        public Keys Modifiers { get; }
        public bool Equals(Keystroke other) => KeyCode == other.KeyCode && Modifiers == other.Modifiers;
        public override bool Equals(object obj) => obj is Keystroke k && Equals(k);
        public override int GetHashCode() => (int)(KeyCode | Modifiers);
        public override string ToString() => (KeyCode | Modifiers).ToString();
    }

    /// <summary>The names of the actions that keys can be mapped to.</summary>
    public static class SpreadActions
    {
        /// <summary>
        /// Most of these names are internal, so code outside this assembly can map keys only to
        /// MoveToNextColumnWrap and MoveToPreviousColumnWrap, unlike Spread, which makes its action
        /// names public.
        /// </summary>
        internal const string None = "None";
        internal const string MoveToNextRow = "MoveToNextRow";
        internal const string MoveToPreviousRow = "MoveToPreviousRow";
        internal const string MoveToNextColumn = "MoveToNextColumn";
        internal const string MoveToPreviousColumn = "MoveToPreviousColumn";
        public const string MoveToNextColumnWrap = "MoveToNextColumnWrap";
        public const string MoveToPreviousColumnWrap = "MoveToPreviousColumnWrap";
        internal const string MoveToFirstColumn = "MoveToFirstColumn";
        internal const string MoveToLastColumn = "MoveToLastColumn";
        internal const string MoveToFirstCell = "MoveToFirstCell";
        internal const string MoveToLastCell = "MoveToLastCell";
        internal const string MoveToNextPageOfRows = "MoveToNextPageOfRows";
        internal const string MoveToPreviousPageOfRows = "MoveToPreviousPageOfRows";
        internal const string StartEditing = "StartEditing";
        internal const string StopEditing = "StopEditing";
        internal const string CancelEditing = "CancelEditing";
        internal const string ClipboardCopy = "ClipboardCopy";
    }

    /// <summary>Maps keystrokes to action names (<see cref="SpreadActions"/>).</summary>
    public class InputMap
    {
        private readonly Dictionary<Keystroke, object> map = new Dictionary<Keystroke, object>();

        public void Put(Keystroke keystroke, object actionKey)
        {
            if (actionKey == null) map.Remove(keystroke); else map[keystroke] = actionKey;
        }

        internal object Get(Keystroke keystroke) => map.TryGetValue(keystroke, out var a) ? a : null;

        internal static InputMap CreateFocused()
        {
            var m = new InputMap();
            m.Put(new Keystroke(Keys.Down, Keys.None), SpreadActions.MoveToNextRow);
            m.Put(new Keystroke(Keys.Up, Keys.None), SpreadActions.MoveToPreviousRow);
            m.Put(new Keystroke(Keys.Right, Keys.None), SpreadActions.MoveToNextColumn);
            m.Put(new Keystroke(Keys.Left, Keys.None), SpreadActions.MoveToPreviousColumn);
            m.Put(new Keystroke(Keys.Tab, Keys.None), SpreadActions.MoveToNextColumnWrap);
            m.Put(new Keystroke(Keys.Tab, Keys.Shift), SpreadActions.MoveToPreviousColumnWrap);
            m.Put(new Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextRow);
            m.Put(new Keystroke(Keys.Enter, Keys.Shift), SpreadActions.MoveToPreviousRow);
            m.Put(new Keystroke(Keys.Home, Keys.None), SpreadActions.MoveToFirstColumn);
            m.Put(new Keystroke(Keys.End, Keys.None), SpreadActions.MoveToLastColumn);
            m.Put(new Keystroke(Keys.Home, Keys.Control), SpreadActions.MoveToFirstCell);
            m.Put(new Keystroke(Keys.End, Keys.Control), SpreadActions.MoveToLastCell);
            m.Put(new Keystroke(Keys.PageDown, Keys.None), SpreadActions.MoveToNextPageOfRows);
            m.Put(new Keystroke(Keys.PageUp, Keys.None), SpreadActions.MoveToPreviousPageOfRows);
            m.Put(new Keystroke(Keys.F2, Keys.None), SpreadActions.StartEditing);
            m.Put(new Keystroke(Keys.C, Keys.Control), SpreadActions.ClipboardCopy);
            return m;
        }

        internal static InputMap CreateEditing()
        {
            var m = new InputMap();
            m.Put(new Keystroke(Keys.Down, Keys.None), SpreadActions.MoveToNextRow);
            m.Put(new Keystroke(Keys.Up, Keys.None), SpreadActions.MoveToPreviousRow);
            m.Put(new Keystroke(Keys.Tab, Keys.None), SpreadActions.MoveToNextColumnWrap);
            m.Put(new Keystroke(Keys.Tab, Keys.Shift), SpreadActions.MoveToPreviousColumnWrap);
            m.Put(new Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextRow);
            m.Put(new Keystroke(Keys.Enter, Keys.Shift), SpreadActions.MoveToPreviousRow);
            m.Put(new Keystroke(Keys.Escape, Keys.None), SpreadActions.CancelEditing);
            m.Put(new Keystroke(Keys.F2, Keys.None), SpreadActions.StopEditing);
            return m;
        }
    }
}
