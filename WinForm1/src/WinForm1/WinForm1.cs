/*
 * Starts the program by running a new TWinForm1 instance on the Windows Forms message loop.
 */
using System;
using System.Windows.Forms;
using Borland.Delphi;

namespace WinForm1
{
    namespace Units
    {
        public class WinForm1 : System.Windows.Forms.Form
        {
        /// <summary>
        /// Windows Forms needs a single-threaded apartment for COM features such as the clipboard
        /// and drag-and-drop.
        /// </summary>
        [STAThread]
        public static void Main()
        {
            // Run returns only after the message loop ends, so Main and the process end then.
            Application.Run(new TWinForm1());
        }
        }
    }

   
}
