// Stand-in for Microsoft Word, reached by CreateObject("Word.Application") and called late-bound. There is no
// Word here: a document is its text, read from and written to the file as plain UTF-8 text (a page break is a
// form feed), so a template holding <</field/>> codes is opened, its codes found and replaced through
// Range.Find and Range.Text, and saved. Pictures and shapes are kept in lists but not drawn; there are no
// tables. Only the members the program calls are here.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;

namespace Microsoft.Office.Interop.Word
{
    [ProgId("Word.Application")]
    public class Application
    {
        public Application() { Documents = new Documents(this); Selection = new Selection(this); }
        public string Name => "Microsoft Word";
        public bool Visible { get; set; }
        public int WindowState { get; set; }
        public Documents Documents { get; }
        public Document ActiveDocument => Documents.Active ?? throw new COMException("This command is not available because no document is open.");
        public Selection Selection { get; }
        internal string Clipboard = "";

        public void Quit(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            foreach (var d in Documents.List.ToList()) d.Close(SaveChanges);
        }
    }

    public class Documents
    {
        private readonly Application app;
        private readonly List<Document> list = new List<Document>();
        internal Document Active;
        internal Documents(Application app) { this.app = app; }

        internal List<Document> List => list;

        /// <summary>A new document holding the template's text, or empty.</summary>
        public Document Add(object Template = null, object NewTemplate = null, object DocumentType = null, object Visible = null)
        {
            var doc = new Document(app, "Document" + (list.Count + 1));
            if (Template is string path && path != "") doc.Text.Append(Read(path));
            list.Add(doc);
            Active = doc;
            app.Selection.MoveTo(0);
            return doc;
        }

        internal static string Read(string path)
        {
            if (!File.Exists(path)) throw new COMException("This file could not be found. (" + path + ")");
            return File.ReadAllText(path);
        }

        internal void Closed(Document d) { list.Remove(d); if (Active == d) Active = list.LastOrDefault(); }
    }

    public class Document
    {
        internal readonly Application App;
        internal readonly StringBuilder Text = new StringBuilder();
        internal Document(Application app, string name) { App = app; Name = name; }

        internal string Name, FullName;
        public Range Content => new Range(this, 0, Text.Length);
        /// <summary>The stories of the document: here only its main text.</summary>
        public IEnumerable StoryRanges => new[] { Content };
        public Shapes Shapes { get; } = new Shapes();
        public InlineShapes InlineShapes { get; } = new InlineShapes();
        public Sections Sections => new Sections();

        public void Activate() => App.Documents.Active = this;
        public void Select() { Activate(); App.Selection.Set(0, Text.Length); }

        public void SaveAs(object FileName = null, object FileFormat = null)
        {
            var path = Convert.ToString(FileName);
            File.WriteAllText(path, Text.ToString());
            FullName = path;
            Name = Path.GetFileName(path);
        }

        public void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            // wdSaveChanges is -1 (True); False or 0 closes without saving.
            if (FullName != null && (SaveChanges is bool b ? b : SaveChanges != null && Convert.ToInt32(SaveChanges) == -1)) SaveAs(FullName);
            App.Documents.Closed(this);
        }

        /// <summary>Prints the text, a paragraph a line.</summary>
        public void PrintOut() => Printing.Print(Text.ToString().Split(new[] { "\r\n", "\r", "\n", "\f" }, StringSplitOptions.None));

