/*
 * Command whose Invoke forwards straight to the designer singleton's CloseAllTemplates; Reverse is
 * empty, so this command keeps nothing to reverse.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class CloseAllTemplates : Command
    {
        #region Constructor

        public CloseAllTemplates()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateDesigner.Instance.CloseAllTemplates();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
