// Stands in for Windows Notepad (NotePad.exe): shows the text file named by the first argument
// (the system's default code page, as Notepad reads a file without a byte-order mark) in a window.
using System;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace Notepad
{
    internal static class Program
    {
        [STAThread]
        private static void Main(string[] args)
        {
            string path = string.Join(" ", args).Trim('"');
            Application.EnableVisualStyles();
            var form = new Form { Text = Path.GetFileName(path) + " - メモ帳", Size = new Size(800, 600) };
            var box = new TextBox { Name = "txtMain", Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill };
            try
            {
                box.Text = File.ReadAllText(path, Encoding.Default).Replace("\r\n", "\n").Replace("\n", "\r\n");
            }
            catch (Exception ex)
            {
                box.Text = ex.Message;
            }
            form.Controls.Add(box);
            Application.Run(form);
        }
    }
}
