// Stands in for GrapeCity InputMan (outside code that cannot be had here): GcIme, which copies the
// reading of what is typed through the IME into another control. There is no Japanese IME here, so
// it keeps the pairs it is given and copies no reading.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace GrapeCity.Win.Editors
{
    public class GcIme : Component
    {
        private readonly Dictionary<Control, ReadingStringOutput> _outputs = new Dictionary<Control, ReadingStringOutput>();

        /// <summary>Sends the reading of text typed into <paramref name="source"/> where <paramref name="output"/> says.</summary>
        public void SetReadingStringOutput(Control source, ReadingStringOutput output)
        {
            _outputs[source] = output;
        }
    }

    /// <summary>Where a reading goes and how.</summary>
    public class ReadingStringOutput
    {
        public ReadingStringOutput(Control target) : this(target, ReadingStringOutputMode.Katakana) { }

        public ReadingStringOutput(Control target, ReadingStringOutputMode mode)
        {
            Target = target;
            Mode = mode;
        }

        internal Control Target { get; }
        internal ReadingStringOutputMode Mode { get; }
    }
}
