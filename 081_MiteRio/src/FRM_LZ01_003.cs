/*
 * Works as a picker for one output item: clicking any caption label stores that label's tag and
 * text in public fields and sets DialogResult to OK. The constructor restores the window position
 * from the program's ini file under a section named after the form, and FormClosing writes the
 * position back, so the next opening reuses it. Errors in setup or in a click are collected into a
 * message that names the class and method and are shown in a warning box.
 */
using System;
using System.Diagnostics;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_LZ01_003
    {
        /// <summary>
        /// The item ID comes from the clicked label's Tag, and the name comes from its Text. They
        /// are empty until a label is clicked.
        /// </summary>
        public string m_koumokuID;
        public string m_koumokuNm;

        public FRM_LZ01_003()
        {
            this.FormClosing += new FormClosingEventHandler(this.FRM_LZ01_003_FormClosing);
            this.KeyDown += new KeyEventHandler(this.FRM_LZ01_003_KeyDown);
            InitializeComponent();

            string strWK = "";
            string WW_Temp = "";

            //前画面の位置
            try
            {
                // The value is applied only when Com05_IniGet returns 0 and gives back a non-empty
                // string. Otherwise the designer position stays. A non-numeric value makes
                // ToInteger throw and leads to the catch block.
                if (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, this.Name, "GamenTop", ref WW_Temp) == 0 & !string.IsNullOrEmpty(WW_Temp))
                {
                    this.Top = Conversions.ToInteger(WW_Temp);
                }

                if (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, this.Name, "GamenLeft", ref WW_Temp) == 0 & !string.IsNullOrEmpty(WW_Temp))
                {
                    this.Left = Conversions.ToInteger(WW_Temp);
                }

                // Only Text is replaced here, so for these four labels the ID returned on click
                // stays the designer Tag while the name shown and returned follows the FK01
                // settings.
                lblHinNm2.Text = FK01.gstrKIKAKU_TITLE;
                lblHinBnrNm1.Text = FK01.gstrHIN_BNR1;
                lblHinBnrNm2.Text = FK01.gstrHIN_BNR2;
                lblHinBnrNm3.Text = FK01.gstrHIN_BNR3;
            }
            catch (Exception ex)
            {
                StringBuilder buildErMsg = new StringBuilder();
                buildErMsg.AppendLine(ex.Message);
                buildErMsg.AppendLine();
                //--- ソースファイル、メソッド名出力 --------------------
                StackTrace MyStackTrace = new StackTrace();
                // Frame 0 is the method that is running, so the message names this class and its
                // constructor.
                StackFrame MyStackFrame = MyStackTrace.GetFrame(0);
                buildErMsg.Append(MyStackFrame.GetMethod().ReflectedType.ToString());
                buildErMsg.AppendLine();
                buildErMsg.Append(MyStackFrame.GetMethod().Name);

                strWK = buildErMsg.ToString();
            }
            finally
            {
                if (strWK != "")
                {
                    MessageBox.Show(strWK, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    // Setting Abort lets the caller tell that setup failed.
                    this.DialogResult = DialogResult.Abort;
                }
            }
        }

        /// <summary>
        /// Runs on every close, whether by Escape, a label click or the window's close box, so the
        /// last position is always saved.
        /// </summary>
        private void FRM_LZ01_003_FormClosing(object eventSender, FormClosingEventArgs eventArgs)
        {
            //画面の座標保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, this.Name, "GamenTop", Conversions.ToString(this.Top));
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, this.Name, "GamenLeft", Conversions.ToString(this.Left));
        }

        private void FRM_LZ01_003_KeyDown(object eventSender, KeyEventArgs eventArgs)
        {
            // KeyPreview is on, so this sees keys before the labels do. When the form is disabled,
            // Escape is ignored.
            if (this.Enabled == false)
            {
                return;
            }
            switch (eventArgs.KeyCode)
            {
                case Keys.Escape:
                    eventArgs.Handled = true;
                    Close();
                    break;
            }
        }

        //***************************************************************
        //処理名　：Label2_Click
        //処理説明：ラベル名決定
        //　　　　　クリックされたラベル名を画面モジュールに保存し
        //　　　　　ラベル名を呼出画面のラベルに表示
        //***************************************************************
        private void Label2_Click(object eventSender, EventArgs eventArgs)
        {
            string strWK = "";

            try
            {
                // A label with an empty Tag gives an empty ID, while its Text can still be
                // non-empty, as "(表示なし)" shows.
                m_koumokuID = ((Control)eventSender).Tag.ToString();

                m_koumokuNm = ((Control)eventSender).Text;
            }
            catch (Exception ex)
            {
                StringBuilder buildErMsg = new StringBuilder();
                buildErMsg.AppendLine(ex.Message);
                buildErMsg.AppendLine();
                //--- ソースファイル、メソッド名出力 --------------------
                StackTrace MyStackTrace = new StackTrace();
                StackFrame MyStackFrame = MyStackTrace.GetFrame(0);
                buildErMsg.Append(MyStackFrame.GetMethod().ReflectedType.ToString());
                buildErMsg.AppendLine();
                buildErMsg.Append(MyStackFrame.GetMethod().Name);

                strWK = buildErMsg.ToString();
            }
            finally
            {
                if (strWK != "")
                {
                    MessageBox.Show(strWK, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

            // This is outside the try block, so OK is set even after an error message has been
            // shown.
            this.DialogResult = DialogResult.OK;
        }
    }
}
