/*
 * Checks the ShapeEditor_CS shapefile exporters end to end. Each test builds points or polylines
 * with attribute rows and has an exporter, or the ShapeEditor class, write a file set into a
 * temporary folder. It then reads the set back and compares geometry and attributes value by
 * value. xUnit makes a new instance per test, so the constructor sets the working directory and
 * creates a fresh folder before every test, and Dispose deletes it afterwards. Reads go through
 * Lies, which also checks the .shx index against the .shp record headers. The last test checks
 * only the .prj text for EPSG 25832.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using NetTopologySuite.Features;
using NetTopologySuite.Geometries;
using NetTopologySuite.IO.Esri;
using ShapeEditor_CS;
using Xunit;

namespace ShapeEditor_CS.Tests
{
    /// <summary>
    /// Each test writes a shapefile set the way the map viewer does (003 ucKarte, Shape export) and reads it
    /// back with NetTopologySuite's shapefile reader.
    /// </summary>
    public class ShapeExportTests : IDisposable
    {
        /// <summary>
        /// Unique folder for this test instance; every file the test writes goes below it.
        /// </summary>
        private readonly string ordner;

        public ShapeExportTests()
        {
            // The exporters take their templates from <current directory>/Templates.
            Directory.SetCurrentDirectory(Path.GetDirectoryName(typeof(ShapeExportTests).Assembly.Location));
            // The GUID in "N" format is 32 hex digits without dashes, so folders of parallel or
            // earlier runs never clash.
            ordner = Path.Combine(Path.GetTempPath(), "ShapeEditor_CS.Tests." + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(ordner);
        }

        public void Dispose()
        {
            // The recursive delete removes every file set the test wrote along with the folder.
            Directory.Delete(ordner, true);
        }

        /// <summary>
        /// Returns the features of pfad + ".shp" for the caller's assertions, but only after
        /// checking that the .shx index agrees with the .shp record headers.
        /// </summary>
        private static Feature[] Lies(string pfad)
        {
            Feature[] features = Shapefile.ReadAllFeatures(pfad + ".shp");
            // The reader above walks the .shp alone: the index must point at each record, whose
            // header holds its number (counted from 1) and the same content length, both big-endian.
            byte[] shp = File.ReadAllBytes(pfad + ".shp"), shx = File.ReadAllBytes(pfad + ".shx");
            // The .shx has a 100-byte header and then 8 bytes per record, so three features give
            // 124 bytes.
            Assert.Equal(100 + 8 * features.Length, shx.Length);
            for (int i = 0; i < features.Length; i++)
            {
                // Index offsets count 16-bit words, so they are doubled to get a byte position;
                // word 50 is byte 100, just past the 100-byte .shp header.
                int offset = 2 * GrossEndian(shx, 100 + 8 * i);
                // Record numbers start at 1, so feature i must carry number i + 1.
                Assert.Equal(i + 1, GrossEndian(shp, offset));
                // The content length stored in the index entry must match the one in the record
                // header that follows the record number.
                Assert.Equal(GrossEndian(shx, 104 + 8 * i), GrossEndian(shp, offset + 4));
            }
            return features;
        }

        /// <summary>
        /// Builds an int from four bytes, most significant first; the bytes 00 00 00 32 give 50.
        /// </summary>
        private static int GrossEndian(byte[] daten, int stelle)
        {
            return (daten[stelle] << 24) | (daten[stelle + 1] << 16) | (daten[stelle + 2] << 8) | daten[stelle + 3];
        }

        [Fact]
        public void PunkteZ_mit_Attributen()
        {
            string pfad = Path.Combine(ordner, "Lauf1");
            var punkte = new List<ShapePunkt>
            {
                new ShapePunkt(356789.123, 5643210.456, 101.5, 0.0),
                new ShapePunkt(357001.5, 5644000.25, 98.25, 0.012),
                new ShapePunkt(355500.75, 5642500.5, 120.0, -0.008),
            };
            // Row columns map to the fields PKZ, Name, Schwere, Uhrzeit and Datum in that order.
            // ToString("0.000") uses the current culture, as does double.Parse at the comparison,
            // so the expected value matches whichever decimal separator is in use.
            var zeilen = new List<List<string>>
            {
                new List<string> { "1234500001", "Kirche", 981123.4567.ToString("0.000"), "08:00:00", "15.03.2021" },
                new List<string> { "1234500002", "Bruecke Nord", 981100.0.ToString("0.000"), "08:45:00", "15.03.2021" },
                new List<string> { "1234500003", "Schule", 981150.125.ToString("0.000"), "09:30:00", "16.03.2021" },
            };

            new ShapeDateiPunkteZExport(new ShapeDateiInhalt(pfad, punkte, new ShapeAttribute(zeilen), 25832)).ErstelleShapeDatei();

            Feature[] f = Lies(pfad);
            Assert.Equal(3, f.Length);
            for (int i = 0; i < 3; i++)
            {
                var p = (Point)f[i].Geometry;
                // X, Y, Z and M must come back exactly, with no rounding by the writer.
                Assert.Equal(new[] { punkte[i].Rechtswert, punkte[i].Hochwert, punkte[i].Hoehe, punkte[i].Measure }, new[] { p.X, p.Y, p.Z, p.M });
                Assert.Equal(zeilen[i][0], f[i].Attributes["PKZ"]);
                Assert.Equal(zeilen[i][3], f[i].Attributes["Uhrzeit"]);
                // Datum comes back as a DateTime, so the text "15.03.2021" is parsed as
                // day.month.year to 15 March 2021 for the comparison.
                Assert.Equal(DateTime.ParseExact(zeilen[i][4], "dd.MM.yyyy", CultureInfo.InvariantCulture), f[i].Attributes["Datum"]);
                Assert.Equal(double.Parse(zeilen[i][2]), Convert.ToDouble(f[i].Attributes["Schwere"]));
            }
            Assert.Equal("Schule", f[2].Attributes["Name"]);
        }

        [Fact]
        public void PolyLinien_mit_Index()
        {
            string pfad = Path.Combine(ordner, "Lauf1line");
            var linien = new List<ShapePolyLinie>();
            var zeilen = new List<List<string>>();
            // Each row holds the start x, y and end x, y of one line; the three lines form a
            // closed triangle.
            double[,] enden = { { 356789.1, 5643210.4, 357001.5, 5644000.2 }, { 357001.5, 5644000.2, 355500.7, 5642500.5 }, { 355500.7, 5642500.5, 356789.1, 5643210.4 } };
            for (int i = 0; i < 3; i++)
            {
                var punktListe = new List<ShapePunkt> { new ShapePunkt(enden[i, 0], enden[i, 1]), new ShapePunkt(enden[i, 2], enden[i, 3]) };
                linien.Add(new ShapePolyLinie(punktListe, new int[] { 0 }, 1, 2));
                // The only attribute is the loop counter as text, compared with the Index field.
                zeilen.Add(new List<string> { i.ToString() });
            }

            new ShapeDateiPolyLineExport(new ShapeDateiInhalt(pfad, linien, new ShapeAttribute(zeilen), 25832)).ErstelleShapeDatei();

            Feature[] f = Lies(pfad);
            Assert.Equal(3, f.Length);
            for (int i = 0; i < 3; i++)
            {
                var c = f[i].Geometry.Coordinates;
                // Both vertices of each two-point line must come back exactly.
                Assert.Equal(new[] { enden[i, 0], enden[i, 1], enden[i, 2], enden[i, 3] }, new[] { c[0].X, c[0].Y, c[1].X, c[1].Y });
                Assert.Equal(i.ToString(), f[i].Attributes["Index"]);
            }
        }

        [Fact]
        public void Punkte_mit_Namen()
        {
            string pfad = Path.Combine(ordner, "punkte");
            var punkte = new List<ShapePunkt> { new ShapePunkt(356789.123, 5643210.456), new ShapePunkt(357001.5, 5644000.25), new ShapePunkt(355500.75, 5642500.5) };
            var zeilen = new List<List<string>> { new List<string> { "Kirche" }, new List<string> { "Turm" }, new List<string> { "Schule" } };

            new ShapeDateiPunkteExport(new ShapeDateiInhalt(pfad, punkte, new ShapeAttribute(zeilen), 25832)).ErstelleShapeDatei();
            // The ShapeEditor class writes the same file from parallel lists, with the field layout given.
            new ShapeEditor(pfad + "2", new List<string> { "Name" }, new List<int> { 50 }, new List<bool> { false },
                punkte.Select(p => p.Rechtswert).ToList(), punkte.Select(p => p.Hochwert).ToList(), zeilen);

            // Both file sets must pass the same checks, including the index check inside Lies.
            foreach (Feature[] f in new[] { Lies(pfad), Lies(pfad + "2") })
            {
                Assert.Equal(3, f.Length);
                for (int i = 0; i < 3; i++)
                {
                    var p = (Point)f[i].Geometry;
                    Assert.Equal(new[] { punkte[i].Rechtswert, punkte[i].Hochwert }, new[] { p.X, p.Y });
                    Assert.Equal(zeilen[i][0], f[i].Attributes["Name"]);
                }
            }
        }

        [Fact]
        public void Dbf_lange_Werte_und_Dezimalpunkt()
        {
            // A name longer than its field is cut to the field width; the following rows stay in place.
            string lang = new string('K', 45) + new string('X', 15);
            var punkte = new List<ShapePunkt> { new ShapePunkt(356789.123, 5643210.456, 101.5, 0.0), new ShapePunkt(357001.5, 5644000.25, 98.25, 0.0) };
            var zeilen = new List<List<string>> { new List<string> { lang }, new List<string> { "Turm" } };
            string pfad = Path.Combine(ordner, "lang");
            new ShapeDateiPunkteExport(new ShapeDateiInhalt(pfad, punkte, new ShapeAttribute(zeilen), 25832)).ErstelleShapeDatei();
            new ShapeEditor(pfad + "2", new List<string> { "Name" }, new List<int> { 50 }, new List<bool> { false },
                punkte.Select(p => p.Rechtswert).ToList(), punkte.Select(p => p.Hochwert).ToList(), zeilen);
            foreach (Feature[] f in new[] { Lies(pfad), Lies(pfad + "2") })
            {
                // Cutting at 50 characters keeps the 45 K's and the first 5 X's.
                Assert.Equal(lang.Substring(0, 50), f[0].Attributes["Name"]);
                Assert.Equal("Turm", f[1].Attributes["Name"]);
            }

            // Gravity as text with a decimal dot (as read back from a dBASE file) keeps its value, and
            // a name longer than its 40 characters leaves the time and date of the next row in place.
            var zeilenZ = new List<List<string>>
            {
                new List<string> { "1234500001", lang, "981123.457", "08:00:00", "15.03.2021" },
                new List<string> { "1234500002", "Schule", "981100,125", "08:45:00", "16.03.2021" },
            };
            new ShapeDateiPunkteZExport(new ShapeDateiInhalt(pfad + "Z", punkte, new ShapeAttribute(zeilenZ), 25832)).ErstelleShapeDatei();
            Feature[] z = Lies(pfad + "Z");
            // In the Z export the Name field holds 40 characters, all of them K's here.
            Assert.Equal(lang.Substring(0, 40), z[0].Attributes["Name"]);
            Assert.Equal(981123.457, Convert.ToDouble(z[0].Attributes["Schwere"]));
            // The second row's gravity text uses a decimal comma, "981100,125", and must still
            // read back as 981100.125. Only Schwere is converted to double; the other values are
            // compared as the reader returns them, Datum as a DateTime.
            Assert.Equal(new object[] { "1234500002", "Schule", 981100.125, "08:45:00", new DateTime(2021, 3, 16) },
                new[] { "PKZ", "Name", "Schwere", "Uhrzeit", "Datum" }.Select(n => n == "Schwere" ? Convert.ToDouble(z[1].Attributes[n]) : z[1].Attributes[n]));
        }

        [Fact]
        public void Prj_fuer_EPSG_25832()
        {
            string pfad = Path.Combine(ordner, "lage");

            // Writes pfad + ".prj", which is read back just below.
            ShapeExportTools.CreatePRJDatei(25832, pfad);

            string wkt = File.ReadAllText(pfad + ".prj");
            Assert.StartsWith("PROJCS[\"ETRS_1989_UTM_Zone_32N\",GEOGCS[\"GCS_ETRS_1989\"", wkt);
            Assert.Contains("SPHEROID[\"GRS_1980\",6378137.0,298.257222101]", wkt);
            Assert.Contains("PROJECTION[\"Transverse_Mercator\"]", wkt);
            // For UTM zone 32 the central meridian is 6 * 32 - 183 = 9 degrees.
            Assert.Contains("PARAMETER[\"Central_Meridian\",9.0]", wkt);
            Assert.Contains("PARAMETER[\"False_Easting\",500000.0]", wkt);
        }
    }
}
