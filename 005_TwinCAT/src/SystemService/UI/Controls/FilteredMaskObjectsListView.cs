/*
 * List view derived from MaskObjectsListView that adds no members; its constructor only calls the
 * base constructor.
 */
using System.Windows.Forms;

using TwinCAT.UI.Controls.ObjectsControl;

namespace TwinCAT.SystemService.UI.Controls
{
    public class FilteredMaskObjectsListView : MaskObjectsListView
    {
        /// <summary>
        /// Creates a new instance.
        /// </summary>
        public FilteredMaskObjectsListView()
            : base()
        {
        }
    }
}
