// Stands in for GrapeCity InputMan (outside code that cannot be had here): C# files of the project
// write `using GrapeCity;` and `using GrapeCity.Win;`, so these namespaces must exist; no type of
// theirs is used, so each holds only this marker.
namespace GrapeCity
{
    internal static class NamespaceMarker { }
}

namespace GrapeCity.Win
{
    internal static class NamespaceMarker { }
}
