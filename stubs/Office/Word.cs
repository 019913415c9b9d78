/*
 * Stand-in for Microsoft Word through Office interop (Microsoft.Office.Interop.Word), which needs
 * Word and COM. The members the code calls: an application holding documents and a selection (the
 * cursor); text typed at the cursor, tables and inline pictures; documents opened from and saved as
 * real .docx files through the DocumentFormat.OpenXml package.
 * A document here is a list of paragraphs and tables. There is no page layout: each paragraph is one
 * line, each table row is one line, and a page holds LinesPerPage lines. The cursor rests in a
 * paragraph; an inline picture is one character of its paragraph (ChrW(1), as in Word's Range.Text).
 * New Application() or CreateObject("Word.Application") makes one.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using W = DocumentFormat.OpenXml.Wordprocessing;
using DW = DocumentFormat.OpenXml.Drawing.Wordprocessing;
using A = DocumentFormat.OpenXml.Drawing;
using PIC = DocumentFormat.OpenXml.Drawing.Pictures;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Document keeps paragraphs and tables in Blocks and the picture bytes in Pictures. The order
    /// of Pictures must match the order of the picture characters in the paragraphs, because
    /// InsertPicture and Write pair them by counting. Selection is a block index and a character
    /// offset into Blocks. A Range carries either fixed text, a selection or a table cell. Table
    /// wraps the document's own array, so cell text set through it changes the document. Load and
    /// Write turn Blocks into .docx and back.
    /// </summary>
    public enum WdUnits { wdCharacter = 1, wdLine = 5, wdStory = 6 }
    public enum WdGoToItem { wdGoToPage = 1, wdGoToLine = 3 }
    public enum WdGoToDirection { wdGoToAbsolute = 1, wdGoToRelative = 2 }
    public enum WdInformation { wdActiveEndPageNumber = 3, wdFirstCharacterColumnNumber = 9, wdFirstCharacterLineNumber = 10 }

    [ComVisible(true), ProgId("Word.Application")]
    public class Application
    {
        public Application() { Documents = new Documents(this); }
        public bool Visible { get; set; }
        public Documents Documents { get; }
        public Document ActiveDocument { get; internal set; }
        /// <summary>The cursor of the active document.</summary>
        public Selection Selection => ActiveDocument?.Selection ?? throw new COMException("No document is open.");
        /// <summary>
        /// Every document is closed without asking about unsaved changes, and Document.Close
        /// behaves the same way. Word's Quit and Close prompt to save changes unless told
        /// otherwise.
        /// </summary>
        public void Quit() => Documents.Close();
    }

    public class Documents
    {
        readonly Application app;
        internal readonly List<Document> List = new List<Document>();
        internal Documents(Application app) { this.app = app; }
        public int Count => List.Count;

        /// <summary>A new document, empty or holding the content of the template file.</summary>
        public Document Add(object Template = null)
        {
            var doc = new Document(app);
            if (Template != null) doc.Load((string)Template);
            return Activate(doc);
        }

        public Document Open(object FileName, object ConfirmConversions = null, object ReadOnly = null)
        {
            var doc = new Document(app) { FullName = Path.GetFullPath((string)FileName), ReadOnly = ReadOnly != null && Convert.ToBoolean(ReadOnly) };
            doc.Load(doc.FullName);
            return Activate(doc);
        }

        /// <summary>Closes every document without saving.</summary>
        public void Close() { foreach (var d in List.ToList()) d.Close(); }

        Document Activate(Document doc) { List.Add(doc); app.ActiveDocument = doc; return doc; }
    }

    public class Document
    {
        public const int LinesPerPage = 40;
        readonly Application app;
        /// <summary>Each block is a paragraph (StringBuilder) or a table (string[,]).</summary>
        internal readonly List<object> Blocks = new List<object> { new StringBuilder() };
        /// <summary>The inline pictures in document order (image bytes and file extension).</summary>
        internal readonly List<(byte[] data, string ext)> Pictures = new List<(byte[], string)>();

        internal Document(Application app) { this.app = app; Selection = new Selection(this); Tables = new Tables(this); }
        public string FullName { get; internal set; }
        public bool ReadOnly { get; internal set; }
        internal Selection Selection { get; }
        public Tables Tables { get; }
        /// <summary>All text: paragraphs end with \r; table cells end with \r\a.</summary>
        public Range Content => new Range(string.Concat(Blocks.Select(b => b is StringBuilder p ? p + "\r" : TableText((string[,])b))));

        public void Save()
        {
            // For a document that has never been saved, Word's Save asks for a file name instead
            // of failing.
            if (FullName == null) throw new COMException("The document has never been saved: use SaveAs.");
            if (ReadOnly) throw new COMException("The document is read-only: use SaveAs.");
            Write(FullName);
        }

        public void SaveAs(object FileName)
        {
            Write(Path.GetFullPath((string)FileName));
            FullName = Path.GetFullPath((string)FileName);
            ReadOnly = false;
        }

        public void Close()
        {
            app.Documents.List.Remove(this);
            if (app.ActiveDocument == this) app.ActiveDocument = app.Documents.List.LastOrDefault();
        }

        static string TableText(string[,] t)
        {
            var sb = new StringBuilder();
            for (int r = 0; r < t.GetLength(0); r++)
            {
                for (int c = 0; c < t.GetLength(1); c++) sb.Append(t[r, c]).Append("\r\a");
                sb.Append("\r\a");
            }
            return sb.ToString();
        }

        /// <summary>Line number (from 1) of the first line of each block.</summary>
        internal int FirstLine(int block) => 1 + Blocks.Take(block).Sum(b => b is string[,] t ? t.GetLength(0) : 1);

        /// <summary>The paragraph at or after the given line (the last one past the end).</summary>
        internal int BlockOfLine(int line)
        {
            for (int i = 0; i < Blocks.Count; i++)
                if (Blocks[i] is StringBuilder && FirstLine(i) >= line) return i;
            return Blocks.FindLastIndex(b => b is StringBuilder);
        }

        /// <summary>
        /// Only the text, tab characters and embedded pictures of paragraphs are read, and table
        /// cells keep only the text of their paragraphs. Styles and other formatting are dropped,
        /// so a document opened and saved again here loses what Word would keep.
        /// </summary>
        internal void Load(string path)
        {
            Blocks.Clear();
            Pictures.Clear();
            using (var doc = WordprocessingDocument.Open(path, false))
            {
                foreach (var el in doc.MainDocumentPart.Document.Body.ChildElements)
                {
                    if (el is W.Paragraph para) Blocks.Add(ReadParagraph(doc.MainDocumentPart, para));
                    else if (el is W.Table table)
                    {
                        var rows = table.Elements<W.TableRow>().Select(r => r.Elements<W.TableCell>().Select(c => string.Join("\r", c.Elements<W.Paragraph>().Select(p => p.InnerText))).ToList()).ToList();
                        var t = new string[rows.Count, rows.Count == 0 ? 0 : rows.Max(r => r.Count)];
                        for (int r = 0; r < rows.Count; r++) for (int c = 0; c < rows[r].Count; c++) t[r, c] = rows[r][c];
                        Blocks.Add(t);
                    }
                }
            }
            if (!(Blocks.LastOrDefault() is StringBuilder)) Blocks.Add(new StringBuilder());
            Selection.Block = 0;
            Selection.Offset = 0;
            Selection.Block = BlockOfLine(1);
        }

        StringBuilder ReadParagraph(MainDocumentPart main, W.Paragraph para)
        {
            var sb = new StringBuilder();
            foreach (var run in para.Descendants<W.Run>())
            {
                foreach (var child in run.ChildElements)
                {
                    if (child is W.Text text) sb.Append(text.Text);
                    else if (child is W.TabChar) sb.Append('\t');
                    else if (child is W.Drawing drawing)
                    {
                        var blip = drawing.Descendants<A.Blip>().FirstOrDefault();
                        if (blip?.Embed?.Value == null) continue;
                        var part = (ImagePart)main.GetPartById(blip.Embed.Value);
                        using (var s = part.GetStream())
                        using (var ms = new MemoryStream()) { s.CopyTo(ms); Pictures.Add((ms.ToArray(), Path.GetExtension(part.Uri.OriginalString))); }
                        sb.Append('\u0001');
                    }
                }
            }
            return sb;
        }

        void Write(string path)
        {
            using (var doc = WordprocessingDocument.Create(path, WordprocessingDocumentType.Document))
            {
                var main = doc.AddMainDocumentPart();
                var body = new W.Body();
                int picture = 0;
                foreach (var block in Blocks)
                {
                    if (block is StringBuilder p) body.Append(WriteParagraph(main, p.ToString(), ref picture));
                    else
                    {
                        var t = (string[,])block;
                        var table = new W.Table(new W.TableProperties(new W.TableBorders(
                            new W.TopBorder { Val = W.BorderValues.Single, Size = 4 }, new W.BottomBorder { Val = W.BorderValues.Single, Size = 4 },
                            new W.LeftBorder { Val = W.BorderValues.Single, Size = 4 }, new W.RightBorder { Val = W.BorderValues.Single, Size = 4 },
                            new W.InsideHorizontalBorder { Val = W.BorderValues.Single, Size = 4 }, new W.InsideVerticalBorder { Val = W.BorderValues.Single, Size = 4 })));
                        for (int r = 0; r < t.GetLength(0); r++)
                        {
                            var row = new W.TableRow();
                            for (int c = 0; c < t.GetLength(1); c++)
                                row.Append(new W.TableCell((t[r, c] ?? "").Split('\r').Select(s => new W.Paragraph(new W.Run(new W.Text(s) { Space = SpaceProcessingModeValues.Preserve })))));
                            table.Append(row);
                        }
                        body.Append(table);
                    }
                }
                main.Document = new W.Document(body);
                main.Document.Save();
            }
        }

        W.Paragraph WriteParagraph(MainDocumentPart main, string text, ref int picture)
        {
            var para = new W.Paragraph();
            foreach (var piece in System.Text.RegularExpressions.Regex.Split(text, "(\u0001)"))
            {
                if (piece == "") continue;
                if (piece != "\u0001") { para.Append(new W.Run(new W.Text(piece) { Space = SpaceProcessingModeValues.Preserve })); continue; }
                var (data, ext) = Pictures[picture++];
                var part = main.AddImagePart(ext.ToLowerInvariant() == ".png" ? ImagePartType.Png : ext.ToLowerInvariant() == ".gif" ? ImagePartType.Gif : ext.ToLowerInvariant() == ".bmp" ? ImagePartType.Bmp : ImagePartType.Jpeg);
                using (var ms = new MemoryStream(data)) part.FeedData(ms);
                long cx, cy;
                using (var ms = new MemoryStream(data))
                using (var img = System.Drawing.Image.FromStream(ms)) { cx = img.Width * 9525L; cy = img.Height * 9525L; } // 96 dpi pixels in EMU
                uint id = (uint)picture;
                para.Append(new W.Run(new W.Drawing(new DW.Inline(
                    new DW.Extent { Cx = cx, Cy = cy },
                    new DW.DocProperties { Id = id, Name = "Picture " + id },
                    new A.Graphic(new A.GraphicData(new PIC.Picture(
                        new PIC.NonVisualPictureProperties(new PIC.NonVisualDrawingProperties { Id = id, Name = "Picture " + id }, new PIC.NonVisualPictureDrawingProperties()),
                        new PIC.BlipFill(new A.Blip { Embed = main.GetIdOfPart(part) }, new A.Stretch(new A.FillRectangle())),
                        new PIC.ShapeProperties(new A.Transform2D(new A.Offset { X = 0, Y = 0 }, new A.Extents { Cx = cx, Cy = cy }), new A.PresetGeometry { Preset = A.ShapeTypeValues.Rectangle })))
                    { Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture" }))
                { DistanceFromTop = 0, DistanceFromBottom = 0, DistanceFromLeft = 0, DistanceFromRight = 0 })));
            }
            return para;
        }
    }

    /// <summary>The cursor: a paragraph and a character offset in it.</summary>
    public class Selection
    {
        readonly Document doc;
        internal int Block, Offset;
        internal Selection(Document doc) { this.doc = doc; }
        StringBuilder Para => (StringBuilder)doc.Blocks[Block];
        int Line => doc.FirstLine(Block);

        public Range Range => new Range(this);
        public InlineShapes InlineShapes => new InlineShapes(this);

        /// <summary>Inserts text at the cursor, which moves past it; \r, \n or \r\n start a new paragraph.</summary>
        public void TypeText(string Text)
        {
            var parts = (Text ?? "").Replace("\r\n", "\r").Replace('\n', '\r').Split('\r');
            for (int i = 0; i < parts.Length; i++)
            {
                if (i > 0) Split();
                Para.Insert(Offset, parts[i]);
                Offset += parts[i].Length;
            }
        }

        /// <summary>Ends the paragraph at the cursor; the cursor goes to the start of the rest.</summary>
        internal void Split()
        {
            var rest = Para.ToString(Offset, Para.Length - Offset);
            Para.Length = Offset;
            doc.Blocks.Insert(Block + 1, new StringBuilder(rest));
            Block++;
            Offset = 0;
        }

        internal void InsertPicture((byte[], string) picture)
        {
            int before = Enumerable.Range(0, Block).Sum(b => doc.Blocks[b] is StringBuilder p ? p.ToString().Count(ch => ch == '\u0001') : 0)
                         + Para.ToString(0, Offset).Count(ch => ch == '\u0001');
            doc.Pictures.Insert(before, picture);
            Para.Insert(Offset, '\u0001');
            Offset++;
        }

        public object Information(WdInformation Type)
        {
            switch (Type)
            {
                case WdInformation.wdActiveEndPageNumber: return (Line - 1) / Document.LinesPerPage + 1;
                case WdInformation.wdFirstCharacterLineNumber: return (Line - 1) % Document.LinesPerPage + 1;
                case WdInformation.wdFirstCharacterColumnNumber: return Offset + 1;
                default: throw new ArgumentException("Unknown information type " + Type);
            }
        }

        /// <summary>To the start of a page or line, given absolutely or relative to the cursor's line.</summary>
        public object GoTo(object What = null, object Which = null, object Count = null)
        {
            var what = (WdGoToItem)Convert.ToInt32(What ?? WdGoToItem.wdGoToPage);
            var which = (WdGoToDirection)Convert.ToInt32(Which ?? WdGoToDirection.wdGoToAbsolute);
            int count = Convert.ToInt32(Count ?? 1);
            int line = what == WdGoToItem.wdGoToPage ? (which == WdGoToDirection.wdGoToRelative ? (int)Information(WdInformation.wdActiveEndPageNumber) - 1 + count : count - 1) * Document.LinesPerPage + 1
                                                     : which == WdGoToDirection.wdGoToRelative ? Line + count : count;
            Block = doc.BlockOfLine(Math.Max(1, line));
            Offset = 0;
            return Range;
        }

        /// <summary>
        /// Unit is ignored here. MoveLeft and MoveRight always step by characters, and MoveUp and
        /// MoveDown by paragraphs. All four pass over tables, where Word would move by the given
        /// unit and into table cells.
        /// </summary>
        public int MoveLeft(object Unit = null, object Count = null) => Move(-Convert.ToInt32(Count ?? 1));
        public int MoveRight(object Unit = null, object Count = null) => Move(Convert.ToInt32(Count ?? 1));
        public int MoveUp(object Unit = null, object Count = null) => MoveLines(-Convert.ToInt32(Count ?? 1));
        public int MoveDown(object Unit = null, object Count = null) => MoveLines(Convert.ToInt32(Count ?? 1));

        /// <summary>To the end of the line, or of the document for wdStory.</summary>
        public int EndKey(object Unit = null)
        {
            if (Convert.ToInt32(Unit ?? WdUnits.wdLine) == (int)WdUnits.wdStory) Block = doc.Blocks.FindLastIndex(b => b is StringBuilder);
            Offset = Para.Length;
            // This always returns 0, where Word's EndKey returns the number of characters the
            // selection moved.
            return 0;
        }

        int Paragraph(int from, int step)
        {
            for (int b = from + step; b >= 0 && b < doc.Blocks.Count; b += step) if (doc.Blocks[b] is StringBuilder) return b;
            return -1;
        }

        /// <summary>Character by character; a paragraph mark counts as one. Returns the count moved.</summary>
        int Move(int n)
        {
            int moved = 0;
            for (; moved < Math.Abs(n); moved++)
            {
                if (n < 0 && Offset > 0) Offset--;
                else if (n > 0 && Offset < Para.Length) Offset++;
                else
                {
                    int b = Paragraph(Block, Math.Sign(n));
                    if (b < 0) break;
                    Block = b;
                    Offset = n < 0 ? Para.Length : 0;
                }
            }
            return moved;
        }

        /// <summary>Paragraph by paragraph (tables skipped), keeping the column where the line allows.</summary>
        int MoveLines(int n)
        {
            int moved = 0;
            for (; moved < Math.Abs(n); moved++)
            {
                int b = Paragraph(Block, Math.Sign(n));
                if (b < 0) break;
                Block = b;
            }
            Offset = Math.Min(Offset, Para.Length);
            return moved;
        }
    }

    public class Range
    {
        readonly string text;
        internal readonly Selection At;
        internal readonly Cell Of;
        internal Range(string text) { this.text = text; }
        internal Range(Selection at) { At = at; }
        internal Range(Cell of) { Of = of; }

        public string Text
        {
            get => Of != null ? Of.Table.Data[Of.Row, Of.Column] + "\r\a" : text ?? "";
            // Setting Text on a selection or document range throws here, where Word would replace
            // that range's contents.
            set
            {
                if (Of == null) throw new NotSupportedException("Only a table cell's text is set here; type text with Selection.TypeText.");
                Of.Table.Data[Of.Row, Of.Column] = value;
            }
        }
    }

    public class InlineShapes
    {
        readonly Selection at;
        internal InlineShapes(Selection at) { this.at = at; }

        /// <summary>Puts the picture file at the cursor.</summary>
        public object AddPicture(string FileName, object LinkToFile = null, object SaveWithDocument = null, object Range = null)
        {
            var target = (Range as Microsoft.Office.Interop.Word.Range)?.At ?? at;
            target.InsertPicture((File.ReadAllBytes(FileName), Path.GetExtension(FileName)));
            // This returns null, where Word returns the new InlineShape. LinkToFile and
            // SaveWithDocument are ignored, so the picture is always embedded.
            return null;
        }
    }

    public class Tables
    {
        readonly Document doc;
        internal Tables(Document doc) { this.doc = doc; }
        public int Count => doc.Blocks.Count(b => b is string[,]);
        /// <summary>Tables are numbered from 1.</summary>
        public Table this[int Index] => new Table(doc.Blocks.Where(b => b is string[,]).Cast<string[,]>().ElementAt(Index - 1));

        /// <summary>
        /// An empty table of the given size before the cursor's paragraph (split at the cursor when
        /// the cursor is inside it); the cursor goes to the start of the paragraph after the table.
        /// </summary>
        public Table Add(Range Range, int NumRows, int NumColumns, object DefaultTableBehavior = null, object AutoFitBehavior = null)
        {
            var at = Range.At ?? throw new NotSupportedException("A table is added at the selection's range.");
            if (at.Offset > 0) at.Split();
            var data = new string[NumRows, NumColumns];
            for (int r = 0; r < NumRows; r++) for (int c = 0; c < NumColumns; c++) data[r, c] = "";
            doc.Blocks.Insert(at.Block, data);
            at.Block++;
            return new Table(data);
        }
    }

    public class Table
    {
        internal readonly string[,] Data;
        internal Table(string[,] data) { Data = data; }
        /// <summary>Cells are numbered from 1.</summary>
        public Cell Cell(int Row, int Column) => new Cell(this, Row - 1, Column - 1);
    }

    public class Cell
    {
        internal readonly Table Table;
        internal readonly int Row, Column;
        internal Cell(Table table, int row, int column) { Table = table; Row = row; Column = column; }
        public Range Range => new Range(this);
    }
}
