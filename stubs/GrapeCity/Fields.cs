// Stands in for GrapeCity InputMan (outside code that cannot be had here): the fields that make up
// the edit and display forms of GcNumber (sign, integer part, decimal separator, decimal part) and
// of GcDateTime (year, month, ..., literal text), and their collections.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Text;

namespace GrapeCity.Win.Editors.Fields
{
    // ---- number ---------------------------------------------------------------------------

    /// <summary>A part of a GcNumber's edit form; a change shows again.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public abstract class NumberField
    {
        internal GcNumber Owner;
        private Color _foreColor = SystemColors.WindowText;

        public Color ForeColor
        {
            get { return _foreColor; }
            set { _foreColor = value; }
        }

        protected void Changed() { Owner?.FormatChanged(); }
    }

    public class NumberSignField : NumberField
    {
    }

    public class NumberDecimalSeparatorField : NumberField
    {
    }

    public class NumberIntegerPartField : NumberField
    {
        private int _minDigits = 1;
        private int _maxDigits = 10;
        private int[] _groupSizes = { 3 };
        private char _groupSeparator = ',';

        public int MinDigits { get { return _minDigits; } set { _minDigits = value; Changed(); } }
        public int MaxDigits { get { return _maxDigits; } set { _maxDigits = value; Changed(); } }

        /// <summary>Digits in each group from the right; none, or a first size of 0, means no groups.</summary>
        public int[] GroupSizes { get { return _groupSizes; } set { _groupSizes = value ?? new int[0]; Changed(); } }

        /// <summary>The character between groups; '\0' means none.</summary>
        public char GroupSeparator { get { return _groupSeparator; } set { _groupSeparator = value; Changed(); } }
    }

    public class NumberDecimalPartField : NumberField
    {
        private int _minDigits;
        private int _maxDigits = 2;

        /// <summary>Decimal digits always shown (trailing zeros).</summary>
        public int MinDigits { get { return _minDigits; } set { _minDigits = value; Changed(); } }
        public int MaxDigits { get { return _maxDigits; } set { _maxDigits = value; Changed(); } }
    }

    /// <summary>The fixed set of fields of a GcNumber.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class NumberFields
    {
        internal NumberFields(GcNumber owner)
        {
            SignPrefix = new NumberSignField { Owner = owner };
            IntegerPart = new NumberIntegerPartField { Owner = owner };
            DecimalSeparator = new NumberDecimalSeparatorField { Owner = owner };
            DecimalPart = new NumberDecimalPartField { Owner = owner };
            SignSuffix = new NumberSignField { Owner = owner };
        }

        public NumberSignField SignPrefix { get; }
        public NumberIntegerPartField IntegerPart { get; }
        public NumberDecimalSeparatorField DecimalSeparator { get; }
        public NumberDecimalPartField DecimalPart { get; }
        public NumberSignField SignSuffix { get; }
    }

    /// <summary>A part of a GcNumber's display form, in the order of its DisplayFields.</summary>
    public abstract class NumberDisplayField
    {
    }

    public class NumberSignDisplayField : NumberDisplayField
    {
    }

    public class NumberIntegerPartDisplayField : NumberDisplayField
    {
        /// <summary>Digits in each group from the right; none, or a first size of 0, means no groups.</summary>
        public int[] GroupSizes { get; set; } = { 3 };
    }

    public class NumberDecimalSeparatorDisplayField : NumberDisplayField
    {
    }

    public class NumberDecimalPartDisplayField : NumberDisplayField
    {
    }

    public class NumberDisplayFieldCollection : IEnumerable
    {
        private readonly List<NumberDisplayField> _items = new List<NumberDisplayField>();
        private readonly GcNumber _owner;

        internal NumberDisplayFieldCollection(GcNumber owner) { _owner = owner; }

        internal int Count { get { return _items.Count; } }

        public void Clear() { _items.Clear(); _owner.FormatChanged(); }

        public void AddRange(NumberDisplayField[] fields) { _items.AddRange(fields); _owner.FormatChanged(); }

        public IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
    }

    // ---- date -----------------------------------------------------------------------------

    /// <summary>A part of a GcDateTime's edit form.</summary>
    public abstract class DateField
    {
        /// <summary>The part as a .NET custom date format.</summary>
        internal abstract string Pattern { get; }
    }

