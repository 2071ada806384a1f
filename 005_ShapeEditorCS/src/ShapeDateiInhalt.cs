using System;
using System.Collections.Generic;

namespace ShapeEditor_CS
{
    /// <summary>
    /// Carries everything one export needs: target path without extension, either points or lines,
    /// attributes and the EPSG code.
    /// </summary>
    public class ShapeDateiInhalt
    {

        /// <summary>
        /// Der das Ausgabepfad der SHP-Datei
        /// </summary>
        public string Pfad { get; set; }

        /// <summary>
        /// Die zu projezierenden Punkte, null bei Linien Projektion
        /// </summary>
        public List<ShapePunkt> Punkte { get; set; }

        /// <summary>
        /// Die zu projezierenden Linien, null bei Punkte Projektion
        /// </summary>
        public List<ShapePolyLinie> Linien { get; set; }

        /// <summary>
        /// Die Attribute
        /// </summary>
        public ShapeAttribute Attribute { get; set; }

        /// <summary>
        /// Das Zielkoordinatensystem
        /// </summary>
        public int EPSG { get; set; }

        /// <summary>
        /// ShapeInhalt Instanzierung für Punkte
        /// </summary>
        /// <param name="pfad"></param>
        /// <param name="punkte"></param>
        /// <param name="attribute"></param>
        /// <param name="epsg"></param>
        public ShapeDateiInhalt(string pfad, List<ShapePunkt> punkte, ShapeAttribute attribute, int epsg)
        {
            // Linien stays null here, so a line exporter given this instance fails on its first
            // access to Linien.
            this.Pfad = pfad;
            this.Punkte = punkte;
            this.Attribute = attribute;
            this.EPSG = epsg;
        }

        /// <summary>
        /// ShapeInhalt Instanzierung für Linien
        /// </summary>
        /// <param name="pfad"></param>
        /// <param name="linien"></param>
        /// <param name="attribute"></param>
        /// <param name="epsg"></param>
        public ShapeDateiInhalt(string pfad, List<ShapePolyLinie> linien, ShapeAttribute attribute, int epsg)
        {
            // Punkte stays null here, so only the line exporter can use this instance.
            this.Pfad = pfad;
            this.Linien = linien;
            this.Attribute = attribute;
            this.EPSG = epsg;
        }
    }
}
