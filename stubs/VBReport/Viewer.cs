// Stands in for AdvanceSoftware VBReport (outside code that cannot be had here).
// The preview viewer is a plain stand-in: given a document it saves the workbook into the
// output folder and shows which file holds the report.
using System.Drawing;
using System.Windows.Forms;

namespace AdvanceSoftware.VBReport
{
    public class ViewerControl : UserControl
    {
        private readonly Label _label;
        private ReportDocument _document;

        public ViewerControl()
        {
            _label = new Label
            {
                Dock = DockStyle.Fill,
                TextAlign = ContentAlignment.MiddleCenter,
                BackColor = SystemColors.AppWorkspace,
                Text = "",
            };
            Controls.Add(_label);
        }

        /// <summary>The document shown; setting it saves the workbook and shows its path.</summary>
        public ReportDocument Document
        {
            get => _document;
            set
            {
                _document = value;
                if (value == null)
                {
                    FilePath = null;
                    _label.Text = "";
                    return;
                }
                FilePath = value.Print(null);
                _label.Text = "帳票「" + value.Name + "」(" + value.PageCount + " ページ) は次のファイルに保存しました。\r\n" + FilePath;
            }
        }

        /// <summary>Fit the page to the window; the stand-in shows no page, so it is kept only.</summary>
        public bool OverFit { get; set; }

        /// <summary>The .xlsx file that holds the shown report.</summary>
        public string FilePath { get; private set; }
    }
}
