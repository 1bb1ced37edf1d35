/*
 * Runs a Windows Forms start page that checks its startup folder for sample subfolders, removes
 * the tabs whose technology folder is missing, fills the selected tab's tree from the matching
 * subfolder, and opens the chosen sample, help file or web page through the shell. Load must run
 * in this order: verify the folder, then trim the tabs, then fill a tree. Later tab changes refill
 * the tree for the new tab. The field tvSamples holds the tree last assigned by a tab handler, and
 * every tree's select and double-click handlers act on it rather than on their sender. Status and
 * location messages live in two string fields that are painted onto the full-size background
 * picture box.
 */
using System;
using System.Drawing;
using System.Collections;
using System.IO; 
using System.Windows.Forms;
using System.Drawing.Drawing2D;

namespace BrivaTor
{
	/// <summary>
	/// Start page that lists installed samples per UI technology, shows their descriptions and
	/// opens them. It also launches the local help file and web pages.
	/// </summary>
	public class frmMain : System.Windows.Forms.Form
	{ 
		/// <summary>
		/// sProductVersion and sVersionNo are joined around sTechnology in both the window title
		/// and the painted heading, so changing either field changes both places.
		/// </summary>
		private string sProductVersion = "TX ObteZo .NET";
		private string sVersionNo      = "16.0";
		/// <summary>
		/// Empty until checkInstalledSamples finds only one of the WPF and WinForms folders.
		/// </summary>
		private string sTechnology     = "";

		/// <summary>
		/// All controls are created and wired in InitializeComponent. The folder checks and tree
		/// filling wait until the Load event.
		/// </summary>
		public frmMain()
		{
			InitializeComponent();
		}

		/// <summary>
		/// The components container holds the tooltips and image lists created with it, so
		/// disposing it releases them along with the form.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// Windows Forms requires a single-threaded apartment on the UI thread.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			// EnableVisualStyles must come before the first control is created, which is why it
			// precedes the form's construction.
			Application.EnableVisualStyles();
			// Run blocks on the message loop until this form closes.
			Application.Run(new frmMain());
		}


		#region -Private Methods-


		/// <summary>
		/// The URL is opened through the default shell handler. If the launch throws, a message
		/// appears in the painted help area instead of an error dialog.
		/// </summary>
		private void searchWeb()
		{
			try
			{
				// Escaping keeps spaces, '&' and '#' in the search text inside the words
				// parameter; "mail merge" becomes "mail%20merge".
				System.Diagnostics.Process.Start("http://www.obtezo.example/in/sitesearch.htm?words=" + Uri.EscapeDataString(tbSearch.Text));
			}
			catch
			{
				sHelpText = "Currently not possible.";
				this.Refresh();
			}
		}

		private void button1_Click(object sender, System.EventArgs e)
		{
			searchWeb();
		
		}

		private void frmMain_Load(object sender, System.EventArgs e)
		{
			// The trailing backslash lets subfolder names be appended directly. openDocumentation
			// counts on it when it removes 8 characters.
			sInstallationFolder = Application.StartupPath + "\\";
	
			// checkStartUpFolder must run before checkInstalledSamples. Otherwise a folder with
			// neither WPF nor WinForms would still reach the tree-filling code below.
			if (!checkStartUpFolder())
			{
				MessageBox.Show("The TX ObteZo Samples and Support Center must be started in the Samples folder of the " +
					"TX ObteZo installation directory." + "\n" + "Please copy the brivaTor.exe into this folder and start it again.",
					"TX ObteZo Samples and LorviBex" , MessageBoxButtons.OK,MessageBoxIcon.Warning);
				
				// Closing from inside Load and then returning keeps the rest of Load from filling
				// trees on a form that is shutting down.
				this.Close();
				Application.Exit();
				return;
			}

			// Tab removal happens here, before the tree choice below, because that choice depends
			// on which tab ends up selected.
			checkInstalledSamples();
			// Mono does not show the page that became selected when the selected one was removed.
			tbSampleCategories.SelectedTab.Show();

			// Removed tabs change which page is selected first, so the tree is chosen from the
			// selected tab's text rather than its index.
			if (tbSampleCategories.SelectedTab.Text == "WinForms")
			{			
				tvSamples = treeView1;
				FillTreeView("WinForms");
				// Expects the filled tree to have at least one root node. Otherwise Nodes[0]
				// throws during Load.
				tvSamples.Nodes[0].Expand();
			}

			if (tbSampleCategories.SelectedTab.Text == "WPF")
			{
				tvSamples = treeView2;
				FillTreeView("WPF");
				tvSamples.Nodes[0].Expand();
			}


			if (tbSampleCategories.SelectedTab.Text == "XBAP")
			{
				tvSamples = treeView2;
				FillTreeView("XBAP");
				tvSamples.Nodes[0].Expand();
			}


			if (tbSampleCategories.SelectedTab.Text == "ASP.NET")
			{
				tvSamples = treeView2;  
				FillTreeView("ASP.NET");
				tvSamples.Nodes[0].Expand();
			}
		}



		/// <summary>
		/// Collects the recognised technology subfolder names of the startup folder, then removes
		/// the tabs whose folder is absent and builds the window title. The switch compares names
		/// exactly and case-sensitively, so a folder named "wpf" is not recognised. The XBAP and
		/// ASP.NET entries are collected but do not affect which tabs are removed.
		/// </summary>
		private void checkInstalledSamples()
		{			
			try
			{
				string[] sSubDirs = Directory.GetDirectories(sInstallationFolder);
				ArrayList listDirs = new ArrayList();

				foreach(string sSubDir in sSubDirs)
				{
					DirectoryInfo dirInfo = new DirectoryInfo(sSubDir);

					switch (dirInfo.Name)
					{
						case "WPF":
							listDirs.Add(dirInfo.Name);
							break;                    
						case "XBAP":
							listDirs.Add(dirInfo.Name);
							break;
						case "ASP.NET":
							listDirs.Add(dirInfo.Name);
							break;
						case "WinForms":
							listDirs.Add(dirInfo.Name);
							break;
					}
				}
				
				
				// The WPF and XBAP tabs depend on the WPF folder. If both folders exist,
				// sTechnology stays "" and the title reads "TX ObteZo .NET16.0 Help and Support
				// Center". With only WPF present, it reads "TX ObteZo .NET for WPF 16.0 Help and
				// Support Center".
				if (!listDirs.Contains("WPF"))
				{
					tbSampleCategories.TabPages.Remove(tabPage2);
					tbSampleCategories.TabPages.Remove(tabPage4);
					sTechnology = " for Windows Forms ";
				}
					

				// Load only reaches this method when WPF or WinForms exists, so at most one of
				// these two branches runs. When WinForms is missing, the WinForms tab goes and the
				// title gets " for WPF ".
				if (!listDirs.Contains("WinForms"))
				{
					tbSampleCategories.TabPages.Remove(tabPage1);
					sTechnology = " for WPF ";
				}


				// With only WinForms present, the title is sProductVersion + " for Windows Forms "
				// + "16.0" + " Help and Support Center".
				this.Text = sProductVersion + sTechnology + sVersionNo + " Help and Support Center";            
				

			}
			catch (System.Exception exc)
			{
				throw exc;
			}
		}


