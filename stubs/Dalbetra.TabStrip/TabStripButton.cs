// Replaces Dalbetra's TabStrip library: only the tab button type that SelectedTabChangedEventArgs names.
using System.Windows.Forms;

namespace Dalbetra.Windows.Forms
{
    public class TabStripButton : ToolStripButton
    {
    }
}
