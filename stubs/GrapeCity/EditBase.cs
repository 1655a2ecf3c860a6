// Stands in for GrapeCity InputMan (outside code that cannot be had here): the base of every
// editor, a Windows Forms TextBox with the settings that the designers set, side buttons, a
// drop-down and the shortcut actions ("ShortcutClear", "SwitchDropDown", ...) that GcShortcut calls.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Text;
using System.Windows.Forms;

namespace GrapeCity.Win.Editors
{
    public class EditBase : TextBox, ISupportInitialize
    {
        private readonly SideButtonCollection _sideButtons;
        private readonly DropDownArrow _dropButton;
        private bool _showDropButton;
        private ToolStripDropDown _popup;
        private ToolStripDropDown _closedPopup;
        private Color _disabledBackColor = SystemColors.Control;
        private Color _disabledForeColor = SystemColors.GrayText;
        private Color _enabledBackColor = Color.Empty;
        private Color _enabledForeColor = Color.Empty;
        private ContentAlignment _contentAlignment = ContentAlignment.MiddleLeft;
        private int _maxLength = 32767;
        private LengthUnit _maxLengthUnit = LengthUnit.Char;
        private string _lastText = "";
        private bool _settingText;
        private int _closedAt;

        // The designers bracket their settings with BeginInit/EndInit; nothing waits on them here.
        public void BeginInit() { }
        public void EndInit() { }

        public EditBase()
        {
            AutoSize = false;
            _sideButtons = new SideButtonCollection(this);
            _dropButton = new DropDownArrow { Visible = false };
            _dropButton.MouseDown += (s, e) =>
            {
                // a click on the button that closed the drop-down does not open it again
                if (e.Button != MouseButtons.Left || !Enabled || Environment.TickCount - _closedAt < 300) return;
                Focus();
                SwitchDropDown();
            };
        }

        public CrLfMode AcceptsCrLf { get; set; } = CrLfMode.Filter;
        public TabCharMode AcceptsTabChar { get; set; } = TabCharMode.Filter;
        public FlatStyleEx FlatStyle { get; set; } = FlatStyleEx.Standard;
        public HighlightText HighlightText { get; set; } = HighlightText.None;
        public DropDown DropDown { get; } = new DropDown();
        public SpinSetting Spin { get; } = new SpinSetting();
        public SideButtonCollection SideButtons { get { return _sideButtons; } }

        /// <summary>Where the text sits; only the horizontal part applies to a one-line box.</summary>
        public ContentAlignment ContentAlignment
        {
            get { return _contentAlignment; }
            set
            {
                _contentAlignment = value;
                switch (value)
                {
                    case ContentAlignment.TopCenter:
                    case ContentAlignment.MiddleCenter:
                    case ContentAlignment.BottomCenter:
                        TextAlign = HorizontalAlignment.Center; break;
                    case ContentAlignment.TopRight:
                    case ContentAlignment.MiddleRight:
                    case ContentAlignment.BottomRight:
                        TextAlign = HorizontalAlignment.Right; break;
                    default:
                        TextAlign = HorizontalAlignment.Left; break;
                }
            }
        }

        public Color DisabledBackColor
        {
            get { return _disabledBackColor; }
            set { _disabledBackColor = value; ApplyEnabledColors(); }
        }

        public Color DisabledForeColor
        {
            get { return _disabledForeColor; }
            set { _disabledForeColor = value; ApplyEnabledColors(); }
        }

        /// <summary>The longest text, counted in <see cref="MaxLengthUnit"/>.</summary>
        public override int MaxLength
        {
            get { return _maxLength; }
            set { _maxLength = value; ApplyMaxLength(); }
        }

        public LengthUnit MaxLengthUnit
        {
            get { return _maxLengthUnit; }
            set { _maxLengthUnit = value; ApplyMaxLength(); }
        }

        /// <summary>Text set by code is taken as it is (GcTextBox still cuts it to MaxLength); only what the user types or pastes is checked.</summary>
        public override string Text
        {
            get { return base.Text; }
            set
            {
                _settingText = true;
                try { base.Text = value; }
                finally { _settingText = false; }
            }
        }

        public event EventHandler<DropDownOpeningEventArgs> DropDownOpening;
        public event EventHandler DropDownClosed;

        // ---- shortcut actions --------------------------------------------------------------

        /// <summary>Empties the editor (the "ShortcutClear" action).</summary>
        public virtual void ShortcutClear()
        {
            if (!ReadOnly) Text = "";
        }

