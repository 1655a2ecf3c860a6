namespace MiteRio
{
    public partial class FRM_M29_001 : MiteRio.FRM_COM01_001
    {

        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        internal System.ComponentModel.IContainer components;

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディターで変更しないでください。
        /// </summary>
        [global::System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            FarPoint.Win.Spread.CellType.CheckBoxCellType CheckBoxCellType1 = new FarPoint.Win.Spread.CellType.CheckBoxCellType();
            FarPoint.Win.Spread.CellType.DateTimeCellType DateTimeCellType1 = new FarPoint.Win.Spread.CellType.DateTimeCellType();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM_M29_001));
            FarPoint.Win.Spread.CellType.DateTimeCellType DateTimeCellType2 = new FarPoint.Win.Spread.CellType.DateTimeCellType();
            FarPoint.Win.Spread.CellType.ButtonCellType ButtonCellType1 = new FarPoint.Win.Spread.CellType.ButtonCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType4 = new FarPoint.Win.Spread.CellType.TextCellType();
            this.spdMaster = new FarPoint.Win.Spread.FpSpread();
            this.spdMaster_Sheet1 = new FarPoint.Win.Spread.SheetView();
            this.spdMaster_Sheet2 = new FarPoint.Win.Spread.SheetView();
            this.spdMaster_Sheet3 = new FarPoint.Win.Spread.SheetView();
            this.txtItiranNm = new MiteRio.Ctl_GcColorText(this.components);
            this.txtItiranRm = new MiteRio.Ctl_GcColorText(this.components);
            this.txtItiranYayoiBmn = new MiteRio.Ctl_GcColorText(this.components);
            this.txtItiranBugyoBmn = new MiteRio.Ctl_GcColorText(this.components);
            this.lblSetumei = new System.Windows.Forms.Label();
            this.pnl2 = new System.Windows.Forms.Panel();
            this.radTaisyo3 = new System.Windows.Forms.RadioButton();
            this.radTaisyo2 = new System.Windows.Forms.RadioButton();
            this.radTaisyo1 = new System.Windows.Forms.RadioButton();
            this.txtItiranCd = new MiteRio.Ctl_GcColorText(this.components);
            this.txtItiranMstCd = new MiteRio.Ctl_GcCdBox(this.components);
            this.progBar = new System.Windows.Forms.ProgressBar();
            this.bgWorkerKousin = new System.ComponentModel.BackgroundWorker();
            this.cboItiranCombo = new MiteRio.Ctl_GcColorCombo(this.components);
            this.Ani_ProgressRev1 = new MiteRio.Ani_ProgressRev();
            this.cboJigyou = new MiteRio.Ctl_GcColorCombo(this.components);
            this.bgWorkerHyoji = new System.ComponentModel.BackgroundWorker();
            this.txtDummy = new MiteRio.Ctl_GcColorText(this.components);
            this.txtItiranTanPass = new MiteRio.Ctl_GcColorText(this.components);
            this.txtItiranBugyoBmn_i = new MiteRio.Ctl_GcColorText(this.components);
            this.GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(this.components);
            this.txtItiranDaijinBmn = new MiteRio.Ctl_GcColorText(this.components);
            this.txtItiranStr = new MiteRio.Ctl_GcColorText(this.components);
            this.pnlFoot.SuspendLayout();
            this.pnlTitle.SuspendLayout();
            this.pnl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.spdMaster).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.spdMaster_Sheet1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.spdMaster_Sheet2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.spdMaster_Sheet3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranNm).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranRm).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranYayoiBmn).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranBugyoBmn).BeginInit();
            this.pnl2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranMstCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboItiranCombo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboJigyou).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtDummy).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranTanPass).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranBugyoBmn_i).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranDaijinBmn).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranStr).BeginInit();
            this.SuspendLayout();
            // 
            // pnlFoot
            // 
            this.pnlFoot.TabIndex = 1;
            // 
            // btnF5
            // 
            this.btnF5.TabIndex = 2;
            // 
            // btnF6
            // 
            this.btnF6.TabIndex = 3;
            // 
            // btnF12
            // 
            this.btnF12.TabIndex = 9;
            // 
            // btnF7
            // 
            this.btnF7.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnF7.TabIndex = 4;
            this.btnF7.Text = "";
            // 
            // btnF11
            // 
            this.btnF11.TabIndex = 8;
            this.btnF11.Text = "";
            // 
            // btnF8
            // 
            this.btnF8.TabIndex = 5;
            this.btnF8.Text = "対象変更";
            // 
            // btnF10
            // 
            this.btnF10.TabIndex = 7;
            this.btnF10.Text = "エクセル";
            // 
            // btnF9
            // 
            this.btnF9.TabIndex = 6;
            this.btnF9.Text = "";
            // 
            // pnlTitle
            // 
            this.pnlTitle.Controls.Add(this.Ani_ProgressRev1);
            this.pnlTitle.Controls.SetChildIndex(this.Ani_ProgressRev1, 0);
            this.pnlTitle.Controls.SetChildIndex(this.lblFrmTitle, 0);
            this.lblFrmTitle.Text = "担当者登録";
            // 
            // pnl1
            // 
            this.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnl1.Controls.Add(this.txtItiranStr);
            this.pnl1.Controls.Add(this.txtItiranDaijinBmn);
            this.pnl1.Controls.Add(this.txtItiranBugyoBmn_i);
            this.pnl1.Controls.Add(this.txtItiranTanPass);
            this.pnl1.Controls.Add(this.txtDummy);
            this.pnl1.Controls.Add(this.cboJigyou);
            this.pnl1.Controls.Add(this.cboItiranCombo);
            this.pnl1.Controls.Add(this.txtItiranMstCd);
            this.pnl1.Controls.Add(this.txtItiranCd);
            this.pnl1.Controls.Add(this.txtItiranBugyoBmn);
            this.pnl1.Controls.Add(this.txtItiranNm);
            this.pnl1.Controls.Add(this.txtItiranYayoiBmn);
            this.pnl1.Controls.Add(this.txtItiranRm);
            this.pnl1.Controls.Add(this.progBar);
            this.pnl1.Controls.Add(this.spdMaster);
            this.pnl1.Controls.Add(this.pnl2);
            this.pnl1.Controls.Add(this.lblSetumei);
            this.pnl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.pnl1.Location = new System.Drawing.Point(0, 34);
            this.pnl1.Size = new System.Drawing.Size(792, 490);
            this.pnl1.TabIndex = 0;
            // 
            // spdMaster
            // 
            this.spdMaster.AccessibleDescription = "spdMaster, Jigyo, Row 0, Column 0";
            this.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue;
            this.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.spdMaster.Location = new System.Drawing.Point(-1, 87);
            this.spdMaster.Name = "spdMaster";
            this.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells;
            this.spdMaster.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] {
            this.spdMaster_Sheet1,
            this.spdMaster_Sheet2,
            this.spdMaster_Sheet3});
            this.spdMaster.Size = new System.Drawing.Size(891, 356);
            this.spdMaster.TabIndex = 10;
            this.spdMaster.SetViewportLeftColumn(0, 0, 4);
            this.spdMaster.SetActiveViewport(0, 0, -1);
            this.spdMaster.SetViewportLeftColumn(1, 0, 6);
            this.spdMaster.SetActiveViewport(1, 0, -1);
            this.spdMaster.SetViewportLeftColumn(2, 0, 6);
            this.spdMaster.SetActiveViewport(2, 0, -1);
            // 
            // spdMaster_Sheet1
            // 
            this.spdMaster_Sheet1.Reset();
            this.spdMaster_Sheet1.SheetName = "Jigyo";
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spdMaster_Sheet1.ColumnCount = 515;
            this.spdMaster_Sheet1.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187))))), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51))))), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType1;
            this.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General;
            this.spdMaster_Sheet1.Cells.Get(0, 2).Value = 11;
            this.spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spdMaster_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱ";
            this.spdMaster_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ";
            this.spdMaster_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ";
            this.spdMaster_Sheet1.Cells.Get(0, 8).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ";
            this.spdMaster_Sheet1.Cells.Get(0, 9).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ";
            this.spdMaster_Sheet1.Cells.Get(0, 10).Value = "XXXX▼";
            this.spdMaster_Sheet1.Cells.Get(0, 11).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spdMaster_Sheet1.Cells.Get(0, 12).Value = "XXXX▼";
            this.spdMaster_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spdMaster_Sheet1.Cells.Get(0, 14).Value = "XXXX▼";
            this.spdMaster_Sheet1.Cells.Get(0, 15).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spdMaster_Sheet1.Cells.Get(0, 16).Value = "XXXX▼";
            this.spdMaster_Sheet1.Cells.Get(0, 17).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            DateTimeCellType1.Calendar = new System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized);
            DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText;
            DateTimeCellType1.DateDefault = new System.DateTime(2007, 7, 11, 0, 22, 0, 0);
            DateTimeCellType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime;
            DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999");
            DateTimeCellType1.TimeDefault = new System.DateTime(2007, 7, 11, 0, 22, 0, 0);
            this.spdMaster_Sheet1.Cells.Get(0, 18).CellType = DateTimeCellType1;
            this.spdMaster_Sheet1.Cells.Get(0, 18).Value = new System.DateTime(70, 7, 11, 0, 22, 0, 0);
            DateTimeCellType2.Calendar = new System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized);
            DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText;
            DateTimeCellType2.DateDefault = new System.DateTime(2007, 7, 11, 0, 22, 0, 0);
            DateTimeCellType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime;
            DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999");
            DateTimeCellType2.TimeDefault = new System.DateTime(2007, 7, 11, 0, 22, 0, 0);
            this.spdMaster_Sheet1.Cells.Get(0, 19).CellType = DateTimeCellType2;
            this.spdMaster_Sheet1.Cells.Get(0, 19).Value = new System.DateTime(70, 7, 11, 0, 22, 0, 0);
            this.spdMaster_Sheet1.Cells.Get(0, 20).Value = "ＫＫＫＫＱ";
            this.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = false;
            this.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet1.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet1.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = false;
            this.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet1.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));

            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "事業所コード";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "事業所名";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "事業所略名";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "倉庫コード";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "倉庫略名";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "印字文字１";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "印字文字２";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "印字文字３";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).ColumnSpan = 2;
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "請求書印字口座１";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).ColumnSpan = 2;
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "請求書印字口座２";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).ColumnSpan = 2;
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "請求書印字口座３";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 16).ColumnSpan = 2;
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "請求書印字口座４";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "登録日時";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "更新日時";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "登録担当者";
            this.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "更新回数";
            this.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = false;
            this.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet1.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 21F;
            this.spdMaster_Sheet1.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ";
            this.spdMaster_Sheet1.Columns.Get(0).Width = 37F;
            this.spdMaster_Sheet1.Columns.Get(1).Label = "削除";
            this.spdMaster_Sheet1.Columns.Get(1).Width = 37F;
            this.spdMaster_Sheet1.Columns.Get(2).Label = "事業所コード";
            this.spdMaster_Sheet1.Columns.Get(2).Width = 93F;
            this.spdMaster_Sheet1.Columns.Get(3).Label = "事業所名";
            this.spdMaster_Sheet1.Columns.Get(3).Width = 150F;
            this.spdMaster_Sheet1.Columns.Get(4).Label = "事業所略名";
            this.spdMaster_Sheet1.Columns.Get(4).Width = 86F;
            this.spdMaster_Sheet1.Columns.Get(5).Label = "倉庫コード";
            this.spdMaster_Sheet1.Columns.Get(5).Width = 88F;
            this.spdMaster_Sheet1.Columns.Get(6).Label = "倉庫略名";
            this.spdMaster_Sheet1.Columns.Get(6).Width = 90F;
            this.spdMaster_Sheet1.Columns.Get(7).Label = "印字文字１";
            this.spdMaster_Sheet1.Columns.Get(7).Width = 343F;
            this.spdMaster_Sheet1.Columns.Get(8).Label = "印字文字２";
            this.spdMaster_Sheet1.Columns.Get(8).Width = 343F;
            this.spdMaster_Sheet1.Columns.Get(9).Label = "印字文字３";
            this.spdMaster_Sheet1.Columns.Get(9).Width = 343F;
            this.spdMaster_Sheet1.Columns.Get(11).Width = 141F;
            this.spdMaster_Sheet1.Columns.Get(13).Width = 141F;
            this.spdMaster_Sheet1.Columns.Get(15).Width = 141F;
            this.spdMaster_Sheet1.Columns.Get(17).Width = 141F;
            this.spdMaster_Sheet1.Columns.Get(18).Label = "登録日時";
            this.spdMaster_Sheet1.Columns.Get(18).Width = 140F;
            this.spdMaster_Sheet1.Columns.Get(19).Label = "更新日時";
            this.spdMaster_Sheet1.Columns.Get(19).Width = 140F;
            this.spdMaster_Sheet1.Columns.Get(20).Label = "登録担当者";
            this.spdMaster_Sheet1.Columns.Get(20).Width = 95F;
            this.spdMaster_Sheet1.Columns.Get(21).Label = "更新回数";
            this.spdMaster_Sheet1.Columns.Get(21).Width = 70F;
            this.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White;
            this.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet1.DefaultStyle.Locked = false;
            this.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault";
            this.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = false;
            this.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            this.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet1.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = false;
            this.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            this.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet1.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.FrozenColumnCount = 4;
            this.spdMaster_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            this.spdMaster_Sheet1.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.DashDot, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.Protect = true;
            this.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = false;
            this.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 42F;
            this.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = false;
            this.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet1.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet1.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51)))));
            this.spdMaster_Sheet1.SelectionForeColor = System.Drawing.Color.White;
            this.spdMaster_Sheet1.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet1.SheetCornerStyle.Locked = false;
            this.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet1.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.DashDot, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off;
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            // 
            // spdMaster_Sheet2
            // 
            this.spdMaster_Sheet2.Reset();
            this.spdMaster_Sheet2.SheetName = "Buka";
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spdMaster_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spdMaster_Sheet2.ColumnCount = 504;
            this.spdMaster_Sheet2.ActiveColumnIndex = 3;
            this.spdMaster_Sheet2.ActiveRowIndex = 4;
            this.spdMaster_Sheet2.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187))))), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51))))), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spdMaster_Sheet2.Cells.Get(0, 3).Value = "ＫＫＫＫＱ▼";
            this.spdMaster_Sheet2.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spdMaster_Sheet2.Cells.Get(0, 6).Value = "ＫＫＫＫＱ";
            this.spdMaster_Sheet2.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫ";
            this.spdMaster_Sheet2.Cells.Get(0, 8).Value = 1234;
            this.spdMaster_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet2.ColumnFooter.DefaultStyle.Locked = false;
            this.spdMaster_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet2.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet2.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.Locked = false;
            this.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet2.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
        
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "削除";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 2).Value = "事業所ｺｰﾄﾞ";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "事業所";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 4).Value = "部課コード";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "部課名";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 6).Value = "部課略名";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "弥生部門";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "奉行部門";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 9).Value = "奉行部門";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "大臣部門";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 11).Value = "登録日時";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 12).Value = "更新日時";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 13).Value = "登録担当者";
            this.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 14).Value = "更新回数";
            this.spdMaster_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet2.ColumnHeader.DefaultStyle.Locked = false;
            this.spdMaster_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet2.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet2.ColumnHeader.Rows.Get(0).Height = 21F;
            this.spdMaster_Sheet2.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.Columns.Get(0).Label = "変更ﾌﾗｸﾞ";
            this.spdMaster_Sheet2.Columns.Get(0).Width = 37F;
            this.spdMaster_Sheet2.Columns.Get(1).Label = "削除";
            this.spdMaster_Sheet2.Columns.Get(1).Width = 37F;
            this.spdMaster_Sheet2.Columns.Get(2).Label = "事業所ｺｰﾄﾞ";
            this.spdMaster_Sheet2.Columns.Get(2).Width = 55F;
            this.spdMaster_Sheet2.Columns.Get(3).Label = "事業所";
            this.spdMaster_Sheet2.Columns.Get(3).Width = 105F;
            this.spdMaster_Sheet2.Columns.Get(4).Label = "部課コード";
            this.spdMaster_Sheet2.Columns.Get(4).Width = 88F;
            this.spdMaster_Sheet2.Columns.Get(5).Label = "部課名";
            this.spdMaster_Sheet2.Columns.Get(5).Width = 152F;
            this.spdMaster_Sheet2.Columns.Get(6).Label = "部課略名";
            this.spdMaster_Sheet2.Columns.Get(6).Width = 85F;
            this.spdMaster_Sheet2.Columns.Get(7).Label = "弥生部門";
            this.spdMaster_Sheet2.Columns.Get(7).Width = 197F;
            this.spdMaster_Sheet2.Columns.Get(8).Label = "奉行部門";
            this.spdMaster_Sheet2.Columns.Get(8).Width = 69F;
            this.spdMaster_Sheet2.Columns.Get(9).Label = "奉行部門";
            this.spdMaster_Sheet2.Columns.Get(9).Width = 69F;
            this.spdMaster_Sheet2.Columns.Get(10).Label = "大臣部門";
            this.spdMaster_Sheet2.Columns.Get(10).Width = 69F;
            this.spdMaster_Sheet2.Columns.Get(11).Label = "登録日時";
            this.spdMaster_Sheet2.Columns.Get(11).Width = 140F;
            this.spdMaster_Sheet2.Columns.Get(12).Label = "更新日時";
            this.spdMaster_Sheet2.Columns.Get(12).Width = 140F;
            this.spdMaster_Sheet2.Columns.Get(13).Label = "登録担当者";
            this.spdMaster_Sheet2.Columns.Get(13).Width = 95F;
            this.spdMaster_Sheet2.Columns.Get(14).Label = "更新回数";
            this.spdMaster_Sheet2.Columns.Get(14).Width = 70F;
            this.spdMaster_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White;
            this.spdMaster_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet2.DefaultStyle.Locked = false;
            this.spdMaster_Sheet2.DefaultStyle.Parent = "DataAreaDefault";
            this.spdMaster_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet2.FilterBar.DefaultStyle.Locked = false;
            this.spdMaster_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            this.spdMaster_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet2.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet2.FilterBarHeaderStyle.Locked = false;
            this.spdMaster_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            this.spdMaster_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet2.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.FrozenColumnCount = 6;
            this.spdMaster_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            this.spdMaster_Sheet2.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.DashDot, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.Protect = true;
            this.spdMaster_Sheet2.RowHeader.Columns.Default.Resizable = false;
            this.spdMaster_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet2.RowHeader.Columns.Get(0).Width = 42F;
            this.spdMaster_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet2.RowHeader.DefaultStyle.Locked = false;
            this.spdMaster_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet2.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet2.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51)))));
            this.spdMaster_Sheet2.SelectionForeColor = System.Drawing.Color.White;
            this.spdMaster_Sheet2.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet2.SheetCornerStyle.Locked = false;
            this.spdMaster_Sheet2.SheetCornerStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spdMaster_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet2.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.DashDot, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.Off;
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spdMaster_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            // 
            // spdMaster_Sheet3
            // 
            this.spdMaster_Sheet3.Reset();
            this.spdMaster_Sheet3.SheetName = "Tanto";
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spdMaster_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spdMaster_Sheet3.ColumnCount = 504;
            this.spdMaster_Sheet3.ActiveColumnIndex = 5;
            this.spdMaster_Sheet3.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187))))), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51))))), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spdMaster_Sheet3.Cells.Get(0, 2).Value = "1111▼";
            ButtonCellType1.ButtonColor2 = System.Drawing.SystemColors.ButtonFace;
            this.spdMaster_Sheet3.Cells.Get(0, 3).CellType = ButtonCellType1;
            this.spdMaster_Sheet3.Cells.Get(0, 3).Value = "ＫＫＫＫＱ";
            this.spdMaster_Sheet3.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spdMaster_Sheet3.Cells.Get(0, 6).Value = "ＫＫＫＫＱ";
            TextCellType4.PasswordChar = '*';
            this.spdMaster_Sheet3.Cells.Get(0, 7).CellType = TextCellType4;
            this.spdMaster_Sheet3.Cells.Get(0, 7).Value = "12345678";
            this.spdMaster_Sheet3.Cells.Get(0, 9).Value = "使用しない";
            this.spdMaster_Sheet3.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet3.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet3.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet3.ColumnFooter.DefaultStyle.Locked = false;
            this.spdMaster_Sheet3.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet3.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet3.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet3.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.Locked = false;
            this.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMaster_Sheet3.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 1).Value = "削除";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 2;
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 2).Value = "部課";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 3).Value = "部課";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 4).Value = "担当者コード";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 5).Value = "担当者名";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 6).Value = "担当者略名";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 7).Value = "パスワード";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 8).Value = "使用区分値";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 9).Value = "使用区分";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 10).Value = "登録日時";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 11).Value = "更新日時";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 12).Value = "登録担当者";
            this.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 13).Value = "更新回数";
            this.spdMaster_Sheet3.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet3.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet3.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet3.ColumnHeader.DefaultStyle.Locked = false;
            this.spdMaster_Sheet3.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet3.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet3.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet3.ColumnHeader.Rows.Get(0).Height = 21F;
            this.spdMaster_Sheet3.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.Columns.Get(0).Label = "変更ﾌﾗｸﾞ";
            this.spdMaster_Sheet3.Columns.Get(0).Width = 37F;
            this.spdMaster_Sheet3.Columns.Get(1).Label = "削除";
            this.spdMaster_Sheet3.Columns.Get(1).Width = 37F;
            this.spdMaster_Sheet3.Columns.Get(2).Label = "部課";
            this.spdMaster_Sheet3.Columns.Get(2).Width = 57F;
            this.spdMaster_Sheet3.Columns.Get(3).Label = "部課";
            this.spdMaster_Sheet3.Columns.Get(3).Width = 96F;
            this.spdMaster_Sheet3.Columns.Get(4).Label = "担当者コード";
            this.spdMaster_Sheet3.Columns.Get(4).Width = 93F;
            this.spdMaster_Sheet3.Columns.Get(5).Label = "担当者名";
            this.spdMaster_Sheet3.Columns.Get(5).Width = 152F;
            this.spdMaster_Sheet3.Columns.Get(6).Label = "担当者略名";
            this.spdMaster_Sheet3.Columns.Get(6).Width = 93F;
            this.spdMaster_Sheet3.Columns.Get(7).Label = "パスワード";
            this.spdMaster_Sheet3.Columns.Get(7).Width = 88F;
            this.spdMaster_Sheet3.Columns.Get(9).Label = "使用区分";
            this.spdMaster_Sheet3.Columns.Get(9).Width = 100F;
            this.spdMaster_Sheet3.Columns.Get(10).Label = "登録日時";
            this.spdMaster_Sheet3.Columns.Get(10).Width = 140F;
            this.spdMaster_Sheet3.Columns.Get(11).Label = "更新日時";
            this.spdMaster_Sheet3.Columns.Get(11).Width = 140F;
            this.spdMaster_Sheet3.Columns.Get(12).Label = "登録担当者";
            this.spdMaster_Sheet3.Columns.Get(12).Width = 95F;
            this.spdMaster_Sheet3.Columns.Get(13).Label = "更新回数";
            this.spdMaster_Sheet3.Columns.Get(13).Width = 70F;
            this.spdMaster_Sheet3.DefaultStyle.BackColor = System.Drawing.Color.White;
            this.spdMaster_Sheet3.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet3.DefaultStyle.Locked = false;
            this.spdMaster_Sheet3.DefaultStyle.Parent = "DataAreaDefault";
            this.spdMaster_Sheet3.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet3.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet3.FilterBar.DefaultStyle.Locked = false;
            this.spdMaster_Sheet3.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            this.spdMaster_Sheet3.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet3.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet3.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMaster_Sheet3.FilterBarHeaderStyle.Locked = false;
            this.spdMaster_Sheet3.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            this.spdMaster_Sheet3.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet3.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.FrozenColumnCount = 6;
            this.spdMaster_Sheet3.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            this.spdMaster_Sheet3.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.DashDot, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.Protect = true;
            this.spdMaster_Sheet3.RowHeader.Columns.Default.Resizable = false;
            this.spdMaster_Sheet3.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet3.RowHeader.Columns.Get(0).Width = 42F;
            this.spdMaster_Sheet3.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet3.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet3.RowHeader.DefaultStyle.Locked = false;
            this.spdMaster_Sheet3.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet3.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet3.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet3.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51)))));
            this.spdMaster_Sheet3.SelectionForeColor = System.Drawing.Color.White;
            this.spdMaster_Sheet3.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdMaster_Sheet3.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMaster_Sheet3.SheetCornerStyle.Locked = false;
            this.spdMaster_Sheet3.SheetCornerStyle.Parent = "HeaderDefault";
            this.spdMaster_Sheet3.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spdMaster_Sheet3.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMaster_Sheet3.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.DashDot, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
            this.spdMaster_Sheet3.VisualStyles = FarPoint.Win.VisualStyles.Off;
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spdMaster_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            // 
            // txtItiranNm
            // 
            this.txtItiranNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranNm.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtItiranNm.DropDown.AllowDrop = false;
            this.txtItiranNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranNm.HighlightText = true;
            this.txtItiranNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtItiranNm.Location = new System.Drawing.Point(407, 63);
            this.txtItiranNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranNm.MaxLength = 20;
            this.txtItiranNm.Name = "txtItiranNm";
            this.txtItiranNm.Size = new System.Drawing.Size(75, 15);
            this.txtItiranNm.TabIndex = 6;
            this.txtItiranNm.Text = "事業所名";
            this.txtItiranNm.Visible = false;
            // 
            // txtItiranRm
            // 
            this.txtItiranRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranRm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranRm.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtItiranRm.DropDown.AllowDrop = false;
            this.txtItiranRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranRm.HighlightText = true;
            this.txtItiranRm.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtItiranRm.Location = new System.Drawing.Point(489, 62);
            this.txtItiranRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranRm.MaxLength = 10;
            this.txtItiranRm.Name = "txtItiranRm";
            this.txtItiranRm.Size = new System.Drawing.Size(75, 16);
            this.txtItiranRm.TabIndex = 9;
            this.txtItiranRm.Text = "事業所略名";
            this.txtItiranRm.Visible = false;
            // 
            // txtItiranYayoiBmn
            // 
            this.txtItiranYayoiBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranYayoiBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranYayoiBmn.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranYayoiBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtItiranYayoiBmn.DropDown.AllowDrop = false;
            this.txtItiranYayoiBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranYayoiBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranYayoiBmn.HighlightText = true;
            this.txtItiranYayoiBmn.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtItiranYayoiBmn.Location = new System.Drawing.Point(310, 49);
            this.txtItiranYayoiBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranYayoiBmn.Name = "txtItiranYayoiBmn";
            this.txtItiranYayoiBmn.Size = new System.Drawing.Size(75, 16);
            this.txtItiranYayoiBmn.TabIndex = 3;
            this.txtItiranYayoiBmn.Text = "弥生部門";
            this.txtItiranYayoiBmn.Visible = false;
            // 
            // txtItiranBugyoBmn
            // 
            this.txtItiranBugyoBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranBugyoBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranBugyoBmn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow;
            this.txtItiranBugyoBmn.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranBugyoBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtItiranBugyoBmn.DropDown.AllowDrop = false;
            this.txtItiranBugyoBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranBugyoBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranBugyoBmn.HighlightText = true;
            this.txtItiranBugyoBmn.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.txtItiranBugyoBmn.Location = new System.Drawing.Point(391, 49);
            this.txtItiranBugyoBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranBugyoBmn.Name = "txtItiranBugyoBmn";
            this.txtItiranBugyoBmn.Size = new System.Drawing.Size(75, 19);
            this.txtItiranBugyoBmn.TabIndex = 5;
            this.txtItiranBugyoBmn.Text = "奉行";
            this.txtItiranBugyoBmn.Visible = false;
            // 
            // lblSetumei
            // 
            this.lblSetumei.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.lblSetumei.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblSetumei.Location = new System.Drawing.Point(0, 464);
            this.lblSetumei.Name = "lblSetumei";
            this.lblSetumei.Size = new System.Drawing.Size(790, 24);
            this.lblSetumei.TabIndex = 20;
            this.lblSetumei.Text = "項目説明文";
            this.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnl2
            // 
            this.pnl2.Controls.Add(this.radTaisyo3);
            this.pnl2.Controls.Add(this.radTaisyo2);
            this.pnl2.Controls.Add(this.radTaisyo1);
            this.pnl2.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnl2.Location = new System.Drawing.Point(0, 0);
            this.pnl2.Name = "pnl2";
            this.pnl2.Size = new System.Drawing.Size(790, 35);
            this.pnl2.TabIndex = 0;
            // 
            // radTaisyo3
            // 
            this.radTaisyo3.Appearance = System.Windows.Forms.Appearance.Button;
            this.radTaisyo3.BackColor = System.Drawing.Color.DarkSlateBlue;
            this.radTaisyo3.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.radTaisyo3.ForeColor = System.Drawing.Color.White;
            this.radTaisyo3.Location = new System.Drawing.Point(182, 6);
            this.radTaisyo3.Name = "radTaisyo3";
            this.radTaisyo3.Size = new System.Drawing.Size(80, 25);
            this.radTaisyo3.TabIndex = 2;
            this.radTaisyo3.Tag = "2";
            this.radTaisyo3.Text = "担当者";
            this.radTaisyo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.radTaisyo3.UseVisualStyleBackColor = false;
            // 
            // radTaisyo2
            // 
            this.radTaisyo2.Appearance = System.Windows.Forms.Appearance.Button;
            this.radTaisyo2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.radTaisyo2.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.radTaisyo2.ForeColor = System.Drawing.Color.White;
            this.radTaisyo2.Location = new System.Drawing.Point(96, 6);
            this.radTaisyo2.Name = "radTaisyo2";
            this.radTaisyo2.Size = new System.Drawing.Size(80, 25);
            this.radTaisyo2.TabIndex = 1;
            this.radTaisyo2.Tag = "1";
            this.radTaisyo2.Text = "部課";
            this.radTaisyo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.radTaisyo2.UseVisualStyleBackColor = false;
            // 
            // radTaisyo1
            // 
            this.radTaisyo1.Appearance = System.Windows.Forms.Appearance.Button;
            this.radTaisyo1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.radTaisyo1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.radTaisyo1.ForeColor = System.Drawing.Color.White;
            this.radTaisyo1.Location = new System.Drawing.Point(10, 6);
            this.radTaisyo1.Name = "radTaisyo1";
            this.radTaisyo1.Size = new System.Drawing.Size(80, 25);
            this.radTaisyo1.TabIndex = 0;
            this.radTaisyo1.Tag = "0";
            this.radTaisyo1.Text = "事業所";
            this.radTaisyo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.radTaisyo1.UseVisualStyleBackColor = false;
            // 
            // txtItiranCd
            // 
            this.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtItiranCd.Format = "Aa9";
            this.txtItiranCd.DropDown.AllowDrop = false;
            this.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranCd.HighlightText = true;
            this.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.txtItiranCd.Location = new System.Drawing.Point(352, 61);
            this.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranCd.MaxLength = 2;
            this.txtItiranCd.Name = "txtItiranCd";
            this.txtItiranCd.Size = new System.Drawing.Size(49, 20);
            this.txtItiranCd.TabIndex = 4;
            this.txtItiranCd.Text = "99";
            this.txtItiranCd.Visible = false;
            // 
            // txtItiranMstCd
            // 
            this.txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranMstCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranMstCd.Format = "Aa9#";
            this.txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranMstCd.HighlightText = true;
            this.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtItiranMstCd.Location = new System.Drawing.Point(245, 49);
            this.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranMstCd.MaxLength = 14;
            this.txtItiranMstCd.Name = "txtItiranMstCd";
            this.txtItiranMstCd.orgHinBnrCd1Text = null;
            this.txtItiranMstCd.orgHinBnrCd2Text = null;
            this.txtItiranMstCd.orgHinBnrCd3Text = null;
            this.txtItiranMstCd.orgInvalidCdClear = true;
            this.txtItiranMstCd.orgLabelNm1 = null;
            this.txtItiranMstCd.orgLabelNm2 = null;
            this.txtItiranMstCd.orgLabelRm = null;
            this.txtItiranMstCd.orgNeedHinKouseihinFl = -1;
            this.txtItiranMstCd.orgNeedKeyDownSansyo = true;
            this.txtItiranMstCd.orgNeedValidCheck = true;
            this.txtItiranMstCd.orgNeedZaikoYou = false;
            this.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtItiranMstCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk;
            this.txtItiranMstCd.Size = new System.Drawing.Size(47, 22);
            this.txtItiranMstCd.TabIndex = 2;
            this.txtItiranMstCd.Visible = false;
            // 
            // progBar
            // 
            this.progBar.Location = new System.Drawing.Point(13, 489);
            this.progBar.Name = "progBar";
            this.progBar.Size = new System.Drawing.Size(186, 15);
            this.progBar.TabIndex = 10;
            this.progBar.Visible = false;
            // 
            // cboItiranCombo
            // 
            this.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboItiranCombo.DropDown.AllowResize = false;
            this.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboItiranCombo.ListHeaderPane.Visible = false;
            this.cboItiranCombo.Location = new System.Drawing.Point(79, 62);
            this.cboItiranCombo.Name = "cboItiranCombo";
            this.cboItiranCombo.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.GcShortcut1.SetShortcuts(this.cboItiranCombo, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] {System.Windows.Forms.Keys.Space}, new object[] {this.cboItiranCombo}, new string[] {"SwitchDropDown"}));
            this.cboItiranCombo.Size = new System.Drawing.Size(120, 20);
            this.cboItiranCombo.Spin.AllowSpin = false;
            this.cboItiranCombo.Spin.SpinOnKeys = false;
            this.cboItiranCombo.TabIndex = 1;
            this.cboItiranCombo.Visible = false;
            // 
            // Ani_ProgressRev1
            // 
            this.Ani_ProgressRev1.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
            this.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent;
            this.Ani_ProgressRev1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Ani_ProgressRev1.Location = new System.Drawing.Point(680, 12);
            this.Ani_ProgressRev1.Name = "Ani_ProgressRev1";
            this.Ani_ProgressRev1.Size = new System.Drawing.Size(100, 15);
            this.Ani_ProgressRev1.StepInterval = 100;
            this.Ani_ProgressRev1.TabIndex = 9;
            this.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed;
            this.Ani_ProgressRev1.Visible = false;
            // 
            // cboJigyou
            // 
            this.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboJigyou.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboJigyou.DropDown.AllowResize = false;
            this.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboJigyou.ListHeaderPane.Visible = false;
            this.cboJigyou.Location = new System.Drawing.Point(56, 36);
            this.cboJigyou.Name = "cboJigyou";
            this.cboJigyou.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboJigyou.Size = new System.Drawing.Size(120, 20);
            this.cboJigyou.Spin.AllowSpin = false;
            this.cboJigyou.Spin.SpinOnKeys = false;
            this.cboJigyou.TabIndex = 0;
            this.cboJigyou.Visible = false;
            // 
            // txtDummy
            // 
            this.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtDummy.HighlightText = true;
            this.txtDummy.Location = new System.Drawing.Point(598, 49);
            this.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtDummy.Name = "txtDummy";
            this.txtDummy.Size = new System.Drawing.Size(68, 22);
            this.txtDummy.TabIndex = 21;
            this.txtDummy.Text = "ダミー";
            this.txtDummy.Visible = false;
            // 
            // txtItiranTanPass
            // 
            this.txtItiranTanPass.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranTanPass.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranTanPass.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtItiranTanPass.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranTanPass.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtItiranTanPass.Format = "Aa9";
            this.txtItiranTanPass.DropDown.AllowDrop = false;
            this.txtItiranTanPass.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranTanPass.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranTanPass.HighlightText = true;
            this.txtItiranTanPass.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtItiranTanPass.Location = new System.Drawing.Point(517, 40);
            this.txtItiranTanPass.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranTanPass.MaxLength = 20;
            this.txtItiranTanPass.Name = "txtItiranTanPass";
            this.txtItiranTanPass.Size = new System.Drawing.Size(75, 15);
            this.txtItiranTanPass.TabIndex = 8;
            this.txtItiranTanPass.Visible = false;
            // 
            // txtItiranBugyoBmn_i
            // 
            this.txtItiranBugyoBmn_i.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranBugyoBmn_i.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranBugyoBmn_i.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow;
            this.txtItiranBugyoBmn_i.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranBugyoBmn_i.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtItiranBugyoBmn_i.DropDown.AllowDrop = false;
            this.txtItiranBugyoBmn_i.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranBugyoBmn_i.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranBugyoBmn_i.HighlightText = true;
            this.txtItiranBugyoBmn_i.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.txtItiranBugyoBmn_i.Location = new System.Drawing.Point(407, 36);
            this.txtItiranBugyoBmn_i.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranBugyoBmn_i.Name = "txtItiranBugyoBmn_i";
            this.txtItiranBugyoBmn_i.Size = new System.Drawing.Size(75, 19);
            this.txtItiranBugyoBmn_i.TabIndex = 7;
            this.txtItiranBugyoBmn_i.Text = "奉行i";
            this.txtItiranBugyoBmn_i.Visible = false;
            // 
            // txtItiranDaijinBmn
            // 
            this.txtItiranDaijinBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranDaijinBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranDaijinBmn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow;
            this.txtItiranDaijinBmn.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranDaijinBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtItiranDaijinBmn.DropDown.AllowDrop = false;
            this.txtItiranDaijinBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranDaijinBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranDaijinBmn.HighlightText = true;
            this.txtItiranDaijinBmn.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.txtItiranDaijinBmn.Location = new System.Drawing.Point(679, 49);
            this.txtItiranDaijinBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranDaijinBmn.Name = "txtItiranDaijinBmn";
            this.txtItiranDaijinBmn.Size = new System.Drawing.Size(75, 19);
            this.txtItiranDaijinBmn.TabIndex = 22;
            this.txtItiranDaijinBmn.Text = "大臣";
            this.txtItiranDaijinBmn.Visible = false;
            // 
            // txtItiranStr
            // 
            this.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl;
            this.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtItiranStr.DropDown.AllowDrop = false;
            this.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtItiranStr.HighlightText = true;
            this.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtItiranStr.Location = new System.Drawing.Point(672, 74);
            this.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtItiranStr.MaxLength = 10;
            this.txtItiranStr.Name = "txtItiranStr";
            this.txtItiranStr.Size = new System.Drawing.Size(75, 16);
            this.txtItiranStr.TabIndex = 24;
            this.txtItiranStr.Text = "印字文字";
            this.txtItiranStr.Visible = false;
            // 
            // FRM_M29_001
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(792, 566);
            this.Name = "FRM_M29_001";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Form1";
            this.pnlFoot.ResumeLayout(false);
            this.pnlTitle.ResumeLayout(false);
            this.pnlTitle.PerformLayout();
            this.pnl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.spdMaster).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.spdMaster_Sheet1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.spdMaster_Sheet2).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.spdMaster_Sheet3).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranNm).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranRm).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranYayoiBmn).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranBugyoBmn).EndInit();
            this.pnl2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.txtItiranCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranMstCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboItiranCombo).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboJigyou).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtDummy).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranTanPass).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranBugyoBmn_i).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranDaijinBmn).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtItiranStr).EndInit();
            this.ResumeLayout(false);
        }
    }
}
