namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Toggles mini editor visibility.
    /// </summary>
    class ToggleViewEditor : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public ToggleViewEditor()
            : base()
        {
            
        }

        /// <summary>
        /// Toggles mini editor visibility.
        /// </summary>
        public override void Invoke()
        {
            // toggle menu item check
            TemplateDesigner.Instance.ToggleMenuItemCheck("miViewEditor");

            // remember setting for next time...
            Properties.Settings.Default.ShowMiniEditor =
                TemplateDesigner.Instance.IsMenuItemChecked("miViewEditor");

            // The menu check and the saved setting are updated before this point, so the toggle is
            // remembered even when no document is open.
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;

            // abort if no editor available
            if (editor == null) return;

            // The saved setting, not the menu item, decides which branch runs; both were just set
            // from the same check state.
            if (!Properties.Settings.Default.ShowMiniEditor)
            {
                // hide tool
                editor.HideMiniEditor();
            }
            else
            {
                // inside a merge block
                if (editor.IsInsideBlock)
                {
                    // Reselecting the block or field makes the mini editor reappear for the item
                    // under the cursor.
                    new SelectBlock().Invoke();
                }
                    // inside a single merge field
                else if (editor.IsInsideField)
                {
                    new SelectField().Invoke();
                }
            }
        }

        /// <summary>
        /// Reverse does nothing, so undoing this command leaves the toggle and the saved setting as
        /// they are.
        /// </summary>
        public override void Reverse()
        {
        }
    }
}
