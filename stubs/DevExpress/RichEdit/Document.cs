// Stands in for the DevExpress RichEdit document API (not the real library): the document, its
// positions, ranges, bookmarks, search, paragraph styles and fields, kept in the OpenXml body.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using DocumentFormat.OpenXml;
using Pkg = DocumentFormat.OpenXml.Packaging;
using W = DocumentFormat.OpenXml.Wordprocessing;

namespace DevExpress.XtraRichEdit.API.Native
{
    [Flags]
    public enum SearchOptions { None = 0, WholeWord = 2 }

    // A point in a paragraph: right after the child After, or at the paragraph's start when After is
    // null. Text or a table inserted at a position goes there and the position moves past it.
    public class DocumentPosition
    {
        internal W.Paragraph Para;
        internal OpenXmlElement After;

        internal DocumentPosition(W.Paragraph para, OpenXmlElement after) { Set(para, after); }

        internal void Set(W.Paragraph para, OpenXmlElement after)
        {
            Para = para;
            After = after is W.ParagraphProperties ? null : after;
        }

        internal W.Paragraph Paragraph { get { return After != null ? (W.Paragraph)After.Parent : Para; } }
    }

    public class DocumentRange
    {
        internal DocumentRange(DocumentPosition start, DocumentPosition end) { Start = start; End = end; }
        public DocumentPosition Start { get; private set; }
        internal DocumentPosition End;
    }

    public class Bookmark
    {
        readonly W.BookmarkStart start;
        readonly W.BookmarkEnd end;
        internal Bookmark(W.BookmarkStart start, W.BookmarkEnd end) { this.start = start; this.end = end; }

        // From just after the start mark to just before the end mark, so text inserted at the start
        // goes ahead of whatever was inserted there before.
        public DocumentRange Range
        {
            get
            {
                return new DocumentRange(new DocumentPosition((W.Paragraph)start.Parent, start),
                                         new DocumentPosition((W.Paragraph)end.Parent, end.PreviousSibling()));
            }
        }
    }

    public class BookmarkCollection
    {
        readonly W.Body body;
        internal BookmarkCollection(W.Body body) { this.body = body; }

        public Bookmark this[string name]
        {
            get
            {
                var s = body.Descendants<W.BookmarkStart>().FirstOrDefault(b => b.Name != null && b.Name.Value == name);
                if (s == null) return null;
                return new Bookmark(s, body.Descendants<W.BookmarkEnd>().First(e => e.Id.Value == s.Id.Value));
            }
        }
    }

    public class FieldCollection
    {
        readonly W.Body body;
        internal FieldCollection(W.Body body) { this.body = body; }

        // Marks every field for recalculation, which the word processor does when it opens the file.
        public void Update()
        {
            foreach (var f in body.Descendants<W.FieldChar>())
                if (f.FieldCharType != null && f.FieldCharType.Value == W.FieldCharValues.Begin) f.Dirty = true;
            foreach (var f in body.Descendants<W.SimpleField>()) f.Dirty = true;
        }
    }

    public class ParagraphProperties
    {
        internal readonly List<W.Paragraph> Paragraphs;
        internal ParagraphProperties(List<W.Paragraph> paragraphs) { Paragraphs = paragraphs; }

        public ParagraphStyle Style
        {
            set
            {
                foreach (var p in Paragraphs)
                {
                    if (p.ParagraphProperties == null) p.PrependChild(new W.ParagraphProperties());
                    p.ParagraphProperties.ParagraphStyleId = new W.ParagraphStyleId { Val = value.El.StyleId };
                }
            }
        }
    }

    public class ParagraphStyle
    {
        internal readonly W.Style El;
        internal ParagraphStyle(W.Style el) { El = el; }

        W.StyleParagraphProperties PPr { get { return El.StyleParagraphProperties ?? (El.StyleParagraphProperties = new W.StyleParagraphProperties()); } }
        W.StyleRunProperties RPr { get { return El.StyleRunProperties ?? (El.StyleRunProperties = new W.StyleRunProperties()); } }
        W.SpacingBetweenLines Spacing { get { return PPr.SpacingBetweenLines ?? (PPr.SpacingBetweenLines = new W.SpacingBetweenLines()); } }

