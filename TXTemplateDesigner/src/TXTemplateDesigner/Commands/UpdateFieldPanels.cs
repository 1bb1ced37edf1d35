/*
 * Bundles UpdateFieldPanel, UpdateDbExistingFields and UpdateDbMergeFields into one macro command.
 */
namespace TXTemplateDesigner.Commands
{
    class UpdateFieldPanels : Macro
    {
        public UpdateFieldPanels() : base(new UpdateFieldPanel(), new UpdateDbExistingFields(), new UpdateDbMergeFields()) { }
    }
}
