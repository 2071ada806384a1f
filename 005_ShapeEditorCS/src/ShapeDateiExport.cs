/*
 * Base for the exporters: it holds the shared content to export and declares the method that
 * writes the files.
 */
namespace ShapeEditor_CS
{
    public abstract class ShapeDateiExport
    {

        protected ShapeDateiInhalt inhalt;

        public abstract void ErstelleShapeDatei();

        public ShapeDateiExport(ShapeDateiInhalt inhalt)
        {
            this.inhalt = inhalt;
        }

    }
}
