// Stand-in for Esri.ArcGISRuntime.Geometry.SpatialReference of Esri's ArcGIS Runtime SDK, which cannot be
// had here. Only the members that 005_ShapeEditorCS calls (ShapeExportTools.CreatePRJDatei): Create(wkid)
// and WkText. The definition of the EPSG code comes from PROJ (libproj), written as ESRI-flavoured WKT1.
using System;
using System.Runtime.InteropServices;

namespace Esri.ArcGISRuntime.Geometry
{
    public class SpatialReference
    {
        // Debian's runtime package libproj25 installs only the versioned name.
        private const string Proj = "libproj.so.25";
        private const int PJ_WKT1_ESRI = 5;

        [DllImport(Proj)] private static extern IntPtr proj_context_create();
        [DllImport(Proj)] private static extern IntPtr proj_context_destroy(IntPtr ctx);
        [DllImport(Proj)] private static extern IntPtr proj_create(IntPtr ctx, string definition);
        [DllImport(Proj)] private static extern IntPtr proj_destroy(IntPtr pj);
        [DllImport(Proj)] private static extern IntPtr proj_as_wkt(IntPtr ctx, IntPtr pj, int type, IntPtr options);

        /// <summary>
        /// The coordinate system as well-known text, as written to a .prj file.
        /// </summary>
        public string WkText { get; private set; }

        private SpatialReference(string wkText)
        {
            WkText = wkText;
        }

        public static SpatialReference Create(int wkid)
        {
            IntPtr ctx = proj_context_create();
            try
            {
                IntPtr pj = proj_create(ctx, "EPSG:" + wkid);
                if (pj == IntPtr.Zero)
                    throw new ArgumentException("Unknown WKID " + wkid, nameof(wkid));
                try
                {
                    IntPtr wkt = proj_as_wkt(ctx, pj, PJ_WKT1_ESRI, IntPtr.Zero);
                    if (wkt == IntPtr.Zero)
                        throw new ArgumentException("No WKT for WKID " + wkid, nameof(wkid));
                    return new SpatialReference(Marshal.PtrToStringAnsi(wkt));
                }
                finally
                {
                    proj_destroy(pj);
                }
            }
            finally
            {
                proj_context_destroy(ctx);
            }
        }
    }
}
