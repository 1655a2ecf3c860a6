/*
 * A form that collects sales journal output settings and copies them into the static fields of
 * MDL_F24_001. It then runs MakeSiwake_Uri behind a progress form and lists the resulting
 * g_UriSiwake entries in a grid. The controls are built and laid out in code, not with a designer.
 * Those static fields must be set before MakeSiwake_Uri is called, because it reads them rather
 * than parameters.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>
    /// F24 会計大臣連携設定：条件を指定して大臣仕訳（売上）を作成し、その仕訳を一覧に出す。
    /// </summary>
    public class FRM_F24_001 : Form
    {
        internal ComboBox cboOutKbn = new ComboBox();
        internal ComboBox cboSyutuKjn = new ComboBox();
        internal Ctl_GcColorDate txtDenYmdFr = new Ctl_GcColorDate();
        internal Ctl_GcColorDate txtDenYmdTo = new Ctl_GcColorDate();
        internal ComboBox cboTenkiKbn = new ComboBox();
        internal ComboBox cboTekiyou = new ComboBox();
        internal Button btnF5 = new Button();
        internal Button btnF12 = new Button();
        internal DataGridView dgvSiwake = new DataGridView();
        internal Label lblMsg = new Label();

        public FRM_F24_001()
        {
            Text = MDL_F24_Main.C_MSGBOX_TITLE;
            Name = "FRM_F24_001";
            // Field initialisers have already run, so each non-public control field is given its
            // field name as its control name.
            foreach (var f in GetType().GetFields(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic))
                if (f.GetValue(this) is Control c)
                    c.Name = f.Name;
            ClientSize = new Size(1000, 600);
            KeyPreview = true;
            int y = 12;
            // y starts at 12 and each row adds 32, so after five rows it is 172; lblMsg sits at
            // 172 and the grid at 200 with height 600 − 172 − 40 = 388.
            AddRow("出力区分", cboOutKbn, ref y, "未転送", "転送済み（再出力）");
            AddRow("出力基準", cboSyutuKjn, ref y, "伝票日付", "締日");
            AddRow("伝票日付／締日", txtDenYmdFr, ref y);
            // The end date shares the start date's row with no label of its own, so y is not
            // advanced.
            txtDenYmdTo.SetBounds(txtDenYmdFr.Right + 20, txtDenYmdFr.Top, 120, 24);
            Controls.Add(txtDenYmdTo);
            AddRow("転記方法", cboTenkiKbn, ref y, "伝票単位", "日単位", "得意先単位", "合計");
            AddRow("摘要", cboTekiyou, ref y, "摘要名", "データNo");
            btnF5.Text = "実行(F5)";
            btnF5.SetBounds(460, 12, 120, 30);
            btnF5.Click += btnF5_Click;
            btnF12.Text = "終了(F12)";
            btnF12.SetBounds(460, 48, 120, 30);
            btnF12.Click += (s, e) => Close();
            lblMsg.SetBounds(12, y, 960, 24);
            dgvSiwake.SetBounds(12, y + 28, 976, ClientSize.Height - y - 40);
            dgvSiwake.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            dgvSiwake.ReadOnly = true;
            dgvSiwake.AllowUserToAddRows = false;
            foreach (string col in new[] { "伝票日付", "伝票No", "データNo", "借方科目", "借方補助", "借方部門", "借方金額", "借方税額", "貸方科目", "貸方補助", "貸方部門", "貸方税区分", "貸方金額", "貸方税額", "貸方税処理", "摘要" })
                dgvSiwake.Columns.Add(col, col);
            foreach (string col in new[] { "借方金額", "借方税額", "貸方金額", "貸方税額" })
                dgvSiwake.Columns[col].DefaultCellStyle.Format = "#,0";
            Controls.AddRange(new Control[] { btnF5, btnF12, lblMsg, dgvSiwake });
            Shown += (s, e) =>
            {
                //画面表示の登録
                string sMsg = "";
                FK01.FK01_UpdateActivePG(MDL_F24_Main.C_PG_ID, Handle, ref sMsg);
            };
            // KeyPreview lets the form see F5 and F12 before the focused control does.
            KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.F5) btnF5.PerformClick();
                else if (e.KeyCode == Keys.F12) btnF12.PerformClick();
            };
        }

        /// <summary>
        /// Every combo box gets its items and has the first one selected, so its SelectedIndex is
        /// never -1 when btnF5_Click reads it.
        /// </summary>
        private void AddRow(string caption, Control ctl, ref int y, params string[] items)
        {
            Label lbl = new Label { Text = caption, AutoSize = false };
            lbl.SetBounds(12, y + 4, 130, 20);
            ctl.SetBounds(150, y, 120, 24);
            if (ctl is ComboBox cbo)
            {
                cbo.DropDownStyle = ComboBoxStyle.DropDownList;
                cbo.Items.AddRange(items);
                cbo.SelectedIndex = 0;
                cbo.Width = 200;
            }
            Controls.Add(lbl);
            Controls.Add(ctl);
            y += 32;
        }

        /// <summary>条件を設定して仕訳を作成し、一覧に出す</summary>
        private void btnF5_Click(object sender, EventArgs e)
        {
            string sErrMsg = "";
            // Each SelectedIndex is cast directly to an enum, so the order of the combo items must
            // match the enum values.
            MDL_F24_001.g_nOutKbn = (genmOutKbn)cboOutKbn.SelectedIndex;
            MDL_F24_001.g_nSyutuKjn = (genmSyutuKjn)cboSyutuKjn.SelectedIndex;
            MDL_F24_001.g_sDenYmdFr = txtDenYmdFr.Text;
            MDL_F24_001.g_sDenYmdTo = txtDenYmdTo.Text;
            // The +1 shifts the item index: "伝票単位" at index 0 becomes 1, and "合計" at index 3
            // becomes 4.
            MDL_F24_001.g_nUriTenkiKbn = (genmTenkiKbn)(cboTenkiKbn.SelectedIndex + 1);
            MDL_F24_001.g_nUriTekiyou = (genmTekiyou)cboTekiyou.SelectedIndex;
            dgvSiwake.Rows.Clear();
            lblMsg.Text = "";
            // Disabling the form blocks a second run while this one works; finally re-enables it
            // even if MakeSiwake_Uri throws.
            Enabled = false;
            FRM_COM09_001 frmSyori = new FRM_COM09_001(this, true, "大臣仕訳ワーク作成中", "大臣仕訳ワーク読込中");
            int nRet;
            try
            {
                nRet = MDL_F24_001.MakeSiwake_Uri(frmSyori, ref sErrMsg);
            }
            finally
            {
                frmSyori.Close();
                Enabled = true;
                Activate();
            }
            FK01.FK01_WriteOpeLog("実行", "結果=" + nRet);
            // 15 is treated as no data to output: it is shown in the label, not as an error.
            if (nRet == 15)
            {
                lblMsg.Text = "出力対象のデータがありません。";
                return;
            }
            // Any other non-zero result, including a cancel, shows sErrMsg in a message box, and
            // the grid stays empty.
            if (nRet != 0)
            {
                MessageBox.Show(this, sErrMsg, MDL_F24_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            // Values are added in the column order set up in the constructor, so the two lists
            // must stay aligned.
            foreach (MDL_F24_001.gtypSiwakeRec r in MDL_F24_001.g_UriSiwake)
                dgvSiwake.Rows.Add(r.DENPYO_YMD, r.DENPYO_NO, r.DATA_NO, r.KARI_KMK, r.KARI_HJO, r.KARI_BMN, r.KARI_GAK, r.KARI_ZEI,
                    r.KASI_KMK, r.KASI_HJO, r.KASI_BMN, r.KASI_ZEIKBN, r.KASI_GAK, r.KASI_ZEI, r.KASI_ZEI_FL, r.TEKIYOU);
            lblMsg.Text = MDL_F24_001.g_UriSiwake.Length + " 件の仕訳を作成しました。";
        }
    }
}
