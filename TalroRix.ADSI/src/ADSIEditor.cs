namespace TalroRix.ADSI
{
    using System.ComponentModel;
    using System.Windows.Forms;

    /// <summary>
    /// The ADSIEditor allows editing of the PropertyArray within the ADSICreate property page.
    /// </summary>
    public class ADSIEditor : System.ComponentModel.ComponentEditor
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public ADSIEditor()
        {
        }

        /// <summary>
        /// Edits the component using ADSI specific property pages.
        /// </summary>
        /// <param name="context">Design time context from Visual Studio</param>
        /// <param name="comp">The component to be edited</param>
        /// <returns>true if OK button pressed, false otherwise</returns>
        public override bool EditComponent(ITypeDescriptorContext context, object comp)
        {
            // Any other component type is left for other editors; returning false tells the caller
            // nothing was edited here.
            if (comp is CreateEntry)
            {
                CreateEntryPpg ppg = new CreateEntryPpg();
                CreateEntry createEntry = comp as CreateEntry;
                ppg.Path = createEntry.Path;
                ppg.EntryName = createEntry.EntryName;
                ppg.ClassName = createEntry.ClassName;
                // PropertyArray is handed over as the same object, so edits the page makes to its
                // contents reach the component even if Cancel is pressed.
                ppg.PropertyArray = createEntry.PropertyArray;
                ppg.ButtonText = createEntry.ButtonText;
                // ShowDialog blocks until the page closes, so DialogResult is final when read
                // below.
                ppg.ShowDialog();
                if (ppg.DialogResult == DialogResult.OK)
                {
                    createEntry.Path = ppg.Path;
                    createEntry.EntryName = ppg.EntryName;
                    createEntry.ClassName = ppg.ClassName;
                    createEntry.PropertyArray = ppg.PropertyArray;
                    createEntry.ButtonText = ppg.ButtonText;
                }
                ppg.Dispose();
                // True is returned whether or not OK was pressed, so the result marks a handled
                // CreateEntry, not an accepted edit.
                return true;
            }
            return false;
        }
    }
}
