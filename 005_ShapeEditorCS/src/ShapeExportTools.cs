/*
 * Reads, copies and writes the files of one ESRI shapefile set (.shp, .shx, .dbf, plus .cpg and
 * .prj), all addressed by one base path without extension. The header helpers patch the bounding
 * box and the height and measure ranges in place, seeking to fixed byte offsets of the shapefile
 * main header. The record helpers append .shx index entries in big-endian order and fixed-width
 * dBASE rows. The three ReadDBF methods parse the same dBASE field descriptor array and rewind the
 * reader to the start afterwards, so they can run one after another on one reader and give names,
 * widths and types in matching column order.
 */
using Esri.ArcGISRuntime.Geometry;
using Esri.ArcGISRuntime.Mapping;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;
using System.Windows;

namespace ShapeEditor_CS
{
    public static class ShapeExportTools
    {

        //EXPORT & IMPORT
        public static List<byte[]> ImportDateien(string pfad)
        {
            // The list order is fixed (shp, shx, dbf), so callers pick each file by its index;
            // File.ReadAllBytes throws if any of the three is missing.
            List<byte[]> liste = new List<byte[]>();

            // SHP-Datei laden als Bytes
            liste.Add(File.ReadAllBytes(pfad + ".shp"));

            // SHX-Datei laden als Bytes
            liste.Add(File.ReadAllBytes(pfad + ".shx"));

            // DBF-Datei laden als Bytes
            liste.Add(File.ReadAllBytes(pfad + ".dbf"));

            return liste;
        }






        /// <summary>
        /// File.Copy is called without overwrite, so an existing target throws; copies stop at the
        /// first failure and leave the earlier files in place.
        /// </summary>
        public static void CopyDateien(string pfadQuelle, string pfadZiel)
        {
            File.Copy(pfadQuelle + ".shp", pfadZiel + ".shp");
            File.Copy(pfadQuelle + ".shx", pfadZiel + ".shx");
            File.Copy(pfadQuelle + ".dbf", pfadZiel + ".dbf");
            File.Copy(pfadQuelle + ".cpg", pfadZiel + ".cpg");
        }
        //UTILITIES
        public static void UpdateExtents(BinaryReader reader, BinaryWriter writer, double newPointX, double newPointY)
        {
            // The bounding box is stored as four doubles at bytes 36, 44, 52 and 60 of the main
            // header; both streams must be seekable.
            reader.BaseStream.Seek(36, SeekOrigin.Begin);
            double xMin = reader.ReadDouble();
            reader.BaseStream.Seek(44, SeekOrigin.Begin);
            double yMin = reader.ReadDouble();
            reader.BaseStream.Seek(52, SeekOrigin.Begin);
            double xMax = reader.ReadDouble();
            reader.BaseStream.Seek(60, SeekOrigin.Begin);
            double yMax = reader.ReadDouble();

            // A stored bound of exactly 0 counts as not yet set. For example, an all-zero header
            // and a first point (5, 7) give xMin = xMax = 5 and yMin = yMax = 7.
            if (xMin == 0) xMin = newPointX;
            if (xMax == 0) xMax = newPointX;
            if (yMin == 0) yMin = newPointY;
            if (yMax == 0) yMax = newPointY;


            // This only widens the box: with xMin 2 and xMax 10, a new X of 12 moves xMax to 12
            // and leaves xMin unchanged.
            if (newPointX < xMin) xMin = newPointX;
            if (newPointY < yMin) yMin = newPointY;
            if (newPointX > xMax) xMax = newPointX;
            if (newPointY > yMax) yMax = newPointY;

            writer.Seek(36, SeekOrigin.Begin);
            writer.Write(xMin);
            writer.Seek(44, SeekOrigin.Begin);
            writer.Write(yMin);
            writer.Seek(52, SeekOrigin.Begin);
            writer.Write(xMax);
            writer.Seek(60, SeekOrigin.Begin);
            writer.Write(yMax);
        }
        /// <summary>
        /// Height bounds sit at bytes 68 and 76 and measure bounds at 84 and 92, with the same rule
        /// that a bound of 0 is replaced by the new value.
        /// </summary>
        public static void UpdateHoeheAndMeasureExtents(BinaryReader reader, BinaryWriter writer, double hoehe, double measure)
        {
            reader.BaseStream.Seek(68, SeekOrigin.Begin);
            double hoeheMin = reader.ReadDouble();
            reader.BaseStream.Seek(76, SeekOrigin.Begin);
            double hoeheMax = reader.ReadDouble();
            reader.BaseStream.Seek(84, SeekOrigin.Begin);
            double measureMin = reader.ReadDouble();
            reader.BaseStream.Seek(92, SeekOrigin.Begin);
            double measureMax = reader.ReadDouble();

            if (measureMin == 0) measureMin = measure;
            if (measureMax == 0) measureMax = measure;
            if (hoeheMin == 0) hoeheMin = hoehe;
            if (hoeheMax == 0) hoeheMax = hoehe;

            // Only the height range is widened here; the measure bounds change only through the
            // zero check above.
            if (hoehe < hoeheMin) hoeheMin = hoehe;
            if (hoehe > hoeheMax) hoeheMax = hoehe;

            writer.Seek(68, SeekOrigin.Begin);
            writer.Write(hoeheMin);
            writer.Seek(76, SeekOrigin.Begin);
            writer.Write(hoeheMax);
            writer.Seek(84, SeekOrigin.Begin);
            writer.Write(measureMin);
            writer.Seek(92, SeekOrigin.Begin);
            writer.Write(measureMax);



        }

