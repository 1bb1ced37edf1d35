using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using TXTextControl;
using Borland.Delphi;
using Borland.Delphi.Units;
using ClassReference = Borland.Delphi._TClass;

namespace PageSetup {
	[TUnitName("PageSetup")]
	public class TPageSetup {
		/// <summary>
		/// Shows the page setup dialog seeded from the document and, on OK, writes the chosen paper
		/// size and margins back; any failure shows a message instead of propagating.
		/// </summary>
		public void ShowDialog(TextControl tx) {
			const bool @true = true;
			var DIALOG = default(PageSetupDialog);
			// The document counts as landscape only when strictly wider than tall; a square page
			// is treated as portrait.
			bool Orientation = tx.PageSize.Width > tx.PageSize.Height;
			DIALOG = new PageSetupDialog();
			try {
				DIALOG.PageSettings = new PageSettings();
				// May be null when no printer paper size matches the document exactly.
				DIALOG.PageSettings.PaperSize = GetTxPaperSize(tx.PageSize, Orientation);
				DIALOG.PageSettings.Landscape = Orientation;
				DIALOG.PageSettings.Margins = new Margins(tx.PageMargins.Left, tx.PageMargins.Right, tx.PageMargins.Top, tx.PageMargins.Bottom);
				if (DIALOG.ShowDialog() == DialogResult.OK) {
					Orientation = DIALOG.PageSettings.Landscape;
					if (Orientation == @true) {
						// PaperSize is always portrait-oriented, so landscape swaps width and
						// height, e.g. 850x1100 becomes a 1100x850 page.
						tx.PageSize = new Size(DIALOG.PageSettings.PaperSize.Height, DIALOG.PageSettings.PaperSize.Width);
					} else {
						tx.PageSize = new Size(DIALOG.PageSettings.PaperSize.Width, DIALOG.PageSettings.PaperSize.Height);
					}
					// PageMargins takes left, top, right, bottom, while Margins above took left,
					// right, top, bottom.
					tx.PageMargins = new PageMargins(DIALOG.PageSettings.Margins.Left, DIALOG.PageSettings.Margins.Top, DIALOG.PageSettings.Margins.Right, DIALOG.PageSettings.Margins.Bottom);
				}
			} catch (Exception E) {
				// The exception is held in the runtime's ap slot only while the message box is
				// shown, then cleared.
				Borland.Delphi.Units.System.ap = E;
				MessageBox.Show("Error setting page size or margins.");
				Borland.Delphi.Units.System.ap = null;
			}
			DIALOG.Dispose();
		}
		
		/// <summary>
		/// Returns the printer paper size whose dimensions exactly equal the portrait form of
		/// DocSize, or null if none does; a later duplicate match wins.
		/// </summary>
		internal PaperSize GetTxPaperSize(Size DocSize, bool Landscape) {
			const bool @true = true;
			PaperSize cur = default(PaperSize);
			PaperSize result = default(PaperSize);
			var PrinterDesc = new PrintDocument();
			// Printer paper sizes are listed portrait, so a landscape document is compared with
			// its sides swapped.
			if (Landscape == @true) {
				DocSize = new Size(DocSize.Height, DocSize.Width);
			}
			foreach (object obj in PrinterDesc.PrinterSettings.PaperSizes) {
				cur = obj as PaperSize;
				if (Math.Abs(cur.Height - DocSize.Height) == 0 && Math.Abs(cur.Width - DocSize.Width) == 0) {
					result = cur;
				}
			}
			return result;
		}
		
		public void Free() {
			TObjectHelper.Free(this);
		}
		
		public ClassReference ClassType() {
			return TObjectHelper.ClassType(this);
		}
		
		public static string ClassName(PageSetupMetaclass Self) {
			return TObjectHelper.ClassName(Self);
		}
		
		public static bool ClassNameIs(PageSetupMetaclass Self, [In] string Name) {
			return TObjectHelper.ClassNameIs(Self, Name);
		}
		
		public static ClassReference ClassParent(PageSetupMetaclass Self) {
			return TObjectHelper.ClassParent(Self);
		}
		
		public static Type ClassInfo(PageSetupMetaclass Self) {
			return TObjectHelper.ClassInfo(Self);
		}
		
		public static bool InheritsFrom(PageSetupMetaclass Self, ClassReference AClass) {
			return TObjectHelper.InheritsFrom(Self, AClass);
		}
		
		public static MemberInfo MethodAddress(PageSetupMetaclass Self, [In] string AName) {
			return TObjectHelper.MethodAddress(Self, AName);
		}
		
		public static string MethodName(PageSetupMetaclass Self, MemberInfo ACode) {
			return TObjectHelper.MethodName(Self, ACode);
		}
		
		public object FieldAddress([In] string AName) {
			return TObjectHelper.FieldAddress(this, AName);
		}
		
		public void Dispatch(ref object Message) {
			TObjectHelper.Dispatch(this, ref Message);
		}

		static TPageSetup() {
			RuntimeHelpers.RunClassConstructor(typeof(PageSetup.Units.PageSetup).TypeHandle);
		}
	
		#region Nested type: PageSetupMetaclass
		[ComVisible(false)]
		[CLSCompliant(false)]
		public class PageSetupMetaclass : ClassReference 
		{	
			public static PageSetupMetaclass Prototype;

			public PageSetupMetaclass() {
				FInstanceTypeHandle = typeof(TPageSetup).TypeHandle;
			}

			static PageSetupMetaclass() {
				Prototype = new PageSetupMetaclass();
				RuntimeHelpers.RunClassConstructor(typeof(TPageSetup).TypeHandle);
			}
			
			public virtual object CreateInstance() {
				var e = (object)new TPageSetup();
				return e;
			}
		}
		#endregion
	}
}
