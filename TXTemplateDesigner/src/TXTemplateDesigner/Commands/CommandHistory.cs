/*
 * Singleton that keeps a linear list of recorded commands and a pointer to the latest one. Undo
 * and redo do not use that list: they are handed to the active editor's text control. Undo and
 * Redo return early when no editor is open or the control reports nothing to step. Otherwise they
 * hide the mini editor, step the control, rebuild the field lists and refresh the GUI state under
 * the name "Undo" or "Redo". Record drops every command after the pointer before appending the new
 * one.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    internal class CommandHistory
    {
        #region Fields (3) 

        /// <summary>
        /// Created on the first read of Instance and reused afterwards.
        /// </summary>
        private static CommandHistory _chInstance;

        private List<Command> _lstHistory;
        /// <summary>
        /// Index of the last recorded command; -1 while the list is empty.
        /// </summary>
        private int _iPointer;

        #endregion Fields 

        #region Properties (3) 

        //--- Getter Methods 

        public static CommandHistory Instance
        {
            get
            {
                if (_chInstance == null)
                    _chInstance = new CommandHistory();
                return _chInstance;
            }
        }

        public bool CanUndo
        {
            get
            {
                TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
                return (tEditor != null && tEditor.TX.CanUndo);
            }
        }

        public bool CanRedo
        {
            get
            {
                TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
                return (tEditor != null && tEditor.TX.CanRedo);
            }
        }

        #endregion Properties 

        #region Constructors (1) 

        protected CommandHistory()
        {
            _lstHistory = new List<Command>();
            // The list is empty here, so the pointer starts at -1 and the first Record moves it to
            // 0.
            _iPointer = _lstHistory.Count - 1;
        }

        #endregion Constructors 

        #region Methods (3) 

        //--- Public Methods 

        public void Record(Command pEvent)
        {
            // Example: with 5 entries and the pointer at 2, start is 3 and count is 2. Entries 3
            // and 4 are removed, and the new command becomes index 3.
            if (_iPointer < _lstHistory.Count - 1)
            {
                int start = _iPointer + 1;
                int count = _lstHistory.Count - start;
                _lstHistory.RemoveRange(start, count);
            }
            _lstHistory.Add(pEvent);
            _iPointer++;
        }

        public void Undo()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;

            if (tEditor == null || !tEditor.TX.CanUndo)
                return;

            // Field lists are rebuilt after the undo so they match the text after the step.
            tEditor.HideMiniEditor();
            tEditor.TX.Undo();
            new UpdateFieldLists().Invoke();
            TemplateDesigner.Instance.AdaptGuiState("Undo");
        }

        public void Redo()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;

            if (tEditor == null || !tEditor.TX.CanRedo)
                return;

            tEditor.HideMiniEditor();
            tEditor.TX.Redo();
            new UpdateFieldLists().Invoke();
            TemplateDesigner.Instance.AdaptGuiState("Redo");
        }
        #endregion Methods 
    }
}