		/// <summary>
		/// Returns true when at least one WPF or WinForms subfolder exists. Any I/O error counts as
		/// false.
		/// </summary>
		private bool checkStartUpFolder()
		{
			// Only the WPF and WinForms names count here. A folder holding just XBAP or ASP.NET
			// subfolders returns false, and Load then closes the application.
			try
			{
				string[] sSubDirs = Directory.GetDirectories(sInstallationFolder);

				foreach(string sSubDir in sSubDirs)
				{
					DirectoryInfo dirInfo = new DirectoryInfo(sSubDir);

					if ( (dirInfo.Name == "WPF")
						|| (dirInfo.Name == "WinForms"))
					{
						return true;
					}
				}
				return false;
			}
			catch 
			{
				return false;
			}
		}


		/// <summary>
		/// Chooses what to launch in this order: the path itself if it ends in "exe", then the
		/// first .sln file in the folder, then the first file with any of the five project
		/// extensions. In that last step the file listing order decides the choice, not the order
		/// of the checks, because the loop breaks at the first file that matches any of them.
		/// </summary>
		private void StartProject(string path)
		{
			try
			{
				System.Diagnostics.Process procStart = new System.Diagnostics.Process();
				procStart.StartInfo.RedirectStandardOutput = false;


				// launch this directory immedially if there is an EXE file
				if (path.EndsWith("exe"))
				{
					procStart.StartInfo.FileName = path;
					procStart.StartInfo.UseShellExecute = true;
					procStart.Start();
					// Dispose releases only this Process object. The launched program keeps
					// running.
					procStart.Dispose();
					return;
				}
				
				// else, traverse the directory looking for a project file 
				string[] sFiles = Directory.GetFiles(path);

				// launch this is there is a VS Solution
				foreach(string sFile in sFiles)
				{
					FileInfo fileInfo = new FileInfo(sFile);

					// Extension is compared case-sensitively, so a ".SLN" file is not treated as a
					// solution and falls through to the project-file loop.
					if (fileInfo.Extension == ".sln")
					{
						procStart.StartInfo.FileName = path + "\\" + fileInfo.Name;
						procStart.StartInfo.UseShellExecute = true;
						procStart.Start(); 
						procStart.Dispose();
						return;
					} 
				}

				// else, traverse again for the correct launch file
				foreach(string sFile in sFiles)
				{
					FileInfo fileInfo = new FileInfo(sFile);

					if (fileInfo.Extension == ".dpr")
					{
						procStart.StartInfo.FileName = path + "\\" + fileInfo.Name;
						break;
					}
					
					if (fileInfo.Extension == ".vbg")
					{
						procStart.StartInfo.FileName = path + "\\" +  fileInfo.Name;
						break;
					}


					if (fileInfo.Extension == ".vbp")
					{
						procStart.StartInfo.FileName = path + "\\" + fileInfo.Name;
						break;
					}

					if (fileInfo.Extension == ".csproj")
					{
						procStart.StartInfo.FileName = path + "\\" +  fileInfo.Name;
						break;
					}

					if (fileInfo.Extension == ".vbproj")
					{
						procStart.StartInfo.FileName = path + "\\" + fileInfo.Name;
						break;
					}
				}

				// If no launch file was found, FileName is still empty, so Start throws and the
				// catch shows the "could not be loaded" text.
				procStart.StartInfo.UseShellExecute = true;
				procStart.Start();
				procStart.Dispose();
			}

			catch
			{
				// Any failure along the way, whether a missing folder, an unreadable listing or a
				// failed launch, ends here and is shown through the repaint.
				sHelpText = "Sample could not be loaded." + "\n" + "Project file or IDE is not available.";
				this.Refresh();
			}
		}

		/// <summary>
		/// Loads into whichever tree tvSamples currently points at, so callers must assign
		/// tvSamples first.
		/// </summary>
		private void FillTreeView(string SubSampleDir)
		{
			// sInstallationFolder already ends in a backslash, so "WPF" yields "<startup>\WPF" as
			// the folder handed over with the tree.
			DirectoryManager DManager = new DirectoryManager();
			DManager.LoadDirectoryStructure(tvSamples, sInstallationFolder + SubSampleDir);			
		}


		/// <summary>
		/// Opens the selected leaf of the current tree. It is used by the Open button and by a
		/// double-click in any of the four trees.
		/// </summary>
		private void OpenSample()
		{
			try
			{
				// Only leaf nodes open a sample; selecting a folder node does nothing. With no
				// selection, SelectedNode is null, and the exception lands in the catch as a
				// prompt.
				if (tvSamples.SelectedNode.Nodes.Count == 0)
				{
					
					string sPath = tvSamples.SelectedNode.Name;
					// The node Name holds the sample folder path. A space that follows a backslash
					// is dropped before the path is used on disk.
					StartProject(sPath.Replace("\\ ", "\\"));
				}                
			}
			catch 
			{
				sHelpText = "Please select a sample from the list above.";
				this.Refresh();
			}
		}

