// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// the cell types. Each one turns a cell value into the text shown, and typed text back into a value.
using System;
using System.Drawing;
using System.Globalization;

namespace FarPoint.Win.Spread.CellType
{
    /// <summary>A cell type: how a cell shows and edits its value.</summary>
    public interface ICellType
    {
    }

    /// <summary>What every cell type shares: formatting and parsing of the cell value.</summary>
    public abstract class BaseCellType : ICellType
    {
        /// <summary>The text shown for a value.</summary>
        internal virtual string Format(object value) => value == null || value is DBNull ? "" : Convert.ToString(value, CultureInfo.CurrentCulture);

        /// <summary>Turns typed text into the value kept; false when the text does not fit the type.</summary>
        internal virtual bool TryParse(string text, out object value) { value = text; return true; }

        /// <summary>The text put into the editor when editing starts.</summary>
        internal virtual string EditText(object value) => Format(value);

        /// <summary>Whether a typed character is accepted by the editor.</summary>
        internal virtual bool AcceptsChar(char c) => true;

        internal virtual int EditorMaxLength => 0;

        internal virtual bool ReadOnlyEditor => false;

        internal static bool IsEmpty(object v) => v == null || v is DBNull || (v is string s && s.Length == 0);
    }

    /// <summary>Shows the value as it is.</summary>
    public class GeneralCellType : BaseCellType
    {
    }

    /// <summary>Plain text.</summary>
    public class TextCellType : BaseCellType
    {
        public int MaxLength { get; set; } = 255;
        public char PasswordChar { get; set; }
        /// <summary>The text wraps in the cell, and Alt+Enter starts a new line while editing.</summary>
        public bool Multiline { get; set; }

        internal override string Format(object value)
        {
            var s = base.Format(value);
            return PasswordChar != '\0' ? new string(PasswordChar, s.Length) : s;
        }

        internal override string EditText(object value) => base.Format(value);

        internal override bool TryParse(string text, out object value)
        {
            if (text != null && MaxLength > 0 && text.Length > MaxLength) text = text.Substring(0, MaxLength);
            value = text;
            return true;
        }

        internal override int EditorMaxLength => MaxLength;
    }

    /// <summary>A number with fixed decimal places and an optional thousands separator.</summary>
    public class NumberCellType : BaseCellType
    {
        public int DecimalPlaces { get; set; } = 2;
        public string Separator { get; set; } = ",";
        public bool ShowSeparator { get; set; }
        public bool FixedPoint { get; set; } = true;
        public double MinimumValue { get; set; } = -99999999999999;
        public double MaximumValue { get; set; } = 99999999999999;
        public LeadingZero LeadingZero { get; set; } = LeadingZero.Yes;
        public bool NegativeRed { get; set; }
        /// <summary>
        /// The decimal separator is a fixed internal constant here, always a point. FarPoint's
        /// NumberCellType has a settable DecimalSeparator property instead, so code that sets that
        /// property has nothing to set in this stub.
        /// </summary>
        internal const string DecimalSeparator = ".";

        internal virtual bool ToNumber(object value, out decimal d)
        {
            d = 0;
            if (IsEmpty(value)) return false;
            try
            {
                if (value is string s)
                {
                    s = s.Replace(Separator ?? ",", "").Replace(",", "").Trim();
                    return decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out d);
                }
                if (value is bool b) { d = b ? 1 : 0; return true; }
                if (value is double db && (double.IsNaN(db) || double.IsInfinity(db))) return false;
                d = Convert.ToDecimal(value, CultureInfo.InvariantCulture);
                return true;
            }
            catch (Exception) { return false; }
        }

        internal string FormatNumber(decimal d, bool separator, string prefix)
        {
            int places = Math.Max(0, Math.Min(DecimalPlaces, 15));
            d = Math.Round(d, places, MidpointRounding.AwayFromZero);
            string fmt = (separator ? "#,##0" : "0") + (places > 0 ? "." + new string(FixedPoint ? '0' : '#', places) : "");
            string s = Math.Abs(d).ToString(fmt, CultureInfo.InvariantCulture);
            if ((LeadingZero == LeadingZero.No || LeadingZero == LeadingZero.Hide) && s.StartsWith("0.")) s = s.Substring(1);
            s = s.Replace(",", "\u0001").Replace(".", DecimalSeparator ?? ".").Replace("\u0001", Separator ?? ",");
            return (d < 0 ? "-" : "") + prefix + s;
        }

        internal override string Format(object value)
        {
            if (IsEmpty(value)) return "";
            return ToNumber(value, out var d) ? FormatNumber(d, ShowSeparator, "") : base.Format(value);
        }

        internal override string EditText(object value)
        {
            if (IsEmpty(value)) return "";
            return ToNumber(value, out var d) ? FormatNumber(d, false, "") : base.Format(value);
        }

        internal override bool TryParse(string text, out object value)
        {
            value = null;
            if (string.IsNullOrWhiteSpace(text)) return true;
            if (!ToNumber(text, out var d)) return false;
            if ((double)d < MinimumValue || (double)d > MaximumValue) return false;
            value = (double)Math.Round(d, Math.Max(0, Math.Min(DecimalPlaces, 15)), MidpointRounding.AwayFromZero);
            return true;
        }

