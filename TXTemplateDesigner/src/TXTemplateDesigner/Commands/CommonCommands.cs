/*
 * Each command works on the template editor held by the TemplateDesigner singleton and returns
 * early when none is open. LoadDocument is the exception: it creates a new template first when
 * there is no editor. Most Reverse methods are empty, so those actions are not undone through
 * them, while UpdateBlockLists simply reruns its refresh. The table commands change a table only
 * after checking Tables.GetItem for null and checking CanAdd or CanRemove.
 */
using System;
using System.Windows.Forms;
using TXTemplateDesigner.MailMerge;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class ZoomTo150 : Command
    {
        public override void Invoke() {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if(editor == null) return;
            TextControl tx = editor.TX;
            // Sets a fixed 150 percent zoom; the previous factor is not kept, so Reverse cannot
            // restore it.
            tx.ZoomFactor = 150;
        }

        public override void Reverse() {
        }
    }

    class UpdateBlockLists : Command
    {
        public override void Invoke() {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null) return;
            // The editor's merge blocks are refreshed first, then the mail-merge block view, then
            // the GUI state under the "UpdateMergeBlocks" key.
            editor.UpateMergeBlocks();
            TemplateDesigner.Instance.MailMerge.UpdateBlockView();
            TemplateDesigner.Instance.AdaptGuiState("UpdateMergeBlocks");
        }

        public override void Reverse() {
            // A refresh has no earlier state to restore, so reversing just repeats it.
            Invoke();
        }
    }

    class ToggleTableGridLines : Command
    {
        public override void Invoke() {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null) return;
            TextControl tx = editor.TX;
            // Toggling means a second call restores the gridline setting.
            tx.Tables.GridLines = !tx.Tables.GridLines;
            // The menu check is flipped rather than set from GridLines, so it only matches the
            // gridlines if both started in step.
            TemplateDesigner.Instance.ToggleMenuItemCheck("miTableGridLines");
        }

        public override void Reverse() {
        }
    }

    class SetupHeadersFooters : Command
    {
        public override void Invoke() {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null) return;
            try {
                // Any exception from the dialog is shown to the user through ErrorMessage instead
                // of being propagated to the caller.
                editor.TX.SectionFormatDialog(1);
                }
            catch (Exception e) {
                TemplateDesigner.Instance.ErrorMessage(e);
                }
        }

        public override void Reverse() {
        }
    }

    class SelectAll : Command
    {
        public override void Invoke() {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor != null) editor.TX.SelectAll();
        }

        public override void Reverse() {
        }
    }

    class InsertTableRowAbove : Command
    {
        public override void Invoke() {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null) return;

            TextControl tx = editor.TX;
            Table t = tx.Tables.GetItem();
            // If there is no table or no row can be added, the document stays unchanged.
            if (t != null && t.Rows.CanAdd) {
                // Adds one row before the current row.
                t.Rows.Add(TableAddPosition.Before, 1);
            }
        }

        public override void Reverse() {
        }
    }

    class InsertEmptyField : Command
    {
        public override void Invoke() {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null) return;
            // The mini editor is hidden before the new field is inserted and entered.
            editor.HideMiniEditor();
            // The factory is passed null here.
            MailMerge.ApplicationField f = ApplicationFieldFactory.Instance.Create(null);
            editor.InsertField(f);
            // Edit mode is entered on the underlying TX field of the newly inserted field.
            editor.EnterField(f.TxApplicationField);
        }

        public override void Reverse() {
        }
    }

    class LoadDocument : Command
    {
        public override void Invoke() {
            OpenFileDialog OpenFileDialog = new OpenFileDialog();

            // Offers four document formats: docx, doc, rtf and txd.
            OpenFileDialog.Filter = "MS Word (*.docx)|*.docx|MS Word 97-2003 (*.doc)|*.doc|Rich Text Format (*.rtf)|*.rtf|TX Template (*.txd)|*.txd";

            if (OpenFileDialog.ShowDialog() == DialogResult.OK) {
                if (TemplateDesigner.Instance.TemplateEditor == null) {
                    // Makes sure an editor exists so the Open call below has a target.
                    new CreateNewTemplate().Invoke();
                    }
                TemplateDesigner.Instance.TemplateEditor.Open(OpenFileDialog.FileName);
                // The file name is added to the file list only after Open returns without
                // throwing.
                TemplateDesigner.Instance.AddToFileList(OpenFileDialog.FileName);
                }
        }

        public override void Reverse() {
        }
    }

    class DeselectBlock : Command
    {
        public override void Invoke() {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null) return;
            // Both the editor and the mail-merge panel clear their selection, and then the GUI
            // state is adapted.
            editor.DeselectBlock();
            TemplateDesigner.Instance.MailMerge.DeselectBlock();
            TemplateDesigner.Instance.AdaptGuiState("DeselectBlock");
        }

        public override void Reverse() {
        }
    }

    class DeleteTableColumn : Command
    {
        public override void Invoke() {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null) return;
            TextControl tx = editor.TX;
            Table t = tx.Tables.GetItem();
            // Columns.Remove is called with no arguments, and only when a table is present and
            // CanRemove is true.
            if (t != null && t.Columns.CanRemove) {
                t.Columns.Remove();
            }
        }

        public override void Reverse() {
        }
    }
}