		private void btnOpenSample_Click(object sender, System.EventArgs e)
		{
			OpenSample(); 
		}

		
		/// <summary>
		/// The AppStarting cursor is shown only while the shell call runs. Process.Start returns
		/// once the handler has been launched.
		/// </summary>
		private void OpenWebSite(string URL)
		{
			try
			{
				this.Cursor = Cursors.AppStarting;
				System.Diagnostics.Process.Start(URL);
				this.Cursor = Cursors.Default;
			}
			catch 
			{
				sHelpText = "Currently not possible. Please try again later.";
				this.Refresh();
			}
		}


		private void treeView1_DoubleClick(object sender, System.EventArgs e)
		{
			OpenSample();
		}


		private void treeView1_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
		{
			OpenSampleText();
		}


		/// <summary>
		/// Runs after each selection in any tree. A leaf gets the Open button enabled, a location
		/// line and its description file. A folder node disables Open, clears the location and
		/// shows one of two fixed texts.
		/// </summary>
		private void OpenSampleText()
		{
			try
			{
				if (tvSamples.SelectedNode.Nodes.Count == 0)
				{
					btnOpenSample.Enabled = true;

					string sPath = tvSamples.SelectedNode.Name;
					// Paths longer than 15 characters show their first 15 characters, then
					// "[...]", then the node's FullPath from the tree root.
					if (sPath.Length > 15)
					{
						// Example: for Name "C:\Samples\WinForms\Demo" (24 characters), this shows
						// "Project location: C:\Samples\WinF[...]" followed by FullPath, the node
						// texts from the root joined by the tree's path separator.
						sLocationText = "Project location: " + sPath.Substring(0, 15) + "[...]" +  tvSamples.SelectedNode.FullPath;
					}
					else
					{
						sLocationText = "Project location: " + sPath;
					}

					try
					{  
						// Each sample folder may carry a txhelp.desc description. If it is missing
						// or unreadable, the generic prompt is shown.
						sHelpText = File.ReadAllText(sPath.Replace("\\ ", "\\") + "\\txhelp.desc");					
					}
						
					catch
					{
						sHelpText = "Click 'Open' to load this sample application.";
					}
					 
				}
				else
				{
					btnOpenSample.Enabled = false;
					sLocationText = "";
					// Matched by the node's display text, so renaming that node changes which
					// message appears.
					if(tvSamples.SelectedNode.Text == "ASP.NET Online Demos")
					{
						sHelpText = "Opens the ASP.NET Online Demos on the TX ObteZo Server in your default browser." ;
					}
					else
					{
						sHelpText = "Opens the selected samples locally in Visual Studio .NET." ;
					}
				}
					 
			}
			catch
			{
				//ignore silently
			}
			// The help and location texts are not shown by controls; they are painted by
			// pbTitleVersion_Paint. This repaint makes the new values visible, as every place that
			// sets sHelpText repaints.
			this.Refresh();

		}


		/// <summary>
		/// Selecting all on focus and on mouse-up lets the first keystroke replace the placeholder
		/// text set in the designer.
		/// </summary>
		private void tbSearch_Enter(object sender, System.EventArgs e)
		{
			tbSearch.SelectAll();
		
		}

