/*
 * Command that asks the designer's MailMerge object to refresh its field view. Unlike most
 * commands here, it does not check for an open editor first.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class UpdateFieldPanel : Command
    {
        #region Constructor

        public UpdateFieldPanel()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateDesigner.Instance.MailMerge.UpdateFieldView();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
