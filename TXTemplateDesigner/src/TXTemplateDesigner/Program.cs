using System;
using System.Windows.Forms;

namespace TXTemplateDesigner
{
    /// <summary>
    /// The start up class.
    /// </summary>
    static class Program
    {
        /// <summary>
        /// Starts App with Splash screen.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            // Show Splash Screen
            SplashScreen splashScreen = new SplashScreen();
            // Run blocks until the splash form closes; only then is the main form created and run.
            Application.Run(splashScreen);

            // Command line arguments are handed over as files to open at start, before the main
            // form runs.
            if ( args.Length > 0 ) 
                TemplateDesigner.Instance.StartupFiles = args;

            // Start actual App
            Application.Run(TemplateDesigner.Instance);
        }
    }
}
