// The editor control stand-in's spell check, handed to WeCantSpell.Hunspell with the system's
// en_US Hunspell dictionary.
using System;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using WeCantSpell.Hunspell;

namespace lorbeVia
{
    public partial class HTMLed
    {
        private const string DictionaryFile = "/usr/share/hunspell/en_US.dic";
        private static WordList dictionary;

        /// <summary>
        /// Offers the first suggestion for each word the dictionary does not know, in the text
        /// between tags only, then raises SpellCheckComplete.
        /// </summary>
        public void SpellCheck()
        {
            bool cancelled = false;
            try
            {
                if (dictionary == null) dictionary = WordList.CreateFromFiles(DictionaryFile);
            }
            catch (Exception ex)
            {
                RaiseError(6, "Could not load the dictionary " + DictionaryFile + ": " + ex.Message);
                return;
            }
            string body = Body;
            string corrected = Regex.Replace(body, @"<[^>]*>|&#?\w+;|([A-Za-z]+(?:'[A-Za-z]+)*)", m =>
            {
                if (cancelled || !m.Groups[1].Success || dictionary.Check(m.Value)) return m.Value;
                string suggestion = dictionary.Suggest(m.Value).FirstOrDefault();
                DialogResult answer = suggestion == null
                    ? MessageBox.Show("\"" + m.Value + "\" is not in the dictionary, and there is no suggestion.", "Check Spelling", MessageBoxButtons.OKCancel)
                    : MessageBox.Show("\"" + m.Value + "\" is not in the dictionary.\nReplace it with \"" + suggestion + "\"?", "Check Spelling", MessageBoxButtons.YesNoCancel);
                if (answer == DialogResult.Cancel) cancelled = true;
                return answer == DialogResult.Yes ? suggestion : m.Value;
            });
            if (corrected != body) Body = corrected;
            Raise(sink => sink.SpellCheckComplete(ref cancelled));
        }
    }
}
