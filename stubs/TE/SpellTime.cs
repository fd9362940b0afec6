// Stand-in for the SubSystems SpellTime spell checker (namespace SubSystems.ST). Checking and
// suggestions are handed to WeCantSpell.Hunspell with Debian's en_US Hunspell dictionary; the
// SpellTime dictionary names the program gives (DICT35...) map to it. The user dictionary is a
// word list kept beside the named dictionary (DICT35.d gives dict35.u).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using SubSystems.TE;
using WeCantSpell.Hunspell;

namespace SubSystems.ST
{
    public class SpellTimeBase
    {
        // the checker made last (the program reaches the shared members through it)
        public static SpellTime SpellTime { get { return SubSystems.ST.SpellTime.last; } }
    }

    public class SpellTime : SpellTimeBase
    {
        const string HunspellFolder = "/usr/share/hunspell", HunspellDictionary = "en_US";

        internal static SpellTime last;
        static string licenseKey;
        static readonly Dictionary<string, WordList> loaded = new Dictionary<string, WordList>();

        readonly WordList words;
        readonly string userPath;
        readonly HashSet<string> userWords = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        List<string> alternates = new List<string>();

        public SpellTime(string dictFile, int flags)
        {
            string path = tc.MapPath(dictFile ?? "");
            string folder = Path.GetDirectoryName(path) ?? "";
            string name = Path.GetFileNameWithoutExtension(path);
            // a Hunspell dictionary of the same name beside the file is taken first, else the system's en_US
            string dic = Path.Combine(folder, name + ".dic"), aff = Path.Combine(folder, name + ".aff");
            if (!File.Exists(dic) || !File.Exists(aff))
            {
                dic = Path.Combine(HunspellFolder, HunspellDictionary + ".dic");
                aff = Path.Combine(HunspellFolder, HunspellDictionary + ".aff");
            }
            lock (loaded)
            {
                if (!loaded.TryGetValue(dic, out words))
                {
                    words = WordList.CreateFromFiles(dic, aff);
                    loaded[dic] = words;
                }
            }
            userPath = Path.Combine(folder, name.ToLowerInvariant() + ".u");
            LoadUserWords(userPath);
            last = this;
        }

        public static void StSetLicenseKey(string key) { licenseKey = key; }

        void LoadUserWords(string path)
        {
            userWords.Clear();
            if (File.Exists(path))
                foreach (var w in File.ReadAllLines(path)) if (w.Trim().Length > 0) userWords.Add(w.Trim());
        }

        // true when the word is spelt right; result 0 then, else 1 and the suggestions are ready
        public bool SpellWord(string word, int flags, ref int result)
        {
            alternates = new List<string>();
            string w = (word ?? "").Trim();
            if (w.Length == 0 || w.Any(char.IsDigit) || userWords.Contains(w) || words.Check(w))
            {
                result = 0;
                return true;
            }
            alternates = words.Suggest(w).ToList();
            result = 1;
            return false;
        }

        // takes the next word of line from curIndex: returns its length (0 when none is left), sets
        // word, counts it in wordIndex and leaves curIndex just after it
        public int StParseLine(string line, ref string word, ref int wordIndex, ref int curIndex, int length)
        {
            line = line ?? "";
            int end = Math.Min(length, line.Length);
            int i = Math.Max(0, curIndex);
            while (i < end && !char.IsLetterOrDigit(line[i])) i++;
            int start = i;
            while (i < end && (char.IsLetterOrDigit(line[i]) || (line[i] == '\'' || line[i] == '\u2019') && i + 1 < end && char.IsLetter(line[i + 1]))) i++;
            curIndex = i;
            if (i == start) { word = ""; return 0; }
            word = line.Substring(start, i - start);
            wordIndex++;
            return word.Length;
        }

        public int StGetAlternateWordCount() { return alternates.Count; }

        public string StGetAlternateWord(int index)
        {
            return index >= 0 && index < alternates.Count ? alternates[index] : "";
        }

