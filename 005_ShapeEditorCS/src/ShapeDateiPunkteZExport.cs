/*
 * Writes a list of points with height and measure into a shapefile set based on the PunkteNeu
 * template. The template is copied and a projection file is written for the EPSG code. The .shp
 * header then gets its total length, and each point widens the XY extents and the height and
 * measure extents before its record is appended. The .shx receives the XY extents and one 8-byte
 * entry per point, and the .dbf gets a higher record count and the attribute rows, followed by a
 * closing marker.
 */
using System;
using System.Collections.Generic;
using System.IO;

namespace ShapeEditor_CS
{
    public class ShapeDateiPunkteZExport : ShapeDateiExport
    {
        /// <summary>
        /// Konstruktor für PunkteZExport
        /// </summary>
        /// <param name="inhalt"></param>
        public ShapeDateiPunkteZExport(ShapeDateiInhalt inhalt) : base(inhalt)
        {
        }

        #region Überschriebene Methoden
        /// <summary>
        /// Speichert eine Shape-Datei ausgehend von einem ShapeDateiInhalt.
        /// Der Inhalt besteht aus einer List<ShapePunkt>.
        /// </summary>
        public override void ErstelleShapeDatei()
        {
            string templatePfad = System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "Templates", "PunkteNeu");
            List<byte[]> templateDateien = ShapeExportTools.ImportDateien(templatePfad);

            ShapeExportTools.CopyDateien(templatePfad, inhalt.Pfad);
            ShapeExportTools.CreatePRJDatei(inhalt.EPSG, inhalt.Pfad);

            // A PointZ record is 44 bytes, 8 for the header plus 36 for the type and four doubles;
            // for example, 3 points add 132 bytes to the template size.
            int len = templateDateien[0].Length + 44 * inhalt.Punkte.Count;
            int lenshx = templateDateien[1].Length + 8 * inhalt.Punkte.Count;

            //SHP-Datei
            using (FileStream fs = new FileStream(inhalt.Pfad + ".shp", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter shpWriter = new BinaryWriter(fs))
            using (BinaryReader shpReader = new BinaryReader(fs))
            {
                // Byte 24 takes the new total in 16-bit words, byte-swapped to big-endian.
                shpWriter.Seek(24, SeekOrigin.Begin);
                // Length of the file, in 16-bit words bedenke byte/16bit
                shpWriter.Write(ShapeExportTools.EndianReverse(len / 2));

                for (int i = 0; i < inhalt.Punkte.Count; i++)
                {
                    ShapeExportTools.UpdateExtents(shpReader, shpWriter, inhalt.Punkte[i].Rechtswert, inhalt.Punkte[i].Hochwert);
                    // Both extent updates run before the seek to the end, so the record lands
                    // after the current last byte rather than inside the header.
                    ShapeExportTools.UpdateHoeheAndMeasureExtents(shpReader, shpWriter, inhalt.Punkte[i].Hoehe, inhalt.Punkte[i].Measure);
                    shpWriter.Seek(0, SeekOrigin.End);
                    WritePointZRecord(shpWriter, i + 1, inhalt.Punkte[i].Rechtswert, inhalt.Punkte[i].Hochwert, inhalt.Punkte[i].Hoehe, inhalt.Punkte[i].Measure);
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
                    // Each earlier record takes 22 words (44 bytes); with a 100-byte template, the
                    // index entry for i = 1 points to word 50 + 22 = 72, with a content length of
                    // 18 words.
                    ShapeExportTools.WriteShxRecord(shxWriter, templateDateien[0].Length / 2 + i * 22, 18);

                }
            }


            //dbf
            using (FileStream fs = new FileStream(inhalt.Pfad + ".dbf", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter dbfWriter = new BinaryWriter(fs))
            using (BinaryReader dbfReader = new BinaryReader(fs))
            {
                // Field metadata is read before the record count; the reads leave the stream at 0,
                // so the count at byte 4 is read after a seek there.
                bool[] isNum = ShapeExportTools.ReadDBFAttributIsNumeric(dbfReader);
                int[] attrLen = ShapeExportTools.ReadDBFAttributLength(dbfReader);
                string[] attrName = ShapeExportTools.ReadDBFAttributName(dbfReader);
                //Anzahl Records zu insgesammt
                int goingToAdd = inhalt.Punkte.Count;

                // The count is read and written back at byte 4, raised by the number of points,
                // both little-endian.
                fs.Seek(4, SeekOrigin.Begin);
                int anzahlRecords = dbfReader.ReadInt32();
                fs.Seek(4, SeekOrigin.Begin); //seek back to the amount of Records
                dbfWriter.Write(anzahlRecords + goingToAdd);
                // Positioning on the last byte lets the first row overwrite it; the 26 written
                // after the rows ends the file.
                fs.Seek(-1, SeekOrigin.End);

                ShapeExportTools.WriteDbfRecord(dbfWriter, inhalt.Attribute, attrName, attrLen, isNum);

                dbfWriter.Write((byte)26); // EOF-Marker
            }
        }

        /// <summary>
        /// A content length of 18 words is the 36-byte body: type, X, Y, Z and M. The record number
        /// is written as passed in, and the caller counts from 1.
        /// </summary>
        private static void WritePointZRecord(BinaryWriter writer, int recordNumber, double x, double y, double z, double m)
        {
            writer.Write(ShapeExportTools.EndianReverse(recordNumber));
            writer.Write(ShapeExportTools.EndianReverse(18));
            writer.Write(11); // Shape_Type [byte[4]]               PointZ = 11
            writer.Write(x);
            writer.Write(y);
            writer.Write(z);
            writer.Write(m);
        }
        #endregion
    }
}