        internal override bool AcceptsChar(char c) => char.IsDigit(c) || c == '-' || c == '+' || c == '.' || c == ',' || char.IsControl(c);
    }

    /// <summary>A money amount, kept as Decimal.</summary>
    public class CurrencyCellType : NumberCellType
    {
        public CurrencyCellType()
        {
            DecimalPlaces = 0;
            MinimumValue = -99999999999999;
            MaximumValue = 99999999999999;
        }

        public new decimal MinimumValue { get => (decimal)base.MinimumValue; set => base.MinimumValue = (double)value; }
        public new decimal MaximumValue { get => (decimal)base.MaximumValue; set => base.MaximumValue = (double)value; }
        public bool ShowCurrencySymbol { get; set; } = true;
        /// <summary>
        /// The currency symbol is a fixed internal field here. FarPoint's CurrencyCellType exposes
        /// CurrencySymbol as a settable public property, so code that sets it cannot reach this
        /// stub's symbol, and the amount always shows this one symbol whenever ShowCurrencySymbol
        /// is true.
        /// </summary>
        internal string CurrencySymbol = "\u00a5";

        internal override string Format(object value)
        {
            if (IsEmpty(value)) return "";
            return ToNumber(value, out var d) ? FormatNumber(d, ShowSeparator, ShowCurrencySymbol ? CurrencySymbol : "") : base.Format(value);
        }

        internal override bool TryParse(string text, out object value)
        {
            value = null;
            if (string.IsNullOrWhiteSpace(text)) return true;
            if (!string.IsNullOrEmpty(CurrencySymbol)) text = text.Replace(CurrencySymbol, "");
            if (!ToNumber(text, out var d)) return false;
            if (d < MinimumValue || d > MaximumValue) return false;
            value = Math.Round(d, Math.Max(0, Math.Min(DecimalPlaces, 15)), MidpointRounding.AwayFromZero);
            return true;
        }
    }

    /// <summary>A date and/or time.</summary>
    public class DateTimeCellType : BaseCellType
    {
        public DateTimeFormat DateTimeFormat { get; set; } = DateTimeFormat.ShortDate;
        public string UserDefinedFormat { get; set; } = "";
        public DateTime DateDefault { get; set; } = DateTime.Today;
        public DateTime TimeDefault { get; set; } = DateTime.Today;
        public TimeSpan MaximumTime { get; set; } = new TimeSpan(0, 23, 59, 59, 999);
        public Calendar Calendar { get; set; } = new GregorianCalendar();
        public Color CalendarSurroundingDaysColor { get; set; } = SystemColors.GrayText;

        internal string Pattern
        {
            get
            {
                switch (DateTimeFormat)
                {
                    case DateTimeFormat.LongDate: return "yyyy'年'M'月'd'日'";
                    case DateTimeFormat.ShortDateWithTime: return "yyyy/MM/dd H:mm";
                    case DateTimeFormat.ShortDateLongTime: return "yyyy/MM/dd H:mm:ss";
                    case DateTimeFormat.TimeOnly: return "H:mm:ss";
                    case DateTimeFormat.UserDefined: return string.IsNullOrEmpty(UserDefinedFormat) ? "yyyy/MM/dd" : UserDefinedFormat;
                    default: return "yyyy/MM/dd";
                }
            }
        }

        internal override string Format(object value)
        {
            if (IsEmpty(value)) return "";
            if (value is DateTime dt) return dt.ToString(Pattern, CultureInfo.InvariantCulture);
            if (value is string s && TryParseDate(s, out var d)) return d.ToString(Pattern, CultureInfo.InvariantCulture);
            return base.Format(value);
        }

        private bool TryParseDate(string s, out DateTime d)
        {
            s = s.Trim();
            string[] patterns = { Pattern, "yyyy/MM/dd", "yyyy/M/d", "yyyyMMdd", "yyyy-MM-dd", "yyyy/MM/dd H:mm", "yyyy/MM/dd H:mm:ss", "yyyy/M/d H:mm:ss", "H:mm", "H:mm:ss" };
            return DateTime.TryParseExact(s, patterns, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out d)
                || DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, out d);
        }

        internal override bool TryParse(string text, out object value)
        {
            value = null;
            if (string.IsNullOrWhiteSpace(text)) return true;
            if (!TryParseDate(text, out var d)) return false;
            if (d.TimeOfDay > MaximumTime) return false;
            value = d;
            return true;
        }
    }

    /// <summary>A check box; the value is True or False.</summary>
    public class CheckBoxCellType : BaseCellType
    {

        internal static bool IsChecked(object value)
        {
            if (IsEmpty(value)) return false;
            if (value is bool b) return b;
            if (value is string s)
            {
                s = s.Trim();
                if (bool.TryParse(s, out var bs)) return bs;
                if (decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out var ds)) return ds != 0;
                return false;
            }
            try { return Convert.ToDecimal(value, CultureInfo.InvariantCulture) != 0; } catch (Exception) { return false; }
        }

        internal override string Format(object value) => IsChecked(value) ? "True" : "False";

        internal override bool TryParse(string text, out object value)
        {
            value = IsChecked(text);
            return true;
        }
    }

    /// <summary>A push button drawn in the cell; clicking it raises FpSpread.ButtonClicked.</summary>
    public class ButtonCellType : BaseCellType
    {
        public string Text { get; set; } = "";
        public Color ButtonColor { get; set; } = SystemColors.Control;
        public Color TextColor { get; set; } = SystemColors.ControlText;
        /// <summary>The second colour of the button's gradient.</summary>
        public Color ButtonColor2 { get; set; } = Color.Empty;
        public bool UseVisualStyleBackColor { get; set; }

        internal override string Format(object value) => string.IsNullOrEmpty(Text) ? base.Format(value) : Text;
    }
}
