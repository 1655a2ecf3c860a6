// Stands in for GrapeCity InputMan (outside code that cannot be had here): GcDateTimeValidator, a
// component that the designers place on a form; no control is bound to it, so it checks nothing.
using System.ComponentModel;

namespace GrapeCity.Win.Editors
{
    public class GcDateTimeValidator : Component
    {
    }
}
