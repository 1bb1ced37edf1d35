/*
 * Command that flips the database explorer's visibility and then toggles the check mark on the
 * menu item named "miViewDatabaseExplorer". The two stay in step only if they matched before the
 * call.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class ToggleViewDatabaseExplorer : Command
    {
        #region Constructor

        public ToggleViewDatabaseExplorer()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateDesigner.Instance.DatabaseExplorer.Visible = !TemplateDesigner.Instance.DatabaseExplorer.Visible;
            TemplateDesigner.Instance.ToggleMenuItemCheck("miViewDatabaseExplorer");
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