        public string Name
        {
            set
            {
                El.StyleId = new string(value.Where(char.IsLetterOrDigit).ToArray());
                El.StyleName = new W.StyleName { Val = value };
            }
        }
        public ParagraphStyle Parent { set { El.BasedOn = new W.BasedOn { Val = value.El.StyleId }; } }
        // Levels 1 to 9 here are 0 to 8 in the file.
        public int OutlineLevel { set { PPr.OutlineLevel = new W.OutlineLevel { Val = value - 1 }; } }
        public float SpacingBefore { set { Spacing.Before = Document.Twips(value).ToString(); } }
        public float SpacingAfter { set { Spacing.After = Document.Twips(value).ToString(); } }
        public float FontSize
        {
            set
            {
                var half = ((int)Math.Round(value * 2)).ToString();
                RPr.FontSize = new W.FontSize { Val = half };
                RPr.FontSizeComplexScript = new W.FontSizeComplexScript { Val = half };
            }
        }
        public bool Bold { set { RPr.Bold = new W.Bold { Val = value }; } }
        public bool Italic { set { RPr.Italic = new W.Italic { Val = value }; } }
        public Color ForeColor { set { RPr.Color = new W.Color { Val = Document.Hex(value) }; } }
    }

    public class ParagraphStyleCollection
    {
        readonly W.Styles styles;
        internal ParagraphStyleCollection(W.Styles styles) { this.styles = styles; }

        public ParagraphStyle CreateNew()
        {
            return new ParagraphStyle(new W.Style { Type = W.StyleValues.Paragraph, CustomStyle = true });
        }

        public void Add(ParagraphStyle style) { styles.AppendChild(style.El); }

        public ParagraphStyle this[string name]
        {
            get
            {
                var el = styles.Elements<W.Style>().FirstOrDefault(s => s.Type != null && s.Type.Value == W.StyleValues.Paragraph
                    && ((s.StyleName != null && s.StyleName.Val.Value == name) || (s.StyleId != null && s.StyleId.Value == name)));
                return el == null ? null : new ParagraphStyle(el);
            }
        }
    }

    public class Document
    {
        internal readonly W.Body Body;

        internal Document(Pkg.MainDocumentPart part)
        {
            Body = part.Document.Body;
            var sp = part.StyleDefinitionsPart ?? part.AddNewPart<Pkg.StyleDefinitionsPart>();
            if (sp.Styles == null) sp.Styles = new W.Styles();
            Bookmarks = new BookmarkCollection(Body);
            Tables = new TableCollection();
            Fields = new FieldCollection(Body);
            ParagraphStyles = new ParagraphStyleCollection(sp.Styles);
        }

        public BookmarkCollection Bookmarks { get; private set; }
        public TableCollection Tables { get; private set; }
        public FieldCollection Fields { get; private set; }
        public ParagraphStyleCollection ParagraphStyles { get; private set; }

        // Document units (1/300 inch) to twentieths of a point.
        internal static int Twips(float units) { return (int)Math.Round(units * 4.8f); }
        internal static string Hex(Color c) { return string.Format("{0:X2}{1:X2}{2:X2}", c.R, c.G, c.B); }

        // Each line break (CR LF, CR or LF) starts a new paragraph with the same paragraph properties.
        public void InsertText(DocumentPosition pos, string text)
        {
            var lines = text.Replace("\r\n", "\n").Replace('\r', '\n').Split('\n');
            for (int i = 0; i < lines.Length; i++)
            {
                if (i > 0) pos.Set(Split(pos), null);
                if (lines[i].Length == 0) continue;
                var run = new W.Run();
                var parts = lines[i].Split('\t');
                for (int k = 0; k < parts.Length; k++)
                {
                    if (k > 0) run.AppendChild(new W.TabChar());
                    if (parts[k].Length > 0) run.AppendChild(new W.Text(parts[k]) { Space = SpaceProcessingModeValues.Preserve });
                }
                if (pos.After != null) pos.After.InsertAfterSelf(run);
                else if (pos.Para.ParagraphProperties != null) pos.Para.ParagraphProperties.InsertAfterSelf(run);
                else pos.Para.PrependChild(run);
                pos.Set(pos.Para, run);
            }
        }

        // Moves what follows the position into a new paragraph after it, and returns that paragraph.
        internal static W.Paragraph Split(DocumentPosition pos)
        {
            var p = pos.Paragraph;
            var np = new W.Paragraph();
            if (p.ParagraphProperties != null) np.AppendChild(p.ParagraphProperties.CloneNode(true));
            var e = pos.After == null ? FirstContent(p) : pos.After.NextSibling();
            while (e != null)
            {
                var next = e.NextSibling();
                e.Remove();
                np.AppendChild(e);
                e = next;
            }
            p.InsertAfterSelf(np);
            return np;
        }

