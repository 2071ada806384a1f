/*
 * Writes a list of polylines into a shapefile set by copying the line template to the target path
 * and patching the copies in place. The byte totals for the .shp and .shx are computed first from
 * each line's part and point counts. The .shp header then gets the new length, and its bounding
 * box is widened by every point before each line record is appended. The .shx gets one index entry
 * per line with running offsets, and the .dbf gets a higher record count and the attribute rows,
 * followed by a closing marker.
 */
using System;
using System.Collections.Generic;
using System.IO;

namespace ShapeEditor_CS
{
    public class ShapeDateiPolyLineExport : ShapeDateiExport
    {

        /// <summary>
        /// Konstruktor für PollyLineExport
        /// </summary>
        /// <param name="inhalt"></param>
        public ShapeDateiPolyLineExport(ShapeDateiInhalt inhalt) : base(inhalt)
        {
        }

        #region Überschriebene Methoden
        /// <summary>
        /// Speichert eine Shape-Datei ausgehend von einem ShapeDateiInhalt.
        /// Der Inhalt besteht aus einer List<ShapePolyLinie>.
        /// </summary>
        public override void ErstelleShapeDatei()
        {
            // The template is resolved against the process working directory, not the executable's
            // folder, so the export depends on where the program was started.
            string templatePfad = System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "Templates", "linien");
            List<byte[]> templateDateien = ShapeExportTools.ImportDateien(templatePfad);

            // The output files are opened below with FileMode.Open, which throws if they do not
            // exist, so the copy has to happen before any stream is opened.
            ShapeExportTools.CopyDateien(templatePfad, inhalt.Pfad);
            ShapeExportTools.CreatePRJDatei(inhalt.EPSG, inhalt.Pfad);

            int len = templateDateien[0].Length;

            // Each record adds an 8-byte header plus 44 bytes of type, box and counts, 4 bytes per
            // part index and 16 per point; one part with 3 points gives 52 + 4 + 48 = 104 bytes.
            for (int i = 0; i < inhalt.Linien.Count; i++)
            {
                //Die eigene Länge wird zur einer Vorhandenen Länge hinzugerechnet
                len += 52 + (4 * inhalt.Linien[i].NumParts) + (16 * inhalt.Linien[i].Punkte.Count);
            }

            // Every line adds one 8-byte index entry to the .shx.
            int lenshx = templateDateien[1].Length + 8 * inhalt.Linien.Count;