		private void tbSearch_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			tbSearch.SelectAll();
		
		}


		/// <summary>
		/// KeyChar 13 is the carriage return the Enter key produces, so Enter searches just as the
		/// search button does.
		/// </summary>
		private void tbSearch_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			// ENTER 
			if (e.KeyChar == 13)
			{
				this.searchWeb();
			}
			
		}		

 
		/// <summary>
		/// Launches the first .chm file found in the Help folder, in listing order. If there is
		/// none, FileName stays empty, Start throws, and the catch resets the cursor and shows the
		/// "not available" text.
		/// </summary>
		private void openDocumentation()
		{
			// Assumes the startup folder name is seven characters plus the trailing backslash, so
			// removing the last 8 characters climbs one level. For example, "C:\TX\Samples\"
			// becomes "C:\TX\" and then "C:\TX\\Help\\". This runs outside the try, so a path
			// shorter than 8 characters throws out of the click handler.
			string sPath = sInstallationFolder.Remove(sInstallationFolder.Length - 8, 8) + "\\Help\\";	

			try
			{
				this.Cursor = Cursors.AppStarting;
				System.Diagnostics.Process procStart = new System.Diagnostics.Process();
				
				procStart.StartInfo.RedirectStandardOutput = false;


				// traverse the directory looking for a help file 
				string[] sFiles = Directory.GetFiles(sPath);

				// launch 
				foreach(string sFile in sFiles)
				{
					FileInfo fileInfo = new FileInfo(sFile);

					if (fileInfo.Extension == ".chm")
					{
						// sPath already ends in "\\Help\\", so the file name is appended without
						// another separator.
						procStart.StartInfo.FileName = sPath + fileInfo.Name;
						break;
					}
				}

				procStart.StartInfo.UseShellExecute = true;
				procStart.Start();
				procStart.Dispose();

				this.Cursor = Cursors.Default;
			}
			catch
			{
				this.Cursor = Cursors.Default;
				sHelpText = "Documentation is not available.";
				this.Refresh();
			}
		}

 
		/// <summary>
		/// The designer wires this handler to pbTitleVersion's MouseMove, so the balloon appears
		/// when the pointer first moves over the background, not over pbGettingStarted itself.
		/// </summary>
		private void pbGettingStarted_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			
			// The balloon is shown at most once per run, because nothing here resets bStartUpHelp.
			// It sits 30 px right of and 30 px above pbGettingStarted, for 3000 ms.
			if (!bStartUpHelp)
			{
				toolTip2.Show("Start your product evaluation here", pbGettingStarted, 30, -30, 3000);
			    bStartUpHelp = true;
			}
		}

		/// <summary>
		/// BringToFront raises the box above the sibling controls it overlaps, so the hover image
		/// is drawn on top.
		/// </summary>
		private void pbDocumentation_MouseEnter(object sender, System.EventArgs e)
		{
			pbDocumentation.BringToFront();
			// Loads the image embedded under frmMain's namespace. A new Bitmap is created on every
			// hover.
			pbDocumentation.Image = new Bitmap(typeof(frmMain), "documentation_out.png");
		}

		private void pbDocumentation_MouseLeave(object sender, System.EventArgs e)
		{
			pbDocumentation.Image = new Bitmap(typeof(frmMain), "documentation.png");
		}

		private void pbGetUpdates_MouseEnter(object sender, System.EventArgs e)
		{
			pbGetUpdates.Image = new Bitmap(typeof(frmMain), "updates_out.png");
		}

		private void pbGetUpdates_MouseLeave(object sender, System.EventArgs e)
		{
			pbGetUpdates.Image = new Bitmap(typeof(frmMain), "updates.png");
		}

		private void pbGetSupport_MouseEnter(object sender, System.EventArgs e)
		{
			pbGetSupport.Image = new Bitmap(typeof(frmMain), "support_out.png");
		}

		private void pbGetSupport_MouseLeave(object sender, System.EventArgs e)
		{
			pbGetSupport.Image = new Bitmap(typeof(frmMain), "support.png");
		}

		private void pbReadBlog_MouseEnter(object sender, System.EventArgs e)
		{
			pbReadBlog.Image = new Bitmap(typeof(frmMain), "blog_out.png");
		}

		private void pbReadBlog_MouseLeave(object sender, System.EventArgs e)
		{
			pbReadBlog.Image = new Bitmap(typeof(frmMain), "blog.png");
		}

		private void pbGettingStarted_MouseEnter(object sender, System.EventArgs e)
		{
			pbGettingStarted.BringToFront();
			pbGettingStarted.Image = new Bitmap(typeof(frmMain), "start_out.png");
		}

		private void pbGettingStarted_MouseLeave(object sender, System.EventArgs e)
		{			
			pbGettingStarted.Image = new Bitmap(typeof(frmMain), "start.png");
		}
 
		#endregion

		/// <summary>
		/// Each of these link handlers sends a fixed URL to OpenWebSite, which reports failures in
		/// the help area.
		/// </summary>
		private void pbGettingStarted_Click(object sender, System.EventArgs e)
		{
			OpenWebSite("http://www.obtezo.example/in/gettingstarted.htm");
		}

		private void pbGetUpdates_Click(object sender, System.EventArgs e)
		{
			OpenWebSite("http://www.obtezo.example/in/downloadsps.htm");
		}

		private void pbReadBlog_Click(object sender, System.EventArgs e)
		{
			OpenWebSite("http://www.obtezo.example/en_US/blog/");
		}

		private void pbGetSupport_Click(object sender, System.EventArgs e)
		{
			OpenWebSite("http://www.obtezo.example/in/opensupportcase.htm");
        }

		private void pbDocumentation_Click(object sender, System.EventArgs e)
		{
			openDocumentation();
        }

		/// <summary>
		/// Each selection rebuilds the tab's tree from disk through FillTreeView, so sample folders
		/// added while the window is open show up the next time the tab is selected.
		/// </summary>
		private void tbSampleCategories_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (tbSampleCategories.SelectedTab.Text == "WinForms")
			{			
				tvSamples = treeView1;
				FillTreeView("WinForms");
				tvSamples.Nodes[0].Expand();
			}
			
			if (tbSampleCategories.SelectedTab.Text == "WPF")
			{
				tvSamples = treeView2;
				FillTreeView("WPF");
				tvSamples.Nodes[0].Expand();
			}

			if (tbSampleCategories.SelectedTab.Text == "XBAP")
			{
				tvSamples = treeView3;
				FillTreeView("XBAP");
				tvSamples.Nodes[0].Expand();
			}

			
			if (tbSampleCategories.SelectedTab.Text == "ASP.NET")
			{
				tvSamples = treeView4;  
				FillTreeView("ASP.NET");
				tvSamples.Nodes[0].Expand();
			}
			

			if (tbSampleCategories.SelectedTab.Text == "Online Samples")
			{
				OpenWebSite("http://www.obtezo.example/downloads/library/");
				// "Online Samples" acts as a link rather than a page. Switching back to index 0
				// raises this handler again and reloads the first tab's tree.
				tbSampleCategories.SelectedIndex = 0;
			}
			
		}		
		
 
		/// <summary>
		/// These handlers, like treeView1's, ignore sender and act on tvSamples, which the tab
		/// handler has pointed at the visible tree.
		/// </summary>
		private void treeView2_DoubleClick(object sender, System.EventArgs e)
		{
			OpenSample();	
		}

		private void treeView2_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
		{
			OpenSampleText();
		}

		private void treeView3_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
		{
			OpenSampleText();
		}

		private void treeView4_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
		{
			OpenSampleText();
		}

		private void treeView3_DoubleClick(object sender, System.EventArgs e)
		{
			OpenSample();	
		}

		private void treeView4_DoubleClick(object sender, System.EventArgs e)
		{
			OpenSample();	
		}
		 
		/// <summary>
		/// pbTitleVersion is docked to fill the 698 x 464 client area, so it paints the whole
		/// background. The panel is drawn first, so the text drawn afterwards lies on top of it.
		/// </summary>
		private void pbTitleVersion_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			// Create pen.
			Pen bPen = new Pen(Color.FromKnownColor(KnownColor.Control)); 
 

			// Draws the panel behind the sample tabs, covering x 200–686 and y 145–380. The
			// location text at y 360 falls inside it, and the help text at y 390 falls below it.
			DrawRoundRect(g, bPen, 200, 145, 486, 235, 5);
			

			// http://www.codeproject.com/GDI-plus/SmoothingCurves.asp
			g.SmoothingMode = SmoothingMode.AntiAlias;			
			

			// productversion 
			Brush StrBrush = new SolidBrush(Color.FromArgb(27,31,71));  // Schrift  
			// The heading at (10, 90) uses the same three fields as the window title, so it gains
			// the technology suffix once checkInstalledSamples has set it.
			using (Font font = new Font("Arial", 13)) g.DrawString(sProductVersion + sTechnology + sVersionNo, font, StrBrush, 10, 90);

			// copyright
			Brush StrBrush2 = new SolidBrush(Color.White);  // Schrift  
			// The year is taken from the clock at every paint.
			using (Font font = new Font("Arial", 6)) g.DrawString("© Copyright " + System.DateTime.Now.Year.ToString() + " , The NortaDex Europe GmbH. All rights reserved.", 
				font, StrBrush2, 421, 450);

				
			// Create string 			
			Brush StrBrush3 = new SolidBrush(Color.White);  // Schrift   
			// The help text starts 7 px inside the panel's left edge at x 200, which lines it up
			// with the tab control at x 209.
			using (Font font = new Font("Arial", 8)) g.DrawString(sHelpText, font, StrBrush3, 200 + 7, 390);

			// Create string 			
			Brush StrBrush4 = new SolidBrush(Color.Black);  // Schrift   
			using (Font font = new Font("Arial", 7, FontStyle.Bold)) g.DrawString(sLocationText, font, StrBrush4, 200 + 7, 360);
			// The pen and all four brushes are created on each paint, so they are disposed here on
			// each paint too.
			bPen.Dispose(); StrBrush.Dispose(); StrBrush2.Dispose(); StrBrush3.Dispose(); StrBrush4.Dispose();
	
	
  		}


		/// <summary>
		/// Each corner arc has a diameter of twice the radius. The gradient runs horizontally from
		/// blue at the left edge to the Control colour at 60 % of the width, then stays flat. At
		/// width 486, the blend ends 291.6 px from x.
		/// </summary>
		public void DrawRoundRect(Graphics g, Pen p, float x, float y , float width, float height, float radius) 
		{
			// create a path
			GraphicsPath gp = new GraphicsPath(FillMode.Winding);
 
			// add four lines and four arcs to the path
			gp.AddLine (x + radius, y, x + width - (radius * 2), y);
			// The path runs clockwise. Each corner arc fills a 2r-by-2r box; here the top-right
			// arc starts at 270 degrees and sweeps 90. With x 200, width 486 and r 5, that box
			// spans x 676 to 686.
			gp.AddArc (x + width - (radius * 2), y, radius * 2, radius * 2, 270, 90);
			gp.AddLine (x + width, y + radius, x + width, y + height - (radius * 2));
			gp.AddArc (x + width - (radius * 2), y + height - (radius * 2), radius * 2, radius * 2, 0, 90);
			gp.AddLine (x + width - (radius * 2), y + height, x + radius, y + height);
			gp.AddArc (x, y + height - (radius * 2), radius * 2, radius * 2, 90, 90);    
			gp.AddLine (x, y + height - (radius * 2), x, y + radius);
			gp.AddArc (x, y, radius * 2, radius * 2, 180, 90);   
			gp.CloseFigure();

			// The region built from the closed path is the area the gradient fills. The path
			// itself is kept for the border stroke below.
			Region r = new Region(gp);
			
			// create LinearGradientBrush
			LinearGradientBrush lgb = new LinearGradientBrush(new RectangleF(x, y, width, height), Color.Black, Color.Black, 0, false);

			ColorBlend cb = new ColorBlend();
			// Positions must start at 0 and end at 1, with one entry for each colour below. The
			// repeated Control colour holds the last 40 % flat.
			cb.Positions = new float[]{ 0, 0.60f, 1};
			cb.Colors = new Color[] {Color.FromArgb(43,103,161), 
									 Color.FromKnownColor(KnownColor.Control), 
				                     Color.FromKnownColor(KnownColor.Control), 
								   };

			lgb.InterpolationColors = cb;
  
			// draw rectangle
			g.FillRegion(lgb, r);

			// http://www.codeproject.com/GDI-plus/SmoothingCurves.asp
			g.SmoothingMode = SmoothingMode.AntiAlias;
 
			// The pen passed in from pbTitleVersion_Paint uses the Control colour, so the border
			// blends with the flat right part of the fill.
			g.DrawPath(p,gp);  // comment this out to get rid of border

			// Only the objects created here are disposed. The Graphics object and the pen belong
			// to the caller.
			gp.Dispose();  
			r.Dispose();
			lgb.Dispose();
		}

		
		#region Windows Form Designer generated code
		private System.Windows.Forms.TextBox tbSearch;
		private System.Windows.Forms.Button btnOpenSample;
		private System.Windows.Forms.ImageList imageList1;
		private System.Windows.Forms.ToolTip toolTip1;
		private System.Windows.Forms.PictureBox pbTitleVersion; 
		private System.Windows.Forms.PictureBox pbDocumentation;
		private System.Windows.Forms.ImageList imageList2;
		private System.Windows.Forms.PictureBox pbGetUpdates;
		private System.Windows.Forms.PictureBox pbGetSupport;
		private System.Windows.Forms.PictureBox pbReadBlog;
		private System.Windows.Forms.TreeView treeView1;
		private System.Windows.Forms.TabControl tbSampleCategories;
		private System.Windows.Forms.TabPage tabPage1;
		private System.Windows.Forms.TabPage tabPage2;
		private System.Windows.Forms.ToolTip toolTip2;
		private System.Windows.Forms.TreeView treeView2;
		private System.Windows.Forms.TabPage tabPage3;
		private System.Windows.Forms.Button button2;
		private System.Windows.Forms.PictureBox pbGettingStarted;
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.TabPage tabPage4;
		private System.Windows.Forms.TabPage tabPage5;
		private TreeView treeView3;
		private TreeView treeView4;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Set to true on the first balloon display and never cleared, so it limits the balloon to
		/// one showing per run.
		/// </summary>
		private bool bStartUpHelp = false;
		/// <summary>
		/// Assigned in frmMain_Load with a trailing backslash. Every path built in this form starts
		/// from it.
		/// </summary>
		private string sInstallationFolder;      
		/// <summary>
		/// Status text painted below the panel. It starts out unset until a selection, a failure or
		/// a click changes it.
		/// </summary>
		private string sHelpText;      
		/// <summary>
		/// Project-location line painted inside the panel for leaf selections. It is cleared when a
		/// folder node is chosen.
		/// </summary>
		private string sLocationText;
		/// <summary>
		/// Holds the tree last assigned by frmMain_Load or the tab handler. FillTreeView,
		/// OpenSample and OpenSampleText all read it.
		/// </summary>
		private System.Windows.Forms.TreeView tvSamples;      
 
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
			this.tbSearch = new System.Windows.Forms.TextBox();
			this.imageList1 = new System.Windows.Forms.ImageList(this.components);
			this.btnOpenSample = new System.Windows.Forms.Button();
			this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.pbDocumentation = new System.Windows.Forms.PictureBox();
			this.pbGetUpdates = new System.Windows.Forms.PictureBox();
			this.pbGetSupport = new System.Windows.Forms.PictureBox();
			this.pbReadBlog = new System.Windows.Forms.PictureBox();
			this.button2 = new System.Windows.Forms.Button();
			this.pbGettingStarted = new System.Windows.Forms.PictureBox();
			this.pbTitleVersion = new System.Windows.Forms.PictureBox();
			this.imageList2 = new System.Windows.Forms.ImageList(this.components);
			this.treeView1 = new System.Windows.Forms.TreeView();
			this.tbSampleCategories = new System.Windows.Forms.TabControl();
			this.tabPage1 = new System.Windows.Forms.TabPage();
			this.tabPage2 = new System.Windows.Forms.TabPage();
			this.treeView2 = new System.Windows.Forms.TreeView();
			this.tabPage3 = new System.Windows.Forms.TabPage();
			this.toolTip2 = new System.Windows.Forms.ToolTip(this.components);
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.tabPage4 = new System.Windows.Forms.TabPage();
			this.tabPage5 = new System.Windows.Forms.TabPage();
			this.treeView3 = new System.Windows.Forms.TreeView();
			this.treeView4 = new System.Windows.Forms.TreeView();
			((System.ComponentModel.ISupportInitialize)(this.pbDocumentation)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.pbGetUpdates)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.pbGetSupport)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.pbReadBlog)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.pbGettingStarted)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.pbTitleVersion)).BeginInit();
			this.tbSampleCategories.SuspendLayout();
			this.tabPage1.SuspendLayout();
			this.tabPage2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
			this.tabPage4.SuspendLayout();
			this.tabPage5.SuspendLayout();
			this.SuspendLayout();
			// 
			// tbSearch
			// 
			this.tbSearch.BackColor = System.Drawing.Color.White;
			this.tbSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.tbSearch.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.tbSearch.Location = new System.Drawing.Point(396, 79);
			this.tbSearch.Margin = new System.Windows.Forms.Padding(0);
			this.tbSearch.Name = "tbSearch";
			this.tbSearch.Size = new System.Drawing.Size(233, 26);
			this.tbSearch.TabIndex = 7;
			this.tbSearch.Text = "Selection.Text";
			this.toolTip1.SetToolTip(this.tbSearch, "Type in your search phrase and click \'Search\'");
			this.tbSearch.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.tbSearch_KeyPress);
			this.tbSearch.Enter += new System.EventHandler(this.tbSearch_Enter);
			this.tbSearch.MouseUp += new System.Windows.Forms.MouseEventHandler(this.tbSearch_MouseUp);
			// 
			// imageList1
			// 
			this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
			this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
			this.imageList1.Images.SetKeyName(0, "");
			this.imageList1.Images.SetKeyName(1, "");
			this.imageList1.Images.SetKeyName(2, "");
			// 
			// btnOpenSample
			// 
			this.btnOpenSample.BackColor = System.Drawing.Color.Transparent;
			this.btnOpenSample.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
			this.btnOpenSample.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnOpenSample.ForeColor = System.Drawing.SystemColors.ControlText;
			this.btnOpenSample.Location = new System.Drawing.Point(209, 425);
			this.btnOpenSample.Name = "btnOpenSample";
			this.btnOpenSample.Size = new System.Drawing.Size(160, 33);
			this.btnOpenSample.TabIndex = 2;
			this.btnOpenSample.Text = "Open Sample in Visual Studio";
			this.toolTip1.SetToolTip(this.btnOpenSample, "Opens the selected sample with the appropriate IDE");
			this.btnOpenSample.UseVisualStyleBackColor = false;
			this.btnOpenSample.Click += new System.EventHandler(this.btnOpenSample_Click);
			// 
			// toolTip1
			// 
			this.toolTip1.AutomaticDelay = 0;
			this.toolTip1.AutoPopDelay = 0;
			this.toolTip1.InitialDelay = 0;
			this.toolTip1.ReshowDelay = 0;
			// 
			// pbDocumentation
			// 
			this.pbDocumentation.BackColor = System.Drawing.Color.Transparent;
			this.pbDocumentation.Cursor = System.Windows.Forms.Cursors.Hand;
			this.pbDocumentation.Image = ((System.Drawing.Image)(resources.GetObject("pbDocumentation.Image")));
			this.pbDocumentation.Location = new System.Drawing.Point(0, 190);
			this.pbDocumentation.Name = "pbDocumentation";
			this.pbDocumentation.Size = new System.Drawing.Size(170, 69);
			this.pbDocumentation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pbDocumentation.TabIndex = 9;
			this.pbDocumentation.TabStop = false;
			this.toolTip1.SetToolTip(this.pbDocumentation, "Open the local product documentation");
			this.pbDocumentation.MouseLeave += new System.EventHandler(this.pbDocumentation_MouseLeave);
			this.pbDocumentation.Click += new System.EventHandler(this.pbDocumentation_Click);
			this.pbDocumentation.MouseEnter += new System.EventHandler(this.pbDocumentation_MouseEnter);
			// 
			// pbGetUpdates
			// 
			this.pbGetUpdates.BackColor = System.Drawing.Color.Transparent;
			this.pbGetUpdates.Cursor = System.Windows.Forms.Cursors.Hand;
			this.pbGetUpdates.Image = ((System.Drawing.Image)(resources.GetObject("pbGetUpdates.Image")));
			this.pbGetUpdates.Location = new System.Drawing.Point(0, 259);
			this.pbGetUpdates.Name = "pbGetUpdates";
			this.pbGetUpdates.Size = new System.Drawing.Size(170, 69);
			this.pbGetUpdates.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pbGetUpdates.TabIndex = 10;
			this.pbGetUpdates.TabStop = false;
			this.toolTip1.SetToolTip(this.pbGetUpdates, "Get service packs on www.obtezo.example");
			this.pbGetUpdates.MouseLeave += new System.EventHandler(this.pbGetUpdates_MouseLeave);
			this.pbGetUpdates.Click += new System.EventHandler(this.pbGetUpdates_Click);
			this.pbGetUpdates.MouseEnter += new System.EventHandler(this.pbGetUpdates_MouseEnter);
			// 
			// pbGetSupport
			// 
			this.pbGetSupport.BackColor = System.Drawing.Color.Transparent;
			this.pbGetSupport.Cursor = System.Windows.Forms.Cursors.Hand;
			this.pbGetSupport.Image = ((System.Drawing.Image)(resources.GetObject("pbGetSupport.Image")));
			this.pbGetSupport.Location = new System.Drawing.Point(0, 328);
			this.pbGetSupport.Name = "pbGetSupport";
			this.pbGetSupport.Size = new System.Drawing.Size(170, 69);
			this.pbGetSupport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pbGetSupport.TabIndex = 11;
			this.pbGetSupport.TabStop = false;
			this.toolTip1.SetToolTip(this.pbGetSupport, "Open a support case on www.obtezo.example");
			this.pbGetSupport.MouseLeave += new System.EventHandler(this.pbGetSupport_MouseLeave);
			this.pbGetSupport.Click += new System.EventHandler(this.pbGetSupport_Click);
			this.pbGetSupport.MouseEnter += new System.EventHandler(this.pbGetSupport_MouseEnter);
			// 
			// pbReadBlog
			// 
			this.pbReadBlog.BackColor = System.Drawing.Color.Transparent;
			this.pbReadBlog.Cursor = System.Windows.Forms.Cursors.Hand;
			this.pbReadBlog.Image = ((System.Drawing.Image)(resources.GetObject("pbReadBlog.Image")));
			this.pbReadBlog.Location = new System.Drawing.Point(0, 397);
			this.pbReadBlog.Name = "pbReadBlog";
			this.pbReadBlog.Size = new System.Drawing.Size(170, 68);
			this.pbReadBlog.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pbReadBlog.TabIndex = 12;
			this.pbReadBlog.TabStop = false;
			this.toolTip1.SetToolTip(this.pbReadBlog, "Read the blog at www.obtezo.example");
			this.pbReadBlog.MouseLeave += new System.EventHandler(this.pbReadBlog_MouseLeave);
			this.pbReadBlog.Click += new System.EventHandler(this.pbReadBlog_Click);
			this.pbReadBlog.MouseEnter += new System.EventHandler(this.pbReadBlog_MouseEnter);
			// 
			// button2
			// 
			this.button2.BackColor = System.Drawing.Color.Gold;
			this.button2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.button2.ForeColor = System.Drawing.Color.Black;
			this.button2.Location = new System.Drawing.Point(12, 134);
			this.button2.Name = "button2";
			this.button2.Size = new System.Drawing.Size(163, 59);
			this.button2.TabIndex = 17;
			this.button2.Text = "Install TX ObteZo in Visual Studio\'s Toolbox";
			this.toolTip1.SetToolTip(this.button2, "Installs or remove the TX ObteZo related controls and components to or from" +
        " the Visual Studio toolbox.");
			this.button2.UseVisualStyleBackColor = false;
			// 
			// pbGettingStarted
			// 
			this.pbGettingStarted.BackColor = System.Drawing.Color.Transparent;
			this.pbGettingStarted.Cursor = System.Windows.Forms.Cursors.Hand;
			this.pbGettingStarted.Image = ((System.Drawing.Image)(resources.GetObject("pbGettingStarted.Image")));
			this.pbGettingStarted.Location = new System.Drawing.Point(0, 121);
			this.pbGettingStarted.Name = "pbGettingStarted";
			this.pbGettingStarted.Size = new System.Drawing.Size(170, 69);
			this.pbGettingStarted.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pbGettingStarted.TabIndex = 17;
			this.pbGettingStarted.TabStop = false;
			this.toolTip1.SetToolTip(this.pbGettingStarted, "Open the getting started tutorial on www.obtezo.example");
			this.pbGettingStarted.MouseLeave += new System.EventHandler(this.pbGettingStarted_MouseLeave);
			this.pbGettingStarted.Click += new System.EventHandler(this.pbGettingStarted_Click);
			this.pbGettingStarted.MouseEnter += new System.EventHandler(this.pbGettingStarted_MouseEnter);
			// 
			// pbTitleVersion
			// 
			this.pbTitleVersion.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pbTitleVersion.Image = ((System.Drawing.Image)(resources.GetObject("pbTitleVersion.Image")));
			this.pbTitleVersion.Location = new System.Drawing.Point(0, 0);
			this.pbTitleVersion.Name = "pbTitleVersion";
			this.pbTitleVersion.Size = new System.Drawing.Size(698, 464);
			this.pbTitleVersion.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pbTitleVersion.TabIndex = 0;
			this.pbTitleVersion.TabStop = false;
			this.pbTitleVersion.MouseMove += new System.Windows.Forms.MouseEventHandler(this.pbGettingStarted_MouseMove);
			this.pbTitleVersion.Paint += new System.Windows.Forms.PaintEventHandler(this.pbTitleVersion_Paint);
			// 
			// imageList2
			// 
			this.imageList2.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList2.ImageStream")));
			this.imageList2.TransparentColor = System.Drawing.Color.Transparent;
			this.imageList2.Images.SetKeyName(0, "");
			this.imageList2.Images.SetKeyName(1, "");
			// 
			// treeView1
			// 
			this.treeView1.BackColor = System.Drawing.Color.White;
			this.treeView1.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.treeView1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.treeView1.HideSelection = false;
			this.treeView1.ImageIndex = 1;
			this.treeView1.ImageList = this.imageList1;
			this.treeView1.Location = new System.Drawing.Point(3, 3);
			this.treeView1.Name = "treeView1";
			this.treeView1.SelectedImageIndex = 1;
			this.treeView1.Size = new System.Drawing.Size(456, 168);
			this.treeView1.TabIndex = 13;
			this.treeView1.DoubleClick += new System.EventHandler(this.treeView1_DoubleClick);
			this.treeView1.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView1_AfterSelect);
			// 
			// tbSampleCategories
			// 
			this.tbSampleCategories.Controls.Add(this.tabPage1);
			this.tbSampleCategories.Controls.Add(this.tabPage2);
			this.tbSampleCategories.Controls.Add(this.tabPage4);
			this.tbSampleCategories.Controls.Add(this.tabPage5);
			this.tbSampleCategories.Controls.Add(this.tabPage3);
			this.tbSampleCategories.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.tbSampleCategories.Location = new System.Drawing.Point(209, 152);
			this.tbSampleCategories.Name = "tbSampleCategories";
			this.tbSampleCategories.SelectedIndex = 0;
			this.tbSampleCategories.Size = new System.Drawing.Size(470, 201);
			this.tbSampleCategories.TabIndex = 14;
			this.tbSampleCategories.SelectedIndexChanged += new System.EventHandler(this.tbSampleCategories_SelectedIndexChanged);
			// 
			// tabPage1
			// 
			this.tabPage1.BackColor = System.Drawing.Color.Transparent;
			this.tabPage1.Controls.Add(this.treeView1);
			this.tabPage1.Location = new System.Drawing.Point(4, 23);
			this.tabPage1.Name = "tabPage1";
			this.tabPage1.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage1.Size = new System.Drawing.Size(462, 174);
			this.tabPage1.TabIndex = 0;
			this.tabPage1.Text = "WinForms";
			this.tabPage1.UseVisualStyleBackColor = true;
			// 
			// tabPage2
			// 
			this.tabPage2.Controls.Add(this.treeView2);
			this.tabPage2.Location = new System.Drawing.Point(4, 23);
			this.tabPage2.Name = "tabPage2";
			this.tabPage2.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage2.Size = new System.Drawing.Size(462, 174);
			this.tabPage2.TabIndex = 1;
			this.tabPage2.Text = "WPF";
			this.tabPage2.UseVisualStyleBackColor = true;
			// 
			// treeView2
			// 
			this.treeView2.BackColor = System.Drawing.Color.White;
			this.treeView2.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.treeView2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.treeView2.HideSelection = false;
			this.treeView2.ImageIndex = 1;
			this.treeView2.ImageList = this.imageList1;
			this.treeView2.Location = new System.Drawing.Point(3, 3);
			this.treeView2.Name = "treeView2";
			this.treeView2.SelectedImageIndex = 1;
			this.treeView2.Size = new System.Drawing.Size(456, 168);
			this.treeView2.TabIndex = 14;
			this.treeView2.DoubleClick += new System.EventHandler(this.treeView2_DoubleClick);
			this.treeView2.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView2_AfterSelect);
			// 
			// tabPage3
			// 
			this.tabPage3.Location = new System.Drawing.Point(4, 23);
			this.tabPage3.Name = "tabPage3";
			this.tabPage3.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage3.Size = new System.Drawing.Size(462, 174);
			this.tabPage3.TabIndex = 2;
			this.tabPage3.Text = "Online Samples";
			this.tabPage3.UseVisualStyleBackColor = true;
			// 
			// toolTip2
			// 
			this.toolTip2.IsBalloon = true;
			this.toolTip2.ToolTipTitle = "TX ObteZo Getting Started";
			// 
			// pictureBox1
			// 
			this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
			this.pictureBox1.Location = new System.Drawing.Point(629, 411);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(57, 35);
			this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pictureBox1.TabIndex = 18;
			this.pictureBox1.TabStop = false;
			// 
			// tabPage4
			// 
			this.tabPage4.Controls.Add(this.treeView3);
			this.tabPage4.Location = new System.Drawing.Point(4, 23);
			this.tabPage4.Name = "tabPage4";
			this.tabPage4.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage4.Size = new System.Drawing.Size(462, 174);
			this.tabPage4.TabIndex = 3;
			this.tabPage4.Text = "XBAP";
			this.tabPage4.UseVisualStyleBackColor = true;
			// 
			// tabPage5
			// 
			this.tabPage5.Controls.Add(this.treeView4);
			this.tabPage5.Location = new System.Drawing.Point(4, 23);
			this.tabPage5.Name = "tabPage5";
			this.tabPage5.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage5.Size = new System.Drawing.Size(462, 174);
			this.tabPage5.TabIndex = 4;
			this.tabPage5.Text = "ASP.NET";
			this.tabPage5.UseVisualStyleBackColor = true;
			// 
			// treeView3
			// 
			this.treeView3.BackColor = System.Drawing.Color.White;
			this.treeView3.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.treeView3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.treeView3.HideSelection = false;
			this.treeView3.ImageIndex = 1;
			this.treeView3.ImageList = this.imageList1;
			this.treeView3.Location = new System.Drawing.Point(3, 3);
			this.treeView3.Name = "treeView3";
			this.treeView3.SelectedImageIndex = 1;
			this.treeView3.Size = new System.Drawing.Size(456, 168);
			this.treeView3.TabIndex = 15;
			this.treeView3.DoubleClick += new System.EventHandler(this.treeView3_DoubleClick);
			this.treeView3.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView3_AfterSelect);
			// 
			// treeView4
			// 
			this.treeView4.BackColor = System.Drawing.Color.White;
			this.treeView4.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.treeView4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.treeView4.HideSelection = false;
			this.treeView4.ImageIndex = 1;
			this.treeView4.ImageList = this.imageList1;
			this.treeView4.Location = new System.Drawing.Point(3, 3);
			this.treeView4.Name = "treeView4";
			this.treeView4.SelectedImageIndex = 1;
			this.treeView4.Size = new System.Drawing.Size(456, 168);
			this.treeView4.TabIndex = 15;
			this.treeView4.DoubleClick += new System.EventHandler(this.treeView4_DoubleClick);
			this.treeView4.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView4_AfterSelect);
			// 
			// frmMain
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(698, 464);
			this.Controls.Add(this.pictureBox1);
			this.Controls.Add(this.pbGettingStarted);
			this.Controls.Add(this.tbSampleCategories);
			this.Controls.Add(this.pbDocumentation);
			this.Controls.Add(this.pbReadBlog);
			this.Controls.Add(this.pbGetSupport);
			this.Controls.Add(this.pbGetUpdates);
			this.Controls.Add(this.btnOpenSample);
			this.Controls.Add(this.tbSearch);
			this.Controls.Add(this.pbTitleVersion);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.Name = "frmMain";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "TX ObteZo Samples and LorviBex";
			this.Load += new System.EventHandler(this.frmMain_Load);
			((System.ComponentModel.ISupportInitialize)(this.pbDocumentation)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.pbGetUpdates)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.pbGetSupport)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.pbReadBlog)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.pbGettingStarted)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.pbTitleVersion)).EndInit();
			this.tbSampleCategories.ResumeLayout(false);
			this.tabPage1.ResumeLayout(false);
			this.tabPage2.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
			this.tabPage4.ResumeLayout(false);
			this.tabPage5.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion
	}
}
