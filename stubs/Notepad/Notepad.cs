// Stands in for Windows Notepad, which 019 ProtocolEditor starts as Shell("notepad.exe ""<protocol file>""")
// and 021 ReconJobManager as Shell("Notepad.exe ""<queue file>"""), both names being built. A plain text
// editor: "notepad.exe [file]" shows the file, File > Save (Ctrl+S) writes it back, File > Exit (or
// closing the window) asks to save unsaved changes. env.sh puts its folder (build/Notepad) on the PATH,
// where Mono's Shell finds it by name.
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

class Notepad : Form
{
    readonly TextBox text = new TextBox { Multiline = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Both, WordWrap = false, Font = new Font(FontFamily.GenericMonospace, 10) };
    readonly string file;
    bool changed;

    Notepad(string file)
    {
        this.file = file;
        Text = (file == null ? "Untitled" : Path.GetFileName(file)) + " - Notepad";
        Size = new Size(640, 480);
        if (file != null && File.Exists(file)) text.Text = File.ReadAllText(file).Replace("\r\n", "\n").Replace("\n", Environment.NewLine);
        text.TextChanged += delegate { changed = true; };
        var menu = new MainMenu();
        MenuItem fileMenu = menu.MenuItems.Add("&File");
        fileMenu.MenuItems.Add(new MenuItem("&Save", delegate { Save(); }, Shortcut.CtrlS));
        fileMenu.MenuItems.Add(new MenuItem("E&xit", delegate { Close(); }));
        Menu = menu;
        Controls.Add(text);
    }

    void Save()
    {
        if (file == null) return;
        File.WriteAllText(file, text.Text.Replace(Environment.NewLine, "\n").Replace("\n", "\r\n"));
        changed = false;
    }

    protected override void OnFormClosing(FormClosingEventArgs e)
    {
        if (changed && file != null)
        {
            DialogResult r = MessageBox.Show("Save changes to " + Path.GetFileName(file) + "?", "Notepad", MessageBoxButtons.YesNoCancel);
            if (r == DialogResult.Yes) Save();
            else if (r == DialogResult.Cancel) e.Cancel = true;
        }
        base.OnFormClosing(e);
    }

    [STAThread]
    static void Main(string[] args)
    {
        Application.Run(new Notepad(args.Length > 0 ? string.Join(" ", args) : null));
    }
}
