/*
 * Steps the editor's selection back to the previous merge field, then resynchronizes the mail
 * merge panel and mini editor through SelectField. It does nothing without an open editor or a
 * selected field.
 */
using System.Linq;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Selects the previous field.
    /// </summary>
    class SelectPrevField : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public SelectPrevField()
            : base()
        { 
        }

        /// <summary>
        /// Selects the previous field.
        /// </summary>
        public override void Invoke()
        {
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			if (doc == null)
				return;

            TXTemplateDesigner.MailMerge.ApplicationField field = doc.SelectedField;

            if (field == null)
                return;

            // Only Amidst and Last fields step back; any other position leaves the selection
            // unchanged.
            if (field.Position == 
				TXTemplateDesigner.MailMerge.ApplicationField.FieldPosition.Amidst ||
				field.Position == 
				TXTemplateDesigner.MailMerge.ApplicationField.FieldPosition.Last)
            {
                doc.SelectPrevious();
                // Runs after SelectPrevious so it picks up the newly selected field.
                new SelectField().Invoke();
            }
        }

        public override void Reverse()
        {
        }
    }
}
