/*
 * Combines InsertBlock and UpdateBlockLists from the mail merge namespace into one macro command.
 */
using TXTextControl;
using TXTemplateDesigner.MailMerge;

namespace TXTemplateDesigner.Commands
{
    class InsertMergeBlock : Macro
    {
        public InsertMergeBlock() : base(new InsertBlock(), new UpdateBlockLists()) { }
    }
}
