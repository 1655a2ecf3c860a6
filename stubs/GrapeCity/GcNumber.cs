// Stands in for GrapeCity InputMan (outside code that cannot be had here): GcNumber, a number
// editor with a Nullable(Of Decimal) Value, digit limits from Fields, a MinValue/MaxValue range,
// the sign that ValueSign allows and a display form built from DisplayFields (or from Fields).
using System;
using System.Globalization;
using System.Text;
using GrapeCity.Win.Editors.Fields;

namespace GrapeCity.Win.Editors
{
    public class GcNumber : FieldsEditorControl
    {
        private decimal? _value;
        private decimal? _savedValue;

        public GcNumber()
        {
            ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            Fields = new NumberFields(this);
            DisplayFields = new NumberDisplayFieldCollection(this);
        }

        public NumberFields Fields { get; }
        public NumberDisplayFieldCollection DisplayFields { get; }
        public decimal MaxValue { get; set; } = 999999999999999999m;
        public decimal MinValue { get; set; } = -999999999999999999m;
        public ValueSignControl ValueSign { get; set; } = ValueSignControl.Both;
        public bool AllowDeleteToNull { get; set; }
        public EditMode EditMode { get; set; } = EditMode.Insert;

        public decimal? Value
        {
            get { return _value; }
            set
            {
                SetValue(value);
                RefreshText();
            }
        }

        private void SetValue(decimal? value)
        {
            if (_value == value) return;
            _value = value;
            RaiseValueChanged();
        }

        internal void FormatChanged() { RefreshText(); }

        protected override void SaveValue() { _savedValue = _value; }

        protected override void RestoreValue() { SetValue(_savedValue); }

        // ---- shortcut actions --------------------------------------------------------------

        /// <summary>Sets the value to zero (the "SetZero" action).</summary>
        public void SetZero()
        {
            if (!ReadOnly) Value = 0;
        }

        /// <summary>Turns the sign over (the "SwitchSign" action).</summary>
        public void SwitchSign()
        {
            if (ReadOnly || !_value.HasValue || _value.Value == 0) return;
            decimal v = -_value.Value;
            if (v < 0 && ValueSign == ValueSignControl.Positive) return;
            if (v > 0 && ValueSign == ValueSignControl.Negative) return;
            if (v < MinValue || v > MaxValue) return;
            int caret = SelectionStart;
            Value = v;
            SelectionStart = Math.Max(0, Math.Min(Text.Length, caret + (v < 0 ? 1 : -1)));
        }

        public override void ApplyRecommendedValue()
        {
            if (!ReadOnly && !_value.HasValue) Value = 0;
        }

        public override void ShortcutClear()
        {
            if (!ReadOnly) Value = AllowDeleteToNull ? (decimal?)null : 0;
        }

        protected override bool OnSpin(int direction)
        {
            decimal v = (_value ?? 0) + direction;
            if (v > MaxValue) v = Spin.Wrap ? MinValue : MaxValue;
            if (v < MinValue) v = Spin.Wrap ? MaxValue : MinValue;
            Value = v;
            SelectAll();
            return true;
        }

        // ---- text ---------------------------------------------------------------------------

        protected override bool AcceptsInput(string s)
        {
            if (s == "-" || s == "+")
            {
                if (s == "-" && ValueSign == ValueSignControl.Positive) return false;
                string t = Text;
                bool negative = t.StartsWith("-");
                if (s == "-" != negative)
                {
                    int caret = SelectionStart;
                    SetTypedText(negative ? t.Substring(1) : "-" + t);
                    SelectionStart = Math.Max(0, caret + (negative ? -1 : 1));
                }
                return false;
            }
            string next = TextWithInsert(s);
            if (!IsPartialNumber(next)) return false;
            decimal v;
            if (decimal.TryParse(next, NumberStyles.AllowLeadingSign | NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, out v))
            {
                if (v > 0 && v > MaxValue && v > Math.Abs(_value ?? 0)) return false;
                if (v < 0 && v < MinValue && v < -Math.Abs(_value ?? 0)) return false;
            }
            return true;
        }

        /// <summary>Whether <paramref name="t"/> can be the start of a number that the fields take.</summary>
        private bool IsPartialNumber(string t)
        {
            int i = 0;
            if (t.StartsWith("-")) { if (ValueSign == ValueSignControl.Positive) return false; i = 1; }
            int intDigits = 0, decDigits = -1;
            for (; i < t.Length; i++)
            {
                char c = t[i];
                if (c == '.')
                {
                    if (decDigits >= 0 || Fields.DecimalPart.MaxDigits <= 0) return false;
                    decDigits = 0;
                }
                else if (c >= '0' && c <= '9')
                {
                    if (decDigits >= 0) decDigits++; else intDigits++;
                }
                else return false;
            }
            return intDigits <= Fields.IntegerPart.MaxDigits && decDigits <= Fields.DecimalPart.MaxDigits;
        }