        /// <summary>
        /// Opens or closes the drop-down (the "SwitchDropDown" action). A read-only editor raises
        /// DropDownOpening (its side button stays the program's way in) but opens no content of its own.
        /// </summary>
        public void SwitchDropDown()
        {
            if (_popup != null && _popup.Visible) { CloseDropDown(); return; }
            if (!DropDown.AllowDrop || !Enabled) return;
            var e = new DropDownOpeningEventArgs();
            OnDropDownOpening(e);
            if (e.Cancel || ReadOnly) return;
            Control content = CreateDropDownContent();
            if (content == null) return;
            if (_closedPopup != null) { _closedPopup.Dispose(); _closedPopup = null; }
            var popup = new EditorPopup(this) { AutoSize = true, Padding = Padding.Empty };
            var host = new ToolStripControlHost(content) { Margin = Padding.Empty, Padding = Padding.Empty, AutoSize = false, Size = content.Size };
            popup.Items.Add(host);
            popup.Closed += (s, ev) =>
            {
                // Mono's message loop still refers to a closed drop-down after the click that closed
                // it, so it is disposed only when the next one opens or the editor goes.
                _closedPopup = popup;
                if (_popup == popup) _popup = null;
                _closedAt = Environment.TickCount;
                OnDropDownClosed(EventArgs.Empty);
            };
            _popup = popup;
            // the editor keeps the focus and steers the drop-down (DropDownKey)
            popup.Show(this, new Point(0, Height));
            Focus();
        }

        protected internal bool IsDroppedDown { get { return _popup != null && _popup.Visible; } }

        /// <summary>A key pressed while the drop-down is open; Escape closes it.</summary>
        protected internal virtual bool DropDownKey(Keys key)
        {
            if (key != Keys.Escape) return false;
            CloseDropDown();
            return true;
        }

        protected override bool IsInputKey(Keys keyData)
        {
            if (IsDroppedDown && (keyData == Keys.Enter || keyData == Keys.Escape)) return true;
            return base.IsInputKey(keyData);
        }

        protected void CloseDropDown()
        {
            if (_popup != null && _popup.Visible) _popup.Close();
        }

        /// <summary>The control shown in the drop-down; none for a plain editor.</summary>
        protected virtual Control CreateDropDownContent() { return null; }

        protected virtual void OnDropDownOpening(DropDownOpeningEventArgs e)
        {
            DropDownOpening?.Invoke(this, e);
        }

        protected virtual void OnDropDownClosed(EventArgs e)
        {
            DropDownClosed?.Invoke(this, e);
        }

        /// <summary>Steps the value by one (Up and Down keys, the wheel); false where there is no value to step.</summary>
        protected virtual bool OnSpin(int direction) { return false; }

        // ---- drop-down button ------------------------------------------------------------------

        internal void UpdateSideButtons()
        {
            bool show = ShowsOwnDropDownButton;
            bool enabled = true;
            foreach (SideButtonBase b in _sideButtons)
                if (b is DropDownButton && b.Visible != ButtonVisibility.NotShown) { show = true; enabled = b.Enabled; }
            _showDropButton = show;
            _dropButton.Enabled = enabled && Enabled;
            PlaceDropButton();
        }

        /// <summary>True where the editor always has its drop-down button (the combo).</summary>
        protected virtual bool ShowsOwnDropDownButton { get { return false; } }

        /// <summary>
        /// The button sits on the editor's right edge as a sibling in the same parent: a control
        /// inside a TextBox is painted over by the text under Mono.
        /// </summary>
        private void PlaceDropButton()
        {
            if (_dropButton.Parent != Parent)
            {
                _dropButton.Parent?.Controls.Remove(_dropButton);
                if (Parent != null && _showDropButton) Parent.Controls.Add(_dropButton);
            }
            int w = Math.Min(17, Width / 2);
            ApplyTextMargin(_showDropButton ? w + 2 : 0);
            if (_dropButton.Parent == null) return;
            _dropButton.Bounds = new Rectangle(Right - w - 2, Top + 2, w, Math.Max(1, Height - 4));
            _dropButton.Visible = _showDropButton && Visible;
            _dropButton.BringToFront();
        }

