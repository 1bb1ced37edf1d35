/*
 * Command that forwards to the designer singleton's NewTemplate; Reverse is empty, so nothing is
 * undone through this command.
 */
namespace TXTemplateDesigner.Commands
{
    class CreateNewTemplate : Command
    {
        #region Constructor

        public CreateNewTemplate()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateDesigner.Instance.NewTemplate();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
