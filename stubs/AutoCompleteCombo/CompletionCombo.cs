// Stands in for the auto-completing combo box of the AutoCompleteCombo library
// (AutoCompleteCombo.CompletionCombo): a WinForms ComboBox that completes what is typed from its
// own items.
using System.Windows.Forms;

namespace AutoCompleteCombo
{
    public class CompletionCombo : ComboBox
    {
        public CompletionCombo()
        {
            AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            AutoCompleteSource = AutoCompleteSource.ListItems;
        }
    }
}
