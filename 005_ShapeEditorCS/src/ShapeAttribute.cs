using System;
using System.Collections.Generic;

namespace ShapeEditor_CS
{
    /// <summary>
    /// Holds the attribute table for an export: field names, field widths, a numeric flag per
    /// field, and one row of string values per shape.
    /// </summary>
    public class ShapeAttribute
    {
        /// <summary>
        /// Die Attributliste. Namen des Attributs
        /// </summary>
        public List<string> AttributListe { get; set; }

        /// <summary>
        /// Max.Länge des einzelnen Attributs
        /// </summary>
        public List<int> AttributLaenge { get; set; }

        /// <summary>
        /// Die einzelnen Attribute für die einzelnen Punkte
        /// </summary>
        public List<List<string>> AttributWerte { get; set; }

        /// <summary>
        /// Bestimmt ob ein Wert numerisch oder Text ist
        /// </summary>
        public List<bool> IsNumeric { get; set; }

        /// <summary>
        /// Attribut Konstruktor für ShapeAttribute
        /// </summary>
        /// <param name="attributListe"></param>
        /// <param name="attributLaenge"></param>
        /// <param name="attributWerte"></param>
        /// <param name="isNumeric"></param>
        public ShapeAttribute(List<string> attributListe, List<int> attributLaenge, List<List<string>> attributWerte, List<bool> isNumeric)
        {
            // The four lists are stored by reference, so later changes by the caller show up in
            // the export.
            IsNumeric = isNumeric;
            AttributLaenge = attributLaenge;
            AttributListe = attributListe;
            AttributWerte = attributWerte;
        }

        /// <summary>
        /// Only the values are set here; names, widths and numeric flags stay null.
        /// </summary>
        public ShapeAttribute(List<List<string>> attributWerte)
        {
            this.AttributWerte = attributWerte;
        }

    }
}
