/*
 * Builds a folder tree in a WinForms TreeView and lists one folder's files as a table.
 * LoadDirectoryStructure creates the root node and passes it to RecurseDirectories, which walks
 * subfolders depth-first. Folders that checkDir finds holding solution or project files get image
 * 1 and are not walked further. Other folders get image 0 and are walked. Each node's Name holds
 * its full path, which is how the recursion finds the folder behind a node. GetContainedFiles
 * works on its own and fills a DataTable with a folder's files.
 */
using System;
using System.Windows.Forms;
using System.IO;
using System.Data;

public class DirectoryManager
{

    public DirectoryManager()
    {

    }

    public void LoadDirectoryStructure(TreeView HomeDirTree, String Path)
    {

        // The label is the text after the last backslash, so a path ending in a backslash gives an
        // empty label.
        string[] Parts = Path.Split('\\');
        System.Windows.Forms.TreeNode dirNode = HomeDirTree.Nodes.Add(Parts[Parts.Length - 1]);

        dirNode.Name = Path;
        dirNode.ImageIndex = 0;
        dirNode.SelectedImageIndex = 0;
        dirNode.Nodes.Clear();

        RecurseDirectories(dirNode);
        // Clearing removes any earlier roots along with dirNode, then dirNode is added back so the
        // tree holds just this one root.
        HomeDirTree.Nodes.Clear();
        HomeDirTree.Nodes.Add(dirNode);

    }

    private static void RecurseDirectories(System.Windows.Forms.TreeNode RootNode)
    {

        System.IO.DirectoryInfo rootInfo = new DirectoryInfo(RootNode.Name);
        System.IO.DirectoryInfo[] myChildrenDirs;
        try
        {
            myChildrenDirs = rootInfo.GetDirectories();
        }
        catch (UnauthorizedAccessException)
        {
            // A folder the user may not read is listed without its subfolders.
            return;
        }

        if (myChildrenDirs.Length > 0)
        {

            foreach (System.IO.DirectoryInfo info in myChildrenDirs)
            {
                // A project folder is shown as a leaf, with none of its subfolders added.
                if (checkDir(info.FullName))
                {
                    System.Windows.Forms.TreeNode newNodeVS = new TreeNode(info.Name);
                    newNodeVS.Name = info.FullName;
                    newNodeVS.ImageIndex = 1;
                    newNodeVS.SelectedImageIndex = 1;
                    RootNode.Nodes.Add(newNodeVS);

                }
                else
                {
                    System.Windows.Forms.TreeNode newNode = new TreeNode(info.Name);
                    newNode.Name = info.FullName;
                    newNode.ImageIndex = 0;
                    newNode.SelectedImageIndex = 0;
                    RootNode.Nodes.Add(newNode);
                    RecurseDirectories(newNode);
                }

            }
        }

    }

    private static bool checkDir(string dir)
    {

        // Process the list of files found in the directory.
        string[] fileEntries;
        try
        {
            fileEntries = Directory.GetFiles(dir);
        }
        catch (UnauthorizedAccessException)
        {
            // An unreadable file list counts as no project, so the caller still tries to descend
            // into this folder.
            return false;
        }
        foreach (string fileName in fileEntries)
        {
            FileInfo file = new FileInfo(fileName);
            // The comparison is case-sensitive, so "App.SLN" does not match, and only files
            // directly inside dir are checked.
            if (file.Extension == ".sln" || file.Extension == ".csproj" || file.Extension == ".vbproj" || file.Extension == ".vbp" || file.Extension == ".vbg" || file.Extension == ".dpr")
            {
                return true;
            }

        }

        return false;

    }


    public DataTable GetContainedFiles(string parentDir)
    {

        DataTable myTable = new DataTable();
        myTable.Columns.Add("Name", typeof(System.String));
        myTable.Columns.Add("Size", typeof(System.String));
        myTable.Columns.Add("Modified", typeof(System.String));

        DirectoryInfo di = new DirectoryInfo(parentDir);
        foreach (FileInfo fi in di.GetFiles())
        {
            DataRow newrow = myTable.NewRow();
            newrow["Name"] = fi.Name;
            // The long length is converted into the string column, so 2048 bytes is stored as
            // "2048".
            newrow["Size"] = fi.Length;
            // Formatted with the current culture's date and time format.
            newrow["Modified"] = fi.LastWriteTime.ToString();
            myTable.Rows.Add(newrow);
        }

        return myTable;

    }

}
