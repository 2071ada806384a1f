/*
 * Builds point shapefiles directly from coordinate and attribute lists, without the content and
 * exporter classes. The first constructor runs the whole export from the empty template: it checks
 * that every requested attribute name exists as a field in the template .dbf. If so, it copies the
 * template .shp, .shx, .dbf, .prj and .cpg to the target path and patches the copies with point
 * records, index entries, extents and attribute rows. The private helpers for byte order, extents,
 * record layout and field lookup are shared by the point and line paths.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace ShapeEditor_CS
{
    public class ShapeEditor
    {
        /// <summary>
        /// The work happens in the constructor, so creating the object writes the files;
        /// rechtswerte, hochwerte and the rows of attributWerte are matched by index.
        /// </summary>
        public ShapeEditor(string pfad, List<string> attributListe, List<int> attributLaenge, List<bool> isnumeric, List<double> rechtswerte, List<double> hochwerte, List<List<string>> attributWerte)
        {
            // The .shp, .shx, .dbf, .prj and .cpg files next to this template path all have to
            // exist, since each one is read or copied.
            string templatePfad = System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "Templates", "leer");
            ErstelleShape(pfad, templatePfad, attributListe, attributLaenge, isnumeric, rechtswerte, hochwerte, attributWerte);

        }

        public ShapeEditor(
             string pfad,
             List<double> Rechtswerte,
             List<double> Hochwerte)
        {
            string templatePfad = System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "Templates", "linien");

        }

        /// <summary>
        /// Looks up a field by name in the raw template .dbf and returns its descriptor's start
        /// plus one, or -1. The header length at byte 8 covers the 32-byte file header, 32 bytes
        /// per field and one terminator byte, so a header length of 97 gives (97 - 33) / 32 = 2
        /// fields.
        /// </summary>
        static int FindFieldOffset(byte[] dbfData, string fieldName)
        {
            int headerLength = BitConverter.ToInt16(dbfData, 8);
            int numFields = (headerLength - 33) / 32;

            for (int i = 0; i < numFields; i++)
            {
                int fieldDescriptorOffset = 32 + i * 32;
                // Names occupy the first 11 bytes of a descriptor and are padded with NUL bytes;
                // after trimming, they are compared ignoring case.
                string field = System.Text.Encoding.ASCII.GetString(dbfData, fieldDescriptorOffset, 11).TrimEnd('\0').Trim();
                if (field.Equals(fieldName, StringComparison.OrdinalIgnoreCase))
                {
                    return fieldDescriptorOffset + 1;
                }
            }
            return -1; // Field not found
        }


        // Speichert den Inhalt in einer Shape-Datei (Koordinaten):
        // attributListe, attributLaenge, rechtswerte(xShape), hochwerte(yShape), werte(attributWerte)
        private void ErstelleShape(string pfad, string templatePfad, List<string> attributListe, List<int> attributLaenge, List<bool> isnumeric, List<double> rechtswerte, List<double> hochwerte, List<List<string>> attributWerte)
        {

            //In templatePfad liegen die 3 Templates für shp, shx & dbf.
            Byte[] shpDatei = System.IO.File.ReadAllBytes(templatePfad + ".shp");
            Byte[] shxDatei = System.IO.File.ReadAllBytes(templatePfad + ".shx");
            Byte[] dbfDatei = System.IO.File.ReadAllBytes(templatePfad + ".dbf");

            // Point records are 28 bytes each in the .shp, and index entries are 8 bytes each in
            // the .shx.
            int len = shpDatei.Length + 28 * rechtswerte.Count;
            int lenshx = shxDatei.Length + 8 * rechtswerte.Count;

            // Only the -1 results are used: if any attribute name has no field in the template,
            // the method returns before copying anything, so no output appears and no error is
            // raised.
            int[] Offsets = BestimmeOffsets(attributListe, dbfDatei);

            for (int i = 0; i < attributListe.Count; i++)
            {
                if (Offsets[i] == -1)
                {
                    return;
                }
            }


            //Beginn: shp


            System.IO.File.Copy(templatePfad + ".shp", pfad + ".shp"); /* Datei kopieren, um eine Temp Datei zu haben */
            // The copy above uses File.Copy without overwrite, which throws if the target exists,
            // so pfad must name files that are not there yet.
            using (FileStream fs = new FileStream(pfad + ".shp", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter shpWriter = new BinaryWriter(fs))
            using (BinaryReader shpReader = new BinaryReader(fs))
            {
                // Byte 24 holds the file length in 16-bit words, big-endian.
                shpWriter.Seek(24, SeekOrigin.Begin);
                // Length of the file, in 16-bit words bedenke byte/16bit
                shpWriter.Write(EndianReverse(len / 2));

                for (int i = 0; i < rechtswerte.Count; i++)
                {

                    // The .shp and .shx headers each carry the bounding box, so it is widened
                    // separately in both files.
                    UpdateExtents(shpReader, shpWriter, rechtswerte[i], hochwerte[i]);
                    // UpdateExtents leaves the stream at byte 68 inside the header, so the writer
                    // must return to the end before the record is appended.
                    shpWriter.Seek(0, SeekOrigin.End);
                    WritePointRecord(shpWriter, i + 1, rechtswerte[i], hochwerte[i]);
                }
            }
            //Ende

            //Beginn: shx
            System.IO.File.Copy(templatePfad + ".shx", pfad + ".shx");
            using (FileStream fs = new FileStream(pfad + ".shx", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryReader shxReader = new BinaryReader(fs))
            using (BinaryWriter shxWriter = new BinaryWriter(fs))
            {
                shxWriter.Seek(24, SeekOrigin.Begin);
                // Length of the file, in 16-bit words
                shxWriter.Write(EndianReverse(lenshx / 2));

                for (int i = 0; i < rechtswerte.Count; i++)
                {
                    UpdateExtents(shxReader, shxWriter, rechtswerte[i], hochwerte[i]);
                    shxWriter.Seek(0, SeekOrigin.End);
                    // Offsets count 16-bit words from the start of the .shp: the template's words
                    // plus 14 per earlier 28-byte record. Each content length is 10 words.
                    WriteShxRecord(shxWriter, shpDatei.Length / 2 + i * 14, 10);

                }
            }
            //Ende

            //Beginn: dbf            

            System.IO.File.Copy(templatePfad + ".dbf", pfad + ".dbf");
            using (FileStream fs = new FileStream(pfad + ".dbf", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter dbfWriter = new BinaryWriter(fs))
            using (BinaryReader dbfReader = new BinaryReader(fs))
            {
                //Anzahl Records zu insgesammt
                int goingToAdd = rechtswerte.Count;

                // The dBASE record count at byte 4 is a little-endian int, read and rewritten in
                // place with the new rows added.
                fs.Seek(4, SeekOrigin.Begin);
                int anzahlRecords = dbfReader.ReadInt32();
                fs.Seek(4, SeekOrigin.Begin); //seek back to the amount of Records
                dbfWriter.Write(anzahlRecords + goingToAdd);
                // Going back one byte lets the first row overwrite the copied file's final byte;
                // the 26 written after the rows ends the file again.
                fs.Seek(-1, SeekOrigin.End);
                // Widths and numeric flags come from the arguments, not from the template, so they
                // must match its fields in order and width for the rows to line up with the
                // header.
                WriteDbfRecord(dbfWriter, attributWerte, attributLaenge, isnumeric);

                dbfWriter.Write((byte)26); // EOF-Marker

            }
            //Ende


            //Beginn: prj
            System.IO.File.Copy(templatePfad + ".prj", pfad + ".prj");
            //Ende


            //Beginn: cpg
            System.IO.File.Copy(templatePfad + ".cpg", pfad + ".cpg");
            //Ende

        }

        /// <summary>
        /// Produces one result per name, in the same order, so Offsets[i] belongs to
        /// attributListe[i].
        /// </summary>
        private int[] BestimmeOffsets(List<string> attribute, byte[] dbfDatei)
        {
            List<int> Offsets = new List<int>();
            foreach (string attr in attribute)
            {
                Offsets.Add(FindFieldOffset(dbfDatei, attr));
            }
            return Offsets.ToArray();
        }

        #region Line Methoden
        /// <summary>
        /// Writes each pair of start and end coordinates as a two-point polyline using the line
        /// template. No attribute rows are written to the .dbf; only its record count is raised.
        /// </summary>
        private void ErstelleShapeLinien(
            string pfad,
            List<double> ARechtswerte,
            List<double> AHochwerte,
            List<double> ERechtswerte,
            List<double> EHochwerte)
        {
            //In templatePfad liegen die 3 Templates für shp, shx & dbf
            string templatePfad = System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "Templates", "linien");


            //Kopiere die 3 Templates in Listen
            //Hole die Bytes aus den 3 Templates
            List<byte[]> templateDateien = ImportDateien(templatePfad);

            // A single-part, two-point line record is 88 bytes: an 8-byte header, 44 fixed bytes,
            // 4 for the part index and 32 for the two points.
            int len = templateDateien[0].Length + 88 * ARechtswerte.Count;
            int lenshx = templateDateien[1].Length + 8 * ARechtswerte.Count;


            //Beginn: shp
            System.IO.File.Copy(templatePfad + ".shp", pfad + ".shp"); /* Datei kopieren, um eine Temp Datei zu haben */
            using (FileStream fs = new FileStream(pfad + ".shp", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter shpWriter = new BinaryWriter(fs))
            using (BinaryReader shpReader = new BinaryReader(fs))
            {
                shpWriter.Seek(24, SeekOrigin.Begin);
                // Length of the file, in 16-bit words bedenke byte/16bit
                shpWriter.Write(EndianReverse(len / 2));

                for (int i = 0; i < AHochwerte.Count; i++)
                {

                    UpdateExtents(shpReader, shpWriter, ARechtswerte[i], AHochwerte[i]);
                    UpdateExtents(shpReader, shpWriter, ERechtswerte[i], EHochwerte[i]);
                    shpWriter.Seek(0, SeekOrigin.End);
                    ErstelleLinie(shpWriter, i, AHochwerte[i], EHochwerte[i], ARechtswerte[i], ERechtswerte[i]);
                }
            }
            //Ende

            //Beginn: shx
            System.IO.File.Copy(templatePfad + ".shx", pfad + ".shx");
            using (FileStream fs = new FileStream(pfad + ".shx", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryReader shxReader = new BinaryReader(fs))
            using (BinaryWriter shxWriter = new BinaryWriter(fs))
            {
                shxWriter.Seek(24, SeekOrigin.Begin);
                // Length of the file, in 16-bit words
                shxWriter.Write(EndianReverse(lenshx / 2));

                for (int i = 0; i < AHochwerte.Count; i++)
                {
                    UpdateExtents(shxReader, shxWriter, ARechtswerte[i], AHochwerte[i]);
                    UpdateExtents(shxReader, shxWriter, ERechtswerte[i], EHochwerte[i]);
                    shxWriter.Seek(0, SeekOrigin.End);
                    WriteShxRecord(shxWriter, templateDateien[1].Length / 2 + i * 44, 20);

                }
            }
            //Ende

            //Beginn: dbf            

            System.IO.File.Copy(templatePfad + ".dbf", pfad + ".dbf");
            using (FileStream fs = new FileStream(pfad + ".dbf", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter dbfWriter = new BinaryWriter(fs))
            using (BinaryReader dbfReader = new BinaryReader(fs))
            {
                //Anzahl Records zu insgesammt
                int goingToAdd = ARechtswerte.Count;

                fs.Seek(4, SeekOrigin.Begin);
                int anzahlRecords = dbfReader.ReadInt32();
                fs.Seek(4, SeekOrigin.Begin); //seek back to the amount of Records
                dbfWriter.Write(anzahlRecords + goingToAdd);
                fs.Seek(-1, SeekOrigin.End);
                // Writing the marker over the final byte leaves the copied row area as it was;
                // only the count at byte 4 differs from the template.
                dbfWriter.Write((byte)26); // EOF-Marker

            }
            //Ende


            //Beginn: prj
            System.IO.File.Copy(templatePfad + ".prj", pfad + ".prj");
            //Ende


            //Beginn: cpg
            System.IO.File.Copy(templatePfad + ".cpg", pfad + ".cpg");
            //Ende

        }

        /// <summary>
        /// Returns the template's .shp, .shx and .dbf bytes in that order; callers use entries 0
        /// and 1 for the .shp and .shx sizes.
        /// </summary>
        private List<byte[]> ImportDateien(string templatePfad)
        {
            List<byte[]> ergebnis = new List<byte[]>();
            ergebnis.Add(System.IO.File.ReadAllBytes(templatePfad + ".shp"));
            ergebnis.Add(System.IO.File.ReadAllBytes(templatePfad + ".shx"));
            ergebnis.Add(System.IO.File.ReadAllBytes(templatePfad + ".dbf"));
            return ergebnis;
        }

        /// <summary>
        /// A content length of 40 words is the 80-byte body of a one-part, two-point PolyLine (type
        /// 3): the box, NumParts 1, NumPoints 2, part start index 0, then the start and end points.
        /// </summary>
        private void ErstelleLinie(BinaryWriter shpWriter, int recordNumber, double AHochwert, double EHochwert, double ARechtswert, double ERechtswert)
        {
            shpWriter.Write(EndianReverse(recordNumber));
            shpWriter.Write(EndianReverse(40));
            shpWriter.Write(3);

            double minimumx = Min(ARechtswert, ERechtswert);
            double maximumx = Max(ARechtswert, ERechtswert);
            double minimumy = Min(AHochwert, EHochwert);
            double maximumy = Max(AHochwert, EHochwert);

            shpWriter.Write(minimumx);
            shpWriter.Write(minimumy);
            shpWriter.Write(maximumx);
            shpWriter.Write(maximumy);
            shpWriter.Write(1);
            shpWriter.Write(2);
            shpWriter.Write(0);
            shpWriter.Write(ARechtswert);
            shpWriter.Write(AHochwert);
            shpWriter.Write(ERechtswert);
            shpWriter.Write(EHochwert);

        }

        #endregion Line Methoden


        #region Punkt und genereller Methoden
        /// <summary>
        /// Returns a when the two values are equal.
        /// </summary>
        private static double Max(double a, double b) => a >= b ? a : b;

        /// <summary>
        /// Returns a only when it is strictly smaller than b; otherwise it returns b.
        /// </summary>
        private static double Min(double a, double b) => a - b < 0 ? a : b;

        private static void WritePointRecord(BinaryWriter writer, int recordNumber, double x, double y)
        {
            writer.Write(EndianReverse(recordNumber));
            // Ten words is the 20-byte Point body: type 1 and two doubles.
            writer.Write(EndianReverse(10));
            writer.Write(1);
            writer.Write(x);
            writer.Write(y);
        }

        /// <summary>
        /// An index entry is the record's offset and content length, both in 16-bit words and
        /// big-endian.
        /// </summary>
        private static void WriteShxRecord(BinaryWriter writer, int offset, int contentLength)
        {
            writer.Write(EndianReverse(offset));
            writer.Write(EndianReverse(contentLength));
        }

        /// <summary>
        /// Writes every row back to back, with each value padded or cut to its field width: numbers
        /// are right-aligned and text is left-aligned.
        /// </summary>
        private static void WriteDbfRecord(BinaryWriter writer, List<List<string>> attributWerte, List<int> attributLaenge, List<bool> isnumeric)
        {

            // Each row is one element of attributWerte, while isnumeric[i] and attributLaenge[i]
            // are indexed by column, so no row may have more values than those lists. For width 5,
            // numeric "42" becomes "   42" and text "abc" becomes "abc  ".
            for (int p = 0; p < attributWerte.Count; p++)
            {
                // Every row begins with the deletion flag, a space
                writer.Write((byte)32);
                for (int i = 0; i < attributWerte[p].Count; i++)
                {
                    if (isnumeric[i])
                    {
                        // A value longer than its width is cut, so the following fields stay in place.
                        writer.Write(Encoding.ASCII.GetBytes(attributWerte[p][i].PadLeft(attributLaenge[i], ' ').Substring(0, attributLaenge[i])));
                    }
                    else
                    {
                        // Characters outside ASCII are written as '?'.
                        writer.Write(Encoding.ASCII.GetBytes(attributWerte[p][i].PadRight(attributLaenge[i], ' ').Substring(0, attributLaenge[i])));
                    }
                }

            }
        }

        /// <summary>
        /// BinaryWriter writes ints little-endian; on a little-endian machine, reversing the bytes
        /// first makes the header fields come out big-endian as the shapefile format requires.
        /// </summary>
        private static int EndianReverse(int value)
        {
            byte[] intAsBytes = BitConverter.GetBytes(value);
            Array.Reverse(intAsBytes);
            return BitConverter.ToInt32(intAsBytes, 0);
        }


        /// <summary>
        /// Reads the whole file into memory and returns it as a Base64 string.
        /// </summary>
        private string base64Text(string pfad)
        {
            byte[] fileBytes = System.IO.File.ReadAllBytes(pfad);
            return Convert.ToBase64String(fileBytes);
        }

        /// <summary>
        /// Reads the four bounding-box doubles at bytes 36, 44, 52 and 60 of a .shp or .shx header,
        /// widens them to include the new point and writes them back, leaving the stream at byte
        /// 68.
        /// </summary>
        private static void UpdateExtents(BinaryReader reader, BinaryWriter writer, double newPointX, double newPointY)
        {
            //Read the extents for point 1
            reader.BaseStream.Seek(36, SeekOrigin.Begin);
            double xmin = reader.ReadDouble();
            reader.BaseStream.Seek(44, SeekOrigin.Begin);
            double ymin = reader.ReadDouble();
            reader.BaseStream.Seek(52, SeekOrigin.Begin);
            double xmax = reader.ReadDouble();
            reader.BaseStream.Seek(60, SeekOrigin.Begin);
            double ymax = reader.ReadDouble();

            //Ein Fix falls SHAPE LEER ist

            if (xmin == 0) { xmin = newPointX; }
            // Any bound that reads exactly 0 is treated as unset and takes the new coordinate. For
            // example, an all-zero box with point (5, 7) becomes 5..5 by 7..7, and a second point
            // (3, 9) then gives 3..5 by 7..9.
            if (xmax == 0) { xmax = newPointX; }
            if (ymin == 0) { ymin = newPointY; }
            if (ymax == 0) { ymax = newPointY; }

            //Add coordinates of point 2 into extents if needed
            if (newPointX < xmin) xmin = newPointX;
            if (newPointY < ymin) ymin = newPointY;
            if (newPointX > xmax) xmax = newPointX;
            if (newPointY > ymax) ymax = newPointY;

            //Write updated Extents back to .shp and .shx
            writer.Seek(36, SeekOrigin.Begin);
            writer.Write(xmin);
            writer.Seek(44, SeekOrigin.Begin);
            writer.Write(ymin);
            writer.Seek(52, SeekOrigin.Begin);
            writer.Write(xmax);
            writer.Seek(60, SeekOrigin.Begin);
            writer.Write(ymax);
        }
        #endregion
    }
}
