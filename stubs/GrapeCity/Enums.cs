// Stands in for GrapeCity InputMan (outside code that cannot be had here): the setting enums that
// the designers assign. The parts name several members for one setting (they were written against
// different InputMan versions), so each enum carries every name that a file uses.
namespace GrapeCity.Win.Editors
{
    /// <summary>What a single-line editor does with CR/LF in pasted or assigned text.</summary>
    public enum CrLfMode
    {
        NoControl = 0, Filter = 1, Cut = 2,
        Allow, Disable, False, Insert, Replace, Remove, Enable, Undefined, Delete
    }

    /// <summary>What an editor does with a tab character.</summary>
    public enum TabCharMode
    {
        NoControl = 0, Filter = 1, Cut = 2,
        Disable, False, Replace, Move, Writable, Undefined, Default, Convert
    }

    public enum FlatStyleEx { Standard = 0, Flat, Popup, Mild, WindowsXP, Dark, Office2007, Single, System }

    /// <summary>How text wider than the editor is cut when it is not focused.</summary>
    public enum EllipsisMode
    {
        None = 0, EllipsisEnd = 1,
        OnlyMouse, Character, Right, Auto, Enabled, Replace, OverflowChars, Normal, EndEllipsis, Always
    }

    /// <summary>The unit of MaxLength: bytes count Shift_JIS bytes (full-width 2, half-width 1).</summary>
    public enum LengthUnit { Char = 0, Byte, Character = Char, Octet = Byte }

    /// <summary>Which spaces may be typed.</summary>
    public enum AllowSpace { NotSet = 0, None, Narrow, Wide, Both, Disable, Disabled, No, Remove }

    /// <summary>What is selected when the editor gets focus.</summary>
    public enum HighlightText { None = 0, Field, All, Word }

    /// <summary>How an invalid value is handled (kept for the project's own controls).</summary>
    public enum ValueProcessOption
    {
        Default = 0, Correction, Restore, Revert, Clear, ValueAppliedToTarget, Ignore, Discard,
        AllowEmpty, Block, PreserveValue, SetRecommendedValue, UsePrevious, Rollback,
        ReturnToCurrentOrDefault, Remain, MaskClear, ResetAndError, Refuse, SetToNearestValue,
        RevertValue, RestorePreviousValue, ResetPrevious, Reset, Raise, Prompt, ProcessWithMaxValue,
        ProcessWithDefaultValue, Nullify, Nothing, Normal, Keep, Error, ClearValueAndText,
        ChangeNearestValue, BeepOnly, AllowOrClear, Message, ForceConstraint
    }

    /// <summary>Which signs a GcNumber accepts.</summary>
    public enum ValueSignControl { Both = 0, Positive, Negative, NoControl = Both, Default = Both, None = Both }

    /// <summary>Whether a side button shows; callers also test it as a Boolean, so NotShown is 0.</summary>
    public enum ButtonVisibility { NotShown = 0, ShowAlways, ShowOnFocus, ShowOnMouseOver }

    public enum CalendarType { Gregorian = 0, Japanese, YearMonth, MonthDay }

    public enum EditMode { Insert = 0, Overwrite, Stick, Overtype = Overwrite }

    public enum ScrollBarMode { Fixed = 0, Automatic }

    public enum NumberSpinMode { Field = 0, Increment }

    public enum LineStyle { None = 0, Thin, Dotted, Dashed }

    public enum ReadingStringOutputMode { Katakana = 0, Hiragana, Append, Replace, Codepoint }
}
