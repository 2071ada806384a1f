/*
 * Writes a list of single points into a shapefile set based on the empty point template. After the
 * template is copied and a projection file is written for the EPSG code, the .shp header gets the
 * new total length. Each point then widens the header box before its record is appended. The .shx
 * gets the same box updates and one fixed-size index entry per point, and the .dbf gets a higher
 * record count and the attribute rows, followed by a closing marker.
 */
using System;
using System.Collections.Generic;
using System.IO;

namespace ShapeEditor_CS
{
    public class ShapeDateiPunkteExport : ShapeDateiExport
    {
        /// <summary>
        /// Konstruktor für PunkteExport
        /// </summary>
        /// <param name="inhalt"></param>
        public ShapeDateiPunkteExport(ShapeDateiInhalt inhalt) : base(inhalt)
        {
        }

        #region Überschriebene Methoden
        /// <summary>
        /// Speichert eine Shape-Datei ausgehend von einem ShapeDateiInhalt.
        /// Der Inhalt besteht aus einer List<ShapePunkt>.
        /// </summary>
        public override void ErstelleShapeDatei()
        {
            string templatePfad = System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "Templates", "leer");
            List<byte[]> templateDateien = ShapeExportTools.ImportDateien(templatePfad);

            ShapeExportTools.CopyDateien(templatePfad, inhalt.Pfad);
            ShapeExportTools.CreatePRJDatei(inhalt.EPSG, inhalt.Pfad);

            // Every point record is 28 bytes, an 8-byte header plus the type and two doubles; the
            // .shx grows by 8 bytes per point.
            int len = templateDateien[0].Length + 28 * inhalt.Punkte.Count;
            int lenshx = templateDateien[1].Length + 8 * inhalt.Punkte.Count;

            //SHP-Datei
            using (FileStream fs = new FileStream(inhalt.Pfad + ".shp", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter shpWriter = new BinaryWriter(fs))
            using (BinaryReader shpReader = new BinaryReader(fs))
            {
                // Byte 24 holds the file length in 16-bit words, stored big-endian.
                shpWriter.Seek(24, SeekOrigin.Begin);
                // Length of the file, in 16-bit words bedenke byte/16bit
                shpWriter.Write(ShapeExportTools.EndianReverse(len / 2));

                for (int i = 0; i < inhalt.Punkte.Count; i++)
                {
                    ShapeExportTools.UpdateExtents(shpReader, shpWriter, inhalt.Punkte[i].Rechtswert, inhalt.Punkte[i].Hochwert);
                    // Returning to the end after the header update makes the record append rather
                    // than overwrite the header.
                    shpWriter.Seek(0, SeekOrigin.End);
                    WritePointRecord(shpWriter, i + 1, inhalt.Punkte[i].Rechtswert, inhalt.Punkte[i].Hochwert);
                }
            }

            //shx
            using (FileStream fs = new FileStream(inhalt.Pfad + ".shx", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryReader shxReader = new BinaryReader(fs))
            using (BinaryWriter shxWriter = new BinaryWriter(fs))
            {
                shxWriter.Seek(24, SeekOrigin.Begin);
                // Length of the file, in 16-bit words
                shxWriter.Write(ShapeExportTools.EndianReverse(lenshx / 2));

                for (int i = 0; i < inhalt.Punkte.Count; i++)
                {
                    ShapeExportTools.UpdateExtents(shxReader, shxWriter, inhalt.Punkte[i].Rechtswert, inhalt.Punkte[i].Hochwert);
                    shxWriter.Seek(0, SeekOrigin.End);
                    // Offsets are in 16-bit words: record i begins after the template plus 14
                    // words per earlier record, so with a 100-byte template, i = 2 starts at 50 +
                    // 28 = 78. Each content length is 10 words.
                    ShapeExportTools.WriteShxRecord(shxWriter, templateDateien[0].Length / 2 + i * 14, 10);

                }
            }

            //dbf
            using (FileStream fs = new FileStream(inhalt.Pfad + ".dbf", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter dbfWriter = new BinaryWriter(fs))
            using (BinaryReader dbfReader = new BinaryReader(fs))
            {
                // The field reads leave the reader at 0, so the count below is read after a seek
                // to byte 4.
                bool[] isNum = ShapeExportTools.ReadDBFAttributIsNumeric(dbfReader);
                int[] attrLen = ShapeExportTools.ReadDBFAttributLength(dbfReader);
                string[] attrName = ShapeExportTools.ReadDBFAttributName(dbfReader);
                //Anzahl Records zu insgesammt
                int goingToAdd = inhalt.Punkte.Count;

                // The count at byte 4 is read and rewritten at the same place, raised by the
                // number of points.
                fs.Seek(4, SeekOrigin.Begin);
                int anzahlRecords = dbfReader.ReadInt32();
                fs.Seek(4, SeekOrigin.Begin); //seek back to the amount of Records
                dbfWriter.Write(anzahlRecords + goingToAdd);
                // Stepping one byte back from the end makes the first new row overwrite the file's
                // last byte; byte 26 is then written after the rows.
                fs.Seek(-1, SeekOrigin.End);

                ShapeExportTools.WriteDbfRecord(dbfWriter, inhalt.Attribute, attrName, attrLen, isNum);

                dbfWriter.Write((byte)26); // EOF-Marker
            }
        }

        /// <summary>
        /// A content length of 10 words is the 20-byte body: shape type 1 (Point) and X, Y as
        /// little-endian doubles. The number and length are byte-swapped to big-endian.
        /// </summary>
        private static void WritePointRecord(BinaryWriter writer, int recordNumber, double x, double y)
        {
            writer.Write(ShapeExportTools.EndianReverse(recordNumber));
            writer.Write(ShapeExportTools.EndianReverse(10));
            writer.Write(1);
            writer.Write(x);
            writer.Write(y);
        }
        #endregion
    }
}
