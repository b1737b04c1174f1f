/*
 * Blank form that only sets its designer size, title and icon.
 */
using System.Windows.Forms;

namespace IOB_WIN
{
    public partial class TestForm : Form
    {
        public TestForm()
        {
            // Loads the form's icon from the embedded resources.
            InitializeComponent();
        }
    }
}
