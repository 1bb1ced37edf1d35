/*
 * Bundles ShowFieldProps, UpdateFieldPanel and SelectField into one macro command.
 */
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class EditFieldProps : Macro
    {
        public EditFieldProps() : base(new ShowFieldProps(), new UpdateFieldPanel(), new SelectField()) { }
    }
}
