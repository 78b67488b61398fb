// Stands in for the fluoroscopy program (live X-ray images) that 026 starts from the registry's
// HKLM\SOFTWARE\GEMS\Acquisition FluoroExe: no camera here, it shows the parameters it was started with
// (FluoroParams: exposure ms, bin factor, then the other fields as the caller wrote them) until closed.
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;

class Fluoro : Form
{
    Fluoro(string parameters)
    {
        string[] p = parameters.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
        Text = "Fluoro";
        ClientSize = new Size(360, 110);
        Controls.Add(new Label {
            Location = new Point(12, 12), Size = new Size(336, 50),
            Text = p.Length >= 2 ? "Exposure " + p[0] + " ms, bin " + p[1] + " x " + p[1] + "\nFluoroParams: " + parameters
                                 : "No FluoroParams in the registry"
        });
        Button close = new Button { Text = "Close", Location = new Point(268, 72) };
        close.Click += delegate { Close(); };
        Controls.Add(close);
    }

    [STAThread]
    static void Main()
    {
        string parameters = "";
        using (RegistryKey key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition"))
        {
            if (key != null) parameters = key.GetValue("FluoroParams", "") as string ?? "";
        }
        Application.Run(new Fluoro(parameters));
    }
}
