/*
 * Keeps the MDI parent's toolbar buttons in step with the active document window and sends toolbar
 * clicks to either the parent or the active child. MainForm and MainFormToolbar must be set before
 * any method is called. EnableToolbarButtons sets button state from whether a child is open and
 * from that child's CanCopy, CanPaste, CanUndo and CanRedo. HeaderFooterButtonEnable switches the
 * four header and footer buttons as one group. Buttons are addressed by their position in the
 * toolbar's Buttons collection, so reordering the toolbar changes which buttons these methods
 * affect.
 */
using System;
using System.Windows.Forms;

namespace TX_Text_Control_Words
{
   public class ToolbarHandler
    {
        /// <summary>
        /// The parent window; its active MDI child decides button state and receives most clicks.
        /// </summary>
        public frmMDIParent MainForm;
        /// <summary>
        /// The toolbar whose Buttons collection is indexed by the fixed positions used below.
        /// </summary>
        public ToolBar MainFormToolbar;

        public void EnableToolbarButtons()
        {
            bool docOpen = MainForm.ActiveMdiChild != null;


            // These four positions depend only on whether any child window is open.
            MainFormToolbar.Buttons[2].Enabled = docOpen;
            MainFormToolbar.Buttons[4].Enabled = docOpen;
            MainFormToolbar.Buttons[5].Enabled = docOpen;
            MainFormToolbar.Buttons[13].Enabled = docOpen;

            // With no document open, every button that depends on the document is disabled,
            // including the header and footer group at positions 15 to 18.
            if (docOpen == false)
            {
                MainFormToolbar.Buttons[7].Enabled = false;
                MainFormToolbar.Buttons[8].Enabled = false;
                MainFormToolbar.Buttons[9].Enabled = false;
                MainFormToolbar.Buttons[11].Enabled = false;
                MainFormToolbar.Buttons[12].Enabled = false;
                MainFormToolbar.Buttons[15].Enabled = false;
                MainFormToolbar.Buttons[16].Enabled = false;
                MainFormToolbar.Buttons[17].Enabled = false;
                MainFormToolbar.Buttons[18].Enabled = false;
            }
            else
            {
                // The active child must be a frmMDIChild for this cast to succeed.
                frmMDIChild childForm = (frmMDIChild)MainForm.ActiveMdiChild;
                // Positions 7 and 8 both follow CanCopy, and the header and footer group is left
                // as HeaderFooterButtonEnable last set it.
                MainFormToolbar.Buttons[7].Enabled = childForm.CanCopy;
                MainFormToolbar.Buttons[8].Enabled = childForm.CanCopy;
                MainFormToolbar.Buttons[9].Enabled = childForm.CanPaste;
                MainFormToolbar.Buttons[11].Enabled = childForm.CanUndo;
                MainFormToolbar.Buttons[12].Enabled = childForm.CanRedo;
            }
        }
        /// <summary>
        /// Indices 0 and 1 are handled by the main form and work without an open document, while
        /// every other index is passed to the active child.
        /// </summary>
        public void ToolbarClickEventHandler(int Index)
        {
            frmMDIChild childForm;
            // handle Main Form's Toolbar Buttons
            if (Index == 0 || Index == 1)
            {
                switch (Index)
                {
                    case 0: // New
                        MainForm.FileNew();
                        break;
                    case 1:			// Open
                        MainForm.FileOpen();
                        break;
                }
                return;
            }
            else
            {
                // Handle a Child Form's Toolbar Clicks
                childForm = (frmMDIChild)MainForm.ActiveMdiChild;
                // Any index of 2 or above needs an open document window, because a null active
                // child would make the method calls below fail.
                switch (Index)
                {
                    case 2:			// Save
                        childForm.FileSave();
                        break;
                    case 3:			// Print Preview
                        childForm.PrintPreview();
                        break;
                    case 4:			// Print
                        childForm.Print();
                        break;
                    case 5:			// Cut
                        childForm.Cut();
                        break;
                    case 6:			// Copy
                        childForm.Copy();
                        break;
                    case 7:			// Paste
                        childForm.Paste();
                        break;
                    case 8:			// Undo
                        childForm.Undo();
                        break;
                    case 9:			// Redo
                        childForm.Redo();
                        break;
                    case 10:		// Find
                        childForm.Find();
                        break;
                    case 11:		// Header and Footer
                        childForm.HeaderAttributes();
                        break;
                    case 12:		// Switch between Header and Footer
                        childForm.SwitchBetweenHeaderAndFooter();
                        break;
                    case 13:		// Go to first page
                        childForm.GoToFirstPage();
                        break;
                    case 14:        // Go to default page
                        childForm.GoToDefault();
                        break;
                }
                // An index with no matching case, such as 15 or higher, reaches this point without
                // any action.
                return;
            }
        }

        /// <summary>
        /// Enables or disables the header and footer buttons at positions 15 to 18 together;
        /// EnableToolbarButtons turns them off when no document is open but otherwise leaves them
        /// to this method.
        /// </summary>
        public void HeaderFooterButtonEnable(bool Enable)
        {
            MainFormToolbar.Buttons[15].Enabled = Enable;
            MainFormToolbar.Buttons[16].Enabled = Enable;
            MainFormToolbar.Buttons[17].Enabled = Enable;
            MainFormToolbar.Buttons[18].Enabled = Enable;
        }

    }
}
