// Stands in for GrapeCity InputMan (outside code that cannot be had here): GcTextBox, a text editor
// that takes only the character kinds its Format names, spaces as AllowSpace says, and at most
// MaxLength characters or Shift_JIS bytes (MaxLengthUnit).

namespace GrapeCity.Win.Editors
{
    public class GcTextBox : EditBase
    {
        private string _format = "";

        /// <summary>
        /// The character kinds that may be typed, as keywords: half-width A (A-Z), a (a-z), 9 (digits),
        /// # (digits and + - $ % \ , .), @ (symbols), K/N (katakana), B (0/1), X (hex), S (space),
        /// H (any half-width); full-width Ａ ａ ９ ＃ ＠ Ｋ Ｎ Ｓ, Ｊ (hiragana), Ｚ/Ｍ (any full-width).
        /// Empty takes everything.
        /// </summary>
        public string Format
        {
            get { return _format; }
            set { _format = value ?? ""; }
        }

        /// <summary>
        /// The text editor takes True / False here (the date and number editors take the kinds of
        /// HighlightText): True selects the whole text when the editor gets the focus.
        /// </summary>
        public new bool HighlightText
        {
            get { return base.HighlightText != GrapeCity.Win.Editors.HighlightText.None; }
            set { base.HighlightText = value ? GrapeCity.Win.Editors.HighlightText.All : GrapeCity.Win.Editors.HighlightText.None; }
        }

        /// <summary>
        /// The control holds at most MaxLength characters or bytes (MaxLengthUnit): text set by code is
        /// cut to fit, as what the user types is.
        /// </summary>
        public override string Text
        {
            get { return base.Text; }
            set
            {
                string s = value ?? "";
                while (MaxLength > 0 && s.Length > 0 && (MaxLengthUnit == LengthUnit.Byte ? ByteCount(s) : s.Length) > MaxLength)
                    s = s.Substring(0, s.Length - 1);
                base.Text = s;
            }
        }

        public AllowSpace AllowSpace { get; set; } = AllowSpace.NotSet;
        public EllipsisMode Ellipsis { get; set; } = EllipsisMode.None;
        public int MaxLineCount { get; set; }
        public ScrollBarMode ScrollBarMode { get; set; } = ScrollBarMode.Fixed;
        public Line GridLine { get; set; }

        protected override bool CharAllowed(char c)
        {
            return CharKinds.Allowed(_format, AllowSpace, c);
        }
    }

    /// <summary>The character kinds of the Format keywords.</summary>
    internal static class CharKinds
    {
        public static bool Allowed(string format, AllowSpace allowSpace, char c)
        {
            if (c == ' ' || c == '\u3000')
            {
                bool wide = c == '\u3000';
                switch (allowSpace)
                {
                    case AllowSpace.Both: return true;
                    case AllowSpace.Narrow: return !wide;
                    case AllowSpace.Wide: return wide;
                    case AllowSpace.NotSet:
                        return format.Length == 0 || format.IndexOf(wide ? 'Ｓ' : 'S') >= 0;
                    default: return false;
                }
            }
            if (format.Length == 0) return true;
            foreach (char k in format)
                if (InKind(k, c)) return true;
            return false;
        }

        private static bool IsHalfWidth(char c)
        {
            return (c >= 0x20 && c <= 0x7E) || (c >= '\uFF61' && c <= '\uFF9F');
        }

        private static bool InKind(char k, char c)
        {
            switch (k)
            {
                case 'A': return c >= 'A' && c <= 'Z';
                case 'a': return c >= 'a' && c <= 'z';
                case '9': return c >= '0' && c <= '9';
                case '#': return (c >= '0' && c <= '9') || "+-$%\\,.".IndexOf(c) >= 0;
                case '@': return c > 0x20 && c <= 0x7E && !char.IsLetterOrDigit(c);
                case 'K': return c >= '\uFF66' && c <= '\uFF9F';
                case 'N': return c >= '\uFF66' && c <= '\uFF9F' && (c < '\uFF67' || c > '\uFF6F');
                case 'B': return c == '0' || c == '1';
                case 'X': return (c >= '0' && c <= '9') || (c >= 'A' && c <= 'F') || (c >= 'a' && c <= 'f');
                case 'H': return IsHalfWidth(c);
                case 'Ａ': return c >= 'Ａ' && c <= 'Ｚ';
                case 'ａ': return c >= 'ａ' && c <= 'ｚ';
                case '９': return c >= '０' && c <= '９';
                case '＃': return (c >= '０' && c <= '９') || "＋－＄％￥，．".IndexOf(c) >= 0;
                case '＠': return !IsHalfWidth(c) && char.IsPunctuation(c) || char.IsSymbol(c) && !IsHalfWidth(c);
                case 'Ｋ': return (c >= '\u30A1' && c <= '\u30F6') || c == 'ー';
                case 'Ｎ': return ((c >= '\u30A1' && c <= '\u30F6') || c == 'ー') && "ァィゥェォッャュョヮヵヶ".IndexOf(c) < 0;
                case 'Ｊ': return (c >= '\u3041' && c <= '\u3096') || c == 'ー';
                case 'Ｚ':
                case 'Ｍ': return !IsHalfWidth(c) && c >= 0x80;
                default: return false;
            }
        }
    }
}
