// Stands in for the DevExpress RichEdit document API (not the real library): the document server,
// its formats and units, and the colour helper, working on .docx through DocumentFormat.OpenXml.
using System;
using System.Drawing;
using System.IO;
using DocumentFormat.OpenXml.Packaging;
using Pkg = DocumentFormat.OpenXml.Packaging;

namespace DevExpress.XtraRichEdit
{
    public enum DocumentFormat { OpenXml }

    public class RichEditDocumentServer : IDisposable
    {
        Pkg.WordprocessingDocument pkg;

        public API.Native.Document Document { get; private set; }
        public Office.DocumentUnit Unit { get; set; }

        // The package is edited on an expandable copy in memory (Mono writes a broken zip on a fixed-size one).
        public void LoadDocument(Stream stream, DocumentFormat format)
        {
            Dispose();
            var ms = new MemoryStream();
            stream.CopyTo(ms);
            ms.Position = 0;
            pkg = Pkg.WordprocessingDocument.Open(ms, true);
            Document = new API.Native.Document(pkg.MainDocumentPart);
        }

        public void SaveDocument(string fileName, DocumentFormat format)
        {
            pkg.Save();
            using (var fs = new FileStream(fileName, FileMode.Create))
            using (pkg.Clone(fs)) { }
        }

        public void Dispose()
        {
            if (pkg != null) pkg.Dispose();
            pkg = null;
            Document = null;
        }
    }
}

namespace DevExpress.Office
{
    // Document units are 1/300 inch.
    public enum DocumentUnit { Document }
}

namespace DevExpress.Office.Utils
{
    public static class Units
    {
        public static float PointsToDocuments(float value) { return value * 300f / 72f; }
    }
}

namespace DevExpress.Utils
{
    public static class DXColor
    {
        public static Color FromArgb(int red, int green, int blue) { return Color.FromArgb(red, green, blue); }
    }
}
