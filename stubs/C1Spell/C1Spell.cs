// Stand-in for ComponentOne C1Spell (not served by any registry). Checking as the user types
// needs C1's dictionaries, which can't be had here: CheckTyping leaves the control as it is.
using System.ComponentModel;
using System.Windows.Forms;

namespace C1.Win.C1Spell
{
    public class C1Spell : Component
    {
        public void CheckTyping(Control control)
        {
        }
    }
}
