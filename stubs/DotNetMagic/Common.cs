// Stand-in for Crownwood DotNetMagic (not served): the Common enums and the DotNetMagicForm base form.
// The styles only choose a look; the stand-in keeps the values the forms set.
using System.Windows.Forms;

namespace Crownwood.DotNetMagic.Common
{
    public enum VisualStyle { IDE2005, Office2003, Office2007 }
    public enum ButtonStyle { Button, Standalone }
    public enum TextEdge { Bottom }
}

namespace Crownwood.DotNetMagic.Forms
{
    /// <summary>A plain WinForms Form that keeps the visual style it is given.</summary>
    public class DotNetMagicForm : Form
    {
        public Crownwood.DotNetMagic.Common.VisualStyle Style { get; set; }
    }
}