        protected override bool TakeText(string text, bool final)
        {
            string t = text.Replace(Fields.IntegerPart.GroupSeparator.ToString(), "").Replace(",", "").Trim();
            if (t.Length == 0 || t == "-" || t == ".")
            {
                SetValue(AllowDeleteToNull ? (decimal?)null : 0);
                return true;
            }
            decimal v;
            if (!decimal.TryParse(t, NumberStyles.AllowLeadingSign | NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, out v))
                return false;
            if (final)
            {
                if (v > MaxValue) v = MaxValue;
                if (v < MinValue) v = MinValue;
            }
            SetValue(v);
            return true;
        }

        protected override string FormatForEdit()
        {
            if (!_value.HasValue) return "";
            return Compose(_value.Value, null, '\0', 1, Fields.DecimalPart.MinDigits, Fields.DecimalPart.MaxDigits);
        }

        protected override string FormatForDisplay()
        {
            if (!_value.HasValue) return "";
            decimal v = _value.Value;
            var ip = Fields.IntegerPart;
            var dp = Fields.DecimalPart;
            if (DisplayFields.Count == 0)
                return Compose(v, ip.GroupSizes, ip.GroupSeparator, ip.MinDigits, dp.MinDigits, dp.MaxDigits);
            var sb = new StringBuilder();
            string dec = Compose(Math.Abs(v), null, '\0', 1, dp.MinDigits, dp.MaxDigits);
            int dot = dec.IndexOf('.');
            string decimals = dot >= 0 ? dec.Substring(dot + 1) : "";
            foreach (NumberDisplayField f in DisplayFields)
            {
                if (f is NumberSignDisplayField) { if (v < 0) sb.Append('-'); }
                else if (f is NumberIntegerPartDisplayField)
                    sb.Append(Compose(Math.Truncate(Math.Abs(v)), ((NumberIntegerPartDisplayField)f).GroupSizes, ip.GroupSeparator, ip.MinDigits, 0, 0));
                else if (f is NumberDecimalSeparatorDisplayField) { if (decimals.Length > 0) sb.Append('.'); }
                else if (f is NumberDecimalPartDisplayField) sb.Append(decimals);
            }
            return sb.ToString();
        }

        /// <summary>
        /// Writes <paramref name="v"/> (with "-" when negative) with at least <paramref name="minInt"/>
        /// integer digits, grouped by <paramref name="groupSizes"/> (none or 0: no groups), and
        /// between <paramref name="minDec"/> and <paramref name="maxDec"/> decimal digits.
        /// </summary>
        private static string Compose(decimal v, int[] groupSizes, char groupSep, int minInt, int minDec, int maxDec)
        {
            maxDec = Math.Max(0, maxDec);
            decimal a = Math.Round(Math.Abs(v), maxDec);
            string s = a.ToString("0." + new string('#', maxDec), CultureInfo.InvariantCulture);
            if (maxDec == 0) s = s.TrimEnd('.');
            int dot = s.IndexOf('.');
            string ints = dot >= 0 ? s.Substring(0, dot) : s;
            string decs = dot >= 0 ? s.Substring(dot + 1) : "";
            if (decs.Length < minDec) decs = decs.PadRight(minDec, '0');
            if (ints == "0" && minInt <= 0) ints = "";
            if (ints.Length < minInt) ints = ints.PadLeft(minInt, '0');
            if (groupSizes != null && groupSizes.Length > 0 && groupSizes[0] > 0 && groupSep != '\0')
            {
                var sb = new StringBuilder();
                int gi = 0, size = groupSizes[0], count = 0;
                for (int i = ints.Length - 1; i >= 0; i--)
                {
                    if (count == size)
                    {
                        sb.Insert(0, groupSep);
                        count = 0;
                        if (gi + 1 < groupSizes.Length && groupSizes[gi + 1] > 0) size = groupSizes[++gi];
                    }
                    sb.Insert(0, ints[i]);
                    count++;
                }
                ints = sb.ToString();
            }
            string r = decs.Length > 0 ? ints + "." + decs : ints;
            return (v < 0 && a != 0 ? "-" : "") + r;
        }
    }
}