        /// <summary>There is no speller; the text is left as it is.</summary>
        public void CheckSpelling() { }
    }

    public class PageSetup
    {
        // US Letter with Word's default margins, in points.
        public float PageWidth { get; set; } = 612;
        public float PageHeight { get; set; } = 792;
        public float LeftMargin { get; set; } = 90;
        public float RightMargin { get; set; } = 90;
        public float TopMargin { get; set; } = 72;
        public float BottomMargin { get; set; } = 72;
    }

    public class Section { public PageSetup PageSetup { get; } = new PageSetup(); }

    /// <summary>A document is one section.</summary>
    public class Sections
    {
        private static readonly Section Only = new Section();
        public Section this[object index] => Convert.ToInt32(index) == 1 ? Only : throw new COMException("The requested member of the collection does not exist.");
    }

    public class InlineShape
    {
        internal string FileName;
        public int Type => 3; // a picture
        public float Width { get; set; }
        public float Height { get; set; }
    }

    public class InlineShapes
    {
        private readonly List<InlineShape> list = new List<InlineShape>();
        public int Count => list.Count;
        public InlineShape this[object index] => list[Convert.ToInt32(index) - 1];
        public InlineShape AddPicture(string FileName, object LinkToFile = null, object SaveWithDocument = null, object Range = null)
        {
            if (!File.Exists(FileName)) throw new COMException("The file could not be found.");
            var s = new InlineShape { FileName = FileName };
            list.Add(s);
            return s;
        }
    }

    /// <summary>Floating shapes; a text document has none.</summary>
    public class Shapes
    {
        private readonly List<object> list = new List<object>();
        public int Count => list.Count;
        public object this[object index] => list[Convert.ToInt32(index) - 1];
    }

    public class Range
    {
        internal readonly Document Doc;
        private Find find;
        internal Range(Document doc, int start, int end) { Doc = doc; Start = start; End = end; }

        internal int Start, End;
        public Find Find => find ?? (find = new Find(this));
        /// <summary>The next story of the same kind: the main text has none.</summary>
        public Range NextStoryRange => null;

        public string Text
        {
            get => Doc.Text.ToString(Start, End - Start);
            set
            {
                Doc.Text.Remove(Start, End - Start).Insert(Start, value ?? "");
                End = Start + (value ?? "").Length;
            }
        }

        /// <summary>What Word tells of the range; 2 and 3 (the section number at its end and start) are 1.</summary>
        public object Information(int Type) => Type == 2 || Type == 3 ? (object)1 : throw new COMException("Information type " + Type + " is not available.");
    }

    public class Find
    {
        private readonly Range range;
        private bool narrowed;
        internal Find(Range range) { this.range = range; }

        public string Text { get; set; } = "";
        public bool Forward { get; set; } = true;
        public int Wrap { get; set; }
        public bool MatchWildcards { get; set; }
        public bool Found { get; private set; }

        public void ClearFormatting() { }

        /// <summary>Looks for Text in the range the first time, then after the last match to the end of the
        /// document, going on from its start when Wrap is 1 (wdFindContinue). A match becomes the range.</summary>
        public bool Execute(object FindText = null)
        {
            if (FindText is string t) Text = t;
            var regex = new Regex(MatchWildcards ? Wildcards(Text) : Regex.Escape(Text), RegexOptions.Singleline | (MatchWildcards ? RegexOptions.None : RegexOptions.IgnoreCase));
            var text = range.Doc.Text.ToString();
            Match m;
            if (!narrowed)
            {
                m = regex.Match(text.Substring(0, range.End), range.Start);
            }
            else
            {
                m = regex.Match(text, Math.Min(range.End, text.Length));
                if (!m.Success && Wrap == 1) m = regex.Match(text.Substring(0, range.Start));
            }
            Found = m.Success && (m.Length > 0 || Text == "");
            if (Found) { range.Start = m.Index; range.End = m.Index + m.Length; narrowed = true; }
            return Found;
        }

        // Word's wildcards: \x is the character x, * any text (shortest), ? one character, @ one or more of the
        // previous, [..] and {n,m} as in a regular expression, < and > the start and end of a word.
        private static string Wildcards(string pattern)
        {
            var sb = new StringBuilder();
            for (int i = 0; i < pattern.Length; i++)
            {
                char c = pattern[i];
                if (c == '\\' && i + 1 < pattern.Length) sb.Append(Regex.Escape(pattern[++i].ToString()));
                else if (c == '*') sb.Append(".*?");
                else if (c == '?') sb.Append('.');
                else if (c == '@') sb.Append('+');
                else if (c == '<') sb.Append(@"\b(?=\w)");
                else if (c == '>') sb.Append(@"\b(?<=\w)");
                else if (c == '[') { int j = pattern.IndexOf(']', i); var set = pattern.Substring(i, j - i + 1); sb.Append(set.StartsWith("[!") ? "[^" + set.Substring(2) : set); i = j; }
                else if (c == '{') { int j = pattern.IndexOf('}', i); sb.Append(pattern, i, j - i + 1); i = j; }
                else if (c == '(' || c == ')') sb.Append(c);
                else sb.Append(Regex.Escape(c.ToString()));
            }
            return sb.ToString();
        }
    }

    /// <summary>The insertion point (or selected text) in the active document.</summary>
    public class Selection
    {
        private readonly Application app;
        private int start, end;
        internal Selection(Application app) { this.app = app; }
        internal void Set(int s, int e) { start = s; end = e; }
        internal void MoveTo(int p) { start = end = p; }
        private Document Doc => app.ActiveDocument;

        private string Text => Doc.Text.ToString(start, end - start);

        /// <summary>Unit 6 (wdStory) moves to the start of the document; Extend 1 keeps the other end.</summary>
        public void HomeKey(object Unit = null, object Extend = null) { if (Convert.ToInt32(Extend ?? 0) == 1) start = 0; else MoveTo(0); }
        public void EndKey(object Unit = null, object Extend = null) { int n = Doc.Text.Length; if (Convert.ToInt32(Extend ?? 0) == 1) end = n; else MoveTo(n); }

        /// <summary>A page break (7, the default) or any other break, as a form feed.</summary>
        public void InsertBreak(object Type = null) => Insert("\f");

        public void InsertFile(string FileName, object Range = null, object ConfirmConversions = null, object Link = null, object Attachment = null) => Insert(Documents.Read(FileName));

        public void Copy() => app.Clipboard = Text;
        public void Paste() => Insert(app.Clipboard);

        private void Insert(string s)
        {
            Doc.Text.Remove(start, end - start).Insert(start, s);
            MoveTo(start + s.Length);
        }
    }
}
