/*
 * Shows a Windows Forms page setup dialog filled with a TextControl's page size, orientation and
 * margins, and writes the user's choices back when the dialog is confirmed. Orientation is
 * inferred from the page shape, and GetTxPaperSize looks up a paper size of matching dimensions on
 * the default printer. The remaining members forward Delphi-style object calls to TObjectHelper,
 * and the nested metaclass lets instances be created through a class reference.
 */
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

namespace PageSetup {
	[TUnitName("PageSetup")]
	public class TPageSetup {
		public void ShowDialog(TextControl tx) {
			// A page wider than tall counts as landscape, so a square page counts as portrait.
			bool Orientation = tx.PageSize.Width > tx.PageSize.Height;
			PageSetupDialog Dialog = new PageSetupDialog();
			try {
				Dialog.PageSettings = new PageSettings();
				// GetTxPaperSize returns null when the printer has no size with these dimensions.
				Dialog.PageSettings.PaperSize = GetTxPaperSize(tx.PageSize, Orientation);
				Dialog.PageSettings.Landscape = Orientation;
				// Margins takes its values in the order left, right, top, bottom.
				Dialog.PageSettings.Margins = new Margins(tx.PageMargins.Left, tx.PageMargins.Right, tx.PageMargins.Top, tx.PageMargins.Bottom);
				if (Dialog.ShowDialog() == DialogResult.OK) {
					Orientation = Dialog.PageSettings.Landscape;
					// Paper sizes are held in portrait form, so landscape swaps width and height
					// to get the document's page dimensions.
					if (Orientation) {
						tx.PageSize = new Size(Dialog.PageSettings.PaperSize.Height, Dialog.PageSettings.PaperSize.Width);
					} else {
						tx.PageSize = new Size(Dialog.PageSettings.PaperSize.Width, Dialog.PageSettings.PaperSize.Height);
					}
					tx.PageMargins = new PageMargins(Dialog.PageSettings.Margins.Left, Dialog.PageSettings.Margins.Top, Dialog.PageSettings.Margins.Right, Dialog.PageSettings.Margins.Bottom);
				}
			} catch (Exception E) {
				// The caught exception is kept in ap only while the message is shown, then
				// cleared.
				Borland.Delphi.Units.System.ap = E;
				MessageBox.Show("Error setting page size or margins.");
				Borland.Delphi.Units.System.ap = null;
			}
			// This call sits after the try block, so it runs both on success and after a handled
			// error.
			Dialog.Dispose();
		}
		
		/// <summary>
		/// Landscape sizes are swapped to portrait before the scan, so 1100x850 becomes 850x1100.
		/// When several sizes match, the last one wins.
		/// </summary>
		internal PaperSize GetTxPaperSize(Size DocSize, bool Landscape) {
			PaperSize result = null;
			var PrinterDesc = new PrintDocument();
			if (Landscape) {
				DocSize = new Size(DocSize.Height, DocSize.Width);
			}
			foreach (PaperSize cur in PrinterDesc.PrinterSettings.PaperSizes) {
				if (cur.Height == DocSize.Height && cur.Width == DocSize.Width) {
					result = cur;
				}
			}
			return result;
		}
		
		public void Free() {
			TObjectHelper.Free(this);
		}
		
		public _TClass ClassType() {
			return TObjectHelper.ClassType(this);
		}
		
		public static string ClassName(PageSetupMetaclass Self) {
			return TObjectHelper.ClassName(Self);
		}
		
		public static bool ClassNameIs(PageSetupMetaclass Self, [In] string Name) {
			return TObjectHelper.ClassNameIs(Self, Name);
		}
		
		public static _TClass ClassParent(PageSetupMetaclass Self) {
			return TObjectHelper.ClassParent(Self);
		}
		
		public static Type ClassInfo(PageSetupMetaclass Self) {
			return TObjectHelper.ClassInfo(Self);
		}
		
		public static bool InheritsFrom(PageSetupMetaclass Self, _TClass AClass) {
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

		/// <summary>
		/// Runs the unit's class constructor first, so unit-level setup happens before this class
		/// is used.
		/// </summary>
		static TPageSetup() {
			RuntimeHelpers.RunClassConstructor(typeof(PageSetup.Units.PageSetup).TypeHandle);
		}
	
		#region Nested type: PageSetupMetaclass
		[ComVisible(false)]
		[CLSCompliant(false)]
		public class PageSetupMetaclass : _TClass 
		{	
			public static PageSetupMetaclass Prototype;

			public PageSetupMetaclass() {
				FInstanceTypeHandle = typeof(TPageSetup).TypeHandle;
			}

			/// <summary>
			/// Builds the shared Prototype, then forces TPageSetup's own static initialization.
			/// </summary>
			static PageSetupMetaclass() {
				Prototype = new PageSetupMetaclass();
				RuntimeHelpers.RunClassConstructor(typeof(TPageSetup).TypeHandle);
			}
			
			public virtual object CreateInstance() {
				return new TPageSetup();
			}
		}
		#endregion
	}
}
