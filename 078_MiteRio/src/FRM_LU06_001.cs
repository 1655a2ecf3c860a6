namespace MiteRio
{
    /// <summary>
    /// 受注明細表: the screen of the designer piece. Its own code (the handlers of 集計, 詳細設定, F9 to
    /// F11) is not in the first commit, so the screen shows its conditions and closes (F12).
    /// </summary>
    public partial class FRM_LU06_001
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null) components.Dispose();
            base.Dispose(disposing);
        }

        public FRM_LU06_001()
        {
            InitializeComponent();
        }
    }
}