            //SHP-Datei
            using (FileStream fs = new FileStream(inhalt.Pfad + ".shp", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter shpWriter = new BinaryWriter(fs))
            using (BinaryReader shpReader = new BinaryReader(fs))
            {
                // Byte 24 of the shapefile header holds the total file length, big-endian and
                // counted in 16-bit words, hence the halving and the byte swap.
                shpWriter.Seek(24, SeekOrigin.Begin);
                // Length of the file, in 16-bit words bedenke byte/16bit
                shpWriter.Write(ShapeExportTools.EndianReverse(len / 2));

                for (int i = 0; i < inhalt.Linien.Count; i++)
                {
                    //Die Extents (min/max) werden geandert
                    UpdateHeader(shpWriter, shpReader, inhalt.Linien[i]);

                    // Record numbers start at 1; UpdateHeader has already moved the writer to the
                    // end, so the record is appended rather than written into the header.
                    WritePolyLineRecord(shpWriter, i + 1, inhalt.Linien[i]);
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

                // Offsets are in 16-bit words; the first record starts right after the .shp
                // template bytes.
                int shxOffset = templateDateien[0].Length / 2;
                for (int i = 0; i < inhalt.Linien.Count; i++)
                {
                    //Die Extents (min/max) werden geandert
                    UpdateHeader(shxWriter, shxReader, inhalt.Linien[i]);
                    int inhaltLaenge = (44 + (4 * inhalt.Linien[i].NumParts) + (16 * inhalt.Linien[i].Punkte.Count)) / 2;
                    ShapeExportTools.WriteShxRecord(shxWriter, shxOffset, inhaltLaenge);
                    // Each step skips the 4-word record header plus the content; with a 100-byte
                    // template and a line of 1 part and 3 points, the first entry is at word 50
                    // with length 48, and the next is at 50 + 4 + 48 = 102.
                    shxOffset += 4 + inhaltLaenge;

                }
            }




            //dbf
            using (FileStream fs = new FileStream(inhalt.Pfad + ".dbf", FileMode.Open, FileAccess.ReadWrite))
            using (BinaryWriter dbfWriter = new BinaryWriter(fs))
            using (BinaryReader dbfReader = new BinaryReader(fs))
            {
                // Field types, widths and names are taken from the copied .dbf itself, so the rows
                // follow the template's field layout.
                bool[] isNum = ShapeExportTools.ReadDBFAttributIsNumeric(dbfReader);
                int[] attrLen = ShapeExportTools.ReadDBFAttributLength(dbfReader);
                string[] attrName = ShapeExportTools.ReadDBFAttributName(dbfReader);
                //Anzahl Records zu insgesammt
                int goingToAdd = inhalt.Linien.Count;

                // Byte 4 of the dBASE header holds the record count as a little-endian int, which
                // BinaryReader and BinaryWriter read and write without conversion.
                fs.Seek(4, SeekOrigin.Begin);
                int anzahlRecords = dbfReader.ReadInt32();
                fs.Seek(4, SeekOrigin.Begin); //seek back to the amount of Records
                dbfWriter.Write(anzahlRecords + goingToAdd);
                // Stepping back one byte from the end lets the first new row overwrite the copied
                // file's final byte, and the marker written after the rows closes the file again.
                fs.Seek(-1, SeekOrigin.End);
                ShapeExportTools.WriteDbfRecord(dbfWriter, inhalt.Attribute, attrName, attrLen, isNum);

                dbfWriter.Write((byte)26); // EOF-Marker

            }
        }

        /// <summary>
        /// Record numbers are written as given; the caller counts from 1.
        /// </summary>
        private static void WritePolyLineRecord(BinaryWriter writer, int recordNumber, ShapePolyLinie linie)
        {
            writer.Write(ShapeExportTools.EndianReverse(recordNumber));
            // The content length in 16-bit words excludes the 8-byte record header: 44 + 4 per
            // part + 16 per point, so 1 part and 3 points gives 96 / 2 = 48.
            writer.Write(ShapeExportTools.EndianReverse((44 + (4 * linie.NumParts) + (16 * linie.NumPunkte)) / 2));
            // Shape type 3 is PolyLine; it is written little-endian, unlike the two header fields
            // before it.
            writer.Write(3);

            // The record's own box starts from the first point, so a line needs at least one point
            // or the indexing throws.
            double maxX = linie.Punkte[0].Rechtswert;
            double maxY = linie.Punkte[0].Hochwert;
            double minX = linie.Punkte[0].Rechtswert;
            double minY = linie.Punkte[0].Hochwert;

            for (int i = 1; i < linie.Punkte.Count; i++)
            {
                maxX = ShapeExportTools.Max(maxX, linie.Punkte[i].Rechtswert);
                maxY = ShapeExportTools.Max(maxY, linie.Punkte[i].Hochwert);
                minX = ShapeExportTools.Min(minX, linie.Punkte[i].Rechtswert);
                minY = ShapeExportTools.Min(minY, linie.Punkte[i].Hochwert);
            }

            writer.Write(minX);
            writer.Write(minY);
            writer.Write(maxX);
            writer.Write(maxY);
            writer.Write(linie.NumParts);
            writer.Write(linie.NumPunkte);

            // The format reads these values as the point indices at which each part begins.
            for (int i = 0; i < linie.NumParts; i++)
            {
                writer.Write(linie.Parts[i]);
            }

            for (int i = 0; i < linie.NumPunkte; i++)
            {
                writer.Write(linie.Punkte[i].Rechtswert);
                writer.Write(linie.Punkte[i].Hochwert);
            }
        }

        /// <summary>
        /// Widens the file header's bounding box by every point of the line. The seek to the end
        /// after each call keeps the writer at the end for the next append, regardless of where the
        /// extents update left it.
        /// </summary>
        private static void UpdateHeader(BinaryWriter writer, BinaryReader reader, ShapePolyLinie linie)
        {
            //versucht über die Pars die Extend zu updaten
            for (int i = 0; i < linie.Punkte.Count; i++)
            {
                ShapeExportTools.UpdateExtents(reader, writer, linie.Punkte[i].Rechtswert, linie.Punkte[i].Hochwert);
                writer.Seek(0, SeekOrigin.End);
            }
        }
        #endregion
    }
}
