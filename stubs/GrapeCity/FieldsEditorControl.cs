// Stands in for GrapeCity InputMan (outside code that cannot be had here): the base of the editors
// that hold a typed value (GcNumber, GcDateTime). While focused the box shows the value in its
// edit form; when focus leaves, the typed text is taken as the value (or the last value comes
// back if it cannot be read) and the box shows the display form, DisplayText.
using System;

namespace GrapeCity.Win.Editors
{
    public abstract class FieldsEditorControl : EditBase
    {
        private bool _formatting;
        private bool _editing;

        /// <summary>The value in the form shown while the editor is not focused.</summary>
        public string DisplayText { get { return FormatForDisplay(); } }

        public event EventHandler ValueChanged;

        protected abstract string FormatForEdit();
        protected abstract string FormatForDisplay();

        /// <summary>Keeps the value that the editor had when it got the focus.</summary>
        protected abstract void SaveValue();

        /// <summary>Puts back the kept value: the text left in the editor could not be read.</summary>
        protected abstract void RestoreValue();

        /// <summary>
        /// Reads <paramref name="text"/> as the value. <paramref name="final"/> is true when the
        /// text is complete (focus leaves, or code assigns Text); false while it is being typed.
        /// Returns false when the text holds no value that can be taken.
        /// </summary>
        protected abstract bool TakeText(string text, bool final);

        public override string Text
        {
            get { return base.Text; }
            set
            {
                if (_formatting) { base.Text = value; return; }
                if (TakeText(value ?? "", true)) RefreshText();
                else SetTextRaw(value);
            }
        }

        /// <summary>Shows the value in the form that fits the focus.</summary>
        protected void RefreshText()
        {
            SetTextRaw(_editing ? FormatForEdit() : FormatForDisplay());
        }

        private void SetTextRaw(string text)
        {
            if (base.Text == text) return;
            _formatting = true;
            try { base.Text = text; }
            finally { _formatting = false; }
        }

        /// <summary>Changes the text as typing would (the value follows it, the form stays).</summary>
        protected void SetTypedText(string text)
        {
            base.Text = text;
        }

        protected void RaiseValueChanged()
        {
            OnValueChanged(EventArgs.Empty);
        }

        protected virtual void OnValueChanged(EventArgs e)
        {
            ValueChanged?.Invoke(this, e);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            if (!_formatting && _editing) TakeText(base.Text, false);
            base.OnTextChanged(e);
        }

        protected override void OnEnter(EventArgs e)
        {
            // Enter comes before the focus does, so the editing state is kept here
            _editing = true;
            SaveValue();
            RefreshText();
            base.OnEnter(e);
        }

        protected override void OnLeave(EventArgs e)
        {
            if (!TakeText(base.Text, true)) RestoreValue();
            _editing = false;
            RefreshText();
            base.OnLeave(e);
        }

        /// <summary>Puts in the value that the editor suggests (the "ApplyRecommendedValue" action).</summary>
        public abstract void ApplyRecommendedValue();
    }
}
