// SyntaxEditor stand-in: stands in for the document of the ActiproSoftware SyntaxEditor control
// (see SyntaxEditor.cs): the text, which of its lines changed, and the language that colours it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace ActiproSoftware.SyntaxEditor
{
    /// <summary>
    /// How a line is marked: unchanged, changed since the text was last set from code (unsaved),
    /// or changed before and kept when the text was set again (saved).
    /// </summary>
    internal enum LineMark
    {
        None,
        Unsaved,
        Saved
    }

    /// <summary>
    /// The text an editor shows. Text set from code is the saved state that changed lines are
    /// compared with; the language, loaded from an XML definition, tells what to colour.
    /// </summary>
    public class Document
    {
        private string _Text = "";
        private string[] _Baseline = new string[0];
        private HashSet<int> _Saved = new HashSet<int>();

        internal event EventHandler TextChanged;

        internal event EventHandler LanguageChanged;

        /// <summary>
        /// Matches what the language colours; the group sN is coloured Colors[N]. Null before a
        /// language is loaded.
        /// </summary>
        internal Regex Highlighting { get; private set; }

        internal List<Color> Colors { get; private set; }

        /// <summary>
        /// True to mark changed lines in the editor's margin.
        /// </summary>
        public bool LineModificationMarkingEnabled { get; set; }

        public string Text
        {
            get { return _Text; }
            set { this.SetText(value ?? "", false); }
        }

        /// <summary>
        /// Sets the text: edited for a change made in the editor, else from code, which makes the
        /// text the saved state (lines changed before and kept by it are then marked saved).
        /// </summary>
        internal void SetText(string text, bool edited)
        {
            if (!edited)
            {
                string[] lines = Lines(text);
                string[] current = Lines(_Text);
                var saved = new HashSet<int>();
                for (int i = 0; i < lines.Length && i < current.Length; i++)
                {
                    if (lines[i] == current[i] && (this.Mark(i, current) != LineMark.None))
                    {
                        saved.Add(i);
                    }
                }
                _Saved = saved;
                _Baseline = lines;
            }
            if (text != _Text)
            {
                _Text = text;
                if (this.TextChanged != null)
                {
                    this.TextChanged(this, EventArgs.Empty);
                }
            }
        }

        internal LineMark Mark(int line)
        {
            return this.Mark(line, Lines(_Text));
        }

        private LineMark Mark(int line, string[] lines)
        {
            if (line < lines.Length && (line >= _Baseline.Length || lines[line] != _Baseline[line]))
            {
                return LineMark.Unsaved;
            }
            return _Saved.Contains(line) ? LineMark.Saved : LineMark.None;
        }

        private static string[] Lines(string text)
        {
            return text.Replace("\r\n", "\n").Split('\n');
        }

        /// <summary>
        /// Loads the language numbered index (from 0) among the Language elements of an XML
        /// definition. Each child colours its Color: Keywords lists words (any case) separated by
        /// white space, LineComment gives the Start of a comment to the end of the line,
        /// BlockComment its Start and End, String the Delimiter of a string (doubled inside it).
        /// </summary>
        public void LoadLanguageFromXml(Stream stream, int index)
        {
            XElement language = XDocument.Load(stream).Descendants("Language").ElementAt(index);
            var patterns = new List<string>();
            var colors = new List<Color>();
            foreach (XElement part in language.Elements())
            {
                string pattern;
                switch (part.Name.LocalName)
                {
                    case "Keywords":
                        pattern = @"\b(?:" + string.Join("|", part.Value.Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Select(Regex.Escape)) + @")\b";
                        break;
                    case "LineComment":
                        pattern = Regex.Escape((string)part.Attribute("Start")) + "[^\n]*";
                        break;
                    case "BlockComment":
                        pattern = Regex.Escape((string)part.Attribute("Start")) + ".*?(?:" + Regex.Escape((string)part.Attribute("End")) + "|$)";
                        break;
                    case "String":
                        string quote = Regex.Escape((string)part.Attribute("Delimiter"));
                        pattern = quote + "(?:[^" + quote + "]|" + quote + quote + ")*(?:" + quote + "|$)";
                        break;
                    default:
                        continue;
                }
                patterns.Add("(?<s" + colors.Count + ">" + pattern + ")");
                colors.Add(Color.FromName((string)part.Attribute("Color") ?? "Black"));
            }
            this.Colors = colors;
            this.Highlighting = new Regex(string.Join("|", patterns), RegexOptions.IgnoreCase | RegexOptions.Singleline | RegexOptions.ExplicitCapture);
            if (this.LanguageChanged != null)
            {
                this.LanguageChanged(this, EventArgs.Empty);
            }
        }
    }
}
