/*
 * Shows a standard page setup dialog filled with a TextControl's page size, orientation and
 * margins, and writes the user's choices back to the control if the dialog is confirmed. The
 * starting paper size comes from GetTxPaperSize, which looks through the default printer's paper
 * sizes for an exact match to the control's page. Any exception raised along the way is reported
 * in a message box instead of being passed to the caller.
 */
using System;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace TX_Text_Control_Words
{
    public class PageSetup
    {
        public void ShowDialog(TXTextControl.TextControl tx)
        {
            // A page counts as landscape only when it is strictly wider than tall, so a square
            // page is treated as portrait.
            bool Landscape = tx.PageSize.Width > tx.PageSize.Height;
            PageSetupDialog pd = new PageSetupDialog();

            try
            {
                pd.PageSettings = new System.Drawing.Printing.PageSettings();
                // This can be null when the default printer offers no paper size that matches the
                // page exactly.
                pd.PageSettings.PaperSize = GetTxPaperSize(tx.PageSize, Landscape);
                pd.PageSettings.Landscape = Landscape;
                
                // In metric regions each margin is multiplied by 2.54 and truncated, so a margin
                // of 100 is passed as 254; in other regions the values are passed unchanged.
                if (System.Globalization.RegionInfo.CurrentRegion.IsMetric)
                {
                    pd.PageSettings.Margins = new Margins(
                        (int)(tx.PageMargins.Left * 2.54),
                        (int)(tx.PageMargins.Right * 2.54),
                        (int)(tx.PageMargins.Top * 2.54),
                        (int)(tx.PageMargins.Bottom * 2.54));
                }
                else
                {
                    pd.PageSettings.Margins = new Margins(
                        tx.PageMargins.Left,
                        tx.PageMargins.Right,
                        tx.PageMargins.Top,
                        tx.PageMargins.Bottom);
                }

                if (pd.ShowDialog() == DialogResult.OK)
                {
                    Landscape = pd.PageSettings.Landscape;
                    
                    // The dialog's paper size is held in portrait orientation, so for landscape
                    // its width and height are swapped to form the page size.
                    if (Landscape)
                    {
                        tx.PageSize = new System.Drawing.Size(
                        pd.PageSettings.PaperSize.Height,
                        pd.PageSettings.PaperSize.Width);
                    }
                    else
                    {
                        tx.PageSize = new System.Drawing.Size(
                        pd.PageSettings.PaperSize.Width,
                        pd.PageSettings.PaperSize.Height);
                    }

                    // The arguments here go in the order left, top, right, bottom, while the
                    // Margins built above took left, right, top, bottom.
                    tx.PageMargins = new TXTextControl.PageMargins(
                        pd.PageSettings.Margins.Left,
                        pd.PageSettings.Margins.Top,
                        pd.PageSettings.Margins.Right,
                        pd.PageSettings.Margins.Bottom);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error setting page size or margins.\r\n\r\n" + ex.ToString());
            }
        }

        private System.Drawing.Printing.PaperSize GetTxPaperSize(System.Drawing.Size DocSize, bool Landscape)
        {
            PrintDocument pd = new PrintDocument();

            // A tolerance of zero accepts only a paper size whose width and height equal the
            // page's exactly.
            int tol = 0;

            // Paper sizes are listed in portrait orientation, so a landscape page is turned back
            // first; a 1100 by 850 page is compared as 850 by 1100.
            if (Landscape)
                DocSize = new System.Drawing.Size(DocSize.Height, DocSize.Width);

            PrinterSettings.PaperSizeCollection sizes = pd.PrinterSettings.PaperSizes;
            for (int i = 0; i < sizes.Count; i++)
            {
                if (System.Math.Abs(sizes[i].Height - DocSize.Height) <= tol && System.Math.Abs(sizes[i].Width - DocSize.Width) <= tol)
                    return sizes[i];

            }
            // Null means no paper size matched, and the caller assigns it to the dialog's settings
            // as it is.
            return null;
        }


    }
}