        /// <summary>
        /// Mono's TextBox lays its text out over its whole width and takes no margin setting: the
        /// right margin of its text layout is widened by the button's width, so that the text (a
        /// right-aligned number above all) is not drawn under the button.
        /// </summary>
        private void ApplyTextMargin(int extra)
        {
            const BindingFlags any = BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance;
            object doc = typeof(TextBoxBase).GetField("document", any)?.GetValue(this);
            FieldInfo margin = doc?.GetType().GetField("right_margin", any);
            if (margin == null) return;
            doc.GetType().GetMethod("UpdateMargins", any, null, Type.EmptyTypes, null)?.Invoke(doc, null);
            margin.SetValue(doc, (int)margin.GetValue(doc) + extra);
            doc.GetType().GetMethod("RecalculateAlignments", any, null, Type.EmptyTypes, null)?.Invoke(doc, null);
            Invalidate();
        }

        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); PlaceDropButton(); }
        protected override void OnLocationChanged(EventArgs e) { base.OnLocationChanged(e); PlaceDropButton(); }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); PlaceDropButton(); }
        protected override void OnVisibleChanged(EventArgs e) { base.OnVisibleChanged(e); PlaceDropButton(); }
        protected override void OnBorderStyleChanged(EventArgs e) { base.OnBorderStyleChanged(e); PlaceDropButton(); }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (_popup != null) { _popup.Dispose(); _popup = null; }
                if (_closedPopup != null) { _closedPopup.Dispose(); _closedPopup = null; }
                _dropButton.Parent?.Controls.Remove(_dropButton);
                _dropButton.Dispose();
            }
            base.Dispose(disposing);
        }

        // ---- behaviour ---------------------------------------------------------------------

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            if (HighlightText != HighlightText.None) SelectAll();
        }

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            ApplyEnabledColors();
            UpdateSideButtons();
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (IsDroppedDown && DropDownKey(e.KeyData))
            {
                e.Handled = e.SuppressKeyPress = true;
                return;
            }
            base.OnKeyDown(e);
            if (e.Handled) return;
            if ((e.KeyCode == Keys.Up || e.KeyCode == Keys.Down) && !e.Alt && Spin.AllowSpin && Spin.SpinOnKeys && !ReadOnly)
            {
                e.Handled = OnSpin(e.KeyCode == Keys.Up ? 1 : -1);
            }
            else if ((e.KeyCode == Keys.F4 || (e.Alt && e.KeyCode == Keys.Down)) && _showDropButton)
            {
                SwitchDropDown();
                e.Handled = true;
            }
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (Focused && Spin.AllowSpin && Spin.SpinOnWheel && !ReadOnly && e.Delta != 0)
                OnSpin(e.Delta > 0 ? 1 : -1);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled || char.IsControl(e.KeyChar) || ReadOnly) return;
            string s = e.KeyChar.ToString();
            if (!CharAllowed(e.KeyChar) || !AcceptsInput(s) || !FitsLength(s))
                e.Handled = true;
        }

        /// <summary>
        /// What the user typed or pasted is checked here whatever way it came in (keys, paste, IME):
        /// characters that the editor does not take are dropped, and the inserted text is cut to
        /// fit MaxLength.
        /// </summary>
        protected override void OnTextChanged(EventArgs e)
        {
            string t = base.Text;
            if (!_settingText && t != _lastText)
            {
                string f = UserEditAllowed ? CheckInserted(_lastText, t) : _lastText;
                if (f != t)
                {
                    int caret = Math.Max(0, SelectionStart - (t.Length - f.Length));
                    _lastText = f;
                    _settingText = true;
                    try { base.Text = f; }
                    finally { _settingText = false; }
                    SelectionStart = Math.Min(caret, f.Length);
                    return;
                }
            }
            _lastText = t;
            base.OnTextChanged(e);
        }

        private string CheckInserted(string before, string after)
        {
            int p = 0;
            while (p < before.Length && p < after.Length && before[p] == after[p]) p++;
            int q = 0;
            while (q < before.Length - p && q < after.Length - p && before[before.Length - 1 - q] == after[after.Length - 1 - q]) q++;
            string kept = after.Substring(0, p) + after.Substring(after.Length - q);
            var sb = new StringBuilder();
            foreach (char c in after.Substring(p, after.Length - p - q))
            {
                if ((c == '\r' || c == '\n') && !Multiline) continue;
                if (!CharAllowed(c)) continue;
                sb.Append(c);
            }
            string inserted = sb.ToString();
            if (_maxLengthUnit == LengthUnit.Byte && _maxLength > 0)
                while (inserted.Length > 0 && ByteCount(kept) + ByteCount(inserted) > _maxLength)
                    inserted = inserted.Substring(0, inserted.Length - 1);
            return after.Substring(0, p) + inserted + after.Substring(after.Length - q);
        }

        /// <summary>Whether the user may change the text at all (not in a DropDownList combo).</summary>
        protected virtual bool UserEditAllowed { get { return true; } }

        /// <summary>Whether the editor takes <paramref name="c"/> at all (GcTextBox: its Format).</summary>
        protected virtual bool CharAllowed(char c) { return true; }

        /// <summary>Whether typed text may go in where the caret is (numbers and dates check the whole text).</summary>
        protected virtual bool AcceptsInput(string s) { return true; }

        /// <summary>The text as it would be with <paramref name="insert"/> in place of the selection.</summary>
        protected string TextWithInsert(string insert)
        {
            string t = Text;
            int start = Math.Min(SelectionStart, t.Length);
            return t.Substring(0, start) + insert + t.Substring(Math.Min(t.Length, start + SelectionLength));
        }

        /// <summary>Whether the text, with <paramref name="insert"/> in place of the selection, fits MaxLength.</summary>
        private bool FitsLength(string insert)
        {
            if (_maxLengthUnit != LengthUnit.Byte || _maxLength <= 0) return true;
            return ByteCount(TextWithInsert(insert)) <= _maxLength;
        }

        private void ApplyMaxLength()
        {
            base.MaxLength = _maxLengthUnit == LengthUnit.Char && _maxLength > 0 ? _maxLength : 32767;
        }

        private static Encoding _sjis;
        private static bool _sjisTried;

        /// <summary>The length of <paramref name="s"/> in Shift_JIS bytes.</summary>
        internal static int ByteCount(string s)
        {
            if (string.IsNullOrEmpty(s)) return 0;
            if (!_sjisTried)
            {
                _sjisTried = true;
                try { _sjis = Encoding.GetEncoding(932); } catch { _sjis = null; }
            }
            if (_sjis != null) return _sjis.GetByteCount(s);
            int n = 0;
            foreach (char c in s) n += (c < 0x80 || (c >= '\uFF61' && c <= '\uFF9F')) ? 1 : 2;
            return n;
        }

        private void ApplyEnabledColors()
        {
            if (Enabled)
            {
                if (_enabledBackColor != Color.Empty) { base.BackColor = _enabledBackColor; _enabledBackColor = Color.Empty; }
                if (_enabledForeColor != Color.Empty) { base.ForeColor = _enabledForeColor; _enabledForeColor = Color.Empty; }
            }
            else
            {
                if (_enabledBackColor == Color.Empty) _enabledBackColor = base.BackColor;
                if (_enabledForeColor == Color.Empty) _enabledForeColor = base.ForeColor;
                base.BackColor = _disabledBackColor;
                base.ForeColor = _disabledForeColor;
            }
        }

        /// <summary>A colour set while disabled shows once the editor is enabled again.</summary>
        public override Color BackColor
        {
            get { return base.BackColor; }
            set { if (Enabled) base.BackColor = value; else _enabledBackColor = value; }
        }

        public override Color ForeColor
        {
            get { return base.ForeColor; }
            set { if (Enabled) base.ForeColor = value; else _enabledForeColor = value; }
        }
    }

    /// <summary>The drop-down; keys that reach it (Mono sends them to an open drop-down) go to its editor.</summary>
    internal class EditorPopup : ToolStripDropDown
    {
        private readonly EditBase _owner;

        public EditorPopup(EditBase owner) { _owner = owner; }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            return _owner.DropDownKey(keyData) || base.ProcessCmdKey(ref msg, keyData);
        }
    }

    /// <summary>The drop-down button drawn at an editor's right edge.</summary>
    internal class DropDownArrow : Control
    {
        public DropDownArrow()
        {
            TabStop = false;
            SetStyle(ControlStyles.Selectable, false);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.OptimizedDoubleBuffer, true);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            ControlPaint.DrawComboButton(e.Graphics, ClientRectangle, Enabled ? ButtonState.Normal : ButtonState.Inactive);
        }
    }

    /// <summary>Whether and how the drop-down opens.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class DropDown
    {
        public bool AllowDrop { get; set; } = true;
        public bool AllowResize { get; set; } = true;
    }

    /// <summary>How Up/Down keys and the wheel step the value.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class SpinSetting
    {
        public bool AllowSpin { get; set; } = true;
        public bool Wrap { get; set; } = true;
        public bool SpinOnKeys { get; set; } = true;
        public bool SpinOnWheel { get; set; } = true;
        public NumberSpinMode SpinMode { get; set; } = NumberSpinMode.Field;
    }

    public class DropDownOpeningEventArgs : CancelEventArgs
    {
    }

    /// <summary>A ruled line (GcTextBox.GridLine).</summary>
    public class Line
    {
        public Line(LineStyle style, Color color) { Style = style; Color = color; }
        internal LineStyle Style { get; }
        internal Color Color { get; }
    }
}
