// Stands in for the Windows file manager, which 018 eXploreSpecimenBrowser starts as
// Shell("explorer /e,""<folder>""") to show a scan's folder. A plain window: "explorer /e,<folder>" lists
// the folder's subfolders and files by name (with their sizes); double-clicking a subfolder opens it, ".." the one
// above. env.sh puts its folder (build/Explorer) on the PATH, where Mono's Shell finds it by name.
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

class Explorer : Form
{
    readonly ListView list = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true };

    Explorer(string folder)
    {
        Size = new Size(640, 480);
        list.Columns.Add("Name", 360);
        list.Columns.Add("Size", 120, HorizontalAlignment.Right);
        list.DoubleClick += delegate
        {
            if (list.SelectedItems.Count > 0 && list.SelectedItems[0].Tag is DirectoryInfo)
                Open((DirectoryInfo)list.SelectedItems[0].Tag);
        };
        Controls.Add(list);
        Open(new DirectoryInfo(folder));
    }

    void Open(DirectoryInfo folder)
    {
        Text = folder.FullName + " - Explorer";
        list.Items.Clear();
        if (!folder.Exists) return;
        if (folder.Parent != null) list.Items.Add(new ListViewItem(new[] { "..", "" }) { Tag = folder.Parent });
        DirectoryInfo[] folders = folder.GetDirectories();
        FileInfo[] files = folder.GetFiles();
        Array.Sort(folders, (a, b) => string.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase));
        Array.Sort(files, (a, b) => string.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase));
        foreach (DirectoryInfo d in folders)
            list.Items.Add(new ListViewItem(new[] { d.Name, "" }) { Tag = d });
        foreach (FileInfo f in files)
            list.Items.Add(new ListViewItem(new[] { f.Name, ((f.Length + 1023) / 1024).ToString("#,0") + " KB" }) { Tag = f });
    }

    // The folder is the command line's last part after "/e," or ",", in Windows or local form.
    [STAThread]
    static void Main(string[] args)
    {
        string line = string.Join(" ", args).Trim();
        int comma = line.LastIndexOf(',');
        string folder = (comma >= 0 ? line.Substring(comma + 1) : line).Trim().Trim('"');
        if (folder.Length == 0) folder = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
        if (Path.DirectorySeparatorChar == '/')
        {
            if (folder.Length >= 2 && folder[1] == ':') folder = folder.Substring(2);
            folder = folder.Replace('\\', '/');
        }
        Application.Run(new Explorer(folder));
    }
}