    public class DateYearField : DateField { internal override string Pattern { get { return "yyyy"; } } }
    public class DateMonthField : DateField { internal override string Pattern { get { return "MM"; } } }
    public class DateMinuteField : DateField { internal override string Pattern { get { return "mm"; } } }
    public class DateSecondField : DateField { internal override string Pattern { get { return "ss"; } } }

    public class DateLiteralField : DateField
    {
        public string Text { get; set; } = "";
        internal override string Pattern { get { return DatePattern.Quote(Text); } }
    }

    /// <summary>A part of a GcDateTime's display form.</summary>
    public abstract class DateDisplayField
    {
        internal abstract string Pattern { get; }
    }

    public class DateYearDisplayField : DateDisplayField
    {
        public bool ShowLeadingZero { get; set; }
        internal override string Pattern { get { return "yyyy"; } }
    }

    public class DateMonthDisplayField : DateDisplayField
    {
        public bool ShowLeadingZero { get; set; }
        internal override string Pattern { get { return ShowLeadingZero ? "MM" : "%M"; } }
    }

    public class DateMinuteDisplayField : DateDisplayField
    {
        public bool ShowLeadingZero { get; set; }
        internal override string Pattern { get { return ShowLeadingZero ? "mm" : "%m"; } }
    }

    public class DateSecondDisplayField : DateDisplayField
    {
        public bool ShowLeadingZero { get; set; }
        internal override string Pattern { get { return ShowLeadingZero ? "ss" : "%s"; } }
    }

    public class DateLiteralDisplayField : DateDisplayField
    {
        public string Text { get; set; } = "";
        internal override string Pattern { get { return DatePattern.Quote(Text); } }
    }

    /// <summary>
    /// The edit fields of a GcDateTime, set from field objects or from a pattern ("yyyy/MM/dd");
    /// while it is empty the editor's own fields apply (the designers add to it without clearing).
    /// </summary>
    public class DateFieldCollection
    {
        private readonly GcDateTime _owner;
        internal string Pattern = "";

        internal DateFieldCollection(GcDateTime owner) { _owner = owner; }

        public void Clear() { Pattern = ""; _owner.FormatChanged(); }

        public void AddRange(string pattern) { Pattern += DatePattern.FromInputMan(pattern); _owner.FormatChanged(); }

        public void AddRange(DateField[] fields)
        {
            foreach (var f in fields) Pattern += f.Pattern;
            _owner.FormatChanged();
        }
    }

    /// <summary>The display fields of a GcDateTime; empty means the edit form is shown.</summary>
    public class DateDisplayFieldCollection
    {
        private readonly GcDateTime _owner;
        internal string Pattern = "";

        internal DateDisplayFieldCollection(GcDateTime owner) { _owner = owner; }

        public void Clear() { Pattern = ""; _owner.FormatChanged(); }

        public void AddRange(string pattern) { Pattern += DatePattern.FromInputMan(pattern); _owner.FormatChanged(); }

        public void AddRange(DateDisplayField[] fields)
        {
            foreach (var f in fields) Pattern += f.Pattern;
            _owner.FormatChanged();
        }
    }

    /// <summary>Turns field patterns into .NET custom date formats.</summary>
    internal static class DatePattern
    {
        public static string Quote(string literal)
        {
            if (string.IsNullOrEmpty(literal)) return "";
            return "'" + literal.Replace("'", "''") + "'";
        }

        /// <summary>
        /// A pattern of y, M, d, H, h, m, s and t runs with literal text between ("yyyy年MM月度",
        /// "yyyy/MM/dd(ddd)") as a .NET format; a run of three y is a four-digit year.
        /// </summary>
        public static string FromInputMan(string pattern)
        {
            var sb = new StringBuilder();
            var lit = new StringBuilder();
            int i = 0;
            while (i < pattern.Length)
            {
                char c = pattern[i];
                if ("yMdHhmst".IndexOf(c) >= 0)
                {
                    int j = i;
                    while (j < pattern.Length && pattern[j] == c) j++;
                    int n = j - i;
                    sb.Append(Quote(lit.ToString()));
                    lit.Clear();
                    if (c == 'y') n = n == 2 || n == 1 ? 2 : 4;
                    string run = new string(c, n);
                    sb.Append(n == 1 ? "%" + run : run);
                    i = j;
                }
                else
                {
                    lit.Append(c);
                    i++;
                }
            }
            sb.Append(Quote(lit.ToString()));
            return sb.ToString();
        }
    }
}