        /// <summary>
        /// BinaryWriter always writes little-endian, so writing the byte-swapped value puts the
        /// original integer on disk in big-endian order on any host.
        /// </summary>
        public static int EndianReverse(int value)
        {
            byte[] bytes = BitConverter.GetBytes(value);
            Array.Reverse(bytes);
            return BitConverter.ToInt32(bytes, 0);
        }
        public static void WriteShxRecord(BinaryWriter writer, int offset, int contentLength)
        {
            // Both values are written big-endian, and the caller supplies them already in the unit
            // the .shx file expects.
            writer.Write(EndianReverse(offset));      //Offsetübergabe
            writer.Write(EndianReverse(contentLength));  //Länge des Recordcontent
        }

        public static void WriteDbfRecord(BinaryWriter writer, ShapeAttribute attribute)
        {
            for (int i = 0; i < attribute.AttributWerte.Count; i++)
            {
                // Each row starts with a space byte, the dBASE flag for a record that is not
                // deleted.
                writer.Write((byte)32);
                for (int j = 0; j < attribute.AttributWerte[i].Count; j++)
                {
                    // Numbers are right-aligned and text is left-aligned to the field width. A
                    // value longer than the width is cut, so the following fields stay in place.
                    if (attribute.IsNumeric[j])
                    {
                        writer.Write(Encoding.ASCII.GetBytes(attribute.AttributWerte[i][j].PadLeft(attribute.AttributLaenge[j], ' ').Substring(0, attribute.AttributLaenge[j])));
                    }
                    else
                    {
                        writer.Write(Encoding.ASCII.GetBytes(attribute.AttributWerte[i][j].PadRight(attribute.AttributLaenge[j], ' ').Substring(0, attribute.AttributLaenge[j])));
                    }
                }
            }
        }
        /// <summary>
        /// Field layout comes from the arrays rather than from the attribute, so they must have the
        /// same order and count as the columns in AttributWerte. Each row starts with the
        /// not-deleted flag, and a value longer than its width is cut.
        /// </summary>
        public static void WriteDbfRecord(BinaryWriter writer, ShapeAttribute attribute, string[] attributNamen, int[] attributLaenge, bool[] attributIsNumeric)
        {
            for (int i = 0; i < attribute.AttributWerte.Count; i++)
            {
                // Rows are written one after another with no separator, so every value must fill
                // exactly its field width.
                writer.Write((byte)32);
                for (int j = 0; j < attribute.AttributWerte[i].Count; j++)
                {
                    if (attributIsNumeric[j])
                    {
                        double tryNum = 0;

                        // Text that does not parse becomes 0. A decimal comma or dot is read in any
                        // culture, and the value is always written with four decimals and a dot,
                        // for example "3.5" or "3,5" becomes "3.5000".
                        double.TryParse(attribute.AttributWerte[i][j].Replace(",", "."), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out tryNum);
                        writer.Write(Encoding.ASCII.GetBytes(tryNum.ToString("F4", System.Globalization.CultureInfo.InvariantCulture).PadLeft(attributLaenge[j], ' ').Substring(0, attributLaenge[j])));

                    }
                    else
                    {
                        DateTime datum;
                        if (DateTime.TryParseExact(attribute.AttributWerte[i][j], "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out datum))
                        {

                            // A value that parses as dd.MM.yyyy is rearranged into yyyyMMdd, the
                            // dBASE date layout, by cutting the year, month and day from the
                            // original text.
                            string formattedDate = attribute.AttributWerte[i][j].Substring(6, 4) + attribute.AttributWerte[i][j].Substring(3, 2) + attribute.AttributWerte[i][j].Substring(0, 2);
                            writer.Write(Encoding.ASCII.GetBytes(formattedDate.PadRight(attributLaenge[j], ' ')));

                        }
                        else
                        {

                            writer.Write(Encoding.ASCII.GetBytes(attribute.AttributWerte[i][j].PadRight(attributLaenge[j], ' ').Substring(0, attributLaenge[j])));
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Equal values return a; if either value is NaN, the comparison is false and both Max and
        /// Min return b.
        /// </summary>
        public static double Max(double a, double b)
        {
            return a >= b ? a : b;
        }
        public static double Min(double a, double b)
        {
            return a < b ? a : b;
        }


        /// <summary>
        /// The reader must stand at the start of the .dbf file, because the 32-byte file header is
        /// read without seeking first.
        /// </summary>
        public static int[] ReadDBFAttributLength(BinaryReader br)
        {
            byte[] data = br.ReadBytes(32);

            int recordCount = BitConverter.ToInt32(data, 4);
            short headerLength = BitConverter.ToInt16(data, 8);
            short recordLength = BitConverter.ToInt16(data, 10);

            // The header length covers the 32-byte file header, one 32-byte descriptor per field
            // and a single terminator byte. For example, a header length of 97 gives (97 - 33) /
            // 32 = 2 fields.
            int fieldArrayLength = headerLength - 32 - 1;
            int attributeAnzahl = fieldArrayLength / 32;
            int[] attributLength = new int[attributeAnzahl];

            for (int i = 0; i < attributeAnzahl; i++)
            {
                byte[] fieldDescriptor = br.ReadBytes(32);
                // The field width is the descriptor byte at offset 16, read unsigned, so widths
                // range from 0 to 255.
                attributLength[i] = fieldDescriptor[16];
            }

            // Rewinding lets the next ReadDBF call on the same reader parse the header again.
            br.BaseStream.Seek(0, SeekOrigin.Begin);

            return attributLength;
        }

        public static string[] ReadDBFAttributName(BinaryReader br)
        {
            byte[] data = br.ReadBytes(32);

            int recordCount = BitConverter.ToInt32(data, 4);
            short headerLength = BitConverter.ToInt16(data, 8);
            short recordLength = BitConverter.ToInt16(data, 10);

            int fieldArrayLength = headerLength - 32 - 1;
            int attributeAnzahl = fieldArrayLength / 32;
            string[] attributName = new string[attributeAnzahl];

            for (int i = 0; i < attributeAnzahl; i++)
            {
                byte[] fieldDescriptor = br.ReadBytes(32);

                // Names take the first 11 descriptor bytes, with the zero padding removed from the
                // end.
                string subString = System.Text.Encoding.ASCII.GetString(fieldDescriptor, 0, 11);
                attributName[i] = subString.TrimEnd('\0');
            }

            br.BaseStream.Seek(0, SeekOrigin.Begin);

            return attributName;

        }
        public static bool[] ReadDBFAttributIsNumeric(BinaryReader br)
        {
            byte[] data = br.ReadBytes(32);

            int recordCount = BitConverter.ToInt32(data, 4);
            short headerLength = BitConverter.ToInt16(data, 8);
            short recordLength = BitConverter.ToInt16(data, 10);

            int fieldArrayLength = (headerLength - 32 - 1);
            int attributeAnzahl = fieldArrayLength / 32;
            bool[] attributIsNumeric = new bool[attributeAnzahl];

            for (int i = 0; i < attributeAnzahl; i++)
            {
                byte[] fieldDescriptor = br.ReadBytes(32);

                char fieldType = (char)(fieldDescriptor[11]);
                // Only types N and F count as numeric, so dates, logicals and text are all written
                // as padded text.
                if (fieldType == 'N' || fieldType == 'F')
                {
                    attributIsNumeric[i] = true;
                }
                else
                {

                    attributIsNumeric[i] = false;
                }
            }

            br.BaseStream.Seek(0, SeekOrigin.Begin);

            return attributIsNumeric;
        }
        /// <summary>
        /// The ArcGIS Runtime spatial reference for the EPSG code provides the well-known text; an
        /// existing .prj file at the same path is overwritten.
        /// </summary>
        public static void CreatePRJDatei(int epsg, string pfad)
        {
            var sr = SpatialReference.Create(epsg);
            File.WriteAllText(pfad + ".prj", sr.WkText);
        }
    }
}
