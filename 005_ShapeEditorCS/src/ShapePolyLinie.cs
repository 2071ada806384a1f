/*
 * Plain holder for a polyline: its points, a parts array and the part and point counts, stored
 * exactly as passed and never checked against each other.
 */
using System.Collections.Generic;

namespace ShapeEditor_CS
{
    public class ShapePolyLinie
    {
        public List<ShapePunkt> Punkte { get; set; }
        public int[] Parts { get; set; }
        public int NumParts { get; set; }
        public int NumPunkte { get; set; }

        public ShapePolyLinie(List<ShapePunkt> punkte, int[] parts, int numParts, int numPunkte)
        {
            this.Punkte = punkte;
            this.Parts = parts;
            this.NumParts = numParts;
            this.NumPunkte = numPunkte;
        }
    }
}