        static OpenXmlElement FirstContent(W.Paragraph p)
        {
            return p.ChildElements.FirstOrDefault(c => !(c is W.ParagraphProperties));
        }

        internal static string Text(W.Paragraph p)
        {
            return string.Concat(p.Descendants().Select(e => e is W.Text ? ((W.Text)e).Text : e is W.TabChar ? "\t" : ""));
        }

        static List<int> Find(string text, string what, SearchOptions options)
        {
            var found = new List<int>();
            for (int i = text.IndexOf(what, StringComparison.OrdinalIgnoreCase); i >= 0 && what.Length > 0;
                 i = text.IndexOf(what, i + what.Length, StringComparison.OrdinalIgnoreCase))
            {
                if ((options & SearchOptions.WholeWord) != 0 &&
                    ((i > 0 && IsWordChar(text[i - 1])) || (i + what.Length < text.Length && IsWordChar(text[i + what.Length]))))
                    continue;
                found.Add(i);
            }
            return found;
        }

        static bool IsWordChar(char c) { return char.IsLetterOrDigit(c) || c == '_'; }

        // Matches are looked for inside each run's text, case-insensitively.
        public void ReplaceAll(string searchString, string replaceString, SearchOptions options)
        {
            foreach (var t in Body.Descendants<W.Text>())
            {
                var hits = Find(t.Text, searchString, options);
                if (hits.Count == 0) continue;
                var s = t.Text;
                for (int k = hits.Count - 1; k >= 0; k--) s = s.Substring(0, hits[k]) + replaceString + s.Substring(hits[k] + searchString.Length);
                t.Text = s;
                t.Space = SpaceProcessingModeValues.Preserve;
            }
        }

        // Each match is given as the range of the paragraph holding it.
        public DocumentRange[] FindAll(string searchString, SearchOptions options)
        {
            var list = new List<DocumentRange>();
            foreach (var p in Body.Descendants<W.Paragraph>())
                foreach (var i in Find(Text(p), searchString, options))
                    list.Add(new DocumentRange(new DocumentPosition(p, null), new DocumentPosition(p, p.LastChild)));
            return list.ToArray();
        }

        public ParagraphProperties BeginUpdateParagraphs(DocumentRange range)
        {
            var all = Body.Descendants<W.Paragraph>().ToList();
            int a = all.IndexOf(range.Start.Paragraph), b = all.IndexOf(range.End.Paragraph);
            return new ParagraphProperties(all.GetRange(a, b - a + 1));
        }

        public void EndUpdateParagraphs(ParagraphProperties properties) { }

        // Removes the range; when it spans paragraphs, the first paragraph's remaining start joins the
        // last paragraph, which keeps its own properties (as when a paragraph mark is deleted).
        public void Delete(DocumentRange range)
        {
            W.Paragraph ps = range.Start.Paragraph, pe = range.End.Paragraph;
            if (ps == pe)
            {
                RemoveBetween(ps, range.Start.After, range.End.After);
                return;
            }
            RemoveBetween(ps, range.Start.After, ps.LastChild);
            RemoveBetween(pe, null, range.End.After);
            OpenXmlElement ts = Top(ps), te = Top(pe);
            while (ts.NextSibling() != te) ts.NextSibling().Remove();
            OpenXmlElement at = pe.ParagraphProperties;
            foreach (var e in ps.ChildElements.Where(c => !(c is W.ParagraphProperties)).ToList())
            {
                e.Remove();
                if (at == null) pe.PrependChild(e); else at.InsertAfterSelf(e);
                at = e;
            }
            ps.Remove();
        }

        static OpenXmlElement Top(OpenXmlElement e)
        {
            while (!(e.Parent is W.Body)) e = e.Parent;
            return e;
        }

        // Removes the children of p after `after` (from its start when null) up to and including `last`.
        static void RemoveBetween(W.Paragraph p, OpenXmlElement after, OpenXmlElement last)
        {
            if (last == null || last is W.ParagraphProperties || last == after) return;
            var e = after == null ? FirstContent(p) : after.NextSibling();
            while (e != null)
            {
                var next = e.NextSibling();
                e.Remove();
                if (e == last) break;
                e = next;
            }
        }
    }
}
