// Stands in for the spell-check dialog of the RapidSpell library (Keyoti.RapidSpell.RapidSpellDialog):
// Check goes through the text boxes given, asks about each word the dictionary doesn't hold
// (Ignore, Ignore All, Add, Change, Change All, Cancel) and writes the changes into the boxes. The
// spelling is handed on to WeCantSpell.Hunspell with a Hunspell dictionary: DictFilePath (a .dic
// file with its .aff beside it), else the system's en_US dictionary (Debian's hunspell-en-us).
// Words added go to UserDictionaryFile, one a line.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using WeCantSpell.Hunspell;

namespace Keyoti.RapidSpell
{
    public enum LanguageType { English }
    public enum SuggestionsMethodType { HashingSuggestions, Phonetic, Hybrid }

    public class RapidSpellDialogTexts
    {
        public string AddButtonText { get; set; } = "Add";
        public string CancelButtonText { get; set; } = "Cancel";
        public string ChangeAllButtonText { get; set; } = "Change All";
        public string ChangeButtonText { get; set; } = "Change";
        public string CheckCompletePopUpText { get; set; } = "The spelling check is complete.";
        public string CheckCompletePopUpTitle { get; set; } = "Spelling";
        public string CheckingSpellingText { get; set; } = "Checking Document...";
        public string DialogTitleText { get; set; } = "Spelling";
        public string FindingSuggestionsLabelText { get; set; } = "Finding Suggestions...";
        public string FindSuggestionsLabelText { get; set; } = "Find Suggestions?";
        public string FinishedCheckingSelectionPopUpText { get; set; } = "";
        public string FinishedCheckingSelectionPopUpTitle { get; set; } = "";
        public string IgnoreAllButtonText { get; set; } = "Ignore All";
        public string IgnoreButtonText { get; set; } = "Ignore";
        public string InDictionaryLabelText { get; set; } = "In Dictionary:";
        public string NoSuggestionsText { get; set; } = "No Suggestions.";
        public string NotInDictionaryLabelText { get; set; } = "Not In Dictionary:";
        public string RemoveDuplicateWordText { get; set; } = "Remove duplicate word";
        public string ResumeButtonText { get; set; } = "Resume";
        public string SuggestionsLabelText { get; set; } = "Suggestions:";
    }

    public class RapidSpellDialog : Form
    {
        private const string SystemDictionary = "/usr/share/hunspell/en_US.dic";
        private enum Answer { Ignore, IgnoreAll, Add, Change, ChangeAll, Cancel }

        private readonly Label notInDictionary = new Label { Location = new Point(8, 8), AutoSize = true };
        private readonly TextBox query = new TextBox { Location = new Point(8, 28), Size = new Size(280, 60), Multiline = true, ReadOnly = true };
        private readonly Label changeTo = new Label { Location = new Point(8, 96), AutoSize = true };
        private readonly TextBox replacement = new TextBox { Location = new Point(8, 114), Width = 280 };
        private readonly ListBox suggestions = new ListBox { Location = new Point(8, 140), Size = new Size(280, 100) };
        private readonly Dictionary<Answer, Button> buttons = new Dictionary<Answer, Button>();
        private Answer answer;

        public RapidSpellDialog()
        {
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            ClientSize = new Size(400, 250);
            Controls.AddRange(new Control[] { notInDictionary, query, changeTo, replacement, suggestions });
            int top = 28;
            foreach (Answer a in Enum.GetValues(typeof(Answer)))
            {
                Answer chosen = a;
                var button = new Button { Location = new Point(300, top), Width = 90 };
                button.Click += (s, e) => { answer = chosen; DialogResult = DialogResult.OK; };
                buttons[a] = button;
                Controls.Add(button);
                top += 32;
            }
            suggestions.SelectedIndexChanged += (s, e) => { if (suggestions.SelectedItem != null) replacement.Text = suggestions.SelectedItem.ToString(); };
            FormClosing += (s, e) => { if (DialogResult != DialogResult.OK) answer = Answer.Cancel; };
        }

        public bool AlwaysShowDialog { get; set; }
        public bool CheckCompoundWords { get; set; }
        public int ConsiderationRange { get; set; } = 80;
        public string DictFilePath { get; set; }
        public LanguageType GUILanguage { get; set; }
        public bool IgnoreCapitalizedWords { get; set; }
        public bool IgnoreWordsWithDigits { get; set; } = true;
        public bool IgnoreXML { get; set; }
        /// <summary>
        /// Never read: suggestions come only from the Hunspell word list, so words from the user
        /// dictionary are not offered even when this is true, unlike RapidSpell.
        /// </summary>
        public bool IncludeUserDictionaryInSuggestions { get; set; }
        public LanguageType LanguageParser { get; set; }
        public bool LookIntoHyphenatedText { get; set; } = true;
        public bool Modal { get; set; }
        public Control ModalOwner { get; set; }
        public bool QueryTextBoxMultiline { get; set; } = true;
        public bool SeparateHyphenWords { get; set; }
        public bool ShowFinishedBoxAtEnd { get; set; } = true;
        public SuggestionsMethodType SuggestionsMethod { get; set; }
        public bool SuggestSplitWords { get; set; } = true;
        public TextBoxBase TextBoxBaseToCheck { get; set; }
        public TextBoxBase[] TextBoxBasesToCheck { get; set; }
        /// <summary>
        /// Never read: Check only looks at TextBoxBasesToCheck or TextBoxBaseToCheck, so a
        /// component set here is not checked, unlike RapidSpell, which checks it.
        /// </summary>
        public object ThirdPartyTextComponentToCheck { get; set; }
        public string UserDictionaryFile { get; set; }
        /// <summary>
        /// Never read: Check does not flag a word that is written twice in a row, unlike
        /// RapidSpell, which offers to remove it when this is true.
        /// </summary>
        public bool WarnDuplicates { get; set; } = true;
        public RapidSpellDialogTexts Texts { get; } = new RapidSpellDialogTexts();