        public void ToUserDict(string word)
        {
            if (string.IsNullOrWhiteSpace(word) || !userWords.Add(word.Trim())) return;
            try { File.AppendAllText(userPath, word.Trim() + Environment.NewLine); }
            catch (IOException) { }
            catch (UnauthorizedAccessException) { }
        }

        // reloads the user dictionary from its file (or from the one named)
        public void StResetUserDict(string userDictFile, string notKept)
        {
            LoadUserWords(string.IsNullOrEmpty(userDictFile) ? userPath : tc.MapPath(userDictFile));
        }

        // the editor's own spell check: each wrong word is selected and offered for change
        internal static bool CheckEditor(tc editor, SpellTime st)
        {
            st = st ?? last;
            if (st == null) return false;
            var fields = new tc.StrTerField();
            editor.GetTerFields(ref fields);
            var ignored = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            for (int line = 0; line < fields.TotalLines; line++)
            {
                string text = "";
                int[] fmt = null;
                editor.TerGetLine(line, ref text, ref fmt);
                string word = "";
                int wordIndex = 0, cur = 0, result = 0;
                while (st.StParseLine(text, ref word, ref wordIndex, ref cur, text.Length) > 0)
                {
                    if (ignored.Contains(word) || st.SpellWord(word, 0, ref result)) continue;
                    int start = editor.TerRowColToAbs(line, cur - word.Length);
                    editor.TerSearchReplace2(word, "", TerConst.TER_REPL_SEARCH | TerConst.TER_REPL_SELECT, start, TerConst.TER_REPL_IGNORE_END_POS);
                    string change;
                    var answer = Ask(editor, word, st.alternates, out change);
                    if (answer == DialogResult.Cancel) return true;
                    if (answer == DialogResult.Ignore) ignored.Add(word);
                    else if (answer == DialogResult.Retry) st.ToUserDict(word.ToLowerInvariant());
                    else if (answer == DialogResult.OK && change.Length > 0)
                    {
                        editor.TerSearchReplace2("", change, TerConst.TER_REPL_REPLACE, start, start + word.Length - 1);
                        editor.TerGetLine(line, ref text, ref fmt);
                        cur += change.Length - word.Length;
                    }
                }
            }
            editor.DeselectTerText(true);
            MessageBox.Show("The spell check is complete.", "Spelling");
            return true;
        }

        static DialogResult Ask(Control owner, string word, List<string> suggestions, out string change)
        {
            using (var form = new Form { Text = "Spelling", FormBorderStyle = FormBorderStyle.FixedDialog, ClientSize = new Size(360, 200), StartPosition = FormStartPosition.CenterParent, MinimizeBox = false, MaximizeBox = false })
            {
                var label = new Label { Text = "Not in dictionary: " + word, Location = new Point(10, 10), AutoSize = true };
                var box = new TextBox { Text = suggestions.FirstOrDefault() ?? word, Location = new Point(10, 35), Width = 230 };
                var list = new ListBox { Location = new Point(10, 62), Size = new Size(230, 128) };
                list.Items.AddRange(suggestions.Cast<object>().ToArray());
                list.SelectedIndexChanged += (s, e) => { if (list.SelectedItem != null) box.Text = list.SelectedItem.ToString(); };
                Func<string, DialogResult, int, Button> button = (text, result, top) =>
                    new Button { Text = text, DialogResult = result, Location = new Point(255, top), Width = 95 };
                var changeButton = button("Change", DialogResult.OK, 33);
                form.Controls.AddRange(new Control[] { label, box, list, changeButton, button("Ignore", DialogResult.Ignore, 63),
                    button("Add", DialogResult.Retry, 93), button("Cancel", DialogResult.Cancel, 163) });
                form.AcceptButton = changeButton;
                var answer = form.ShowDialog(owner);
                change = box.Text.Trim();
                return answer;
            }
        }
    }
}
