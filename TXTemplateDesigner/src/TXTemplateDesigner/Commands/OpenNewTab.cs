/*
 * Bundles CreateNewTemplate and UpdateFieldPanel into one macro command.
 */
namespace TXTemplateDesigner.Commands
{
    class OpenNewTab : Macro
    {
        public OpenNewTab() : base(new CreateNewTemplate(), new UpdateFieldPanel()) { }
    }
}