        public void Check()
        {
            string dic = string.IsNullOrEmpty(DictFilePath) ? SystemDictionary : DictFilePath;
            if (Directory.Exists(dic)) dic = Path.Combine(dic, "en_US.dic");
            if (!File.Exists(dic) || !File.Exists(Path.ChangeExtension(dic, ".aff")))
            {
                MessageBox.Show("No spelling dictionary was found at " + dic, Texts.DialogTitleText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            WordList words = WordList.CreateFromFiles(dic, Path.ChangeExtension(dic, ".aff"));
            var userWords = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            if (!string.IsNullOrEmpty(UserDictionaryFile) && File.Exists(UserDictionaryFile))
                userWords.UnionWith(File.ReadAllLines(UserDictionaryFile).Select(l => l.Trim()));
            var ignored = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            var changeAll = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

            Text = Texts.DialogTitleText;
            notInDictionary.Text = Texts.NotInDictionaryLabelText;
            changeTo.Text = Texts.SuggestionsLabelText;
            buttons[Answer.Ignore].Text = Texts.IgnoreButtonText;
            buttons[Answer.IgnoreAll].Text = Texts.IgnoreAllButtonText;
            buttons[Answer.Add].Text = Texts.AddButtonText;
            buttons[Answer.Change].Text = Texts.ChangeButtonText;
            buttons[Answer.ChangeAll].Text = Texts.ChangeAllButtonText;
            buttons[Answer.Cancel].Text = Texts.CancelButtonText;

            TextBoxBase[] boxes = TextBoxBasesToCheck ?? new[] { TextBoxBaseToCheck };
            string pattern = SeparateHyphenWords || LookIntoHyphenatedText ? @"[\p{L}\d][\p{L}\d']*" : @"[\p{L}\d][\p{L}\d'-]*";
            foreach (TextBoxBase box in boxes.Where(b => b != null))
            {
                int at = 0;
                Match m;
                while ((m = Regex.Match(box.Text.Substring(Math.Min(at, box.Text.Length)), pattern)).Success)
                {
                    int start = at + m.Index;
                    string word = m.Value.TrimEnd('\'');
                    at = start + m.Length;
                    if (ignored.Contains(word) || userWords.Contains(word)) continue;
                    if (IgnoreWordsWithDigits && word.Any(char.IsDigit)) continue;
                    if (IgnoreCapitalizedWords && word.All(c => !char.IsLower(c))) continue;
                    string change;
                    if (!changeAll.TryGetValue(word, out change))
                    {
                        if (words.Check(word)) continue;
                        Ask(box, start, word, words.Suggest(word).ToList());
                        switch (answer)
                        {
                            case Answer.Cancel: return;
                            case Answer.IgnoreAll: ignored.Add(word); continue;
                            case Answer.Ignore: continue;
                            case Answer.Add:
                                userWords.Add(word);
                                if (!string.IsNullOrEmpty(UserDictionaryFile)) File.AppendAllText(UserDictionaryFile, word + Environment.NewLine);
                                continue;
                        }
                        change = replacement.Text;
                        if (answer == Answer.ChangeAll) changeAll[word] = change;
                    }
                    box.Text = box.Text.Substring(0, start) + change + box.Text.Substring(start + word.Length);
                    at = start + change.Length;
                }
            }
            if (ShowFinishedBoxAtEnd)
                MessageBox.Show(Texts.CheckCompletePopUpText, Texts.CheckCompletePopUpTitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        private void Ask(TextBoxBase box, int start, string word, List<string> found)
        {
            int from = Math.Max(0, start - ConsiderationRange / 2);
            query.Text = box.Text.Substring(from, Math.Min(box.Text.Length - from, ConsiderationRange + word.Length));
            suggestions.Items.Clear();
            if (found.Count == 0) suggestions.Items.Add(Texts.NoSuggestionsText);
            else suggestions.Items.AddRange(found.ToArray());
            replacement.Text = found.Count > 0 ? found[0] : word;
            answer = Answer.Cancel;
            DialogResult = DialogResult.None;
            // The dialog is always shown modally through ShowDialog, and Modal only decides
            // whether ModalOwner becomes its owner, unlike RapidSpell, where Modal false shows the
            // dialog modelessly.
            IWin32Window owner = Modal ? ModalOwner : null;
            ShowDialog(owner);
        }
    }
}
