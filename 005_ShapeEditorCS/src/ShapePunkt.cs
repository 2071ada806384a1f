/*
 * Plain holder for one vertex: a constructor always sets Rechtswert and Hochwert, while the
 * two-argument one leaves Hoehe and Measure at 0, which looks the same as a real 0.
 */
namespace ShapeEditor_CS
{
    public class ShapePunkt
    {
        public double Rechtswert { get; set; }
        public double Hochwert { get; set; }
        public double Hoehe { get; set; }
        public double Measure { get; set; }

        public ShapePunkt(double rechtswert, double hochwert)
        {
            this.Rechtswert = rechtswert;
            this.Hochwert = hochwert;
        }
        public ShapePunkt(double rechtswert, double hochwert, double hoehe, double measure)
        {
            this.Rechtswert = rechtswert;
            this.Hochwert = hochwert;
            this.Hoehe = hoehe;
            this.Measure = measure;
        }
    }
}
