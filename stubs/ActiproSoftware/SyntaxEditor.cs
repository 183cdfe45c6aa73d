// SyntaxEditor stand-in: stands in for the ActiproSoftware SyntaxEditor control, a commercial
// WinForms code editor that no registry serves. A plain text editor (a rich text box) that shows
// its Document's text coloured by the document's language, with a margin of line numbers and
// changed-line marks; only the members the suite calls.
using System;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace ActiproSoftware.SyntaxEditor
{
    /// <summary>
    /// How the editor is split into views; it shows one view.
    /// </summary>
    public enum SyntaxEditorSplitType
    {
        None
    }

    /// <summary>
    /// The colours the editor paints with.
    /// </summary>
    public sealed class SyntaxEditorRenderer
    {
        public SyntaxEditorRenderer()
        {
            this.LineModificationMarkingUnsavedColor = Color.Yellow;
            this.LineModificationMarkingSavedColor = Color.Green;
        }

        /// <summary>The mark of a line changed since the text was set.</summary>
        public Color LineModificationMarkingUnsavedColor { get; set; }

        /// <summary>The mark of a line changed before and kept when the text was set again.</summary>
        public Color LineModificationMarkingSavedColor { get; set; }
    }

    /// <summary>
    /// Edits the text of a Document. Text is the document's text; TextChanged is raised when it
    /// changes, by typing or from code. OnDocumentChanged runs when another document is attached.
    /// </summary>
    public class SyntaxEditor : Control
    {
        private readonly RichTextBox _TextBox;
        private readonly Panel _Margin;
        private readonly SyntaxEditorRenderer _RendererResolved = new SyntaxEditorRenderer();
        private Document _Document;
        private bool _Updating;
        private bool _Editing;

        public SyntaxEditor()
        {
            _Margin = new Panel { Dock = DockStyle.Left, Width = 44, Visible = false, BackColor = SystemColors.Control };
            _Margin.Paint += this.PaintMargin;
            _TextBox = new RichTextBox { Dock = DockStyle.Fill, BorderStyle = BorderStyle.None, AcceptsTab = true, WordWrap = false, DetectUrls = false };
            _TextBox.TextChanged += this.TextBoxChanged;
            _TextBox.VScroll += (sender, e) => _Margin.Invalidate();
            this.Controls.Add(_Margin);
            this.Controls.Add(_TextBox);
            _TextBox.BringToFront();
            this.Attach(new Document());
        }

        public Document Document
        {
            get { return _Document; }
            set
            {
                this.Attach(value ?? new Document());
                this.OnDocumentChanged(EventArgs.Empty);
            }
        }

        public override string Text
        {
            get { return _Document == null ? "" : _Document.Text; }
            set { _Document.Text = value; }
        }

        public SyntaxEditorRenderer RendererResolved
        {
            get { return _RendererResolved; }
        }

        /// <summary>
        /// True to show the margin with line numbers (and the changed-line marks).
        /// </summary>
        public bool LineNumberMarginVisible
        {
            get { return _Margin.Visible; }
            set { _Margin.Visible = value; }
        }

        public SyntaxEditorSplitType SplitType { get; set; }

        /// <summary>
        /// Runs when another document is attached.
        /// </summary>
        protected virtual void OnDocumentChanged(EventArgs e)
        {
            this.Highlight();
        }

        private void Attach(Document document)
        {
            if (_Document != null)
            {
                _Document.TextChanged -= this.DocumentTextChanged;
                _Document.LanguageChanged -= this.DocumentLanguageChanged;
            }
            _Document = document;
            _Document.TextChanged += this.DocumentTextChanged;
            _Document.LanguageChanged += this.DocumentLanguageChanged;
            this.DocumentTextChanged(document, EventArgs.Empty);
        }

        private void TextBoxChanged(object sender, EventArgs e)
        {
            if (!_Updating)
            {
                _Editing = true;
                _Document.SetText(_TextBox.Text, true);
                _Editing = false;
            }
        }

        private void DocumentTextChanged(object sender, EventArgs e)
        {
            if (!_Editing)
            {
                _Updating = true;
                _TextBox.Text = _Document.Text;
                _Updating = false;
            }
            this.Highlight();
            this.OnTextChanged(EventArgs.Empty);
        }

        private void DocumentLanguageChanged(object sender, EventArgs e)
        {
            this.Highlight();
        }

        /// <summary>
        /// Colours the text as the document's language tells, keeping the selection.
        /// </summary>
        private void Highlight()
        {
            _Updating = true;
            int start = _TextBox.SelectionStart;
            int length = _TextBox.SelectionLength;
            _TextBox.SelectAll();
            _TextBox.SelectionColor = this.ForeColor;
            if (_Document.Highlighting != null)
            {
                foreach (Match match in _Document.Highlighting.Matches(_TextBox.Text))
                {
                    for (int n = 0; n < _Document.Colors.Count; n++)
                    {
                        if (match.Groups["s" + n].Success)
                        {
                            _TextBox.Select(match.Index, match.Length);
                            _TextBox.SelectionColor = _Document.Colors[n];
                            break;
                        }
                    }
                }
            }
            _TextBox.Select(start, length);
            _Updating = false;
            _Margin.Invalidate();
        }

        /// <summary>
        /// Paints the number of each line in view and, when the document marks changes, a bar in
        /// the unsaved or saved colour beside each changed line.
        /// </summary>
        private void PaintMargin(object sender, PaintEventArgs e)
        {
            int height = _TextBox.Font.Height;
            int count = Math.Max(1, _TextBox.Lines.Length);
            for (int line = 0; line < count; line++)
            {
                int index = _TextBox.GetFirstCharIndexFromLine(line);
                int y = _TextBox.GetPositionFromCharIndex(index).Y;
                if (y > _Margin.Height)
                {
                    break;
                }
                if (y + height < 0)
                {
                    continue;
                }
                TextRenderer.DrawText(e.Graphics, (line + 1).ToString(), _TextBox.Font, new Rectangle(0, y, _Margin.Width - 6, height), SystemColors.GrayText, TextFormatFlags.Right);
                LineMark mark = _Document.LineModificationMarkingEnabled ? _Document.Mark(line) : LineMark.None;
                if (mark != LineMark.None)
                {
                    using (var brush = new SolidBrush(mark == LineMark.Unsaved ? _RendererResolved.LineModificationMarkingUnsavedColor : _RendererResolved.LineModificationMarkingSavedColor))
                    {
                        e.Graphics.FillRectangle(brush, _Margin.Width - 4, y, 4, height);
                    }
                }
            }
        }
    }
}
