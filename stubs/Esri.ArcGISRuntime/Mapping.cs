// Stand-in for Esri's ArcGIS Runtime SDK: ShapeExportTools.cs imports the namespace Esri.ArcGISRuntime.Mapping
// but uses nothing from it. A namespace reaches the compiler only through a type, hence this empty one.
namespace Esri.ArcGISRuntime.Mapping
{
    internal static class NamespaceMarker
    {
    }
}
