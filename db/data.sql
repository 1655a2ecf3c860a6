-- MiteRio (FkHb): the rows the start needs (loaded after db/schema.sql by tools/db.sh reset).
-- Company 0001, login 9999 (every program: FK01 gives login 9999 all rights), the program
-- table behind the main menu, the common operating settings, numbering, sales years, tax
-- kinds and a few products with period prices for M61 (R0003 has none, to copy to).

-- 会社
INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RYK) VALUES
    ('0001', N'サンプル商事株式会社', N'サンプル商事');

-- 事業所
INSERT INTO M20_JIGYOUSYO (KAISYA_CD, JIGYOU_CD, JIGYOU_NM, JIGYOU_RM, SOUKO_CD, INPMAN) VALUES
    ('0001', '01', N'本社', N'本社', '0001', '9999');

-- 部課
INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_NM, BUKA_RM, JIGYOU_CD) VALUES
    ('0001', '0001', N'営業部', N'営業部', '01');

-- 倉庫（SOUKO_KBN 1 = 自社）
INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, JIGYOU_CD, SOUKO_KBN, SIYO_KBN) VALUES
    ('0001', '0001', N'本社倉庫', N'本社倉庫', '01', 1, 1),
    ('0001', '0002', N'第二倉庫', N'第二倉庫', '01', 1, 1);

-- 担当者（ログイン 9999）
INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, JIGYOU_CD, PASS, SIYO_KBN, INPMAN) VALUES
    ('0001', '9999', N'システム管理者', N'管理者', '0001', '01', '', 1, '9999');

-- プログラム（メインメニューの起動ボタンの Tag、044 が起動するもの）。KYOKA_KBN 127 = 全権限
INSERT INTO C12_PROGRAM (PG_ID, PG_NM, KYOKA_KBN, HAITA_KEY) VALUES
    ('C00', N'メインメニュー', 127, ''),
    ('C01', N'会社データ新規追加', 127, ''),
    ('C03', N'伝票番号設定', 127, ''),
    ('C06', N'伝票区分設定', 127, ''),
    ('C15', N'運用設定', 127, ''),
    ('C21', N'FB引落データ作成', 127, ''),
    ('C22', N'伝票インポート', 127, ''),
    ('C30', N'データ削除処理', 127, ''),
    ('C81', N'弥生会計仕訳データ作成', 127, ''),
    ('C82', N'奉行仕訳データ作成', 127, ''),
    ('D01', N'見積入力', 127, ''),
    ('D06', N'受注入力', 127, ''),
    ('D11', N'売上入力', 127, ''),
    ('D13', N'返却入力', 127, ''),
    ('D21', N'発注入力', 127, ''),
    ('D21S', N'発注参照', 127, ''),
    ('D31', N'仕入入力', 127, ''),
    ('D33', N'仕入返却入力', 127, ''),
    ('D41', N'入出庫入力', 127, ''),
    ('D51', N'棚卸入力', 127, ''),
    ('D61', N'修理入力', 127, ''),
    ('D71', N'入金入力', 127, ''),
    ('D73', N'FB引落入金入力', 127, ''),
    ('D81', N'支払入力', 127, ''),
    ('DL01', N'見積書', 127, ''),
    ('DL06', N'出荷指示書', 127, ''),
    ('DL11', N'納品書', 127, ''),
    ('DL15', N'領収書', 127, ''),
    ('DL16', N'得意先ご案内', 127, ''),
    ('DL18', N'請求書', 127, ''),
    ('DL19', N'受注別請求書', 127, ''),
    ('DL21', N'注文書', 127, ''),
    ('DR01', N'見積更新履歴照会', 127, ''),
    ('DR06', N'受注更新履歴照会', 127, ''),
    ('DR11', N'売上更新履歴照会', 127, ''),
    ('DR31', N'仕入更新履歴照会', 127, ''),
    ('DR41', N'入出庫更新履歴照会', 127, ''),
    ('DR71', N'入金更新履歴照会', 127, ''),
    ('DR81', N'支払更新履歴照会', 127, ''),
    ('F01', N'マスタインポート', 127, ''),
    ('F02', N'開始在庫登録', 127, ''),
    ('F15', N'DBバックアップ', 127, ''),
    ('F21', N'弥生会計連携設定', 127, ''),
    ('F22', N'奉行連携設定', 127, ''),
    ('F32', N'一括出荷処理', 127, ''),
    ('F33', N'一括計上処理', 127, ''),
    ('F34', N'ハンディ連携処理', 127, ''),
    ('F41', N'請求締処理', 127, ''),
    ('F51', N'未払計上処理', 127, ''),
    ('F52', N'FB引落結果取込', 127, ''),
    ('F70', N'コード変更', 127, ''),
    ('F71', N'締処理', 127, ''),
    ('F92', N'Web帳票データ作成', 127, ''),
    ('F93', N'Web帳票設定', 127, ''),
    ('LG01', N'商品予定表', 127, ''),
    ('LG02', N'入出荷予定表', 127, ''),
    ('LG03', N'貸出照会', 127, ''),
    ('LG04', N'日別在庫照会', 127, ''),
    ('LG81', N'バーコード印刷', 127, ''),
    ('LG82', N'出荷検品リスト', 127, ''),
    ('LG83', N'得意先貸出追跡表', 127, ''),
    ('LG84', N'商品追跡表', 127, ''),
    ('LG85', N'棚卸検品リスト', 127, ''),
    ('LS01', N'仕入明細表', 127, ''),
    ('LS03', N'発注明細表', 127, ''),
    ('LS04', N'発注残一覧表', 127, ''),
    ('LS05', N'仕入返却一覧表', 127, ''),
    ('LS11', N'支払一覧表', 127, ''),
    ('LS20', N'支払予定表', 127, ''),
    ('LS21', N'支払明細表', 127, ''),
    ('LS30', N'仕入先元帳', 127, ''),
    ('LS31', N'買掛金元帳', 127, ''),
    ('LS33', N'未払残高一覧表', 127, ''),
    ('LS34', N'未払元帳', 127, ''),
    ('LU01', N'売上明細表', 127, ''),
    ('LU02', N'売上合計表', 127, ''),
    ('LU03', N'見積明細表', 127, ''),
    ('LU05', N'返却一覧表', 127, ''),
    ('LU06', N'受注明細表', 127, ''),
    ('LU07', N'受注残一覧表', 127, ''),
    ('LU08', N'受注一覧表', 127, ''),
    ('LU10', N'請求明細表', 127, ''),
    ('LU11', N'請求一覧表', 127, ''),
    ('LU14', N'売掛金残高一覧表', 127, ''),
    ('LU19', N'入金予定表', 127, ''),
    ('LU20', N'入金明細表', 127, ''),
    ('LU21', N'入金一覧表', 127, ''),
    ('LU22', N'回収予定表', 127, ''),
    ('LU30', N'得意先元帳', 127, ''),
    ('LU31', N'売掛金元帳', 127, ''),
    ('LU41', N'売上分析表', 127, ''),
    ('LU42', N'合計集計表', 127, ''),
    ('LU43', N'売上実績表', 127, ''),
    ('LU51', N'受注No別原価表', 127, ''),
    ('LU52', N'売上原価明細表', 127, ''),
    ('LU54', N'受発注状況一覧表', 127, ''),
    ('LU61', N'商品別売上集計表', 127, ''),
    ('LU81', N'売上一覧表', 127, ''),
    ('LU82', N'売上日計表', 127, ''),
    ('LU83', N'未収売上確認表', 127, ''),
    ('LZ01', N'入出庫明細表', 127, ''),
    ('LZ11', N'帳簿在庫一覧表', 127, ''),
    ('LZ12', N'在庫受払表', 127, ''),
    ('LZ13', N'在庫集計表', 127, ''),
    ('LZ15', N'修理状況一覧表', 127, ''),
    ('M01', N'消費税率設定', 127, ''),
    ('M02', N'自社情報登録', 127, ''),
    ('M20', N'事業所登録', 127, ''),
    ('M21', N'補助分類登録', 127, ''),
    ('M27', N'地区登録', 127, ''),
    ('M29', N'担当者登録', 127, ''),
    ('M30', N'担当者機能制限', 127, ''),
    ('M31', N'得意先分類登録', 127, ''),
    ('M32', N'得意先登録', 127, ''),
    ('M41', N'仕入先分類登録', 127, ''),
    ('M42', N'仕入先登録', 127, ''),
    ('M52', N'商品登録', 127, ''),
    ('M54', N'得意先別商品単価登録', 127, ''),
    ('M55', N'仕入先別商品単価登録', 127, ''),
    ('M59', N'セット品登録', 127, ''),
    ('M61', N'商品別期間単価登録', 127, ''),
    ('M62', N'商品種別登録', 127, ''),
    ('M63', N'請求先残高登録', 127, ''),
    ('ML61', N'宛名ラベル発行', 127, ''),
    ('MR32', N'得意先履歴照会', 127, ''),
    ('MR42', N'仕入先履歴照会', 127, ''),
    ('MR52', N'商品履歴照会', 127, '');

-- 運用設定（会社共通: PG_ID・TAN_CD 空）。UNYO_KEY は FK01 の guny*/gKeta*/gstr* から接頭辞を除いた名前
INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL, KEY_NM, CAPTION, HENKO_OK, HYOJI_OK, BIKOU_1, BIKOU_2, BIKOU_3, INPMAN) VALUES
    ('0001', '', '', 'AKAKUROTENKI_KBN', '0', N'赤黒転記区分', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'BUGYO_I_KETA_DEN_NO', '8', N'奉行i 伝票No桁数', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'CHECK_GENKAWARE', '1', N'原価割れチェック', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'CHECK_YOSINGAKU', '1', N'与信額チェック', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'CHECK_ZAIKO', '1', N'在庫チェック', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'DEN_SEARCH_TOP', '1000', N'伝票検索の最大件数', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'FB_HIKI_NYUKIN_OPTION', '0', N'FB引落入金オプション', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'GENKA_HOU', '1', N'原価法', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HAISO_SET_DEFAULT_TANTO', '0', N'配送担当の既定', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HAISO_SET_DEFAULT_TIME', '0', N'配送時刻の既定', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HANDY_OPTION', '0', N'ハンディオプション', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HIN_BNR1', N'大分類', N'商品分類1の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HIN_BNR2', N'中分類', N'商品分類2の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HIN_BNR3', N'小分類', N'商品分類3の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HIN_KBN1', N'区分1', N'商品区分1の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HIN_KBN2', N'区分2', N'商品区分2の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HIN_KBN3', N'区分3', N'商品区分3の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HIN_KBN4', N'区分4', N'商品区分4の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HIN_KBN5', N'区分5', N'商品区分5の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'HYOJI_SETTEI_TANTO', '1', N'担当者別表示設定', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'INP_MAX_YMD', '20991231', N'入力可能年月日至', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'INP_MAX_YMD_JYUHTU', '20991231', N'入力可能年月日至（受発注）', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'INP_MIN_YMD', '20000101', N'入力可能年月日自', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'INP_MIN_YMD_JYUHTU', '20000101', N'入力可能年月日自（受発注）', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'INP_TAN_KBN', '1', N'担当者の初期値', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'JUR_SYOSU_DISP', '2', N'重量小数桁数（表示）', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'JYU_YOSHIN_CHECK', '0', N'受注時の与信チェック', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'KAIKEI_SOFT', '0', N'会計ソフト', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'KAZEI_SIR_CD', '210', N'課税区分（仕入）の既定', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'KAZEI_URI_CD', '110', N'課税区分（売上）の既定', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'KIKAKU_TITLE', N'規格', N'規格欄の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'KNSK_INIT_JIGYOU', '0', N'検索の事業所初期値', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'KNSK_INIT_URI_HIN', '0', N'売上検索の商品初期値', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'KNSK_INIT_URI_NOUNYU', '0', N'売上検索の納入先初期値', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'MIHARAI_OPTION', '0', N'未払オプション', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'MST_SEARCH_TOP', '1000', N'マスタ検索の最大件数', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'RIREKI_KBN', '1', N'更新履歴を残す', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SIHAKYOKA_KBN', '1', N'支払許可区分', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SIRHIN_TANKA_KBN', '0', N'仕入先別商品単価を使う', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SIRSK_KBN1', N'区分1', N'仕入先区分1の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SIRSK_KBN2', N'区分2', N'仕入先区分2の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SIRSK_KBN3', N'区分3', N'仕入先区分3の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SIRSK_KBN4', N'区分4', N'仕入先区分4の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SIRSK_KBN5', N'区分5', N'仕入先区分5の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SIR_HISSU_HTUNO', '0', N'仕入時に発注No必須', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SIWAKE_BMN', '0', N'仕訳の部門', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SUR_SYOSU_CALC', '2', N'数量小数桁数（計算）', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'SUR_SYOSU_DISP', '0', N'数量小数桁数（表示）', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TANA_HOU', '1', N'棚卸評価法', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TANKA_SYOSU_CALC', '2', N'単価小数桁数（計算）', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TANKA_SYOSU_DISP', '2', N'単価小数桁数（表示）', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TAX_LAST_LINE_NO', '9999', N'消費税行の行No', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TENKIKYOKA_KBN', '1', N'転記許可区分', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TOKHIN_TANKA_KBN', '1', N'得意先別商品単価を使う', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TOKSK_KBN1', N'区分1', N'得意先区分1の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TOKSK_KBN2', N'区分2', N'得意先区分2の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TOKSK_KBN3', N'区分3', N'得意先区分3の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TOKSK_KBN4', N'区分4', N'得意先区分4の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'TOKSK_KBN5', N'区分5', N'得意先区分5の名称', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'URI_AUTO_SYUKKAKBN', '0', N'売上時の自動出荷', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'URI_HISSU_JYUNO', '0', N'売上時に受注No必須', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'URI_USE_DOJISIR', '1', N'売上同時仕入を使う', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'URI_USE_JYUGENKA', '0', N'受注原価を使う', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'USE_GENKA_TO_TANKA', '0', N'原価を単価に使う', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'USE_RELAY_SOUKO_HENKO', '0', N'引継時の倉庫変更', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'USE_SOUKO', '1', N'倉庫を使う', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'USE_ZEIDENPYU', '0', N'税伝票を使う', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'WEB_REPORT_OPTION', '0', N'Web帳票オプション', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'ZAIKO_KAISI_YMD', '20250301', N'在庫開始年月日', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'ZAIKO_KJN', '0', N'在庫基準日', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'ZEI_CD', 'ZEI', N'消費税の商品コード', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'ZEI_SANSYUTU', '0', N'消費税算出', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'ZGKEISANKBN_GAIZEI', '1', N'消費税計算区分（外税）', '', 1, 1, '', '', '', '9999'),
    ('0001', '', '', 'ZGKEISANKBN_UTIZEI', '2', N'消費税計算区分（内税）', '', 1, 1, '', '', '', '9999');

-- 採番（伝票分類ごとの親行 KIKAN 空。SAIBANHOU 4 = 永久連番、MIN_NO 1、MAX_NO 0 = 上限なし）
INSERT INTO C03_SAIBAN (KAISYA_CD, DEN_BNR, KIKAN, SAIBANHOU, MIN_NO, MAX_NO, DATA_NO, DEN_NO, INPMAN, CNTER) VALUES
    ('0001', '0', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', '1', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', '2', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', '3', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', '4', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', '5', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', '6', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', '7', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', '8', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', '9', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', 'A', '', 4, 1, 0, 0, 0, '9999', 0),
    ('0001', 'T', '', 4, 1, 0, 0, 0, '9999', 0);

-- 販売年度（今年度 2026/04/01〜2027/03/31 と翌年度、前年度・前々年度（2025 年の伝票の年度）、月末締め）
INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD, MON_SIMYMD_1, MON_SIMYMD_2, MON_SIMYMD_3, MON_SIMYMD_4, MON_SIMYMD_5, MON_SIMYMD_6, MON_SIMYMD_7, MON_SIMYMD_8, MON_SIMYMD_9, MON_SIMYMD_10, MON_SIMYMD_11, MON_SIMYMD_12) VALUES
    ('0001', '20250331', '20240401', '20250331', '20240430', '20240531', '20240630', '20240731', '20240831', '20240930', '20241031', '20241130', '20241231', '20250131', '20250228', '20250331'),
    ('0001', '20260331', '20250401', '20260331', '20250430', '20250531', '20250630', '20250731', '20250831', '20250930', '20251031', '20251130', '20251231', '20260131', '20260228', '20260331'),
    ('0001', '20270331', '20260401', '20270331', '20260430', '20260531', '20260630', '20260731', '20260831', '20260930', '20261031', '20261130', '20261231', '20270131', '20270228', '20270331'),
    ('0001', '20280331', '20270401', '20280331', '20270430', '20270531', '20270630', '20270731', '20270831', '20270930', '20271031', '20271130', '20271231', '20280131', '20280229', '20280331');

-- 課税区分（ZEIBUN 1 売上、2 仕入）
INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_NM, KAZEI_RM, ZEIBUN, SIYO_KBN, ZEIRIT_KBN) VALUES
    ('100', N'非課税売上', N'非課税', 1, 1, 0),
    ('108', N'課税売上（軽減8%）', N'軽減8%', 1, 1, 1),
    ('110', N'課税売上（標準10%）', N'標準10%', 1, 1, 0),
    ('200', N'非課税仕入', N'非課税', 2, 1, 0),
    ('208', N'課税仕入（軽減8%）', N'軽減8%', 2, 1, 1),
    ('210', N'課税仕入（標準10%）', N'標準10%', 2, 1, 0);

-- 税率（施行日〜終了日、%）
INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU, END_YMD, ZEIRIT) VALUES
    ('110', '19890401', '19970331', 3),
    ('110', '19970401', '20140331', 5),
    ('110', '20140401', '20190930', 8),
    ('110', '20191001', '99991231', 10),
    ('210', '19890401', '19970331', 3),
    ('210', '19970401', '20140331', 5),
    ('210', '20140401', '20190930', 8),
    ('210', '20191001', '99991231', 10),
    ('108', '20191001', '99991231', 8),
    ('208', '20191001', '99991231', 8),
    ('100', '19890401', '99991231', 0),
    ('200', '19890401', '99991231', 0);

-- 単位
INSERT INTO M21_TANI (KAISYA_CD, TANI_CD, TANI_NM, INPMAN) VALUES
    ('0001', '001', N'個', '9999'),
    ('0001', '002', N'本', '9999'),
    ('0001', '003', N'台', '9999'),
    ('0001', '004', N'式', '9999'),
    ('0001', '005', N'箱', '9999');

-- 商品種別（001 レンタル商品：貸し出して返却されるもの、HIN_SYU_BNR 101。002 販売商品、HIN_SYU_BNR 0）
INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, HIN_SYU_BNR, SIYO_KBN, JUNJO, INPMAN) VALUES
    ('0001', '001', N'レンタル商品', N'貸出', 101, 1, 1, '9999'),
    ('0001', '002', N'販売商品', N'販売', 0, 1, 2, '9999');

-- 商品（A 販売品、R レンタル品。R0001・R0002 に期間単価あり、R0003 にはなし）
INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_KM, HIN_NM, HIN_NM2, HIN_RM, JIGYOU_CD, SOUKO_CD, HIN_SYU_CD, HAN_BNR_FL, ZAIKO_YOUHI, TUISEKI_FL, KAKERITU_YOUHI, KAZEI_URICD, KAZEI_SIRCD, TANA_HOU, GENKA_HOU, TANI_NM, HGEN_TNK_NUKI, HSIR_TNK_NUKI, HSIR_TNK_KOMI, HURI_TNK_NUKI, HURI_TNK_KOMI, URI_TNK1_NUKI, URI_TNK1_KOMI, HURI_TNK_NUKI_RENT, HURI_TNK_KOMI_RENT, URI_TNK1_NUKI_RENT, URI_TNK1_KOMI_RENT, ZAIKO_TNK_NUKI, KNG_HSU_FL, SIYO_KBN, INPMAN) VALUES
    ('0001', 'A0001', N'ﾎﾞｰﾙﾍﾟﾝ ｸﾛ', N'ボールペン　黒', '0.7mm', N'ボールペン黒', '01', '0001', '002', 0, 1, 0, 0, '110', '210', 1, 1, N'本', 60, 60, 66, 100, 110, 100, 110, 0, 0, 0, 0, 60, 0, 1, '9999'),
    ('0001', 'A0002', N'ｺﾋﾟｰﾖｳｼ A4', N'コピー用紙　Ａ４', N'500枚入', N'コピー用紙A4', '01', '0001', '002', 0, 1, 0, 0, '110', '210', 1, 1, N'箱', 350, 350, 385, 500, 550, 500, 550, 0, 0, 0, 0, 350, 0, 1, '9999'),
    ('0001', 'R0001', N'ﾃﾞﾝﾄﾞｳﾄﾞﾘﾙ', N'電動ドリル', N'充電式 18V', N'電動ドリル', '01', '0001', '001', 4, 1, 1, 1, '110', '210', 1, 1, N'台', 15000, 15000, 16500, 25000, 27500, 25000, 27500, 1000, 1100, 1000, 1100, 15000, 0, 1, '9999'),
    ('0001', 'R0002', N'ｺｳｼｮｻｷﾞｮｳﾀﾞｲ', N'高所作業台', N'天板高さ 1.5m', N'高所作業台', '01', '0001', '001', 4, 1, 1, 1, '110', '210', 1, 1, N'台', 30000, 30000, 33000, 45000, 49500, 45000, 49500, 2000, 2200, 2000, 2200, 30000, 0, 1, '9999'),
    ('0001', 'R0003', N'ﾊﾂﾃﾞﾝｷ 2KVA', N'発電機　２ｋＶＡ', N'インバーター式', N'発電機2kVA', '01', '0001', '001', 4, 1, 1, 1, '110', '210', 1, 1, N'台', 80000, 80000, 88000, 120000, 132000, 120000, 132000, 5000, 5500, 5000, 5500, 80000, 0, 1, '9999');

-- 商品別期間単価（R0001 単価、R0002 掛率（商品の単価に掛ける倍率、1日 = 1.00）、HIN_CD 空 = 商品コードなしの雛形）
INSERT INTO M61_KIKAN_TNK (KAISYA_CD, HIN_CD, KIKAN_TNK_FL, LINE_NO, KIKAN_NM, TO_MON, TO_DAY, KAKERIT, TNK_NUKI, TNK_KOMI, INPMAN, CNTER) VALUES
    ('0001', 'R0001', 1, 1, N'3日', 0, 3, 0, 1000, 1100, '9999', 0),
    ('0001', 'R0001', 1, 2, N'1週間', 0, 7, 0, 2000, 2200, '9999', 0),
    ('0001', 'R0001', 1, 3, N'1か月', 1, 0, 0, 5000, 5500, '9999', 0),
    ('0001', 'R0001', 1, 4, N'上限', 999, 999, 0, 8000, 8800, '9999', 0),
    ('0001', 'R0002', 0, 1, N'1日', 0, 1, 1, 0, 0, '9999', 0),
    ('0001', 'R0002', 0, 2, N'1週間', 0, 7, 3, 0, 0, '9999', 0),
    ('0001', 'R0002', 0, 3, N'1か月', 1, 0, 6, 0, 0, '9999', 0),
    ('0001', 'R0002', 0, 4, N'上限', 999, 999, 10, 0, 0, '9999', 0),
    ('0001', '', 0, 1, N'1日', 0, 1, 1, 0, 0, '9999', 0),
    ('0001', '', 0, 2, N'1週間', 0, 7, 2.5, 0, 0, '9999', 0),
    ('0001', '', 0, 3, N'上限', 999, 999, 5, 0, 0, '9999', 0);

-- Programs that the menu names and no part builds yet: its items show, and a start says the exe is missing.
INSERT INTO C12_PROGRAM (PG_ID, PG_NM, KYOKA_KBN, HAITA_KEY) VALUES
 ('C02', N'ライセンス追加・延長', 127, ''), ('C16', N'操作ログ照会', 127, ''),
 ('C83', N'奉行i仕訳データ作成', 127, ''), ('C84', N'会計大臣仕訳データ作成', 127, ''),
 ('F23', N'奉行i連携設定', 127, ''), ('F24', N'会計大臣連携設定', 127, '');

-- M59 セット品登録: set products (not stock-managed), a set with two components, a
-- shipping charge (not an expense item: M52 shows that flag only with 未払オプション), and a free set code to copy to.
INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_KM, HIN_NM, HIN_NM2, HIN_RM, JIGYOU_CD, SOUKO_CD, HIN_SYU_CD, SYOKEIHI_FL, ZAIKO_YOUHI, KAZEI_URICD, KAZEI_SIRCD, TANI_NM, HURI_TNK_NUKI, HURI_TNK_KOMI, SET_OYAKO_FL, SIYO_KBN, INPMAN) VALUES
    ('0001', 'S0001', N'ｼﾞﾑﾖｳﾋﾝｾｯﾄ', N'事務用品セット', '', N'事務用品セット', '01', '0001', '002', 0, 0, '110', '210', N'組', 900, 990, 1, 1, '9999'),
    ('0001', 'S0002', N'ｼﾝｼﾞﾑﾖｳﾋﾝｾｯﾄ', N'新事務用品セット', '', N'新事務用品セット', '01', '0001', '002', 0, 0, '110', '210', N'組', 1000, 1100, 0, 1, '9999'),
    ('0001', 'E0001', N'ｿｳﾘｮｳ', N'送料', '', N'送料', '01', '0001', '002', 0, 0, '110', '210', N'式', 1000, 1100, 0, 1, '9999');
UPDATE M52_HIN SET SET_OYAKO_FL = 2 WHERE KAISYA_CD = '0001' AND HIN_CD IN ('A0001', 'A0002');
INSERT INTO M59_KOUSEI_HIN_H (KAISYA_CD, KANSEIHIN_CD, KOUSEIHIN_FL, INPMAN, CNTER) VALUES
    ('0001', 'S0001', 2, '9999', 0);
INSERT INTO M60_KOUSEI_HIN_B (KAISYA_CD, KANSEIHIN_CD, LINE_NO, KOUSEIHIN_FL, HIN_CD, KOUSEI_SUR, INPMAN) VALUES
    ('0001', 'S0001', 1, 2, 'A0001', 2, '9999'),
    ('0001', 'S0001', 2, 2, 'A0002', 1, '9999');
-- DL15 領収書 (also read by the other slip prints DL16, DL11): the company's address,
-- two customers and three sales slips with their lines (DENKU_CD 591 = a line that prints no
-- receipt; DEN_NO 999999999 = a slip that no list shows).
UPDATE M02_KAISYA SET POST_NO = '100-0001', ADR1 = N'東京都千代田区千代田1-1', ADR2 = N'サンプルビル3F',
    TELNO = '03-1234-5678', FAXNO = '03-1234-5679' WHERE KAISYA_CD = '0001';

INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, KEISYO_NM, POST_NO, ADR1, ADR2, TELNO, FAXNO, SEQSK_CD, JIGYOU_CD, EIG_TNT_CD, SIYO_KBN, INPMAN, OYA_FL, KAISYU_CD1, KAISYU_CD_TUDO, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'T1001', N'株式会社テスト商店', N'', N'テスト商店', N'御中', '530-0001', N'大阪府大阪市北区梅田1-1', N'', '06-1111-2222', '06-1111-2223', 'T1001', '01', '9999', 1, '9999', 1, '01', '01', 99, 1),
    ('0001', 'T1002', N'山田工務店', N'資材部', N'山田工務店', N'様', '460-0001', N'愛知県名古屋市中区三の丸1-1', N'', '052-333-4444', '', 'T1002', '01', '9999', 1, '9999', 1, '01', '01', 99, 1);

INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, DEN_NO, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, JIGYOU_CD, TAN_CD, NOUNYU_NM1, KENMEI, TEKI_NM, TAX_PROC_FL, TOTAL_KIN, LINE_CNT, INPMAN, CHG_YMD, SIME_YMD, GENKAKE_FL, BUKA_CD, HAIT_KBN, HENK_KBN) VALUES
    ('0001', 1101, '20270331', '20261231', '20261201', '20261202', '20261202', '', 1101, 'T1001', 'T1001', N'株式会社テスト商店', N'', '01', '9999', N'テスト商店 本店', N'事務用品', N'定期納品', 0, 11000, 2, '9999', '2026-12-01 10:00:00', '20261299', 1, '0001', '2000', '2000'),
    ('0001', 1102, '20270331', '20261231', '20261205', '20261205', '20261205', '20261220', 1102, 'T1002', 'T1002', N'山田工務店', N'資材部', '01', '9999', N'', N'足場レンタル', N'', 0, 5500, 1, '9999', '2026-12-05 10:00:00', '20261299', 1, '0001', '2000', '2000'),
    ('0001', 1103, '20270331', '20261231', '20261210', '', '', '', 999999999, 'T1001', 'T1001', N'株式会社テスト商店', N'', '01', '9999', N'', N'', N'', 0, 660, 1, '9999', '2026-12-10 10:00:00', '20261299', 1, '0001', '2000', '2000');

INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, SOUKO_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, BIKOU, INPMAN) VALUES
    ('0001', 1101, 1, 1, '510', '0001', 'A0002', N'コピー用紙A4', '002', '110', 10, 10, N'箱', 600, 6000, 6000, 600, 600, N'', '9999'),
    ('0001', 1101, 2, 2, '510', '0001', 'A0001', N'ボールペン黒', '002', '110', 10, 40, N'本', 100, 4000, 4000, 400, 400, N'至急', '9999'),
    ('0001', 1101, 3, 3, '591', '0001', 'A0001', N'（値引）', '002', '110', 10, 0, N'', 0, 0, 0, 0, 0, N'', '9999'),
    ('0001', 1102, 1, 1, '510', '0001', 'R0001', N'電動ドリル', '001', '110', 10, 10, N'本', 500, 5000, 5000, 500, 500, N'', '9999'),
    ('0001', 1103, 1, 1, '510', '0001', 'A0002', N'コピー用紙A4', '002', '110', 10, 1, N'箱', 600, 600, 600, 60, 60, N'', '9999');
-- LS05 仕入返却一覧表: a rental supplier, the delivery/return kinds, three rental purchase
-- lines (DATA_NO 53001..53003): one not returned (overdue), one partly returned, one fully returned
-- in two returns
INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, INPMAN, SIHSK_CD, OYA_FL, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'LS0501', N'東京レンタル機材株式会社', N'東京レンタル', 1, '9999', 'LS0501', 1, '01', '9999', '01', 99, 1);
INSERT INTO M37_HAIHEN (KAISYA_CD, HAIHEN_FL, HAIHEN_CD, HAIHEN_NM, INPMAN) VALUES
    ('0001', 2, '51', N'配達', '9999'),
    ('0001', 3, '52', N'引取', '9999');
INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, JIGYOU_CD, TAN_CD, CHOKUSO_NM1, START_YMD, HAIT_YMD, HAIT_KBN, END_YMD, HENK_KBN, KEIJO_FL, TOTAL_KIN, LINE_CNT, INPMAN, SIHSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 53001, 5301, '20261201', 'LS0501', '01', '9999', N'新宿現場', '20261201', '20261201', '51', '20261210', '52', 1, 30000, 1, '9999', 'LS0501', '20270331', '20261231', '20261299', 1, '0001'),
    ('0001', 53002, 5302, '20261202', 'LS0501', '01', '9999', N'渋谷現場', '20261202', '20261202', '51', '20271231', '52', 1, 300000, 1, '9999', 'LS0501', '20270331', '20261231', '20261299', 1, '0001'),
    ('0001', 53003, 5303, '20261203', 'LS0501', '01', '9999', N'品川現場', '20261203', '20261203', '51', '20261220', '52', 1, 240000, 1, '9999', 'LS0501', '20270331', '20261231', '20261299', 1, '0001');
INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, KIKAKU, HIN_SYU_CD, SOUKO_CD, SUR, TANI_NM, TANKA, KIN, KAZEI_CD, ZEIRIT, ZEIOFF, ZEI, INPMAN, DENKU_CD) VALUES
    ('0001', 53001, 1, 1, 'R0001', N'電動ドリル', N'充電式 18V', '001', '0001', 2, N'台', 15000, 30000, '210', 10, 30000, 3000, '9999', '110'),
    ('0001', 53002, 1, 1, 'R0002', N'高所作業台', N'天板高さ 1.5m', '001', '0001', 10, N'台', 30000, 300000, '210', 10, 300000, 30000, '9999', '110'),
    ('0001', 53003, 1, 1, 'R0003', N'発電機　２ｋＶＡ', N'インバーター式', '001', '0001', 3, N'台', 80000, 240000, '210', 10, 240000, 24000, '9999', '110');
INSERT INTO D33_SIR_HENKYAK (KAISYA_CD, DATA_NO, MEI_SEQ, HENK_YMD, HENK_SUR, INPMAN) VALUES
    ('0001', 53002, 1, '20261205', 4, '9999'),
    ('0001', 53003, 1, '20261210', 1, '9999'),
    ('0001', 53003, 1, '20261212', 2, '9999');
-- LG83 得意先貸出追跡表: one customer, a lending slip with two lines, three outgoing
-- tracking codes (TUISEKI_SYORI_FL 0 出荷) and one of them returned (1 返却, with its D13 return)
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, JIGYOU_CD, SIYO_KBN, INPMAN, SEQSK_CD, OYA_FL, EIG_TNT_CD, KAISYU_CD1, KAISYU_CD_TUDO, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'T8301', N'株式会社　追跡建設', N'追跡建設', '01', 1, '9999', 'T8301', 1, '9999', '01', '01', 99, 1);
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, HAIT_YMD, START_YMD, END_YMD, JIGYOU_CD, TOKSK_CD, TOKSK_NM1, INPMAN, SEQSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 8301, 8301, '20261205', '20261205', '20261205', '20261220', '01', 'T8301', N'株式会社　追跡建設', '9999', 'T8301', '20270331', '20261231', '20261299', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, SOUKO_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, TANI_NM, INPMAN, DENKU_CD) VALUES
    ('0001', 8301, 1, 1, '0001', 'R0001', N'電動ドリル', '001', 2, N'台', '9999', '510'),
    ('0001', 8301, 2, 2, '0001', 'R0002', N'高所作業台', '001', 1, N'台', '9999', '510');
INSERT INTO R32_HIN_TUISEKI (KAISYA_CD, TUISEKI_DATA_NO, TUISEKI_SYORI_FL, HIN_CD, TUISEKI_CD, INOUT_YMD, SOUKO_CD, DEN_BNR_CD, DENKU_CD, URI_DATA_NO, MEI_SEQ, HENK_DATA_NO, INPMAN) VALUES
    ('0001', 8301, 0, 'R0001', 'DR-001', '20261205', '0001', '1', '110', 8301, 1, 0, '9999'),
    ('0001', 8302, 0, 'R0001', 'DR-002', '20261205', '0001', '1', '110', 8301, 1, 0, '9999'),
    ('0001', 8303, 0, 'R0002', 'HS-001', '20261205', '0001', '1', '110', 8301, 2, 0, '9999'),
    ('0001', 8304, 1, 'R0001', 'DR-001', '20261210', '0001', '8', '810', 8301, 1, 8301, '9999');
INSERT INTO D13_URI_HENKYAK (KAISYA_CD, HENK_DATA_NO, DATA_NO, MEI_SEQ, HENK_YMD, HENK_SUR, INPMAN) VALUES
    ('0001', 8301, 8301, 1, '20261210', 1, '9999');
-- D11 売上入力: 配送・返却区分（既定 2000）、支払方法、目的、売上の伝区（伝票分類 5）、得意先 2 件
-- （D11001 掛売・月末締・請求時外税、D11002 現金・都度締・伝票外税）
INSERT INTO M37_HAIHEN (KAISYA_CD, HAIHEN_CD, HAIHEN_FL, HAIHEN_NM, INPMAN) VALUES
    ('0001', '1000', 0, N'引取', '9999'),
    ('0001', '2000', 0, N'配達', '9999'),
    ('0001', '1000', 1, N'持込', '9999'),
    ('0001', '2000', 1, N'回収', '9999');
INSERT INTO M70_SIHARAI (KAISYA_CD, SIHARAI_CD, SIHARAI_NM, INPMAN) VALUES
    ('0001', '01', N'振込', '9999'),
    ('0001', '02', N'現金', '9999');
INSERT INTO M71_MOKUTEKI (KAISYA_CD, MOKUTEKI_CD, MOKUTEKI_NM, INPMAN) VALUES
    ('0001', '01', N'工事', '9999'),
    ('0001', '02', N'イベント', '9999');
-- 伝区：二桁目が現掛（GENKAKE_FL 1 掛、2 現金、3 前受: D11 の新しい行はこの区分の x10 から始まる）、
-- 591 はセット品の内訳行、590 消費税（GENKAKE_FL 0 = 現掛の指定なし）。各符号は 1 / -1
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '510', N'売上', '5', 1, 0, 1, 0, 0, 1, 1, 1, 1, 1, -1, 0, 0),
    ('0001', '520', N'現金売上', '5', 2, 0, 1, 0, 0, 1, 1, 1, 1, 1, -1, 0, 0),
    ('0001', '530', N'前受売上', '5', 3, 0, 1, 0, 0, 1, 1, 1, 1, 1, -1, 0, 0),
    ('0001', '591', N'セット内訳', '5', 0, 0, 1, 0, 0, 1, 1, 1, 1, 1, -1, 0, 0),
    ('0001', '590', N'消費税', '5', 0, 0, 1, 0, 0, 1, 1, 1, 1, 1, 0, 0, 1);
-- 回収方法 01：翌月末・振込
INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, LINE_NO, HAIBUN_HOU_FL, HAIBUN_RITU, KAISYU_DAY_1, KAISYU_DAY_2, KAISYU_MON_1, KAISYU_MON_2, KAISYU_NM, KAISYU_SYU_FL_1, KAISYU_SYU_FL_2, KIJUN_KIN, KIN_FR, INPMAN) VALUES
    ('0001', '01', 1, 0, 100, 31, 0, 1, 0, N'翌月末振込', 1, 0, 0, 0, '9999');
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SEQSK_CD, POST_NO, ADR1, ADR2, TELNO, TIKU_CD, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1, KAISYU_CD_TUDO, SIME_TYPE, SIME_YMD1, TAX_PROC_FL, GENKAKE_FL, TAX_HSU_FL, KNG_HSU_FL, NHN_PRN_FL, SIYO_KBN, OYA_FL, YSN_T_DAY, YSN_T_GAK, YSN_R_DAY, YSN_R_GAK, INPMAN) VALUES
    ('0001', 'D11001', N'ｻﾄｳｺｳｷﾞｮｳ', N'佐藤工業株式会社', N'', N'佐藤工業', 'D11001', '100-0001', N'東京都千代田区千代田1-1', N'', '03-0000-0001', '', '01', '9999', '01', '01', 0, 99, 0, 1, 0, 0, 1, 1, 1, '', 0, '', 0, '9999'),
    ('0001', 'D11002', N'ｽｽﾞｷｼｮｳﾃﾝ', N'鈴木商店', N'', N'鈴木商店', 'D11002', '150-0001', N'東京都渋谷区神宮前1-1', N'', '03-0000-0002', '', '01', '9999', '01', '01', 2, 99, 1, 2, 0, 0, 1, 1, 1, '', 0, '', 0, '9999');
-- LG03 / LG04 / LG01 / LG02 貸出の伝票（2026年12月）:
-- 受注 J900001（R0001 2台、12/03～12/10、未出荷＝受残）、売上 900001（R0002 1台、12/01～12/15、貸中）、
-- 売上 900002（R0001 1台、12/02～12/05、12/05 に返却＝返済）、修理 900001（R0003 1台、12/04～12/08、修理中）
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SEQSK_CD, OYA_FL, JIGYOU_CD, EIG_TNT_CD, SIYO_KBN, INPMAN, KAISYU_CD1, KAISYU_CD_TUDO, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', '000001', N'山田建設株式会社', N'', N'山田建設', '000001', 1, '01', '9999', 1, '9999', '01', '01', 99, 1);
INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, START_YMD, HAIT_YMD, HAIT_KBN, END_YMD, HENK_KBN, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TAN_CD, JIGYOU_CD, ADR1, INPMAN, SEQSK_CD, GENKAKE_FL) VALUES
    ('0001', 900001, '   900001', '20261201', '20261203', '20261203', '2000', '20261210', '2000', '000001', N'山田建設株式会社', N'', '9999', '01', N'東京都千代田区丸の内1-1', '9999', '000001', 1);
INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, JYU_NO, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, SYUKKA_FL, SET_OYAKO_FL, SET_JMEI_SEQ, MEI_END_YMD) VALUES
    ('0001', 900001, 1, '   900001', 1, '410', 'R0001', N'電動ドリル', '001', '0001', '110', 10, 2, N'台', 5000, 10000, 10000, 0, 0, 0, '20261210');
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TAN_CD, JIGYOU_CD, ADR1, INPMAN, SEQSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 900001, 900001, '20261201', '20261201', '20261201', '20261215', '000001', N'山田建設株式会社', N'', '9999', '01', N'東京都千代田区丸の内1-1', '9999', '000001', '20270331', '20261231', '20261299', 1, '0001'),
    ('0001', 900002, 900002, '20261202', '20261202', '20261202', '20261205', '000001', N'山田建設株式会社', N'', '9999', '01', N'東京都千代田区丸の内1-1', '9999', '000001', '20270331', '20261231', '20261299', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_SYU_CD, SOUKO_CD, SUR, SET_OYAKO_FL, SET_MEI_SEQ, MEI_END_YMD) VALUES
    ('0001', 900001, 1, 1, '510', 'R0002', '001', '0001', 1, 0, 0, '20261215'),
    ('0001', 900002, 1, 1, '510', 'R0001', '001', '0001', 1, 0, 0, '20261205');
INSERT INTO D13_URI_HENKYAK (KAISYA_CD, HENK_DATA_NO, DATA_NO, MEI_SEQ, HENK_YMD, HENK_SUR, INPMAN) VALUES
    ('0001', 900001, 900002, 1, '20261205', 1, '9999');
INSERT INTO D61_SYURI (KAISYA_CD, DATA_NO, DEN_NO, HIN_CD, SOUKO_CD, SUR, START_YMD, HAIT_YMD, END_YMD, SYURI_STATE, SYRSK_NM1, JIGYOU_CD, TAN_CD) VALUES
    ('0001', 900001, 900001, 'R0003', '0001', 1, '20261204', '20261204', '20261208', 1, N'修理センター', '01', '9999');
-- LG04 在庫（倉庫 0001 の開始残: R0001 5台、R0002 3台、R0003 2台、開始在庫登録 F02 が書くとおり在庫開始年月日
-- 2025/03/01（最初の伝票 2025/03 より前: 営業在庫はそれ以前の入出庫も数える）に伝票分類・伝区・品種なし）
INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, HIN_SYU_CD, SUR, INPMAN) VALUES
    ('0001', '0001', 'R0001', '20250301', '20250301', '', 0, '', 5, '9999'),
    ('0001', '0001', 'R0002', '20250301', '20250301', '', 0, '', 3, '9999'),
    ('0001', '0001', 'R0003', '20250301', '20250301', '', 0, '', 2, '9999');

-- DL11 納品書: the two December slips are booked (計上), and T1001 has a WebReport user
-- (the company's WebReport contract K0001 keeps its files in bin/WebReport).
UPDATE D11_URI_HD SET KEIJO_FL = 1 WHERE KAISYA_CD = '0001' AND DATA_NO IN (1101, 1102);
UPDATE M32_TOKSK SET WR_USER_NAME = 'wr_t1001' WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T1001';
INSERT INTO WR_KEIYAKU (KAISYA_CD, KEIYAKU_ID) VALUES ('0001', 'K0001');
INSERT INTO WR_AZURE (KEIYAKU_ID, STORAGE_DIR) VALUES ('K0001', 'WebReport');
INSERT INTO WR_USER (USER_NAME, KEIYAKU_ID) VALUES ('wr_t1001', 'K0001');
-- F32 一括出荷処理 (仕入の伝区 110 仕入 は F34 の行)
-- 受注残（納品日 2026/12/20）: 320001 は通常の配達（A0001 10本）、320002 は直送（HAIT_KBN 4000、A0002 2箱、仕入先 F32S01）
-- (直送 is a 配達 kind of the sales slip's list, as the order and D11 take it)
INSERT INTO M37_HAIHEN (KAISYA_CD, HAIHEN_CD, HAIHEN_FL, HAIHEN_NM, INPMAN) VALUES
    ('0001', '4000', 0, N'直送', '9999');
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SEQSK_CD, POST_NO, ADR1, ADR2, TELNO, TIKU_CD, JIGYOU_CD, EIG_TNT_CD, SIME_TYPE, SIME_YMD1, TAX_PROC_FL, GENKAKE_FL, TAX_HSU_FL, KNG_HSU_FL, NHN_PRN_FL, SIYO_KBN, OYA_FL, YSN_T_DAY, YSN_T_GAK, YSN_R_DAY, YSN_R_GAK, INPMAN, KAISYU_CD1, KAISYU_CD_TUDO) VALUES
    ('0001', 'F32001', N'ﾀﾅｶﾃﾞﾝｷ', N'田中電機株式会社', N'', N'田中電機', 'F32001', '530-0001', N'大阪府大阪市北区梅田1-1', N'', '06-0000-0001', '', '01', '9999', 0, 99, 0, 1, 0, 0, 1, 1, 1, '', 0, '', 0, '9999', '01', '01');
INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, SIME_TYPE, SIME_YMD1, GENKAKE_FL, SIYO_KBN, INPMAN, OYA_FL, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1) VALUES
    ('0001', 'F32S01', N'大阪文具卸株式会社', N'大阪文具卸', 'F32S01', 0, 99, 1, 1, '9999', 1, '01', '9999', '01');
INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, SETL_YMD, DEN_YMD, START_YMD, HAIT_YMD, HAIT_KBN, END_YMD, HENK_KBN, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TAN_CD, JIGYOU_CD, ADR1, INPMAN, GENKAKE_FL) VALUES
    ('0001', 320001, '   320001', '20270331', '20261218', '20261220', '20261220', '2000', '20261220', '2000', 'F32001', 'F32001', N'田中電機株式会社', N'', '9999', '01', N'大阪府大阪市北区梅田1-1', '9999', 1),
    ('0001', 320002, '   320002', '20270331', '20261218', '20261220', '20261220', '4000', '20261220', '2000', 'F32001', 'F32001', N'田中電機株式会社', N'', '9999', '01', N'大阪府大阪市北区梅田1-1', '9999', 1);
INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, JYU_NO, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, GENTANKA, GENKA, SYUKKA_FL, SET_OYAKO_FL, SET_JMEI_SEQ, MEI_START_YMD, MEI_END_YMD, SIRSK_CD) VALUES
    ('0001', 320001, 1, '   320001', 1, '410', 'A0001', N'ボールペン　黒', '002', '0001', '110', 10, 10, N'本', 100, 1000, 1000, 100, 60, 600, 0, 0, 0, '20261220', '20261220', ''),
    ('0001', 320002, 1, '   320002', 1, '410', 'A0002', N'コピー用紙　Ａ４', '002', '0001', '110', 10, 2, N'箱', 500, 1000, 1000, 100, 350, 700, 0, 0, 0, '20261220', '20261220', 'F32S01');
-- D13 返却入力: 返却の伝区（伝票分類 8）、得意先 D13001 とそのレンタル売上 450001（R0003 2台、12/01～12/25、未返却）
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '810', N'返却', '8', 0, 0, 0, 0, 0, 1, 1, 0, 0, 0, 1, 0, 0);
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SEQSK_CD, SIME_TYPE, SIME_YMD1, GENKAKE_FL, NHN_PRN_FL, SIYO_KBN, INPMAN, OYA_FL, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1, KAISYU_CD_TUDO) VALUES
    ('0001', 'D13001', N'ﾊﾔｼｺｳﾑﾃﾝ', N'林工務店', N'', N'林工務店', 'D13001', 0, 99, 1, 1, 1, '9999', 1, '01', '9999', '01', '01');
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TAN_CD, JIGYOU_CD, INPMAN, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 450001, 450001, '20261201', '20261201', '20261201', '20261225', 'D13001', 'D13001', N'林工務店', N'', '9999', '01', '9999', '20270331', '20261231', '20261299', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, SUR, TANI_NM, SET_OYAKO_FL, SET_MEI_SEQ, MEI_START_YMD, MEI_END_YMD) VALUES
    ('0001', 450001, 1, 1, '510', 'R0003', N'発電機　２ｋＶＡ', '001', '0001', 2, N'台', 0, 0, '20261201', '20261225');

-- LU82 売上日計表: a department 0080 with one person and a November budget (TUKI_YSN_8 of
-- the year closing 2027/03/31), and its November 2026 sales slips to T1002 (DATA_NO 80001..80004): a sale
-- over the counter, a rental delivered, a rental bought in from a supplier, one not yet posted
INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_NM, BUKA_RM, JIGYOU_CD) VALUES
    ('0001', '0080', N'レンタル営業課', N'レンタル課', '01');
INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, JIGYOU_CD, PASS, SIYO_KBN, INPMAN) VALUES
    ('0001', 'T080', N'日計　太郎', N'日計', '0080', '01', '', 1, '9999');
INSERT INTO M93_TANTO_YOSAN (KAISYA_CD, TAN_CD, SETL_YMD, URI_ARA_FL, TUKI_YSN_7, TUKI_YSN_8) VALUES
    ('0001', 'T080', '20270331', 0, 800, 1000),
    ('0001', 'T080', '20270331', 1, 0, 300);
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, KEIJO_FL, HAIT_KBN, JIGYOU_CD, BUKA_CD, TAN_CD, INPMAN, TOKSK_CD, TOKSK_NM1, SEQSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL) VALUES
    ('0001', 80001, 80001, '20261102', 1, '1000', '01', '0080', 'T080', '9999', 'T1002', N'山田工務店', 'T1002', '20270331', '20261130', '20261199', 1),
    ('0001', 80002, 80002, '20261102', 1, '2000', '01', '0080', 'T080', '9999', 'T1002', N'山田工務店', 'T1002', '20270331', '20261130', '20261199', 1),
    ('0001', 80003, 80003, '20261105', 1, '1000', '01', '0080', 'T080', '9999', 'T1002', N'山田工務店', 'T1002', '20270331', '20261130', '20261199', 1),
    ('0001', 80004, 80004, '20261106', 0, '1000', '01', '0080', 'T080', '9999', 'T1002', N'山田工務店', 'T1002', '20270331', '20261130', '20261199', 1);
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_SYU_CD, SIRSK_CD, SUR, KIN, ZEIOFF, IKKATUZEI, INPMAN, DENKU_CD) VALUES
    ('0001', 80001, 1, 1, 'A0001', '002', '', 10, 1000, 1000, 100, '9999', '510'),
    ('0001', 80002, 1, 1, 'R0001', '001', '', 1, 5000, 5000, 500, '9999', '510'),
    ('0001', 80003, 1, 1, 'R0002', '001', 'LS0501', 1, 3000, 3000, 300, '9999', '510'),
    ('0001', 80004, 1, 1, 'A0001', '002', '', 5, 500, 500, 50, '9999', '510');
-- 年末年始の休業日数（詳細設定で変える）
INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL, KEY_NM, HENKO_OK, HYOJI_OK, INPMAN) VALUES
    ('0001', 'LU82', '', '12Holiday', '3', N'12月休日日数', 1, 1, '9999'),
    ('0001', 'LU82', '', '1Holiday', '3', N'1月休日日数', 1, 1, '9999');

-- LU05 返却一覧表: a rental customer, the delivery/return kinds of sales slips, three rental
-- sales lines (DATA_NO 48001..48003): one not returned (overdue), one partly returned, one returned in
-- full in two returns
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN, INPMAN, SEQSK_CD, OYA_FL, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1, KAISYU_CD_TUDO, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'LU0501', N'横浜建機リース株式会社', N'横浜建機', 1, '9999', 'LU0501', 1, '01', '9999', '01', '01', 99, 1);
INSERT INTO M37_HAIHEN (KAISYA_CD, HAIHEN_FL, HAIHEN_CD, HAIHEN_NM, INPMAN) VALUES
    ('0001', 0, '53', N'配送', '9999'),
    ('0001', 1, '54', N'回収', '9999');
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, JIGYOU_CD, TAN_CD, NOUNYU_NM1, HAIT_YMD, HAIT_KBN, END_YMD, HENK_KBN, KEIJO_FL, INPMAN, SEQSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 48001, 4801, '20261201', 'LU0501', '01', '9999', N'みなとみらい現場', '20261201', '53', '20261210', '54', 1, '9999', 'LU0501', '20270331', '20261231', '20261299', 1, '0001'),
    ('0001', 48002, 4802, '20261202', 'LU0501', '01', '9999', N'関内現場', '20261202', '53', '20271231', '54', 1, '9999', 'LU0501', '20270331', '20261231', '20261299', 1, '0001'),
    ('0001', 48003, 4803, '20261203', 'LU0501', '01', '9999', N'戸塚現場', '20261203', '53', '20261220', '54', 1, '9999', 'LU0501', '20270331', '20261231', '20261299', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, SUR, KIN, ZEIOFF, INPMAN, DENKU_CD) VALUES
    ('0001', 48001, 1, 1, 'R0001', N'電動ドリル', '001', '0001', 2, 5000, 5000, '9999', '510'),
    ('0001', 48002, 1, 1, 'R0002', N'高所作業台', '001', '0001', 10, 30000, 30000, '9999', '510'),
    ('0001', 48003, 1, 1, 'R0003', N'発電機　２ｋＶＡ', '001', '0001', 3, 24000, 24000, '9999', '510');
INSERT INTO D13_URI_HENKYAK (KAISYA_CD, HENK_DATA_NO, DATA_NO, MEI_SEQ, HENK_YMD, HENK_SUR, INPMAN) VALUES
    ('0001', 48101, 48002, 1, '20261205', 4, '9999'),
    ('0001', 48102, 48003, 1, '20261210', 1, '9999'),
    ('0001', 48103, 48003, 1, '20261212', 2, '9999');

-- LU81 売上一覧表: a customer and its posted sales slips of November 2026 (DATA_NO
-- 7001..7004): three on credit, one in cash (with the customer name on the slip)
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN, INPMAN, SEQSK_CD, OYA_FL, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1, KAISYU_CD_TUDO, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'LU8101', N'川崎工務店', N'川崎工務', 1, '9999', 'LU8101', 1, '01', '9999', '01', '01', 99, 1);
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, TOKSK_NM1, JIGYOU_CD, TAN_CD, HAIT_YMD, HAIT_KBN, START_YMD, END_YMD, GENKAKE_FL, KEIJO_FL, INPMAN, SEQSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, BUKA_CD) VALUES
    ('0001', 7001, 7001, '20261110', 'LU8101', '', '01', '9999', '20261111', '53', '20261111', '20261120', 1, 1, '9999', 'LU8101', '20270331', '20261130', '20261199', '0001'),
    ('0001', 7002, 7002, '20261112', 'LU8101', N'川崎工務店　現場事務所', '01', '9999', '20261112', '53', '20261112', '20261130', 2, 1, '9999', 'LU8101', '20270331', '20261130', '20261199', '0001'),
    ('0001', 7003, 7003, '20261120', 'LU8101', '', '01', '9999', '20261121', '53', '20261121', '20261225', 1, 1, '9999', 'LU8101', '20270331', '20261130', '20261199', '0001'),
    ('0001', 7004, 0, '20261121', 'LU8101', '', '01', '9999', '20261121', '53', '20261121', '20261225', 1, 1, '9999', 'LU8101', '20270331', '20261130', '20261199', '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, KIN, ZEIOFF, IKKATUZEI, INPMAN, DENKU_CD) VALUES
    ('0001', 7001, 1, 1, 'A0001', N'ボールペン　黒', '002', 10, 1000, 1000, 100, '9999', '510'),
    ('0001', 7001, 2, 2, 'A0002', N'コピー用紙　Ａ４', '002', 2, 1000, 1000, 100, '9999', '510'),
    ('0001', 7002, 1, 1, 'R0001', N'電動ドリル', '001', 1, 5000, 5000, 500, '9999', '520'),
    ('0001', 7003, 1, 1, 'R0002', N'高所作業台', '001', 1, 30000, 30000, 3000, '9999', '510'),
    ('0001', 7004, 1, 1, 'A0001', N'ボールペン　黒', '002', 1, 100, 100, 10, '9999', '510');
-- LG82 出荷検品リスト: a sales slip delivered 2026/12/08 from warehouse 0001 with a set
-- (parent: no inspection, SET_OYAKO_FL 1; its part, 2) and a plain line, none inspected yet (MEI_SYUKKA_KENPIN_FL 1)
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, HAIT_YMD, START_YMD, END_YMD, JIGYOU_CD, TOKSK_CD, TOKSK_NM1, NOUNYU_NM1, INPMAN, SEQSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 8201, 8201, '20261208', '20261208', '20261208', '20261215', '01', 'T8301', N'株式会社　追跡建設', N'第二工事現場', '9999', 'T8301', '20270331', '20261231', '20261299', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, SOUKO_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KIKAKU, SET_OYAKO_FL, SUR, TANI_NM, MEI_SYUKKA_KENPIN_FL, INPMAN) VALUES
    ('0001', 8201, 1, 1, '510', '0001', 'A0001', N'ボールペン　黒', '002', '0.7mm', 0, 10, N'本', 1, '9999'),
    ('0001', 8201, 2, 2, '510', '0001', 'S0001', N'工具セット', '002', '', 1, 1, N'式', 1, '9999'),
    ('0001', 8201, 3, 3, '510', '0001', 'R0001', N'電動ドリル', '001', N'充電式 18V', 2, 2, N'台', 1, '9999');

-- F34 ハンディ連携処理: 伝区 of the purchase slips (入荷検品; the middle digit is GENKAKE_FL as D31
-- maps a sale's kind: 11x 掛, 12x 現金, 13x 前金; journalled) and the stock slips
-- (棚卸検品; CLS_D41_Nsk reads 711 入庫, 712 出庫, 713 棚卸 when it is made)
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '110', N'仕入', '1', 1, 1, 1, 0, 0, 1, 1, 1, 1, 0, 1, 1, 0),
    ('0001', '120', N'現金仕入', '1', 2, 0, 1, 0, 0, 1, 1, 1, 1, 0, 1, 1, 0),
    ('0001', '130', N'前金仕入', '1', 3, 0, 1, 0, 0, 1, 1, 1, 1, 0, 1, 1, 0),
    ('0001', '965', N'仕入消費税', '1', 1, 1, 1, 0, 0, 1, 1, 1, 1, 0, 0, 1, 1),
    ('0001', '975', N'現金仕入消費税', '1', 2, 0, 1, 0, 0, 1, 1, 1, 1, 0, 0, 1, 1),
    ('0001', '985', N'前金仕入消費税', '1', 3, 0, 1, 0, 0, 1, 1, 1, 1, 0, 0, 1, 1),
    ('0001', '711', N'入庫', '7', 0, 0, 0, 0, 0, 1, 1, 1, 0, 0, 1, 0, 0),
    ('0001', '712', N'出庫', '7', 0, 0, 0, 0, 0, 1, 1, 1, 0, 0, -1, 0, 0),
    ('0001', '713', N'棚卸', '7', 0, 0, 0, 0, 0, 1, 1, 1, 0, 0, 1, 0, 0);

-- D21S 発注参照: supplier D21S01, its purchase order 250001 (A0001 8本, A0002 2箱) and
-- the order 250002, deleted on 12/03 (only its log rows, LOG_FL 4 = 削除, A0001 5本)
INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, SIYO_KBN, INPMAN, OYA_FL, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'D21S01', N'発注参照文具株式会社', N'参照文具', 'D21S01', 1, '9999', 1, '01', '9999', '01', 99, 1);
INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, SETL_YMD, DEN_YMD, START_YMD, END_YMD, SIHSK_CD, SIRSK_CD, GENKAKE_FL, TAX_PROC_FL, TAN_CD, JIGYOU_CD, HTU_STATE, MEMO, TOTAL_KIN, LINE_CNT, TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES
    ('0001', 250001, '   250001', '20270331', '20261201', '20261205', '20261205', 'D21S01', 'D21S01', 1, 1, '9999', '01', 1, N'至急', 1180, 2, '2026-12-01 10:00:00', '2026-12-02 09:00:00', '9999', 1);
INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, HTU_NO, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, SUR, TANI_NM, TANKA, KIN, ZEIOFF, MEI_END_YMD, TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES
    ('0001', 250001, 1, '   250001', 1, '010', 'A0001', N'ボールペン　黒', '002', '0001', 8, N'本', 60, 480, 480, '20261205', '2026-12-01 10:00:00', '2026-12-02 09:00:00', '9999', 1),
    ('0001', 250001, 2, '   250001', 2, '010', 'A0002', N'コピー用紙　Ａ４', '002', '0001', 2, N'箱', 350, 700, 700, '20261205', '2026-12-02 09:00:00', '2026-12-02 09:00:00', '9999', 0);
INSERT INTO DR21_HTU_HD_LOG (KAISYA_CD, HDATA_NO, HTU_NO, SETL_YMD, DEN_YMD, START_YMD, END_YMD, SIHSK_CD, SIRSK_CD, GENKAKE_FL, TAX_PROC_FL, TAN_CD, JIGYOU_CD, HTU_STATE, MEMO, TOTAL_KIN, LINE_CNT, LOG_FL, TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES
    ('0001', 250002, '   250002', '20270331', '20261201', '20261205', '20261205', 'D21S01', 'D21S01', 1, 1, '9999', '01', 1, N'', 300, 1, 4, '2026-12-01 10:00:00', '2026-12-03 10:00:00', '9999', 0);
INSERT INTO DR22_HTU_BD_LOG (KAISYA_CD, HDATA_NO, HMEI_SEQ, HTU_NO, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, SUR, TANI_NM, TANKA, KIN, ZEIOFF, MEI_END_YMD, TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES
    ('0001', 250002, 1, '   250002', 1, '010', 'A0001', N'ボールペン　黒', '002', '0001', 5, N'本', 60, 300, 300, '20261205', '2026-12-01 10:00:00', '2026-12-03 10:00:00', '9999', 0);

-- DL01 見積書: two quotations not yet issued (6501 of T1001 with two lines, 6502 of T1002); the
-- quotation line kind C10 見積 (class C, as C12 送料 / C90 摘要 / CA1.. of the quotation print)
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', 'C10', N'見積', 'C', 0, 0, 1, 0, 0, 1, 1, 1, 1, 0, 0, 0, 0);
INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, MIT_STATE, DENHA_FL, DEN_YMD, YUKO_KIGEN, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, JIGYOU_CD, TAN_CD, KENMEI, START_YMD, END_YMD, TAX_PROC_FL, INPMAN, CHG_YMD) VALUES
    ('0001', 6501, '     6501', 1, 0, '20261203', N'発行日より1か月', 'T1001', N'株式会社テスト商店', N'', '01', '9999', N'事務用品一式', '', '', 0, '9999', '2026-12-03 10:00:00'),
    ('0001', 6502, '     6502', 1, 0, '20261207', N'発行日より1か月', 'T1002', N'山田工務店', N'資材部', '01', '9999', N'足場レンタル', '20261210', '20261220', 0, '9999', '2026-12-07 10:00:00');
INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, INPMAN) VALUES
    ('0001', 6501, 1, 1, 'C10', 'A0002', N'コピー用紙A4', '002', '110', 10, 20, N'箱', 600, 12000, 12000, 1200, 1200, '9999'),
    ('0001', 6501, 2, 2, 'C10', 'A0001', N'ボールペン黒', '002', '110', 10, 50, N'本', 100, 5000, 5000, 500, 500, '9999'),
    ('0001', 6502, 1, 1, 'C10', 'R0001', N'電動ドリル', '001', '110', 10, 2, N'台', 25000, 50000, 50000, 5000, 5000, '9999');

-- LU51 受注No別原価表: a customer's two orders of November 2026 with the sales and purchases
-- made from them: order 5101 (JDATA_NO 18001; line 1 sold and bought in, line 2 still open), order
-- 5102 (18002; its one line sold on 2026/11/12, so delivered in full)
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN, INPMAN, SEQSK_CD, OYA_FL, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1, KAISYU_CD_TUDO, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'LU5101', N'相模原設備株式会社', N'相模原設備', 1, '9999', 'LU5101', 1, '01', '9999', '01', '01', 99, 1);
INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, TOKSK_CD, TAN_CD, JIGYOU_CD, TAX_PROC_FL, INPMAN, SEQSK_CD, HAIT_KBN, HENK_KBN, GENKAKE_FL) VALUES
    ('0001', 18001, '     5101', '20261105', 'LU5101', '9999', '01', 1, '9999', 'LU5101', '2000', '2000', 1),
    ('0001', 18002, '     5102', '20261110', 'LU5101', '9999', '01', 1, '9999', 'LU5101', '2000', '2000', 1);
INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, JYU_NO, LINE_NO, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, KAZEI_CD, ZEIRIT, SUR, TANKA, KIN, ZEIOFF, INPMAN, DENKU_CD) VALUES
    ('0001', 18001, 1, '     5101', 1, 'R0001', N'電動ドリル', '001', '0001', '110', 10, 2, 5000, 10000, 10000, '9999', '410'),
    ('0001', 18001, 2, '     5101', 2, 'A0001', N'ボールペン　黒', '002', '0001', '110', 10, 10, 100, 1000, 1000, '9999', '410'),
    ('0001', 18002, 1, '     5102', 1, 'A0002', N'コピー用紙　Ａ４', '002', '0001', '110', 10, 1, 500, 500, 500, '9999', '410');
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, JIGYOU_CD, TAN_CD, TAX_PROC_FL, KEIJO_FL, INPMAN, SEQSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 18101, 18101, '20261108', 'LU5101', '01', '9999', 1, 1, '9999', 'LU5101', '20270331', '20261130', '20261199', 1, '0001'),
    ('0001', 18102, 18102, '20261112', 'LU5101', '01', '9999', 1, 1, '9999', 'LU5101', '20270331', '20261130', '20261199', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, JDATA_NO, JMEI_SEQ, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, TANKA, KIN, ZEIOFF, INPMAN, DENKU_CD) VALUES
    ('0001', 18101, 1, 1, 18001, 1, 'R0001', N'電動ドリル', '001', 2, 5000, 10000, 10000, '9999', '510'),
    ('0001', 18102, 1, 1, 18002, 1, 'A0002', N'コピー用紙　Ａ４', '002', 1, 500, 500, 500, '9999', '510');
INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, JIGYOU_CD, TAN_CD, TAX_PROC_FL, KEIJO_FL, INPMAN, SIHSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 18201, 18201, '20261106', 'LS0501', '01', '9999', 1, 1, '9999', 'LS0501', '20270331', '20261130', '20261199', 1, '0001');
INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, JDATA_NO, JMEI_SEQ, HIN_CD, HIN_NM1, HIN_SYU_CD, SUR, TANKA, KIN, ZEIOFF, INPMAN, DENKU_CD) VALUES
    ('0001', 18201, 1, 1, 18001, 1, 'R0001', N'電動ドリル', '001', 2, 3000, 6000, 6000, '9999', '110');

-- DR41 入出庫更新履歴照会: inbound slip 4101 (入庫 into warehouse 0001) entered on 12/10
-- and changed on 12/11 (line 1: 5 -> 4, a line 2 added), with its history; slip 4102 entered and
-- then deleted (only its history is left)
INSERT INTO D41_NYUSYU_HD (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, DENKU_CD, NYUSOUKO_CD, TAN_CD, BUKA_CD, JIGYOU_CD, TEKI_NM1, LINE_CNT, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN) VALUES
    ('0001', 4101, '20270331', '20261231', '20261210', 4101, '711', '0001', '9999', '0001', '01', N'追加入庫', 2, 'D41', 'PC01', '2026-12-10 09:00:00', '2026-12-11 10:00:00', '9999');
INSERT INTO D42_NYUSYU_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, KIKAKU, SOUKO_CD, SUR, TANI_NM, BIKOU, MNT_PG_ID, MNT_YMD, INPMAN) VALUES
    ('0001', 4101, 1, 1, '711', 'A0001', N'ボールペン　黒', '0.7mm', '0001', 4, N'本', '', 'D41', '2026-12-11 10:00:00', '9999'),
    ('0001', 4101, 2, 2, '711', 'A0002', N'コピー用紙　Ａ４', N'500枚入', '0001', 2, N'箱', N'追加', 'D41', '2026-12-11 10:00:00', '9999');
INSERT INTO DR41_NYUSYU_HD_LOG (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, DENKU_CD, NYUSOUKO_CD, TAN_CD, BUKA_CD, JIGYOU_CD, TEKI_NM1, LOG_FL, LINE_CNT, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN) VALUES
    ('0001', 4101, '20270331', '20261231', '20261210', 4101, '711', '0001', '9999', '0001', '01', N'追加入庫', 1, 1, 'D41', 'PC01', '2026-12-10 09:00:00', '2026-12-10 09:00:00', '9999'),
    ('0001', 4101, '20270331', '20261231', '20261210', 4101, '711', '0001', '9999', '0001', '01', N'追加入庫', 3, 2, 'D41', 'PC01', '2026-12-10 09:00:00', '2026-12-11 10:00:00', '9999'),
    ('0001', 4102, '20270331', '20261231', '20261212', 4102, '712', '', '9999', '0001', '01', N'出庫', 1, 1, 'D41', 'PC01', '2026-12-12 09:00:00', '2026-12-12 09:00:00', '9999'),
    ('0001', 4102, '20270331', '20261231', '20261212', 4102, '712', '', '9999', '0001', '01', N'出庫', 4, 1, 'D41', 'PC01', '2026-12-12 09:00:00', '2026-12-13 15:00:00', '9999');
UPDATE DR41_NYUSYU_HD_LOG SET SYUSOUKO_CD = '0001' WHERE KAISYA_CD = '0001' AND DATA_NO = 4102;
INSERT INTO DR42_NYUSYU_BD_LOG (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, KIKAKU, SOUKO_CD, SUR, TANI_NM, BIKOU, MNT_PG_ID, MNT_YMD, INPMAN) VALUES
    ('0001', 4101, 1, 1, '711', 'A0001', N'ボールペン　黒', '0.7mm', '0001', 5, N'本', '', 'D41', '2026-12-10 09:00:00', '9999'),
    ('0001', 4101, 1, 1, '711', 'A0001', N'ボールペン　黒', '0.7mm', '0001', 4, N'本', '', 'D41', '2026-12-11 10:00:00', '9999'),
    ('0001', 4101, 2, 2, '711', 'A0002', N'コピー用紙　Ａ４', N'500枚入', '0001', 2, N'箱', N'追加', 'D41', '2026-12-11 10:00:00', '9999'),
    ('0001', 4102, 1, 1, '712', 'A0001', N'ボールペン　黒', '0.7mm', '0001', 3, N'本', '', 'D41', '2026-12-12 09:00:00', '9999'),
    ('0001', 4102, 1, 1, '712', 'A0001', N'ボールペン　黒', '0.7mm', '0001', 3, N'本', '', 'D41', '2026-12-13 15:00:00', '9999');

-- C22 伝票インポート: 伝区 of the order slips (伝票分類 4) and the purchase-order slips (0)
-- that an import gives a line without one (410 受注 / 420 返品, 010 発注 / 020 返品)
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '410', N'受注', '4', 0, 0, 1, 0, 0, 1, 1, 1, 1, 0, 0, 0, 0),
    ('0001', '420', N'返品', '4', 0, 0, -1, 0, 0, 1, -1, 1, 1, 0, 0, 0, 0),
    ('0001', '010', N'発注', '0', 0, 0, 1, 0, 0, 1, 1, 1, 1, 0, 0, 0, 0),
    ('0001', '020', N'返品', '0', 0, 0, -1, 0, 0, 1, -1, 1, 1, 0, 0, 0, 0);

-- M21 補助分類登録: a few rows of the classification masters that M21 keeps (the
-- others, 単位, 配達/返却区分, 支払方法, 使用目的, are above)
INSERT INTO M31_TOKSK_BNR (KAISYA_CD, TOKSK_BNR_CD, TOKSK_BNR_NM, INPMAN) VALUES
    ('0001', '01', N'一般', '9999'),
    ('0001', '02', N'業者', '9999');
INSERT INTO M41_SIRSK_BNR (KAISYA_CD, SIRSK_BNR_CD, SIRSK_BNR_NM, INPMAN) VALUES
    ('0001', '01', N'メーカー', '9999');
INSERT INTO M49_SOUKO_BNR (KAISYA_CD, SOUKO_BNR_CD, SOUKO_BNR_NM, INPMAN) VALUES
    ('0001', '01', N'自社倉庫', '9999');
INSERT INTO M27_TIKU (KAISYA_CD, TIKU_CD, TIKU_NM, TAN_CD, INPMAN) VALUES
    ('0001', '01', N'市内', '9999', '9999');
INSERT INTO M22_KEISYO (KAISYA_CD, KEISYO_CD, KEISYO_NM, INPMAN) VALUES
    ('0001', '001', N'様', '9999'),
    ('0001', '002', N'御中', '9999');
INSERT INTO M51_HIN_BNR (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD1, HIN_BNR_CD2, HIN_BNR_CD, HIN_BNR_NM, INPMAN) VALUES
    ('0001', '1', '', '', '01', N'文具', '9999'),
    ('0001', '2', '01', '', '01', N'筆記具', '9999'),
    ('0001', '3', '01', '01', '01', N'ボールペン', '9999');

-- part 026 F33: a customer that is its own billing customer and a supplier its own payee (as M32 / M42
-- register them), one unposted sales slip of 2026/12/14 with a simultaneous purchase (HAIT_KBN 4000)
-- whose line names the unposted purchase slip 2601.
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, JIGYOU_CD, EIG_TNT_CD, SIME_TYPE, SIME_YMD1, SIYO_KBN, OYA_FL, INPMAN, KAISYU_CD1, KAISYU_CD_TUDO, GENKAKE_FL) VALUES
    ('0001', 'F33T01', N'一括計上建設株式会社', N'一括計上建設', 'F33T01', '01', '9999', 0, 99, 1, 1, '9999', '01', '01', 1);
INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, SIME_TYPE, SIME_YMD1, SIYO_KBN, OYA_FL, INPMAN, EIG_TNT_CD, KAISYU_CD1, GENKAKE_FL) VALUES
    ('0001', 'F33S01', N'一括計上商事株式会社', N'一括計上商事', 'F33S01', 0, 99, 1, 1, '9999', '9999', '01', 1);
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SEQSK_CD, TOKSK_CD, TOKSK_NM1, JIGYOU_CD, TAN_CD, HAIT_KBN, KEIJO_FL, TOTAL_KIN, LINE_CNT, INPMAN, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 2601, 2601, '20261214', 'F33T01', 'F33T01', N'一括計上建設株式会社', '01', '9999', '4000', 0, 1000, 1, '9999', '20270331', '20261231', '20261299', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, SOUKO_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, SIR_DATA_NO, INPMAN) VALUES
    ('0001', 2601, 1, 1, '510', '0001', 'A0001', N'ボールペン黒', '002', '110', 10, 10, N'本', 100, 1000, 1000, 100, 2601, '9999');
INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, SIHSK_CD, JIGYOU_CD, TAN_CD, KEIJO_FL, INPMAN, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 2601, 2601, '20261214', 'F33S01', 'F33S01', '01', '9999', 0, '9999', '20270331', '20261231', '20261299', 1, '0001');
INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, SUR, TANKA, KIN, ZEIOFF, INPMAN, DENKU_CD) VALUES
    ('0001', 2601, 1, 1, 'A0001', N'ボールペン黒', '002', '0001', 10, 60, 600, 600, '9999', '110');
-- part 012 DR11 売上更新履歴照会: sales slip 1101 entered on 12/01 (ballpoint pens 30) and changed
-- on 12/02 to what D11/D12 hold now (pens 40), with its history; slip 1104 entered on 12/03 and
-- deleted on 12/04 (only its history is left)
INSERT INTO DR11_URI_HD_LOG (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, DEN_NO, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, JIGYOU_CD, TAN_CD, NOUNYU_NM1, KENMEI, TAX_PROC_FL, KEIJO_FL, MEMO, LINE_CNT, LOG_FL, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN, SIME_YMD, GENKAKE_FL, BUKA_CD, HAIT_KBN, HENK_KBN) VALUES
    ('0001', 1101, '20270331', '20261231', '20261201', '20261202', '20261202', '', 1101, 'T1001', 'T1001', N'株式会社テスト商店', N'', '01', '9999', N'テスト商店 本店', N'事務用品', 0, 1, N'午前中に納品', 2, 1, 'D11', 'PC01', '2026-12-01 10:00:00', '2026-12-01 10:00:00', '9999', '20261299', 1, '0001', '2000', '2000'),
    ('0001', 1101, '20270331', '20261231', '20261201', '20261202', '20261202', '', 1101, 'T1001', 'T1001', N'株式会社テスト商店', N'', '01', '9999', N'テスト商店 本店', N'事務用品', 0, 1, N'', 2, 3, 'D11', 'PC01', '2026-12-01 10:00:00', '2026-12-02 11:00:00', '9999', '20261299', 1, '0001', '2000', '2000'),
    ('0001', 1104, '20270331', '20261231', '20261203', '', '', '', 1104, 'T1002', 'T1002', N'山田工務店', N'資材部', '01', '9999', N'', N'', 0, 0, N'', 1, 1, 'D11', 'PC01', '2026-12-03 09:00:00', '2026-12-03 09:00:00', '9999', '20261299', 1, '0001', '', ''),
    ('0001', 1104, '20270331', '20261231', '20261203', '', '', '', 1104, 'T1002', 'T1002', N'山田工務店', N'資材部', '01', '9999', N'', N'', 0, 0, N'', 1, 4, 'D11', 'PC01', '2026-12-03 09:00:00', '2026-12-04 15:00:00', '9999', '20261299', 1, '0001', '', '');
INSERT INTO DR12_URI_BD_LOG (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, SOUKO_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, BIKOU, MNT_PG_ID, MNT_YMD, INPMAN) VALUES
    ('0001', 1101, 1, 1, '510', '0001', 'A0002', N'コピー用紙A4', '002', '110', 10, 10, N'箱', 600, 6000, 6000, 600, 600, N'', 'D11', '2026-12-01 10:00:00', '9999'),
    ('0001', 1101, 2, 2, '510', '0001', 'A0001', N'ボールペン黒', '002', '110', 10, 30, N'本', 100, 3000, 3000, 300, 300, N'至急', 'D11', '2026-12-01 10:00:00', '9999'),
    ('0001', 1101, 1, 1, '510', '0001', 'A0002', N'コピー用紙A4', '002', '110', 10, 10, N'箱', 600, 6000, 6000, 600, 600, N'', 'D11', '2026-12-02 11:00:00', '9999'),
    ('0001', 1101, 2, 2, '510', '0001', 'A0001', N'ボールペン黒', '002', '110', 10, 40, N'本', 100, 4000, 4000, 400, 400, N'至急', 'D11', '2026-12-02 11:00:00', '9999'),
    ('0001', 1101, 3, 3, '591', '0001', 'A0001', N'（値引）', '002', '110', 10, 0, N'', 0, 0, 0, 0, 0, N'', 'D11', '2026-12-02 11:00:00', '9999'),
    ('0001', 1104, 1, 1, '510', '0001', 'R0001', N'電動ドリル', '001', '110', 10, 2, N'本', 500, 1000, 1000, 100, 100, N'', 'D11', '2026-12-03 09:00:00', '9999'),
    ('0001', 1104, 1, 1, '510', '0001', 'R0001', N'電動ドリル', '001', '110', 10, 2, N'本', 500, 1000, 1000, 100, 100, N'', 'D11', '2026-12-04 15:00:00', '9999');

-- part 005 DR06 受注更新履歴照会: order 600601 entered on 11/25 (pens 5) and changed on 11/26 to
-- what D06/D07 hold now (pens 8, paper 1, an attached file), with its history; order 600602
-- entered on 11/27 and deleted on 11/28 (only its history is left); JYU_NO right-aligned in 9, as
-- the order look-up (FK03Jyu) reads it
INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, SETL_YMD, DEN_YMD, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, TAX_PROC_FL, GENKAKE_FL, MEMO, FILE_PATH, LINE_CNT, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN, SEQSK_CD, HAIT_KBN, HENK_KBN) VALUES
    ('0001', 600601, '   600601', '20270331', '20261125', 'T1001', N'株式会社テスト商店', '9999', '01', 1, 1, N'', N'\\server\share\600601.pdf', 2, 'D06', 'PC01', '2026-11-25 09:00:00', '2026-11-26 10:00:00', '9999', 'T1001', '2000', '2000');
INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, JYU_NO, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, GENTANKA, GENKA, MNT_PG_ID, MNT_YMD, INPMAN) VALUES
    ('0001', 600601, 1, '   600601', 1, '410', 'A0001', N'ボールペン　黒', '002', '0001', '110', 10, 8, N'本', 100, 800, 800, 80, 60, 480, 'D06', '2026-11-26 10:00:00', '9999'),
    ('0001', 600601, 2, '   600601', 2, '410', 'A0002', N'コピー用紙　Ａ４', '002', '0001', '110', 10, 1, N'箱', 500, 500, 500, 50, 350, 350, 'D06', '2026-11-26 10:00:00', '9999');
INSERT INTO DR06_JYU_HD_LOG (KAISYA_CD, JDATA_NO, JYU_NO, SETL_YMD, DEN_YMD, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, TAX_PROC_FL, GENKAKE_FL, MEMO, FILE_PATH, LINE_CNT, LOG_FL, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN, SEQSK_CD, HAIT_KBN, HENK_KBN) VALUES
    ('0001', 600601, '   600601', '20270331', '20261125', 'T1001', N'株式会社テスト商店', '9999', '01', 1, 1, N'午前中に納品', N'', 1, 1, 'D06', 'PC01', '2026-11-25 09:00:00', '2026-11-25 09:00:00', '9999', 'T1001', '2000', '2000'),
    ('0001', 600601, '   600601', '20270331', '20261125', 'T1001', N'株式会社テスト商店', '9999', '01', 1, 1, N'', N'\\server\share\600601.pdf', 2, 3, 'D06', 'PC01', '2026-11-25 09:00:00', '2026-11-26 10:00:00', '9999', 'T1001', '2000', '2000'),
    ('0001', 600602, '   600602', '20270331', '20261127', 'T1002', N'山田工務店', '9999', '01', 1, 1, N'', N'', 1, 1, 'D06', 'PC01', '2026-11-27 09:00:00', '2026-11-27 09:00:00', '9999', 'T1002', '2000', '2000'),
    ('0001', 600602, '   600602', '20270331', '20261127', 'T1002', N'山田工務店', '9999', '01', 1, 1, N'', N'', 1, 4, 'D06', 'PC01', '2026-11-27 09:00:00', '2026-11-28 15:00:00', '9999', 'T1002', '2000', '2000');
INSERT INTO DR07_JYU_BD_LOG (KAISYA_CD, JDATA_NO, JMEI_SEQ, JYU_NO, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, GENTANKA, GENKA, MNT_PG_ID, MNT_YMD, INPMAN) VALUES
    ('0001', 600601, 1, '   600601', 1, '410', 'A0001', N'ボールペン　黒', '002', '0001', '110', 10, 5, N'本', 100, 500, 500, 50, 60, 300, 'D06', '2026-11-25 09:00:00', '9999'),
    ('0001', 600601, 1, '   600601', 1, '410', 'A0001', N'ボールペン　黒', '002', '0001', '110', 10, 8, N'本', 100, 800, 800, 80, 60, 480, 'D06', '2026-11-26 10:00:00', '9999'),
    ('0001', 600601, 2, '   600601', 2, '410', 'A0002', N'コピー用紙　Ａ４', '002', '0001', '110', 10, 1, N'箱', 500, 500, 500, 50, 350, 350, 'D06', '2026-11-26 10:00:00', '9999'),
    ('0001', 600602, 1, '   600602', 1, '410', 'R0001', N'電動ドリル', '001', '0001', '110', 10, 2, N'本', 5000, 10000, 10000, 1000, 3000, 6000, 'D06', '2026-11-27 09:00:00', '9999'),
    ('0001', 600602, 1, '   600602', 1, '410', 'R0001', N'電動ドリル', '001', '0001', '110', 10, 2, N'本', 5000, 10000, 10000, 1000, 3000, 6000, 'D06', '2026-11-28 15:00:00', '9999');

-- part 027 DR81 支払更新履歴照会: payment 8101 to supplier LS0501 entered on 11/30 (30,000) and
-- changed on 12/01 to what D81/D82 hold now (a second line of 10,000), with its history; payment
-- 8102 entered on 12/02 and deleted on 12/03 (only its history is left)
INSERT INTO D81_SHA_HD (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, SIHSK_CD, SIRSK_CD, TAN_CD, JIGYOU_CD, SIME_YMD, TEKI_NM1, FB_FL, TOTAL_KIN, LINE_CNT, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN, BUKA_CD) VALUES
    ('0001', 8101, '20270331', '20261231', '20261130', 8101, 'LS0501', 'LS0501', '9999', '01', '20261130', N'11月分', 1, 40000, 2, 'D81', 'PC01', '2026-11-30 09:00:00', '2026-12-01 10:00:00', '9999', '0001');
INSERT INTO D82_SHA_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, BIKOU, MNT_PG_ID, MNT_YMD, INPMAN) VALUES
    ('0001', 8101, 1, 1, '310', 30000, N'11月分支払', 'D81', '2026-12-01 10:00:00', '9999'),
    ('0001', 8101, 2, 2, '312', 10000, N'追加', 'D81', '2026-12-01 10:00:00', '9999');
INSERT INTO DR81_SHA_HD_LOG (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, SIHSK_CD, SIRSK_CD, TAN_CD, JIGYOU_CD, SIME_YMD, TEKI_NM1, FB_FL, TOTAL_KIN, LINE_CNT, LOG_FL, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN, BUKA_CD) VALUES
    ('0001', 8101, '20270331', '20261231', '20261130', 8101, 'LS0501', 'LS0501', '9999', '01', '20261130', N'11月分', 1, 30000, 1, 1, 'D81', 'PC01', '2026-11-30 09:00:00', '2026-11-30 09:00:00', '9999', '0001'),
    ('0001', 8101, '20270331', '20261231', '20261130', 8101, 'LS0501', 'LS0501', '9999', '01', '20261130', N'11月分', 1, 40000, 2, 3, 'D81', 'PC01', '2026-11-30 09:00:00', '2026-12-01 10:00:00', '9999', '0001'),
    ('0001', 8102, '20270331', '20261231', '20261202', 8102, 'LS0501', 'LS0501', '9999', '01', '20261202', N'', 0, 5000, 1, 1, 'D81', 'PC01', '2026-12-02 09:00:00', '2026-12-02 09:00:00', '9999', '0001'),
    ('0001', 8102, '20270331', '20261231', '20261202', 8102, 'LS0501', 'LS0501', '9999', '01', '20261202', N'', 0, 5000, 1, 4, 'D81', 'PC01', '2026-12-02 09:00:00', '2026-12-03 15:00:00', '9999', '0001');
INSERT INTO DR82_SHA_BD_LOG (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, BIKOU, MNT_PG_ID, MNT_YMD, INPMAN) VALUES
    ('0001', 8101, 1, 1, '310', 30000, N'11月分支払', 'D81', '2026-11-30 09:00:00', '9999'),
    ('0001', 8101, 1, 1, '310', 30000, N'11月分支払', 'D81', '2026-12-01 10:00:00', '9999'),
    ('0001', 8101, 2, 2, '312', 10000, N'追加', 'D81', '2026-12-01 10:00:00', '9999'),
    ('0001', 8102, 1, 1, '310', 5000, N'', 'D81', '2026-12-02 09:00:00', '9999'),
    ('0001', 8102, 1, 1, '310', 5000, N'', 'D81', '2026-12-03 15:00:00', '9999');

-- part 032 DR71 入金更新履歴照会: receipt 7101 from customer T1001 entered on 12/05 (20,000) and
-- changed on 12/06 to what D71/D72 hold now (25,000), with its history; receipt 7102 entered on
-- 12/07 and deleted on 12/08 (only its history is left); the receipt line kinds (class 6, 掛: the
-- receivables they clear; journalled): 610 振込, 612 現金
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '610', N'振込', '6', 1, 0, 1, 0, 0, 1, 0, 0, 0, 1, 0, 1, 0),
    ('0001', '612', N'現金', '6', 1, 0, 1, 0, 0, 1, 0, 0, 0, 1, 0, 1, 0);
INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, SEQSK_CD, TOKSK_CD, TAN_CD, JIGYOU_CD, SIME_YMD, TEKI_NM1, TOTAL_KIN, LINE_CNT, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN, BUKA_CD) VALUES
    ('0001', 7101, '20270331', '20261231', '20261205', 7101, 'T1001', 'T1001', '9999', '01', '20261299', N'12月分', 25000, 1, 'D71', 'PC01', '2026-12-05 09:00:00', '2026-12-06 10:00:00', '9999', '0001');
INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, BIKOU, MNT_PG_ID, MNT_YMD, INPMAN) VALUES
    ('0001', 7101, 1, 1, '610', 25000, N'振込', 'D71', '2026-12-06 10:00:00', '9999');
INSERT INTO DR71_NYUKN_HD_LOG (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, SEQSK_CD, TOKSK_CD, TAN_CD, JIGYOU_CD, SIME_YMD, TEKI_NM1, TOTAL_KIN, LINE_CNT, LOG_FL, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN, BUKA_CD) VALUES
    ('0001', 7101, '20270331', '20261231', '20261205', 7101, 'T1001', 'T1001', '9999', '01', '20261299', N'12月分', 20000, 1, 1, 'D71', 'PC01', '2026-12-05 09:00:00', '2026-12-05 09:00:00', '9999', '0001'),
    ('0001', 7101, '20270331', '20261231', '20261205', 7101, 'T1001', 'T1001', '9999', '01', '20261299', N'12月分', 25000, 1, 3, 'D71', 'PC01', '2026-12-05 09:00:00', '2026-12-06 10:00:00', '9999', '0001'),
    ('0001', 7102, '20270331', '20261231', '20261207', 7102, 'T1002', 'T1002', '9999', '01', '20261299', N'', 3000, 1, 1, 'D71', 'PC01', '2026-12-07 09:00:00', '2026-12-07 09:00:00', '9999', '0001'),
    ('0001', 7102, '20270331', '20261231', '20261207', 7102, 'T1002', 'T1002', '9999', '01', '20261299', N'', 3000, 1, 4, 'D71', 'PC01', '2026-12-07 09:00:00', '2026-12-08 15:00:00', '9999', '0001');
INSERT INTO DR72_NYUKN_BD_LOG (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, BIKOU, MNT_PG_ID, MNT_YMD, INPMAN) VALUES
    ('0001', 7101, 1, 1, '610', 20000, N'振込', 'D71', '2026-12-05 09:00:00', '9999'),
    ('0001', 7101, 1, 1, '610', 25000, N'振込', 'D71', '2026-12-06 10:00:00', '9999'),
    ('0001', 7102, 1, 1, '612', 3000, N'現金', 'D71', '2026-12-07 09:00:00', '9999'),
    ('0001', 7102, 1, 1, '612', 3000, N'現金', 'D71', '2026-12-08 15:00:00', '9999');

-- part 020 DR01 見積更新履歴照会: quotation 6501 (above) entered on 12/03 with pens 30 and changed
-- to what D01/D02 hold now (pens 50); quotation 6503 entered on 12/04 and deleted on 12/05 (only its
-- history is left)
INSERT INTO DR01_MIT_HD_LOG (KAISYA_CD, MDATA_NO, MIT_NO, DEN_YMD, YUKO_KIGEN, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TAN_CD, JIGYOU_CD, KENMEI, TAX_PROC_FL, LOG_FL, MNT_YMD, INPMAN) VALUES
    ('0001', 6501, '     6501', '20261203', N'発行日より1か月', 'T1001', N'株式会社テスト商店', N'', '9999', '01', N'事務用品一式', 0, 1, '2026-12-03 10:00:00', '9999'),
    ('0001', 6501, '     6501', '20261203', N'発行日より1か月', 'T1001', N'株式会社テスト商店', N'', '9999', '01', N'事務用品一式', 0, 3, '2026-12-03 11:00:00', '9999'),
    ('0001', 6503, '     6503', '20261204', N'発行日より1か月', 'T1002', N'山田工務店', N'資材部', '9999', '01', N'', 0, 1, '2026-12-04 09:00:00', '9999'),
    ('0001', 6503, '     6503', '20261204', N'発行日より1か月', 'T1002', N'山田工務店', N'資材部', '9999', '01', N'', 0, 4, '2026-12-05 15:00:00', '9999');
INSERT INTO DR02_MIT_BD_LOG (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, MNT_YMD, INPMAN) VALUES
    ('0001', 6501, 1, 1, 'C10', 'A0002', N'コピー用紙A4', '002', '110', 20, N'箱', 600, 12000, 12000, 1200, 1200, '2026-12-03 10:00:00', '9999'),
    ('0001', 6501, 2, 2, 'C10', 'A0001', N'ボールペン黒', '002', '110', 30, N'本', 100, 3000, 3000, 300, 300, '2026-12-03 10:00:00', '9999'),
    ('0001', 6501, 1, 1, 'C10', 'A0002', N'コピー用紙A4', '002', '110', 20, N'箱', 600, 12000, 12000, 1200, 1200, '2026-12-03 11:00:00', '9999'),
    ('0001', 6501, 2, 2, 'C10', 'A0001', N'ボールペン黒', '002', '110', 50, N'本', 100, 5000, 5000, 500, 500, '2026-12-03 11:00:00', '9999'),
    ('0001', 6503, 1, 1, 'C10', 'R0001', N'電動ドリル', '001', '110', 1, N'台', 25000, 25000, 25000, 2500, 2500, '2026-12-04 09:00:00', '9999'),
    ('0001', 6503, 1, 1, 'C10', 'R0001', N'電動ドリル', '001', '110', 1, N'台', 25000, 25000, 25000, 2500, 2500, '2026-12-05 15:00:00', '9999');

-- part 084 M54: a customer price of T1001 (as M54 registers it: without and with tax, 10 %).
INSERT INTO M54_TOKSK_HIN_TNK (KAISYA_CD, TOKSK_CD, HIN_CD, URI_TNK_NUKI, URI_TNK_KOMI, URI_TNK_NUKI_RENT, URI_TNK_KOMI_RENT, INPMAN) VALUES
    ('0001', 'T1001', 'A0002', 550, 605, 0, 0, '9999');
-- part 059 FK03Mit: quotation 5901 of T1001, deleted on 2026/12/04 (only its log row is left)
INSERT INTO DR01_MIT_HD_LOG (KAISYA_CD, MDATA_NO, MIT_NO, MIT_STATE, DEN_YMD, TOKSK_CD, TOKSK_NM1, JIGYOU_CD, TAN_CD, KENMEI, LOG_FL, TRK_YMD, MNT_YMD, CHG_YMD, INPMAN) VALUES
    ('0001', 5901, '     5901', 1, '20261202', 'T1001', N'株式会社テスト商店', '01', '9999', N'文具一式', 4, '2026-12-02 10:00:00', '2026-12-04 10:00:00', '2026-12-04 10:00:00', '9999');
-- part 022 MR32 得意先履歴照会: T1001 registered on 2026/11/01 and its telephone number changed on
-- 2026/12/01 (新規, 変更前 and 変更後 as a master write leaves them); MR3201 registered and deleted
INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, LOG_FL, NEW_CNTER, TOKSK_CD, TOKSK_NM1, TOKSK_RM, KEISYO_NM, POST_NO, ADR1, TELNO, FAXNO, SEQSK_CD, OYA_FL, JIGYOU_CD, EIG_TNT_CD, SIYO_KBN, TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES
    ('0001', 0, 0, 'T1001', N'株式会社テスト商店', N'テスト商店', N'御中', '530-0001', N'大阪府大阪市北区梅田1-1', '06-1111-0000', '06-1111-2223', 'T1001', 1, '01', '9999', 1, '2026-11-01 09:00:00', '2026-11-01 09:00:00', '9999', 0),
    ('0001', 1, 1, 'T1001', N'株式会社テスト商店', N'テスト商店', N'御中', '530-0001', N'大阪府大阪市北区梅田1-1', '06-1111-0000', '06-1111-2223', 'T1001', 1, '01', '9999', 1, '2026-11-01 09:00:00', '2026-11-01 09:00:00', '9999', 0),
    ('0001', 2, 1, 'T1001', N'株式会社テスト商店', N'テスト商店', N'御中', '530-0001', N'大阪府大阪市北区梅田1-1', '06-1111-2222', '06-1111-2223', 'T1001', 1, '01', '9999', 1, '2026-11-01 09:00:00', '2026-12-01 10:00:00', '9999', 1),
    ('0001', 0, 0, 'MR3201', N'削除済商会', N'削除済', N'様', '', N'', '', '', 'MR3201', 1, '01', '9999', 1, '2026-10-01 09:00:00', '2026-10-01 09:00:00', '9999', 0),
    ('0001', 3, 0, 'MR3201', N'削除済商会', N'削除済', N'様', '', N'', '', '', 'MR3201', 1, '01', '9999', 1, '2026-10-01 09:00:00', '2026-10-01 09:00:00', '9999', 0);
UPDATE M32_TOKSK SET CNTER = 1, TRK_YMD = '2026-11-01 09:00:00', MNT_YMD = '2026-12-01 10:00:00' WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T1001';

-- part 051 MR42 仕入先履歴照会: LS0501 registered on 2026/11/01 and its short name changed on 2026/11/20
INSERT INTO MR42_SIRSK_LOG (KAISYA_CD, LOG_FL, NEW_CNTER, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, OYA_FL, JIGYOU_CD, EIG_TNT_CD, SIYO_KBN, TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES
    ('0001', 0, 0, 'LS0501', N'東京レンタル機材株式会社', N'東京レンタル機材', 'LS0501', 1, '01', '9999', 1, '2026-11-01 09:00:00', '2026-11-01 09:00:00', '9999', 0),
    ('0001', 1, 1, 'LS0501', N'東京レンタル機材株式会社', N'東京レンタル機材', 'LS0501', 1, '01', '9999', 1, '2026-11-01 09:00:00', '2026-11-01 09:00:00', '9999', 0),
    ('0001', 2, 1, 'LS0501', N'東京レンタル機材株式会社', N'東京レンタル', 'LS0501', 1, '01', '9999', 1, '2026-11-01 09:00:00', '2026-11-20 15:00:00', '9999', 1);
UPDATE M42_SIRSK SET CNTER = 1, TRK_YMD = '2026-11-01 09:00:00', MNT_YMD = '2026-11-20 15:00:00' WHERE KAISYA_CD = '0001' AND SIRSK_CD = 'LS0501';

-- part 040 MR52 商品履歴照会: R0001 registered on 2026/04/01 and its sales price changed on 2026/10/01
-- (商品登録 M52 writes these rows itself on each change)
INSERT INTO MR52_HIN_LOG (KAISYA_CD, LOG_FL, NEW_CNTER, HIN_CD, HIN_KM, HIN_NM, HIN_NM2, HIN_RM, JIGYOU_CD, HIN_SYU_CD, HAN_BNR_FL, ZAIKO_YOUHI, TUISEKI_FL, KAZEI_URICD, KAZEI_SIRCD, TANI_NM, HURI_TNK_NUKI, HURI_TNK_KOMI, SIYO_KBN, TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES
    ('0001', 0, 0, 'R0001', N'ﾃﾞﾝﾄﾞｳﾄﾞﾘﾙ', N'電動ドリル', N'充電式 18V', N'電動ドリル', '01', '001', 4, 1, 1, '110', '210', N'台', 20000, 22000, 1, '2026-04-01 09:00:00', '2026-04-01 09:00:00', '9999', 0),
    ('0001', 1, 1, 'R0001', N'ﾃﾞﾝﾄﾞｳﾄﾞﾘﾙ', N'電動ドリル', N'充電式 18V', N'電動ドリル', '01', '001', 4, 1, 1, '110', '210', N'台', 20000, 22000, 1, '2026-04-01 09:00:00', '2026-04-01 09:00:00', '9999', 0),
    ('0001', 2, 1, 'R0001', N'ﾃﾞﾝﾄﾞｳﾄﾞﾘﾙ', N'電動ドリル', N'充電式 18V', N'電動ドリル', '01', '001', 4, 1, 1, '110', '210', N'台', 25000, 27500, 1, '2026-04-01 09:00:00', '2026-10-01 10:00:00', '9999', 1);
UPDATE M52_HIN SET CNTER = 1, TRK_YMD = '2026-04-01 09:00:00', MNT_YMD = '2026-10-01 10:00:00' WHERE KAISYA_CD = '0001' AND HIN_CD = 'R0001';
-- part 023 LU83 未収売上確認表: two credit customers, their posted credit sales of 2025/03 (締日 2025/03/31)
-- with the deposits cleared against them (23001 part paid, 23002 paid in full in two deposits,
-- 23003 都度 not paid) and one cash sale (23004) that the list leaves out
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SEQSK_CD, JIGYOU_CD, KAISYU_CD1, KAISYU_CD_TUDO, SIME_TYPE, SIME_YMD1, GENKAKE_FL, SIYO_KBN, INPMAN, EIG_TNT_CD, OYA_FL, TAX_PROC_FL) VALUES
    ('0001', 'LU8301', N'ﾐｼｭｳｼｮｳｼﾞ', N'未収商事', N'本店', N'未収商事', 'LU8301', '01', '01', '01', 0, 99, 1, 1, '9999', '9999', 1, 0),
    ('0001', 'LU8302', N'ｱｻﾋﾌﾞｯｻﾝ', N'朝日物産', N'', N'朝日物産', 'LU8302', '01', '01', '01', 2, 99, 1, 1, '9999', '9999', 1, 1);
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, SIME_TYPE, KAISYU_YMD, TOKSK_CD, TOKSK_NM1, JIGYOU_CD, TAN_CD, GENKAKE_FL, KEIJO_FL, INPMAN, SEQSK_CD, SETL_YMD, MON_SIMYMD, TAX_PROC_FL, BUKA_CD) VALUES
    ('0001', 23001, 2301, '20250310', '20250331', 0, '', 'LU8301', N'未収商事', '01', '9999', 1, 1, '9999', 'LU8301', '20250331', '20250331', 0, '0001'),
    ('0001', 23002, 2302, '20250320', '20250331', 0, '', 'LU8301', N'未収商事', '01', '9999', 1, 1, '9999', 'LU8301', '20250331', '20250331', 0, '0001'),
    ('0001', 23003, 2303, '20250315', '20250331', 2, '20250430', 'LU8302', N'朝日物産', '01', '9999', 1, 1, '9999', 'LU8302', '20250331', '20250331', 1, '0001'),
    ('0001', 23004, 2304, '20250318', '20250331', 0, '', 'LU8302', N'朝日物産', '01', '9999', 2, 1, '9999', 'LU8302', '20250331', '20250331', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, KIN, ZEIOFF, IKKATUZEI, INPMAN, DENKU_CD) VALUES
    ('0001', 23001, 1, 1, 'A0001', N'ボールペン　黒', 100, 10000, 10000, 1000, '9999', '510'),
    ('0001', 23002, 1, 1, 'A0001', N'ボールペン　黒', 50, 5000, 5000, 500, '9999', '510'),
    ('0001', 23003, 1, 1, 'A0001', N'ボールペン　黒', 20, 2000, 2000, 200, '9999', '510'),
    ('0001', 23004, 1, 1, 'A0001', N'ボールペン　黒', 10, 1000, 1000, 100, '9999', '520');
INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SEQSK_CD, INPMAN, TOKSK_CD, BUKA_CD, SETL_YMD, MON_SIMYMD, SIME_YMD) VALUES
    ('0001', 23001, 2301, '20250415', 'LU8301', '9999', 'LU8301', '0001', '20260331', '20250430', '20250499'),
    ('0001', 23002, 2302, '20250410', 'LU8301', '9999', 'LU8301', '0001', '20260331', '20250430', '20250499'),
    ('0001', 23003, 2303, '20250420', 'LU8301', '9999', 'LU8301', '0001', '20260331', '20250430', '20250499');
INSERT INTO D16_URI_KESI (KAISYA_CD, DATA_NO, MEI_SEQ, NYUKN_DATA_NO, KESI_KIN, INPMAN) VALUES
    ('0001', 23001, 1, 23001, 3000, '9999'),
    ('0001', 23002, 1, 23002, 2000, '9999'),
    ('0001', 23002, 1, 23003, 3500, '9999');

-- part 079 LU54 伝票リレー一覧表: an order of 2025/05 (受注No 7901, two lines) for customer LU5401, its
-- two sales (7901: 6 of line 1; 7902: the other 4 of line 1 and line 2), the purchase order 7901 for
-- line 2 and its purchase 7901 from supplier LU5401 (受注No / 発注No right-aligned in 9, as the
-- screen pads them)
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, JIGYOU_CD, SIYO_KBN, INPMAN, SEQSK_CD, EIG_TNT_CD, OYA_FL, KAISYU_CD1, KAISYU_CD_TUDO, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'LU5401', N'リレー建設株式会社', N'リレー建設', '01', 1, '9999', 'LU5401', '9999', 1, '01', '01', 99, 1);
INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, INPMAN, SIHSK_CD, OYA_FL, EIG_TNT_CD, KAISYU_CD1, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'LU5401', N'リレー商会株式会社', N'リレー商会', 1, '9999', 'LU5401', 1, '9999', '01', 99, 1);
INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, HAIT_YMD, HAIT_KBN, HENK_KBN, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, INPMAN, SEQSK_CD, GENKAKE_FL) VALUES
    ('0001', 79001, '     7901', '20250510', '20250520', '2000', '2000', 'LU5401', N'リレー建設株式会社', '9999', '01', '9999', 'LU5401', 1);
INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, JYU_NO, LINE_NO, HIN_CD, HIN_NM1, SOUKO_CD, KAZEI_CD, ZEIRIT, SUR, TANKA, KIN, ZEIOFF, INPMAN, DENKU_CD) VALUES
    ('0001', 79001, 1, '     7901', 1, 'A0001', N'ボールペン　黒', '0001', '110', 10, 10, 100, 1000, 1000, '9999', '410'),
    ('0001', 79001, 2, '     7901', 2, 'A0002', N'コピー用紙　Ａ４', '0001', '110', 10, 5, 300, 1500, 1500, '9999', '410');
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, TOKSK_NM1, JIGYOU_CD, TAN_CD, KEIJO_FL, INPMAN, SEQSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 79001, 7901, '20250520', 'LU5401', N'リレー建設株式会社', '01', '9999', 1, '9999', 'LU5401', '20260331', '20250531', '20250599', 1, '0001'),
    ('0001', 79002, 7902, '20250525', 'LU5401', N'リレー建設株式会社', '01', '9999', 1, '9999', 'LU5401', '20260331', '20250531', '20250599', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, JDATA_NO, JYU_NO, JMEI_SEQ, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF, INPMAN, DENKU_CD) VALUES
    ('0001', 79001, 1, 1, 79001, '     7901', 1, 'A0001', N'ボールペン　黒', 6, 100, 600, 600, '9999', '510'),
    ('0001', 79002, 1, 1, 79001, '     7901', 1, 'A0001', N'ボールペン　黒', 4, 100, 400, 400, '9999', '510'),
    ('0001', 79002, 2, 2, 79001, '     7901', 2, 'A0002', N'コピー用紙　Ａ４', 5, 300, 1500, 1500, '9999', '510');
INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, JDATA_NO, JYU_NO, DEN_YMD, HAIT_YMD, SIRSK_CD, TAN_CD, JIGYOU_CD, INPMAN) VALUES
    ('0001', 79001, '     7901', 79001, '     7901', '20250511', '20250515', 'LU5401', '9999', '01', '9999');
INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, HTU_NO, LINE_NO, JDATA_NO, JYU_NO, JMEI_SEQ, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF, INPMAN, DENKU_CD) VALUES
    ('0001', 79001, 1, '     7901', 1, 79001, '     7901', 2, 'A0002', N'コピー用紙　Ａ４', 5, 200, 1000, 1000, '9999', '010');
INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, JDATA_NO, HDATA_NO, JIGYOU_CD, TAN_CD, KEIJO_FL, INPMAN, SIHSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 79001, 7901, '20250515', 'LU5401', 79001, 79001, '01', '9999', 1, '9999', 'LU5401', '20260331', '20250531', '20250599', 1, '0001');
INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, JDATA_NO, JYU_NO, JMEI_SEQ, HDATA_NO, HTU_NO, HMEI_SEQ, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF, INPMAN, DENKU_CD) VALUES
    ('0001', 79001, 1, 1, 79001, '     7901', 2, 79001, '     7901', 1, 'A0002', N'コピー用紙　Ａ４', 5, 200, 1000, 1000, '9999', '110');

-- part 054 LU41 売上分析表: two customers' posted sales (伝区 510) of June 2026 (LU4101 30,000 at a cost
-- of 20,000 in two slips; LU4102 10,000 at 4,000) and June 2025 (LU4101 20,000 at 15,000), and LU4101's
-- sales budget of the business year ending 2027/03/31 (June, its third month: 25 千円)
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, JIGYOU_CD, SIYO_KBN, INPMAN, EIG_TNT_CD, OYA_FL, KAISYU_CD1, KAISYU_CD_TUDO, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'LU4101', N'分析商事株式会社', N'分析商事', 'LU4101', '01', 1, '9999', '9999', 1, '01', '01', 99, 1),
    ('0001', 'LU4102', N'順位工業株式会社', N'順位工業', 'LU4102', '01', 1, '9999', '9999', 1, '01', '01', 99, 1);
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, MON_SIMYMD, TOKSK_CD, TOKSK_NM1, JIGYOU_CD, TAN_CD, KEIJO_FL, INPMAN, SEQSK_CD, SETL_YMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 54001, 5401, '20260605', '20260630', 'LU4101', N'分析商事株式会社', '01', '9999', 1, '9999', 'LU4101', '20270331', '20260699', 1, '0001'),
    ('0001', 54002, 5402, '20260620', '20260630', 'LU4101', N'分析商事株式会社', '01', '9999', 1, '9999', 'LU4101', '20270331', '20260699', 1, '0001'),
    ('0001', 54003, 5403, '20260610', '20260630', 'LU4102', N'順位工業株式会社', '01', '9999', 1, '9999', 'LU4102', '20270331', '20260699', 1, '0001'),
    ('0001', 54004, 5404, '20250610', '20250630', 'LU4101', N'分析商事株式会社', '01', '9999', 1, '9999', 'LU4101', '20260331', '20250699', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, KIN, ZEIOFF, GENKA, GEN_ZEIOFF, INPMAN) VALUES
    ('0001', 54001, 1, 1, '510', 'A0001', N'ボールペン　黒', 100, 20000, 20000, 12000, 12000, '9999'),
    ('0001', 54002, 1, 1, '510', 'A0001', N'ボールペン　黒', 50, 10000, 10000, 8000, 8000, '9999'),
    ('0001', 54003, 1, 1, '510', 'A0001', N'ボールペン　黒', 50, 10000, 10000, 4000, 4000, '9999'),
    ('0001', 54004, 1, 1, '510', 'A0001', N'ボールペン　黒', 100, 20000, 20000, 15000, 15000, '9999');
INSERT INTO M91_TOKSK_YOSAN (KAISYA_CD, SETL_YMD, TOKSK_CD, URI_ARA_FL, TUKI_YSN_3) VALUES
    ('0001', '20270331', 'LU4101', 0, 25);
-- part 029 F24 会計大臣連携: the sales slip kinds are journalled (SIWAKE_FL), the 大臣 codes of the
-- customer T1001 and department 0080, and the 大臣 journal settings of 売上 510 / 消費税 590 for each
-- posting method (借方 135 売掛金 with the customer's sub-account, 貸方 511 売上高 / 311 仮受消費税).
-- Slips of October 2026 (DATA_NO 24001..24003): 24001 booked, not yet sent (sale 10,000 + tax 1,000);
-- 24002 sent, then changed (TENSO_FL 2, its sent version in the history, 8,000 + 800);
-- 24003 sent, then deleted (only the history: its sent version, 3,000 + 300, and the deletion, TENSO_FL 2 LOG_FL 4).
UPDATE C06_DENKU SET SIWAKE_FL = 1 WHERE KAISYA_CD = '0001' AND DENKU_CD IN ('510', '520', '530', '590');
UPDATE M01_KAZEI_HD SET DAIJIN_ZEIKBN = '10' WHERE KAZEI = '110';
UPDATE M32_TOKSK SET DAIJIN_HJO = '1001' WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T1001';
UPDATE M28_BUKA SET DAIJIN_BMN = '80' WHERE KAISYA_CD = '0001' AND BUKA_CD = '0080';
INSERT INTO C84_DAIJIN (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KARI_HJO_FL, KARI_BMN_FL, KASI_KMK, KASI_HJO_FL, KASI_BMN_FL, TEKIYOU) VALUES
    ('0001', '510', 1, '135', 1, 1, '511', 0, 1, N''),
    ('0001', '510', 2, '135', 0, 1, '511', 0, 1, N''),
    ('0001', '510', 3, '135', 1, 1, '511', 0, 1, N''),
    ('0001', '510', 4, '135', 0, 1, '511', 0, 1, N'売上合計'),
    ('0001', '590', 1, '135', 1, 1, '311', 0, 0, N''),
    ('0001', '590', 2, '135', 0, 1, '311', 0, 0, N''),
    ('0001', '590', 3, '135', 1, 1, '311', 0, 0, N''),
    ('0001', '590', 4, '135', 0, 1, '311', 0, 0, N'消費税合計');
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, TOKSK_NM1, SEQSK_CD, JIGYOU_CD, BUKA_CD, TAN_CD, TEKI_NM1, TAX_PROC_FL, KEIJO_FL, TENSO_FL, INPMAN, MNT_YMD, SETL_YMD, MON_SIMYMD, GENKAKE_FL) VALUES
    ('0001', 24001, 24001, '20261010', '20261099', 'T1001', N'株式会社テスト商店', 'T1001', '01', '0080', '9999', N'テスト商店', 1, 1, 0, '9999', '2026-10-10 09:00:00', '20270331', '20261031', 1),
    ('0001', 24002, 24002, '20261015', '20261099', 'T1001', N'株式会社テスト商店', 'T1001', '01', '0080', '9999', N'テスト商店', 1, 0, 2, '9999', '2026-10-20 09:00:00', '20270331', '20261031', 1);
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, ZEIRIT, SUR, TANKA, KIN, ZEIOFF, ZEI, INPMAN) VALUES
    ('0001', 24001, 1, 1, '510', 'A0002', N'コピー用紙A4', '002', '110', 10, 10, 1000, 10000, 10000, 1000, '9999'),
    ('0001', 24002, 1, 1, '510', 'A0002', N'コピー用紙A4', '002', '110', 10, 9, 1000, 9000, 9000, 900, '9999');
INSERT INTO DR11_URI_HD_LOG (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, BUKA_CD, TEKI_NM1, TAX_PROC_FL, KEIJO_FL, TENSO_FL, LOG_FL, MNT_YMD, SEQSK_CD, SETL_YMD, MON_SIMYMD, GENKAKE_FL) VALUES
    ('0001', 24002, 24002, '20261015', '20261099', 'T1001', '0080', N'テスト商店', 1, 1, 1, 1, '2026-10-15 09:00:00', 'T1001', '20270331', '20261031', 1),
    ('0001', 24003, 24003, '20261016', '20261099', 'T1001', '0080', N'テスト商店', 1, 1, 1, 1, '2026-10-16 09:00:00', 'T1001', '20270331', '20261031', 1),
    ('0001', 24003, 24003, '20261016', '20261099', 'T1001', '0080', N'テスト商店', 1, 1, 2, 4, '2026-10-21 09:00:00', 'T1001', '20270331', '20261031', 1);
INSERT INTO DR12_URI_BD_LOG (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, HIN_SYU_CD, KAZEI_CD, ZEIRIT, KIN, ZEIOFF, ZEI, MNT_YMD) VALUES
    ('0001', 24002, 1, '510', '001', '110', 10, 8000, 8000, 800, '2026-10-15 09:00:00'),
    ('0001', 24003, 1, '510', '001', '110', 10, 3000, 3000, 300, '2026-10-16 09:00:00');

-- part 052 F21 弥生会計連携: the 弥生 codes of the customer T1001 and department 0080, and the 弥生 journal
-- settings of 売上 510 / 消費税 590 for each posting method (借方 売掛金 with the customer's sub-account,
-- 貸方 売上高 / 仮受消費税) and of 入金 610 振込 (借方 普通預金, 貸方 売掛金 with the customer's sub-account);
-- the October slips of part 029 (DATA_NO 24001..24003) are its sales, T1001's receipt 7101 (12/05) its receipt
UPDATE M32_TOKSK SET YAYOI_HJO = N'テスト商店' WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T1001';
UPDATE M28_BUKA SET YAYOI_BMN = N'レンタル課' WHERE KAISYA_CD = '0001' AND BUKA_CD = '0080';
INSERT INTO C81_YAYOI (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KARI_HJO_FL, KARI_BMN_FL, KARI_ZEIKBN, KASI_KMK, KASI_BMN_FL, KASI_ZEIKBN, TORI_TYPE, TEKIYOU) VALUES
    ('0001', '510', 1, N'売掛金', 1, 1, N'対象外', N'売上高', 1, N'', 0, N''),
    ('0001', '510', 2, N'売掛金', 0, 1, N'対象外', N'売上高', 1, N'', 0, N''),
    ('0001', '510', 3, N'売掛金', 1, 1, N'対象外', N'売上高', 1, N'', 0, N''),
    ('0001', '510', 4, N'売掛金', 0, 1, N'対象外', N'売上高', 1, N'', 0, N'売上合計'),
    ('0001', '590', 1, N'売掛金', 1, 1, N'対象外', N'仮受消費税', 0, N'', 0, N''),
    ('0001', '590', 2, N'売掛金', 0, 1, N'対象外', N'仮受消費税', 0, N'', 0, N''),
    ('0001', '590', 3, N'売掛金', 1, 1, N'対象外', N'仮受消費税', 0, N'', 0, N''),
    ('0001', '590', 4, N'売掛金', 0, 1, N'対象外', N'仮受消費税', 0, N'', 0, N'消費税合計');
INSERT INTO C81_YAYOI (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KARI_BMN_FL, KARI_ZEIKBN, KASI_KMK, KASI_HJO_FL, KASI_BMN_FL, KASI_ZEIKBN, TORI_TYPE, TEKIYOU) VALUES
    ('0001', '610', 1, N'普通預金', 0, N'対象外', N'売掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '610', 2, N'普通預金', 0, N'対象外', N'売掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '610', 3, N'普通預金', 0, N'対象外', N'売掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '610', 4, N'普通預金', 0, N'対象外', N'売掛金', 0, 0, N'対象外', 0, N'入金合計');

-- part 030 F23 奉行i連携: the 奉行 codes of the customer T1001, department 0080 and tax class 110, and the
-- 奉行 journal settings of 売上 510 / 消費税 590 for each posting method (借方 売掛金 with the customer as
-- 取引先, 貸方 売上高 / 仮受消費税); the October slips of part 029 (DATA_NO 24001..24003) are its sales
UPDATE M32_TOKSK SET BUGYO_TORISK = 'T1001' WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T1001';
UPDATE M28_BUKA SET BUGYO_BMN = '0080' WHERE KAISYA_CD = '0001' AND BUKA_CD = '0080';
UPDATE M01_KAZEI_HD SET BUGYO_I_ZEIKBN = '10' WHERE KAZEI = '110';
INSERT INTO C83_BUGYO (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KARI_HJO_FL, KARI_BMN_FL, KARI_TORISK_KBN, KASI_KMK, KASI_BMN_FL, TEKIYOU) VALUES
    ('0001', '510', 1, '135', 1, 1, 1, '511', 1, N''),
    ('0001', '510', 2, '135', 0, 1, 0, '511', 1, N''),
    ('0001', '510', 3, '135', 1, 1, 1, '511', 1, N''),
    ('0001', '510', 4, '135', 0, 1, 0, '511', 1, N'売上合計'),
    ('0001', '590', 1, '135', 1, 1, 1, '311', 0, N''),
    ('0001', '590', 2, '135', 0, 1, 0, '311', 0, N''),
    ('0001', '590', 3, '135', 1, 1, 1, '311', 0, N''),
    ('0001', '590', 4, '135', 0, 1, 0, '311', 0, N'消費税合計');

-- The line kinds that the sales entry D11 writes beside 510 / 520 / 530 / 590 / 591 (by 現掛,
-- GENKAKE_FL 1 掛 / 2 現金 / 3 前受): 5x1 返品 (quantity below zero: stock back in, journalled reversed as
-- 数量符号 × 単価符号 = -1), 5x2 値引 (a price below zero, no stock), 5x3 運賃 (no stock), and the tax line of a slip
-- with per-slip tax, 961 / 971 / 981 (class 9, as its receivable rows are kept; not a line kind of the D11 grid)
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '511', N'返品', '5', 1, 0, -1, 0, 0, 1, -1, 1, 0, 1, 1, 1, 0),
    ('0001', '521', N'現金返品', '5', 2, 0, -1, 0, 0, 1, -1, 1, 0, 1, 1, 1, 0),
    ('0001', '531', N'前受返品', '5', 3, 0, -1, 0, 0, 1, -1, 1, 0, 1, 1, 1, 0),
    ('0001', '512', N'値引', '5', 1, 0, -1, 0, 0, 1, 1, -1, 0, 1, 0, 1, 0),
    ('0001', '522', N'現金値引', '5', 2, 0, -1, 0, 0, 1, 1, -1, 0, 1, 0, 1, 0),
    ('0001', '532', N'前受値引', '5', 3, 0, -1, 0, 0, 1, 1, -1, 0, 1, 0, 1, 0),
    ('0001', '513', N'運賃', '5', 1, 0, 1, 0, 0, 1, 1, 1, 0, 1, 0, 1, 0),
    ('0001', '523', N'現金運賃', '5', 2, 0, 1, 0, 0, 1, 1, 1, 0, 1, 0, 1, 0),
    ('0001', '533', N'前受運賃', '5', 3, 0, 1, 0, 0, 1, 1, 1, 0, 1, 0, 1, 0),
    ('0001', '961', N'消費税', '9', 1, 0, 1, 0, 0, 1, 0, 0, 0, 1, 0, 1, 1),
    ('0001', '971', N'現金消費税', '9', 2, 0, 1, 0, 0, 1, 0, 0, 0, 1, 0, 1, 1),
    ('0001', '981', N'前受消費税', '9', 3, 0, 1, 0, 0, 1, 0, 0, 0, 1, 0, 1, 1);
-- The journal settings of every kind that the 弥生 (F21), 大臣 (F24) and 奉行 (F23 / C83)
-- readers journal (SIWAKE_FL 1), for each posting method (TENKI_KBN 1 伝票 / 2 日 / 3 得意先 / 4 合計), as the
-- 510 / 590 / 610 rows above: the customer's or supplier's sub-account on 1 and 3, a 合計 text on 4.
-- Sales kinds (C81, C84, C83): 掛 on 売掛金 (135), 現金 on 現金 (100), 前受 on 前受金 (221), against 売上高 (511) or
-- 仮受消費税 (311). Receipts (C81 612; C83 610 / 612): 普通預金 (111) or 現金 against 売掛金. Purchases
-- (C81, C83): 仕入高 (711) or 仮払消費税 (191) against 買掛金 (213) / 現金 / 前払金 (152). Payments (C81, C83):
-- 買掛金 against 普通預金, 支払手数料 (835), 現金, 当座預金 (112), 支払手形 (212), 仕入値引高 (712), 売掛金 (相殺).
INSERT INTO C81_YAYOI (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KARI_HJO_FL, KARI_BMN_FL, KARI_ZEIKBN, KASI_KMK, KASI_HJO_FL, KASI_BMN_FL, KASI_ZEIKBN, TORI_TYPE, TEKIYOU) VALUES
    ('0001', '511', 1, N'売掛金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '511', 2, N'売掛金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '511', 3, N'売掛金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '511', 4, N'売掛金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'売上返品合計'),
    ('0001', '512', 1, N'売掛金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '512', 2, N'売掛金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '512', 3, N'売掛金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '512', 4, N'売掛金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'売上値引合計'),
    ('0001', '513', 1, N'売掛金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '513', 2, N'売掛金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '513', 3, N'売掛金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '513', 4, N'売掛金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'運賃合計'),
    ('0001', '520', 1, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '520', 2, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '520', 3, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '520', 4, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'現金売上合計'),
    ('0001', '521', 1, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '521', 2, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '521', 3, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '521', 4, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'現金売上返品合計'),
    ('0001', '522', 1, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '522', 2, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '522', 3, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '522', 4, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'現金売上値引合計'),
    ('0001', '523', 1, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '523', 2, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '523', 3, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '523', 4, N'現金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'現金運賃合計'),
    ('0001', '530', 1, N'前受金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '530', 2, N'前受金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '530', 3, N'前受金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '530', 4, N'前受金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'前受売上合計'),
    ('0001', '531', 1, N'前受金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '531', 2, N'前受金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '531', 3, N'前受金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '531', 4, N'前受金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'前受売上返品合計'),
    ('0001', '532', 1, N'前受金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '532', 2, N'前受金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '532', 3, N'前受金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '532', 4, N'前受金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'前受売上値引合計'),
    ('0001', '533', 1, N'前受金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '533', 2, N'前受金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '533', 3, N'前受金', 1, 1, N'対象外', N'売上高', 0, 1, N'', 0, N''),
    ('0001', '533', 4, N'前受金', 0, 1, N'対象外', N'売上高', 0, 1, N'', 0, N'前受運賃合計'),
    ('0001', '961', 1, N'売掛金', 1, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N''),
    ('0001', '961', 2, N'売掛金', 0, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N''),
    ('0001', '961', 3, N'売掛金', 1, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N''),
    ('0001', '961', 4, N'売掛金', 0, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N'消費税合計'),
    ('0001', '971', 1, N'現金', 0, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N''),
    ('0001', '971', 2, N'現金', 0, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N''),
    ('0001', '971', 3, N'現金', 0, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N''),
    ('0001', '971', 4, N'現金', 0, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N'現金売上消費税合計'),
    ('0001', '981', 1, N'前受金', 1, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N''),
    ('0001', '981', 2, N'前受金', 0, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N''),
    ('0001', '981', 3, N'前受金', 1, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N''),
    ('0001', '981', 4, N'前受金', 0, 1, N'対象外', N'仮受消費税', 0, 0, N'', 0, N'前受売上消費税合計'),
    ('0001', '612', 1, N'現金', 0, 0, N'対象外', N'売掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '612', 2, N'現金', 0, 0, N'対象外', N'売掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '612', 3, N'現金', 0, 0, N'対象外', N'売掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '612', 4, N'現金', 0, 0, N'対象外', N'売掛金', 0, 0, N'対象外', 0, N'入金（現金）合計'),
    ('0001', '110', 1, N'仕入高', 0, 1, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '110', 2, N'仕入高', 0, 1, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '110', 3, N'仕入高', 0, 1, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '110', 4, N'仕入高', 0, 1, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N'仕入合計'),
    ('0001', '120', 1, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '120', 2, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '120', 3, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '120', 4, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N'現金仕入合計'),
    ('0001', '130', 1, N'仕入高', 0, 1, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '130', 2, N'仕入高', 0, 1, N'対象外', N'前払金', 0, 0, N'対象外', 0, N''),
    ('0001', '130', 3, N'仕入高', 0, 1, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '130', 4, N'仕入高', 0, 1, N'対象外', N'前払金', 0, 0, N'対象外', 0, N'前金仕入合計'),
    ('0001', '965', 1, N'仮払消費税', 0, 0, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '965', 2, N'仮払消費税', 0, 0, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '965', 3, N'仮払消費税', 0, 0, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '965', 4, N'仮払消費税', 0, 0, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N'仕入消費税合計'),
    ('0001', '975', 1, N'仮払消費税', 0, 0, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '975', 2, N'仮払消費税', 0, 0, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '975', 3, N'仮払消費税', 0, 0, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '975', 4, N'仮払消費税', 0, 0, N'対象外', N'現金', 0, 0, N'対象外', 0, N'現金仕入消費税合計'),
    ('0001', '985', 1, N'仮払消費税', 0, 0, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '985', 2, N'仮払消費税', 0, 0, N'対象外', N'前払金', 0, 0, N'対象外', 0, N''),
    ('0001', '985', 3, N'仮払消費税', 0, 0, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '985', 4, N'仮払消費税', 0, 0, N'対象外', N'前払金', 0, 0, N'対象外', 0, N'前金仕入消費税合計'),
    ('0001', '310', 1, N'買掛金', 1, 0, N'対象外', N'普通預金', 0, 0, N'対象外', 0, N''),
    ('0001', '310', 2, N'買掛金', 0, 0, N'対象外', N'普通預金', 0, 0, N'対象外', 0, N''),
    ('0001', '310', 3, N'買掛金', 1, 0, N'対象外', N'普通預金', 0, 0, N'対象外', 0, N''),
    ('0001', '310', 4, N'買掛金', 0, 0, N'対象外', N'普通預金', 0, 0, N'対象外', 0, N'支払（振込）合計'),
    ('0001', '311', 1, N'買掛金', 1, 0, N'対象外', N'支払手数料', 0, 0, N'対象外', 0, N''),
    ('0001', '311', 2, N'買掛金', 0, 0, N'対象外', N'支払手数料', 0, 0, N'対象外', 0, N''),
    ('0001', '311', 3, N'買掛金', 1, 0, N'対象外', N'支払手数料', 0, 0, N'対象外', 0, N''),
    ('0001', '311', 4, N'買掛金', 0, 0, N'対象外', N'支払手数料', 0, 0, N'対象外', 0, N'振込手数料合計'),
    ('0001', '312', 1, N'買掛金', 1, 0, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '312', 2, N'買掛金', 0, 0, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '312', 3, N'買掛金', 1, 0, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '312', 4, N'買掛金', 0, 0, N'対象外', N'現金', 0, 0, N'対象外', 0, N'支払（現金）合計'),
    ('0001', '313', 1, N'買掛金', 1, 0, N'対象外', N'当座預金', 0, 0, N'対象外', 0, N''),
    ('0001', '313', 2, N'買掛金', 0, 0, N'対象外', N'当座預金', 0, 0, N'対象外', 0, N''),
    ('0001', '313', 3, N'買掛金', 1, 0, N'対象外', N'当座預金', 0, 0, N'対象外', 0, N''),
    ('0001', '313', 4, N'買掛金', 0, 0, N'対象外', N'当座預金', 0, 0, N'対象外', 0, N'支払（小切手）合計'),
    ('0001', '314', 1, N'買掛金', 1, 0, N'対象外', N'支払手形', 0, 0, N'対象外', 0, N''),
    ('0001', '314', 2, N'買掛金', 0, 0, N'対象外', N'支払手形', 0, 0, N'対象外', 0, N''),
    ('0001', '314', 3, N'買掛金', 1, 0, N'対象外', N'支払手形', 0, 0, N'対象外', 0, N''),
    ('0001', '314', 4, N'買掛金', 0, 0, N'対象外', N'支払手形', 0, 0, N'対象外', 0, N'支払（手形）合計'),
    ('0001', '317', 1, N'買掛金', 1, 0, N'対象外', N'仕入値引高', 0, 0, N'対象外', 0, N''),
    ('0001', '317', 2, N'買掛金', 0, 0, N'対象外', N'仕入値引高', 0, 0, N'対象外', 0, N''),
    ('0001', '317', 3, N'買掛金', 1, 0, N'対象外', N'仕入値引高', 0, 0, N'対象外', 0, N''),
    ('0001', '317', 4, N'買掛金', 0, 0, N'対象外', N'仕入値引高', 0, 0, N'対象外', 0, N'仕入値引合計'),
    ('0001', '318', 1, N'買掛金', 1, 0, N'対象外', N'売掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '318', 2, N'買掛金', 0, 0, N'対象外', N'売掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '318', 3, N'買掛金', 1, 0, N'対象外', N'売掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '318', 4, N'買掛金', 0, 0, N'対象外', N'売掛金', 0, 0, N'対象外', 0, N'相殺合計');
INSERT INTO C84_DAIJIN (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KARI_HJO_FL, KARI_BMN_FL, KASI_KMK, KASI_HJO_FL, KASI_BMN_FL, TEKIYOU) VALUES
    ('0001', '511', 1, '135', 1, 1, '511', 0, 1, N''),
    ('0001', '511', 2, '135', 0, 1, '511', 0, 1, N''),
    ('0001', '511', 3, '135', 1, 1, '511', 0, 1, N''),
    ('0001', '511', 4, '135', 0, 1, '511', 0, 1, N'売上返品合計'),
    ('0001', '512', 1, '135', 1, 1, '511', 0, 1, N''),
    ('0001', '512', 2, '135', 0, 1, '511', 0, 1, N''),
    ('0001', '512', 3, '135', 1, 1, '511', 0, 1, N''),
    ('0001', '512', 4, '135', 0, 1, '511', 0, 1, N'売上値引合計'),
    ('0001', '513', 1, '135', 1, 1, '511', 0, 1, N''),
    ('0001', '513', 2, '135', 0, 1, '511', 0, 1, N''),
    ('0001', '513', 3, '135', 1, 1, '511', 0, 1, N''),
    ('0001', '513', 4, '135', 0, 1, '511', 0, 1, N'運賃合計'),
    ('0001', '520', 1, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '520', 2, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '520', 3, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '520', 4, '100', 0, 1, '511', 0, 1, N'現金売上合計'),
    ('0001', '521', 1, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '521', 2, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '521', 3, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '521', 4, '100', 0, 1, '511', 0, 1, N'現金売上返品合計'),
    ('0001', '522', 1, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '522', 2, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '522', 3, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '522', 4, '100', 0, 1, '511', 0, 1, N'現金売上値引合計'),
    ('0001', '523', 1, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '523', 2, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '523', 3, '100', 0, 1, '511', 0, 1, N''),
    ('0001', '523', 4, '100', 0, 1, '511', 0, 1, N'現金運賃合計'),
    ('0001', '530', 1, '221', 1, 1, '511', 0, 1, N''),
    ('0001', '530', 2, '221', 0, 1, '511', 0, 1, N''),
    ('0001', '530', 3, '221', 1, 1, '511', 0, 1, N''),
    ('0001', '530', 4, '221', 0, 1, '511', 0, 1, N'前受売上合計'),
    ('0001', '531', 1, '221', 1, 1, '511', 0, 1, N''),
    ('0001', '531', 2, '221', 0, 1, '511', 0, 1, N''),
    ('0001', '531', 3, '221', 1, 1, '511', 0, 1, N''),
    ('0001', '531', 4, '221', 0, 1, '511', 0, 1, N'前受売上返品合計'),
    ('0001', '532', 1, '221', 1, 1, '511', 0, 1, N''),
    ('0001', '532', 2, '221', 0, 1, '511', 0, 1, N''),
    ('0001', '532', 3, '221', 1, 1, '511', 0, 1, N''),
    ('0001', '532', 4, '221', 0, 1, '511', 0, 1, N'前受売上値引合計'),
    ('0001', '533', 1, '221', 1, 1, '511', 0, 1, N''),
    ('0001', '533', 2, '221', 0, 1, '511', 0, 1, N''),
    ('0001', '533', 3, '221', 1, 1, '511', 0, 1, N''),
    ('0001', '533', 4, '221', 0, 1, '511', 0, 1, N'前受運賃合計'),
    ('0001', '961', 1, '135', 1, 1, '311', 0, 0, N''),
    ('0001', '961', 2, '135', 0, 1, '311', 0, 0, N''),
    ('0001', '961', 3, '135', 1, 1, '311', 0, 0, N''),
    ('0001', '961', 4, '135', 0, 1, '311', 0, 0, N'消費税合計'),
    ('0001', '971', 1, '100', 0, 1, '311', 0, 0, N''),
    ('0001', '971', 2, '100', 0, 1, '311', 0, 0, N''),
    ('0001', '971', 3, '100', 0, 1, '311', 0, 0, N''),
    ('0001', '971', 4, '100', 0, 1, '311', 0, 0, N'現金売上消費税合計'),
    ('0001', '981', 1, '221', 1, 1, '311', 0, 0, N''),
    ('0001', '981', 2, '221', 0, 1, '311', 0, 0, N''),
    ('0001', '981', 3, '221', 1, 1, '311', 0, 0, N''),
    ('0001', '981', 4, '221', 0, 1, '311', 0, 0, N'前受売上消費税合計');
INSERT INTO C83_BUGYO (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KARI_HJO_FL, KARI_BMN_FL, KARI_TORISK_KBN, KASI_KMK, KASI_HJO_FL, KASI_BMN_FL, KASI_TORISK_KBN, TEKIYOU) VALUES
    ('0001', '511', 1, '135', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '511', 2, '135', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '511', 3, '135', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '511', 4, '135', 0, 1, 0, '511', 0, 1, 0, N'売上返品合計'),
    ('0001', '512', 1, '135', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '512', 2, '135', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '512', 3, '135', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '512', 4, '135', 0, 1, 0, '511', 0, 1, 0, N'売上値引合計'),
    ('0001', '513', 1, '135', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '513', 2, '135', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '513', 3, '135', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '513', 4, '135', 0, 1, 0, '511', 0, 1, 0, N'運賃合計'),
    ('0001', '520', 1, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '520', 2, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '520', 3, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '520', 4, '100', 0, 1, 0, '511', 0, 1, 0, N'現金売上合計'),
    ('0001', '521', 1, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '521', 2, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '521', 3, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '521', 4, '100', 0, 1, 0, '511', 0, 1, 0, N'現金売上返品合計'),
    ('0001', '522', 1, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '522', 2, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '522', 3, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '522', 4, '100', 0, 1, 0, '511', 0, 1, 0, N'現金売上値引合計'),
    ('0001', '523', 1, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '523', 2, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '523', 3, '100', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '523', 4, '100', 0, 1, 0, '511', 0, 1, 0, N'現金運賃合計'),
    ('0001', '530', 1, '221', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '530', 2, '221', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '530', 3, '221', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '530', 4, '221', 0, 1, 0, '511', 0, 1, 0, N'前受売上合計'),
    ('0001', '531', 1, '221', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '531', 2, '221', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '531', 3, '221', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '531', 4, '221', 0, 1, 0, '511', 0, 1, 0, N'前受売上返品合計'),
    ('0001', '532', 1, '221', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '532', 2, '221', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '532', 3, '221', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '532', 4, '221', 0, 1, 0, '511', 0, 1, 0, N'前受売上値引合計'),
    ('0001', '533', 1, '221', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '533', 2, '221', 0, 1, 0, '511', 0, 1, 0, N''),
    ('0001', '533', 3, '221', 1, 1, 1, '511', 0, 1, 0, N''),
    ('0001', '533', 4, '221', 0, 1, 0, '511', 0, 1, 0, N'前受運賃合計'),
    ('0001', '961', 1, '135', 1, 1, 1, '311', 0, 0, 0, N''),
    ('0001', '961', 2, '135', 0, 1, 0, '311', 0, 0, 0, N''),
    ('0001', '961', 3, '135', 1, 1, 1, '311', 0, 0, 0, N''),
    ('0001', '961', 4, '135', 0, 1, 0, '311', 0, 0, 0, N'消費税合計'),
    ('0001', '971', 1, '100', 0, 1, 0, '311', 0, 0, 0, N''),
    ('0001', '971', 2, '100', 0, 1, 0, '311', 0, 0, 0, N''),
    ('0001', '971', 3, '100', 0, 1, 0, '311', 0, 0, 0, N''),
    ('0001', '971', 4, '100', 0, 1, 0, '311', 0, 0, 0, N'現金売上消費税合計'),
    ('0001', '981', 1, '221', 1, 1, 1, '311', 0, 0, 0, N''),
    ('0001', '981', 2, '221', 0, 1, 0, '311', 0, 0, 0, N''),
    ('0001', '981', 3, '221', 1, 1, 1, '311', 0, 0, 0, N''),
    ('0001', '981', 4, '221', 0, 1, 0, '311', 0, 0, 0, N'前受売上消費税合計'),
    ('0001', '610', 1, '111', 0, 0, 0, '135', 1, 0, 1, N''),
    ('0001', '610', 2, '111', 0, 0, 0, '135', 0, 0, 0, N''),
    ('0001', '610', 3, '111', 0, 0, 0, '135', 1, 0, 1, N''),
    ('0001', '610', 4, '111', 0, 0, 0, '135', 0, 0, 0, N'入金（振込）合計'),
    ('0001', '612', 1, '100', 0, 0, 0, '135', 1, 0, 1, N''),
    ('0001', '612', 2, '100', 0, 0, 0, '135', 0, 0, 0, N''),
    ('0001', '612', 3, '100', 0, 0, 0, '135', 1, 0, 1, N''),
    ('0001', '612', 4, '100', 0, 0, 0, '135', 0, 0, 0, N'入金（現金）合計'),
    ('0001', '110', 1, '711', 0, 1, 0, '213', 1, 0, 1, N''),
    ('0001', '110', 2, '711', 0, 1, 0, '213', 0, 0, 0, N''),
    ('0001', '110', 3, '711', 0, 1, 0, '213', 1, 0, 1, N''),
    ('0001', '110', 4, '711', 0, 1, 0, '213', 0, 0, 0, N'仕入合計'),
    ('0001', '120', 1, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '120', 2, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '120', 3, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '120', 4, '711', 0, 1, 0, '100', 0, 0, 0, N'現金仕入合計'),
    ('0001', '130', 1, '711', 0, 1, 0, '152', 1, 0, 1, N''),
    ('0001', '130', 2, '711', 0, 1, 0, '152', 0, 0, 0, N''),
    ('0001', '130', 3, '711', 0, 1, 0, '152', 1, 0, 1, N''),
    ('0001', '130', 4, '711', 0, 1, 0, '152', 0, 0, 0, N'前金仕入合計'),
    ('0001', '965', 1, '191', 0, 0, 0, '213', 1, 0, 1, N''),
    ('0001', '965', 2, '191', 0, 0, 0, '213', 0, 0, 0, N''),
    ('0001', '965', 3, '191', 0, 0, 0, '213', 1, 0, 1, N''),
    ('0001', '965', 4, '191', 0, 0, 0, '213', 0, 0, 0, N'仕入消費税合計'),
    ('0001', '975', 1, '191', 0, 0, 0, '100', 0, 0, 0, N''),
    ('0001', '975', 2, '191', 0, 0, 0, '100', 0, 0, 0, N''),
    ('0001', '975', 3, '191', 0, 0, 0, '100', 0, 0, 0, N''),
    ('0001', '975', 4, '191', 0, 0, 0, '100', 0, 0, 0, N'現金仕入消費税合計'),
    ('0001', '985', 1, '191', 0, 0, 0, '152', 1, 0, 1, N''),
    ('0001', '985', 2, '191', 0, 0, 0, '152', 0, 0, 0, N''),
    ('0001', '985', 3, '191', 0, 0, 0, '152', 1, 0, 1, N''),
    ('0001', '985', 4, '191', 0, 0, 0, '152', 0, 0, 0, N'前金仕入消費税合計'),
    ('0001', '310', 1, '213', 1, 0, 1, '111', 0, 0, 0, N''),
    ('0001', '310', 2, '213', 0, 0, 0, '111', 0, 0, 0, N''),
    ('0001', '310', 3, '213', 1, 0, 1, '111', 0, 0, 0, N''),
    ('0001', '310', 4, '213', 0, 0, 0, '111', 0, 0, 0, N'支払（振込）合計'),
    ('0001', '311', 1, '213', 1, 0, 1, '835', 0, 0, 0, N''),
    ('0001', '311', 2, '213', 0, 0, 0, '835', 0, 0, 0, N''),
    ('0001', '311', 3, '213', 1, 0, 1, '835', 0, 0, 0, N''),
    ('0001', '311', 4, '213', 0, 0, 0, '835', 0, 0, 0, N'振込手数料合計'),
    ('0001', '312', 1, '213', 1, 0, 1, '100', 0, 0, 0, N''),
    ('0001', '312', 2, '213', 0, 0, 0, '100', 0, 0, 0, N''),
    ('0001', '312', 3, '213', 1, 0, 1, '100', 0, 0, 0, N''),
    ('0001', '312', 4, '213', 0, 0, 0, '100', 0, 0, 0, N'支払（現金）合計'),
    ('0001', '313', 1, '213', 1, 0, 1, '112', 0, 0, 0, N''),
    ('0001', '313', 2, '213', 0, 0, 0, '112', 0, 0, 0, N''),
    ('0001', '313', 3, '213', 1, 0, 1, '112', 0, 0, 0, N''),
    ('0001', '313', 4, '213', 0, 0, 0, '112', 0, 0, 0, N'支払（小切手）合計'),
    ('0001', '314', 1, '213', 1, 0, 1, '212', 0, 0, 0, N''),
    ('0001', '314', 2, '213', 0, 0, 0, '212', 0, 0, 0, N''),
    ('0001', '314', 3, '213', 1, 0, 1, '212', 0, 0, 0, N''),
    ('0001', '314', 4, '213', 0, 0, 0, '212', 0, 0, 0, N'支払（手形）合計'),
    ('0001', '317', 1, '213', 1, 0, 1, '712', 0, 0, 0, N''),
    ('0001', '317', 2, '213', 0, 0, 0, '712', 0, 0, 0, N''),
    ('0001', '317', 3, '213', 1, 0, 1, '712', 0, 0, 0, N''),
    ('0001', '317', 4, '213', 0, 0, 0, '712', 0, 0, 0, N'仕入値引合計'),
    ('0001', '318', 1, '213', 1, 0, 1, '135', 0, 0, 0, N''),
    ('0001', '318', 2, '213', 0, 0, 0, '135', 0, 0, 0, N''),
    ('0001', '318', 3, '213', 1, 0, 1, '135', 0, 0, 0, N''),
    ('0001', '318', 4, '213', 0, 0, 0, '135', 0, 0, 0, N'相殺合計');
-- The purchase line kinds that D31 writes beside 110 / 120 / 130 (from an order's 4x2 / 4x3 lines,
-- by 現掛): 1x1 返品 (quantity below zero, stock out), 1x2 値引 (a price below zero, no stock), 1x3 運賃 (no stock),
-- journalled as their 1x0 kind in 弥生 (F21) and 奉行 (F23)
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '111', N'返品', '1', 1, 1, -1, 0, 0, 1, -1, 1, 0, 0, -1, 1, 0),
    ('0001', '121', N'現金返品', '1', 2, 0, -1, 0, 0, 1, -1, 1, 0, 0, -1, 1, 0),
    ('0001', '131', N'前金返品', '1', 3, 0, -1, 0, 0, 1, -1, 1, 0, 0, -1, 1, 0),
    ('0001', '112', N'値引', '1', 1, 1, -1, 0, 0, 1, 1, -1, 0, 0, 0, 1, 0),
    ('0001', '122', N'現金値引', '1', 2, 0, -1, 0, 0, 1, 1, -1, 0, 0, 0, 1, 0),
    ('0001', '132', N'前金値引', '1', 3, 0, -1, 0, 0, 1, 1, -1, 0, 0, 0, 1, 0),
    ('0001', '113', N'運賃', '1', 1, 1, 1, 0, 0, 1, 1, 1, 0, 0, 0, 1, 0),
    ('0001', '123', N'現金運賃', '1', 2, 0, 1, 0, 0, 1, 1, 1, 0, 0, 0, 1, 0),
    ('0001', '133', N'前金運賃', '1', 3, 0, 1, 0, 0, 1, 1, 1, 0, 0, 0, 1, 0);
INSERT INTO C81_YAYOI (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KARI_HJO_FL, KARI_BMN_FL, KARI_ZEIKBN, KASI_KMK, KASI_HJO_FL, KASI_BMN_FL, KASI_ZEIKBN, TORI_TYPE, TEKIYOU) VALUES
    ('0001', '111', 1, N'仕入高', 0, 1, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '111', 2, N'仕入高', 0, 1, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '111', 3, N'仕入高', 0, 1, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '111', 4, N'仕入高', 0, 1, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N'返品合計'),
    ('0001', '121', 1, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '121', 2, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '121', 3, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '121', 4, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N'現金返品合計'),
    ('0001', '131', 1, N'仕入高', 0, 1, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '131', 2, N'仕入高', 0, 1, N'対象外', N'前払金', 0, 0, N'対象外', 0, N''),
    ('0001', '131', 3, N'仕入高', 0, 1, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '131', 4, N'仕入高', 0, 1, N'対象外', N'前払金', 0, 0, N'対象外', 0, N'前金返品合計'),
    ('0001', '112', 1, N'仕入高', 0, 1, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '112', 2, N'仕入高', 0, 1, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '112', 3, N'仕入高', 0, 1, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '112', 4, N'仕入高', 0, 1, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N'値引合計'),
    ('0001', '122', 1, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '122', 2, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '122', 3, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '122', 4, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N'現金値引合計'),
    ('0001', '132', 1, N'仕入高', 0, 1, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '132', 2, N'仕入高', 0, 1, N'対象外', N'前払金', 0, 0, N'対象外', 0, N''),
    ('0001', '132', 3, N'仕入高', 0, 1, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '132', 4, N'仕入高', 0, 1, N'対象外', N'前払金', 0, 0, N'対象外', 0, N'前金値引合計'),
    ('0001', '113', 1, N'仕入高', 0, 1, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '113', 2, N'仕入高', 0, 1, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N''),
    ('0001', '113', 3, N'仕入高', 0, 1, N'対象外', N'買掛金', 1, 0, N'対象外', 0, N''),
    ('0001', '113', 4, N'仕入高', 0, 1, N'対象外', N'買掛金', 0, 0, N'対象外', 0, N'運賃合計'),
    ('0001', '123', 1, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '123', 2, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '123', 3, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N''),
    ('0001', '123', 4, N'仕入高', 0, 1, N'対象外', N'現金', 0, 0, N'対象外', 0, N'現金運賃合計'),
    ('0001', '133', 1, N'仕入高', 0, 1, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '133', 2, N'仕入高', 0, 1, N'対象外', N'前払金', 0, 0, N'対象外', 0, N''),
    ('0001', '133', 3, N'仕入高', 0, 1, N'対象外', N'前払金', 1, 0, N'対象外', 0, N''),
    ('0001', '133', 4, N'仕入高', 0, 1, N'対象外', N'前払金', 0, 0, N'対象外', 0, N'前金運賃合計');
INSERT INTO C83_BUGYO (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KARI_HJO_FL, KARI_BMN_FL, KARI_TORISK_KBN, KASI_KMK, KASI_HJO_FL, KASI_BMN_FL, KASI_TORISK_KBN, TEKIYOU) VALUES
    ('0001', '111', 1, '711', 0, 1, 0, '213', 1, 0, 1, N''),
    ('0001', '111', 2, '711', 0, 1, 0, '213', 0, 0, 0, N''),
    ('0001', '111', 3, '711', 0, 1, 0, '213', 1, 0, 1, N''),
    ('0001', '111', 4, '711', 0, 1, 0, '213', 0, 0, 0, N'返品合計'),
    ('0001', '121', 1, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '121', 2, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '121', 3, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '121', 4, '711', 0, 1, 0, '100', 0, 0, 0, N'現金返品合計'),
    ('0001', '131', 1, '711', 0, 1, 0, '152', 1, 0, 1, N''),
    ('0001', '131', 2, '711', 0, 1, 0, '152', 0, 0, 0, N''),
    ('0001', '131', 3, '711', 0, 1, 0, '152', 1, 0, 1, N''),
    ('0001', '131', 4, '711', 0, 1, 0, '152', 0, 0, 0, N'前金返品合計'),
    ('0001', '112', 1, '711', 0, 1, 0, '213', 1, 0, 1, N''),
    ('0001', '112', 2, '711', 0, 1, 0, '213', 0, 0, 0, N''),
    ('0001', '112', 3, '711', 0, 1, 0, '213', 1, 0, 1, N''),
    ('0001', '112', 4, '711', 0, 1, 0, '213', 0, 0, 0, N'値引合計'),
    ('0001', '122', 1, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '122', 2, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '122', 3, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '122', 4, '711', 0, 1, 0, '100', 0, 0, 0, N'現金値引合計'),
    ('0001', '132', 1, '711', 0, 1, 0, '152', 1, 0, 1, N''),
    ('0001', '132', 2, '711', 0, 1, 0, '152', 0, 0, 0, N''),
    ('0001', '132', 3, '711', 0, 1, 0, '152', 1, 0, 1, N''),
    ('0001', '132', 4, '711', 0, 1, 0, '152', 0, 0, 0, N'前金値引合計'),
    ('0001', '113', 1, '711', 0, 1, 0, '213', 1, 0, 1, N''),
    ('0001', '113', 2, '711', 0, 1, 0, '213', 0, 0, 0, N''),
    ('0001', '113', 3, '711', 0, 1, 0, '213', 1, 0, 1, N''),
    ('0001', '113', 4, '711', 0, 1, 0, '213', 0, 0, 0, N'運賃合計'),
    ('0001', '123', 1, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '123', 2, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '123', 3, '711', 0, 1, 0, '100', 0, 0, 0, N''),
    ('0001', '123', 4, '711', 0, 1, 0, '100', 0, 0, 0, N'現金運賃合計'),
    ('0001', '133', 1, '711', 0, 1, 0, '152', 1, 0, 1, N''),
    ('0001', '133', 2, '711', 0, 1, 0, '152', 0, 0, 0, N''),
    ('0001', '133', 3, '711', 0, 1, 0, '152', 1, 0, 1, N''),
    ('0001', '133', 4, '711', 0, 1, 0, '152', 0, 0, 0, N'前金運賃合計');

-- part 058 D01 見積入力: the quotation numbering (伝票分類 C, 永久連番), as the screen draws it for a new slip
INSERT INTO C03_SAIBAN (KAISYA_CD, DEN_BNR, KIKAN, SAIBANHOU, MIN_NO, MAX_NO, DATA_NO, DEN_NO, INPMAN, CNTER) VALUES
    ('0001', 'C', '', 4, 1, 0, 0, 0, '9999', 0);

-- part 063 D41 入出庫入力: the line kinds of a move between warehouses (710) and of a comment line (790), and
-- the header kind of a 在庫振替 slip (714; its lines are 711 / 712, so it moves no stock itself)
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '710', N'移動', '7', 0, 0, 0, 0, 0, 1, 1, 1, 0, 0, 1, 0, 0),
    ('0001', '714', N'在庫振替', '7', 0, 0, 0, 0, 0, 1, 1, 1, 0, 0, 0, 0, 0),
    ('0001', '790', N'摘要', '7', 0, 0, 0, 0, 0, 1, 0, 0, 0, 0, 0, 0, 0);

-- part 014 D33 仕入返却入力: the line kind of a return to the supplier, as the stock history of a
-- purchase return writes it (R31, class 8, 830: the stock goes down)
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '830', N'仕入返却', '8', 0, 0, 0, 0, 0, 1, 1, 0, 0, 0, -1, 0, 0);

-- part 064 D81 支払入力: the payment line kinds (class 3: 振込, 手数料, 現金, 小切手, 手形, 値引, 相殺; journalled),
-- the company's bank account, and suppliers to pay: D81S01 (its own payee, fee borne by it, 90-day
-- bills, offset against customer T1001), D81S02 (paid through D81S01), D81S03 (not in use),
-- D81S04 (a cash supplier)
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', '310', N'振込', '3', 0, 1, 1, 0, 0, 1, 0, 0, 0, 0, 0, 1, 0),
    ('0001', '311', N'振込手数料', '3', 0, 1, 1, 0, 0, 1, 0, 0, 0, 0, 0, 1, 0),
    ('0001', '312', N'現金', '3', 0, 1, 1, 0, 0, 1, 0, 0, 0, 0, 0, 1, 0),
    ('0001', '313', N'小切手', '3', 0, 1, 1, 0, 0, 1, 0, 0, 0, 0, 0, 1, 0),
    ('0001', '314', N'手形', '3', 0, 1, 1, 0, 0, 1, 0, 0, 0, 0, 0, 1, 0),
    ('0001', '317', N'値引', '3', 0, 1, 1, 0, 0, 1, 0, 0, 0, 0, 0, 1, 0),
    ('0001', '318', N'相殺', '3', 0, 1, 1, 0, 0, 1, 0, 0, 0, 0, 0, 1, 0);
INSERT INTO M24_KOZA (KAISYA_CD, KOZA_CD, BANK_CD, BANK_KM, KOZA_NM, KOZA_NO, KOZA_SYU, SITEN_CD, SITEN_KM, SIYO_KBN) VALUES
    ('0001', '0000001', '0001', N'ﾐｽﾞﾎ', N'みずほ銀行本店', '1234567', 2, '100', N'ﾎﾝﾃﾝ', 1);
INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, SIME_TYPE, SIME_YMD1, GENKAKE_FL, TESUURYO_FL, TEGATA_SITE, KOZA_CD, SOUSAI_TOKSK_CD, SIYO_KBN, INPMAN, OYA_FL, EIG_TNT_CD, KAISYU_CD1, TAX_PROC_FL) VALUES
    ('0001', 'D81S01', N'支払テスト工業株式会社', N'支払テスト工業', 'D81S01', 0, 99, 1, 1, 90, '0000001', 'T1001', 1, '9999', 1, '9999', '01', 0),
    ('0001', 'D81S02', N'支払テスト支店', N'支払テスト支店', 'D81S01', 0, 99, 1, 0, 0, '', '', 1, '9999', 0, '9999', '', 0),
    ('0001', 'D81S03', N'取引停止商会', N'取引停止商会', 'D81S03', 0, 99, 1, 0, 0, '', '', 0, '9999', 1, '9999', '01', 0),
    ('0001', 'D81S04', N'現金仕入商店', N'現金仕入商店', 'D81S04', 0, 99, 2, 0, 0, '', '', 1, '9999', 1, '9999', '01', 1);
-- part 062 D31 仕入入力: supplier D31S01 (credit, month-end closing), its purchase order 310001
-- (A0001 5本 60円, ordered, not received), customer D31T01 and its sale 310001 whose line A0001 2本
-- is to be bought from D31S01 (D11's simultaneous purchase)
INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, SIME_TYPE, SIME_YMD1, GENKAKE_FL, SIYO_KBN, INPMAN, OYA_FL, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1) VALUES
    ('0001', 'D31S01', N'仕入入力商事株式会社', N'仕入入力商事', 'D31S01', 0, 99, 1, 1, '9999', 1, '01', '9999', '01');
INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, SETL_YMD, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, SIHSK_CD, SIRSK_CD, GENKAKE_FL, TAX_PROC_FL, TAN_CD, JIGYOU_CD, HTU_STATE, TOTAL_KIN, LINE_CNT, INPMAN, CNTER) VALUES
    ('0001', 310001, '   310001', '20270331', '20261210', '20261212', '20261212', '20261212', 'D31S01', 'D31S01', 1, 0, '9999', '01', 0, 300, 1, '9999', 0);
INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, HTU_NO, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, KAZEI_CD, SUR, TANI_NM, TANKA, KIN, ZEIOFF, MEI_END_YMD, NYUUKA_FL, INPMAN, CNTER) VALUES
    ('0001', 310001, 1, '   310001', 1, '010', 'A0001', N'ボールペン　黒', '002', '0001', '210', 5, N'本', 60, 300, 300, '20261212', 0, '9999', 0);
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SEQSK_CD, SIME_TYPE, SIME_YMD1, GENKAKE_FL, NHN_PRN_FL, SIYO_KBN, INPMAN, JIGYOU_CD, EIG_TNT_CD, OYA_FL, KAISYU_CD1, KAISYU_CD_TUDO) VALUES
    ('0001', 'D31T01', N'ｼｲﾚﾃｽﾄ', N'仕入テスト工業', N'', N'仕入テスト', 'D31T01', 0, 99, 1, 1, 1, '9999', '01', '9999', 1, '01', '01');
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TAN_CD, JIGYOU_CD, INPMAN, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 310001, 310001, '20261211', '20261211', '20261211', '20261211', 'D31T01', 'D31T01', N'仕入テスト工業', N'', '9999', '01', '9999', '20270331', '20261231', '20261299', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, GENTANKA, SIRSK_CD, SET_OYAKO_FL, SET_MEI_SEQ, MEI_START_YMD, MEI_END_YMD) VALUES
    ('0001', 310001, 1, 1, '510', 'A0001', N'ボールペン　黒', '002', '0001', '110', 10, 2, N'本', 100, 200, 200, 60, 'D31S01', 0, 0, '20261211', '20261211');
-- the purchase tax classes that the purchase entry gives lines bought in from a sale or an order
-- (Q2 taxed, Q3 reduced rate, Q9 not taxed; their names as the slips show them)
INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_NM, KAZEI_RM, ZEIBUN, SIYO_KBN, ZEIRIT_KBN) VALUES
    ('Q2', N'課税仕入', N'課税', 2, 1, 0),
    ('Q3', N'課税仕入（軽減）', N'軽減', 2, 1, 1),
    ('Q9', N'非課税仕入', N'非課税', 2, 1, 0);
INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU, END_YMD, ZEIRIT) VALUES
    ('Q2', '19890401', '19970331', 3),
    ('Q2', '19970401', '20140331', 5),
    ('Q2', '20140401', '20190930', 8),
    ('Q2', '20191001', '99991231', 10),
    ('Q3', '20191001', '99991231', 8),
    ('Q9', '19890401', '99991231', 0);
-- part 057 C30: a closed past fiscal year, the one that データ削除処理 offers to purge up to
INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD) VALUES
    ('0001', '20230331', '20220401', '20230331');
-- part 039 D61
-- 修理の伝区（A10 修理伝票、A11 修理からの入庫、A12 修理への出庫）
INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, GENKAKE_FL, KAIK_FUGO, KNG_FUGO, MHAR_FUGO, MUKE_FUGO, SIYO_KBN, SUR_FUGO, TANKA_FUGO, TANKA_UPD_FL, URIK_FUGO, ZAIK_FUGO, SIWAKE_FL, ZEIDEN_FL) VALUES
    ('0001', 'A10', N'修理', 'A', 0, 0, 0, 0, 0, 1, 1, 1, 0, 0, 1, 0, 0),
    ('0001', 'A11', N'修理入庫', 'A', 0, 0, 0, 0, 0, 1, 1, 1, 0, 0, 1, 0, 0),
    ('0001', 'A12', N'修理出庫', 'A', 0, 0, 0, 0, 0, 1, 1, 1, 0, 0, -1, 0, 0);
-- 修理伝票 No 900002（修理中、倉庫 0001 の R0002 を 1 台、修理先あり）
INSERT INTO D61_SYURI (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, TOKSK_CD, DENKU_CD, SYURI_STATE, HIN_CD, HIN_NM1, TAN_CD, JIGYOU_CD, SUR, KIN, SOUKO_CD, START_YMD, END_YMD, SYRSK_NM1, SYRSK_ADR1, SYRSK_TELNO, NAIYOU, INPMAN) VALUES
    ('0001', 900002, '20270331', '20261231', '20261210', 900002, '', 'A10', 1, 'R0002', N'高所作業台', '9999', '01', 1, 5000, '0001', '20261210', '20261220', N'東京修理工房', N'東京都品川区1-2-3', '03-0000-0002', N'モーター交換', '9999');
-- part 071 F01
-- the sales tax class that the master import takes as the products' standard (A2; its purchase twin is Q2)
INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_NM, KAZEI_RM, ZEIBUN, SIYO_KBN, ZEIRIT_KBN) VALUES
    ('A2', N'課税売上', N'課税', 1, 1, 0);
INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU, END_YMD, ZEIRIT) VALUES
    ('A2', '19890401', '19970331', 3),
    ('A2', '19970401', '20140331', 5),
    ('A2', '20140401', '20190930', 8),
    ('A2', '20191001', '99991231', 10);
-- part 068 DL18
-- 請求書: 請求先 DL1801（11月締: 前回残 3,000、入金 2,000、売上 2,200 + 税 220 ＝ 今回請求 3,420、
-- WebReport ユーザー wr_dl1801）と DL1802（残高 5,000 のみ、11月の取引なし）。売上 510・入金 610 は請求書が
-- 集計する掛（GENKAKE_FL = 1）の伝区
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, KEISYO_NM, SEQSK_CD, POST_NO, ADR1, TELNO, JIGYOU_CD, EIG_TNT_CD, TAX_PROC_FL, SIYO_KBN, OYA_FL, INPMAN, WR_USER_NAME, KAISYU_CD1, KAISYU_CD_TUDO, SIME_YMD1, GENKAKE_FL) VALUES
    ('0001', 'DL1801', N'ｾｲｷｭｳｼｮｳｼﾞ', N'請求商事株式会社', N'経理部', N'請求商事', N'御中', 'DL1801', '100-0011', N'東京都千代田区内幸町1-1', '03-1800-0001', '01', '9999', 0, 1, 1, '9999', 'wr_dl1801', '01', '01', 99, 1),
    ('0001', 'DL1802', N'ｻﾞﾝﾀﾞｶｺｳｷﾞｮｳ', N'残高工業株式会社', N'', N'残高工業', N'御中', 'DL1802', '100-0012', N'東京都千代田区日比谷1-1', '03-1800-0002', '01', '9999', 0, 1, 1, '9999', '', '01', '01', 99, 1);
INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_SEZN_KIN, ST_SEZN_YMD) VALUES
    ('0001', 'DL1801', 3000, '20261031'),
    ('0001', 'DL1802', 5000, '20261031');
INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, JIGYOU_CD, TAN_CD, NOUNYU_NM1, SIME_YMD, KEIJO_FL, TAX_PROC_FL, TOTAL_KIN, LINE_CNT, INPMAN, SETL_YMD, MON_SIMYMD, GENKAKE_FL, BUKA_CD) VALUES
    ('0001', 1801, 1801, '20261110', 'DL1801', 'DL1801', N'請求商事株式会社', N'経理部', '01', '9999', N'請求商事 本社', '20261199', 1, 0, 2420, 2, '9999', '20270331', '20261130', 1, '0001');
INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, SOUKO_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, BIKOU, INPMAN) VALUES
    ('0001', 1801, 1, 1, '510', '0001', 'A0001', N'ボールペン黒', '002', '110', 10, 10, N'本', 100, 1000, 1000, 100, 100, N'', '9999'),
    ('0001', 1801, 2, 2, '510', '0001', 'A0002', N'コピー用紙A4', '002', '110', 10, 2, N'箱', 600, 1200, 1200, 120, 120, N'', '9999');
INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SEQSK_CD, TOKSK_CD, JIGYOU_CD, TAN_CD, SIME_YMD, TOTAL_KIN, LINE_CNT, INPMAN, BUKA_CD, SETL_YMD, MON_SIMYMD) VALUES
    ('0001', 1801, 1801, '20261120', 'DL1801', 'DL1801', '01', '9999', '20261199', 2000, 1, '9999', '0001', '20270331', '20261130');
INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, ZEIOFF, BIKOU, INPMAN) VALUES
    ('0001', 1801, 1, 1, '610', 2000, 2000, N'10月分', '9999');
INSERT INTO WR_USER (USER_NAME, KEIYAKU_ID) VALUES ('wr_dl1801', 'K0001');
-- 倉庫商品累計: the stock rows that the slip programs write when they save the slips above (D11 per sales slip,
-- D13 per return, D31 per purchase slip, D33 per purchase return, D41 per stock slip: one row per warehouse,
-- product, line kind and type, the quantity signed by the kind's SUR_FUGO × ZAIK_FUGO; lines without a
-- warehouse move nothing)
INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF, URI_DATA_NO, MNT_PG_ID, INPMAN) VALUES
    ('0001', '0001', 'A0001', '20261214', '20261214', '1', 2601, '110', '002', 10, 600, 0, '', '9999'),
    ('0001', '0001', 'R0001', '20261201', '20261201', '1', 53001, '110', '001', 2, 0, 0, '', '9999'),
    ('0001', '0001', 'R0002', '20261202', '20261202', '1', 53002, '110', '001', 10, 0, 0, '', '9999'),
    ('0001', '0001', 'R0003', '20261203', '20261203', '1', 53003, '110', '001', 3, 0, 0, '', '9999'),
    ('0001', '0001', 'A0001', '20261201', '20261202', '5', 1101, '510', '002', -40, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0002', '20261201', '20261202', '5', 1101, '510', '002', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0001', '20261205', '20261205', '5', 1102, '510', '001', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0002', '20261210', '20261210', '5', 1103, '510', '002', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20261110', '20261110', '5', 1801, '510', '002', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0002', '20261110', '20261110', '5', 1801, '510', '002', -2, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20261214', '20261214', '5', 2601, '510', '002', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20261208', '20261208', '5', 8201, '510', '002', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0001', '20261208', '20261208', '5', 8201, '510', '001', -2, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'S0001', '20261208', '20261208', '5', 8201, '510', '002', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0001', '20261205', '20261205', '5', 8301, '510', '001', -2, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0002', '20261205', '20261205', '5', 8301, '510', '001', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0001', '20261201', '20261201', '5', 48001, '510', '001', -2, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0002', '20261202', '20261202', '5', 48002, '510', '001', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0003', '20261203', '20261203', '5', 48003, '510', '001', -3, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20261211', '20261211', '5', 310001, '510', '002', -2, -120, 0, 'C22', '9999'),
    ('0001', '0001', 'R0003', '20261201', '20261201', '5', 450001, '510', '001', -2, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0002', '20261201', '20261201', '5', 900001, '510', '001', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0001', '20261202', '20261202', '5', 900002, '510', '001', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20261210', '20261210', '7', 4101, '711', '', 4, 0, 0, 'D61', '9999'),
    ('0001', '0001', 'A0002', '20261210', '20261210', '7', 4101, '711', '', 2, 0, 0, 'D61', '9999'),
    ('0001', '0001', 'R0001', '20261210', '20261210', '8', 8301, '810', '001', 1, 0, 8301, 'C22', '9999'),
    ('0001', '0001', 'R0002', '20261205', '20261205', '8', 48101, '810', '001', 4, 0, 48002, 'C22', '9999'),
    ('0001', '0001', 'R0003', '20261210', '20261210', '8', 48102, '810', '001', 1, 0, 48003, 'C22', '9999'),
    ('0001', '0001', 'R0003', '20261212', '20261212', '8', 48103, '810', '001', 2, 0, 48003, 'C22', '9999'),
    ('0001', '0001', 'R0002', '20261205', '20261205', '8', 53002, '830', '001', -4, 0, 0, '', '9999'),
    ('0001', '0001', 'R0003', '20261210', '20261210', '8', 53003, '830', '001', -1, 0, 0, '', '9999'),
    ('0001', '0001', 'R0003', '20261212', '20261212', '8', 53003, '830', '001', -2, 0, 0, '', '9999'),
    ('0001', '0001', 'R0001', '20261205', '20261205', '8', 900001, '810', '001', 1, 0, 900002, 'C22', '9999');

-- The rows above as their programs write them:
-- 得意先 (M32 gives a new customer 自動引落口座種別 1 普通); 仕入先 (M42 gives a new supplier 単価種類
-- 標準仕入単価 (1) at 掛率 100, rental too, FB 口座種別 2 当座 and 大臣補助 four spaces)
UPDATE M32_TOKSK SET JIDO_KOZA_SYU = 1 WHERE KAISYA_CD = '0001';
UPDATE M42_SIRSK SET TKA_SYURUI = 1, TKA_KAKE_RATE = 100, TKA_SYURUI_RENT = 1, TKA_KAKE_RATE_RENT = 100, FB_KOZA_SYU = 2, DAIJIN_HJO = '    ' WHERE KAISYA_CD = '0001';
-- 商品 (M52 needs a 大分類; it writes the weight unit Kg, and the sets and the expense take the company's 棚卸・原価法 1): 文具 > 筆記具 > ボールペン, レンタル機材, 諸経費
INSERT INTO M51_HIN_BNR (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD1, HIN_BNR_CD2, HIN_BNR_CD, HIN_BNR_NM, INPMAN) VALUES
    ('0001', '1', '', '', '02', N'レンタル機材', '9999'),
    ('0001', '1', '', '', '09', N'諸経費', '9999');
UPDATE M52_HIN SET HIN_BNR_CD1 = '01', JUR_TANI_NM = 'Kg' WHERE KAISYA_CD = '0001';
UPDATE M52_HIN SET HIN_BNR_CD2 = '01', HIN_BNR_CD3 = '01' WHERE KAISYA_CD = '0001' AND HIN_CD = 'A0001';
UPDATE M52_HIN SET HIN_BNR_CD1 = '02' WHERE KAISYA_CD = '0001' AND HIN_CD IN ('R0001', 'R0002', 'R0003');
UPDATE M52_HIN SET HIN_BNR_CD1 = '09' WHERE KAISYA_CD = '0001' AND HIN_CD = 'E0001';
UPDATE M52_HIN SET TANA_HOU = 1, GENKA_HOU = 1 WHERE KAISYA_CD = '0001' AND TANA_HOU = 0;
-- 売上 (D11): every line of a sale from a warehouse (USE_SOUKO 1) with its product's type, name and the unit
-- price of its amount; the customer's name, the delivery date of the rentals, a slip No; the history of 24002 /
-- 24003 with the customer's name
UPDATE D12_URI_BD SET SOUKO_CD = '0001' WHERE KAISYA_CD = '0001' AND RTRIM(SOUKO_CD) = '';
UPDATE D12_URI_BD SET HIN_SYU_CD = (SELECT M52.HIN_SYU_CD FROM M52_HIN AS M52 WHERE M52.KAISYA_CD = D12_URI_BD.KAISYA_CD AND M52.HIN_CD = D12_URI_BD.HIN_CD) WHERE KAISYA_CD = '0001' AND RTRIM(HIN_SYU_CD) = '';
UPDATE D12_URI_BD SET HIN_NM1 = (SELECT M52.HIN_NM FROM M52_HIN AS M52 WHERE M52.KAISYA_CD = D12_URI_BD.KAISYA_CD AND M52.HIN_CD = D12_URI_BD.HIN_CD) WHERE KAISYA_CD = '0001' AND RTRIM(HIN_NM1) = '';
UPDATE D12_URI_BD SET TANKA = KIN / SUR WHERE KAISYA_CD = '0001' AND TANKA = 0 AND KIN <> 0 AND SUR <> 0;
UPDATE D11_URI_HD SET TOKSK_NM1 = (SELECT M32.TOKSK_NM1 FROM M32_TOKSK AS M32 WHERE M32.KAISYA_CD = D11_URI_HD.KAISYA_CD AND M32.TOKSK_CD = D11_URI_HD.TOKSK_CD) WHERE KAISYA_CD = '0001' AND RTRIM(TOKSK_NM1) = '';
UPDATE D11_URI_HD SET HAIT_YMD = DEN_YMD, START_YMD = DEN_YMD WHERE KAISYA_CD = '0001' AND DATA_NO IN (18101, 80002, 2601);
-- each line (and its history) with its product's unit; a sale made from an order (18101, 18102, 7901, 7902) with the order's data No
-- and No on its header and lines, and the customer's tax handling, as D11 saves it
UPDATE D12_URI_BD SET TANI_NM = (SELECT M52.TANI_NM FROM M52_HIN AS M52 WHERE M52.KAISYA_CD = D12_URI_BD.KAISYA_CD AND M52.HIN_CD = D12_URI_BD.HIN_CD) WHERE KAISYA_CD = '0001' AND RTRIM(TANI_NM) = '';
UPDATE DR12_URI_BD_LOG SET TANI_NM = (SELECT M52.TANI_NM FROM M52_HIN AS M52 WHERE M52.KAISYA_CD = DR12_URI_BD_LOG.KAISYA_CD AND M52.HIN_CD = DR12_URI_BD_LOG.HIN_CD) WHERE KAISYA_CD = '0001' AND RTRIM(TANI_NM) = '' AND RTRIM(HIN_CD) <> '';
UPDATE D12_URI_BD SET JYU_NO = (SELECT J.JYU_NO FROM D06_JYU_HD AS J WHERE J.KAISYA_CD = D12_URI_BD.KAISYA_CD AND J.JDATA_NO = D12_URI_BD.JDATA_NO) WHERE KAISYA_CD = '0001' AND JDATA_NO <> 0 AND RTRIM(JYU_NO) = '';
UPDATE D11_URI_HD SET JDATA_NO = (SELECT MIN(B.JDATA_NO) FROM D12_URI_BD AS B WHERE B.KAISYA_CD = D11_URI_HD.KAISYA_CD AND B.DATA_NO = D11_URI_HD.DATA_NO AND B.JDATA_NO <> 0),
    TAX_PROC_FL = (SELECT M32.TAX_PROC_FL FROM M32_TOKSK AS M32 WHERE M32.KAISYA_CD = D11_URI_HD.KAISYA_CD AND M32.TOKSK_CD = D11_URI_HD.TOKSK_CD) WHERE KAISYA_CD = '0001' AND DATA_NO IN (18101, 18102, 79001, 79002);
UPDATE D11_URI_HD SET JYU_NO = (SELECT J.JYU_NO FROM D06_JYU_HD AS J WHERE J.KAISYA_CD = D11_URI_HD.KAISYA_CD AND J.JDATA_NO = D11_URI_HD.JDATA_NO) WHERE KAISYA_CD = '0001' AND JDATA_NO <> 0 AND RTRIM(JYU_NO) = '';
-- 受注: the customer's name, as order entry writes it with the customer
UPDATE D06_JYU_HD SET TOKSK_NM1 = (SELECT M32.TOKSK_NM1 FROM M32_TOKSK AS M32 WHERE M32.KAISYA_CD = D06_JYU_HD.KAISYA_CD AND M32.TOKSK_CD = D06_JYU_HD.TOKSK_CD) WHERE KAISYA_CD = '0001' AND RTRIM(TOKSK_NM1) = '';
UPDATE D11_URI_HD SET DEN_NO = 7004 WHERE KAISYA_CD = '0001' AND DATA_NO = 7004;
UPDATE DR11_URI_HD_LOG SET TOKSK_NM1 = N'株式会社テスト商店' WHERE KAISYA_CD = '0001' AND DATA_NO IN (24002, 24003);
-- 仕入 (D31): a new slip's 開始日 and 納品日 are its date; its lines into the warehouse with their product's type
UPDATE D31_SIR_HD SET START_YMD = DEN_YMD, HAIT_YMD = DEN_YMD WHERE KAISYA_CD = '0001' AND RTRIM(START_YMD) = '';
-- with the numbers of the purchase order and the order that it and its lines were made from
UPDATE D31_SIR_HD SET HTU_NO = (SELECT H.HTU_NO FROM D21_HTU_HD AS H WHERE H.KAISYA_CD = D31_SIR_HD.KAISYA_CD AND H.HDATA_NO = D31_SIR_HD.HDATA_NO) WHERE KAISYA_CD = '0001' AND HDATA_NO <> 0 AND RTRIM(HTU_NO) = '';
UPDATE D31_SIR_HD SET JYU_NO = (SELECT J.JYU_NO FROM D06_JYU_HD AS J WHERE J.KAISYA_CD = D31_SIR_HD.KAISYA_CD AND J.JDATA_NO = D31_SIR_HD.JDATA_NO) WHERE KAISYA_CD = '0001' AND JDATA_NO <> 0 AND RTRIM(JYU_NO) = '';
UPDATE D32_SIR_BD SET HTU_NO = (SELECT H.HTU_NO FROM D21_HTU_HD AS H WHERE H.KAISYA_CD = D32_SIR_BD.KAISYA_CD AND H.HDATA_NO = D32_SIR_BD.HDATA_NO) WHERE KAISYA_CD = '0001' AND HDATA_NO <> 0 AND RTRIM(HTU_NO) = '';
UPDATE D32_SIR_BD SET JYU_NO = (SELECT J.JYU_NO FROM D06_JYU_HD AS J WHERE J.KAISYA_CD = D32_SIR_BD.KAISYA_CD AND J.JDATA_NO = D32_SIR_BD.JDATA_NO) WHERE KAISYA_CD = '0001' AND JDATA_NO <> 0 AND RTRIM(JYU_NO) = '';
-- and the receipt history of a purchase order line that a purchase line receives (D31 adds it with the line)
INSERT INTO D23_HTU_NYUUKA (KAISYA_CD, HDATA_NO, HMEI_SEQ, NYUUKA_NO, HTU_NO, SIR_DATA_NO, MEI_SEQ, SIR_SUR, SIR_KIN, INPMAN)
    SELECT B.KAISYA_CD, B.HDATA_NO, B.HMEI_SEQ, 1, B.HTU_NO, B.DATA_NO, B.MEI_SEQ, B.SUR, B.KIN, B.INPMAN FROM D32_SIR_BD AS B
    WHERE B.KAISYA_CD = '0001' AND B.HDATA_NO <> 0 AND NOT EXISTS (SELECT 1 FROM D23_HTU_NYUUKA AS N WHERE N.KAISYA_CD = B.KAISYA_CD AND N.SIR_DATA_NO = B.DATA_NO AND N.MEI_SEQ = B.MEI_SEQ);
UPDATE D32_SIR_BD SET SOUKO_CD = '0001' WHERE KAISYA_CD = '0001' AND RTRIM(SOUKO_CD) = '';
UPDATE D32_SIR_BD SET HIN_SYU_CD = '002' WHERE KAISYA_CD = '0001' AND DATA_NO = 79001;
UPDATE D07_JYU_BD SET HIN_SYU_CD = '002' WHERE KAISYA_CD = '0001' AND JDATA_NO = 79001;
UPDATE D22_HTU_BD SET HIN_SYU_CD = '002' WHERE KAISYA_CD = '0001' AND HDATA_NO = 79001;
-- 受注 lines with their product's unit and line tax, as D11 keeps them on a slip line
UPDATE D07_JYU_BD SET TANI_NM = (SELECT M52.TANI_NM FROM M52_HIN AS M52 WHERE M52.KAISYA_CD = D07_JYU_BD.KAISYA_CD AND M52.HIN_CD = D07_JYU_BD.HIN_CD) WHERE KAISYA_CD = '0001' AND RTRIM(TANI_NM) = '';
UPDATE D07_JYU_BD SET ZEI = ZEIOFF * ZEIRIT / 100 WHERE KAISYA_CD = '0001' AND ZEI = 0;
-- the shipment history (D08) that D11 writes for each sales line made from an order line, and the order
-- line's SYUKKA_FL as D11 sets it (1 sold in full, 2 in part)
INSERT INTO D08_JYU_SYUKKA (KAISYA_CD, JDATA_NO, JMEI_SEQ, SYUKKA_NO, JYU_NO, URI_DATA_NO, MEI_SEQ, URI_SUR, URI_KIN, INPMAN) VALUES
    ('0001', 18001, 1, 1, '     5101', 18101, 1, 2, 10000, '9999'),
    ('0001', 18002, 1, 1, '     5102', 18102, 1, 1, 500, '9999'),
    ('0001', 79001, 1, 1, '     7901', 79001, 1, 6, 600, '9999'),
    ('0001', 79001, 1, 2, '     7901', 79002, 1, 4, 400, '9999'),
    ('0001', 79001, 2, 1, '     7901', 79002, 2, 5, 1500, '9999');
UPDATE D07_JYU_BD SET SYUKKA_FL = CASE WHEN SUR <= (SELECT SUM(S.URI_SUR) FROM D08_JYU_SYUKKA AS S WHERE S.KAISYA_CD = D07_JYU_BD.KAISYA_CD AND S.JDATA_NO = D07_JYU_BD.JDATA_NO AND S.JMEI_SEQ = D07_JYU_BD.JMEI_SEQ) THEN 1 ELSE 2 END
    WHERE KAISYA_CD = '0001' AND EXISTS (SELECT 1 FROM D08_JYU_SYUKKA AS S WHERE S.KAISYA_CD = D07_JYU_BD.KAISYA_CD AND S.JDATA_NO = D07_JYU_BD.JDATA_NO AND S.JMEI_SEQ = D07_JYU_BD.JMEI_SEQ);
-- the slip totals as the slip classes count them from the lines (TOTAL_KIN the sum of ZEIOFF + IKKATUZEI,
-- LINE_CNT the lines)
UPDATE D11_URI_HD SET TOTAL_KIN = (SELECT SUM(B.ZEIOFF + B.IKKATUZEI) FROM D12_URI_BD AS B WHERE B.KAISYA_CD = D11_URI_HD.KAISYA_CD AND B.DATA_NO = D11_URI_HD.DATA_NO),
    LINE_CNT = (SELECT COUNT(*) FROM D12_URI_BD AS B WHERE B.KAISYA_CD = D11_URI_HD.KAISYA_CD AND B.DATA_NO = D11_URI_HD.DATA_NO) WHERE KAISYA_CD = '0001' AND LINE_CNT = 0;
UPDATE D31_SIR_HD SET TOTAL_KIN = (SELECT SUM(B.ZEIOFF + B.IKKATUZEI) FROM D32_SIR_BD AS B WHERE B.KAISYA_CD = D31_SIR_HD.KAISYA_CD AND B.DATA_NO = D31_SIR_HD.DATA_NO),
    LINE_CNT = (SELECT COUNT(*) FROM D32_SIR_BD AS B WHERE B.KAISYA_CD = D31_SIR_HD.KAISYA_CD AND B.DATA_NO = D31_SIR_HD.DATA_NO) WHERE KAISYA_CD = '0001' AND LINE_CNT = 0;
UPDATE D06_JYU_HD SET TOTAL_KIN = (SELECT SUM(B.ZEIOFF + B.IKKATUZEI) FROM D07_JYU_BD AS B WHERE B.KAISYA_CD = D06_JYU_HD.KAISYA_CD AND B.JDATA_NO = D06_JYU_HD.JDATA_NO),
    LINE_CNT = (SELECT COUNT(*) FROM D07_JYU_BD AS B WHERE B.KAISYA_CD = D06_JYU_HD.KAISYA_CD AND B.JDATA_NO = D06_JYU_HD.JDATA_NO) WHERE KAISYA_CD = '0001' AND LINE_CNT = 0;
UPDATE D21_HTU_HD SET TOTAL_KIN = (SELECT SUM(B.ZEIOFF + B.IKKATUZEI) FROM D22_HTU_BD AS B WHERE B.KAISYA_CD = D21_HTU_HD.KAISYA_CD AND B.HDATA_NO = D21_HTU_HD.HDATA_NO),
    LINE_CNT = (SELECT COUNT(*) FROM D22_HTU_BD AS B WHERE B.KAISYA_CD = D21_HTU_HD.KAISYA_CD AND B.HDATA_NO = D21_HTU_HD.HDATA_NO) WHERE KAISYA_CD = '0001' AND LINE_CNT = 0;
-- 修理 (D61): repair 900001 as D61 writes a slip (its kind A10, date, year and month, product name)
UPDATE D61_SYURI SET DENKU_CD = 'A10', DEN_YMD = '20261204', SETL_YMD = '20270331', MON_SIMYMD = '20261231', HIN_NM1 = N'発電機　２ｋＶＡ', INPMAN = '9999' WHERE KAISYA_CD = '0001' AND DATA_NO = 900001;
-- the stock rows that D11 writes for the sales above (the set line of 1101 too), D31 for the purchases 18201 and
-- 79001, and D61 for the repairs (A12: out of the warehouse on the repair's start)
INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF, URI_DATA_NO, MNT_PG_ID, INPMAN) VALUES
    ('0001', '0001', 'A0001', '20261201', '20261202', '5', 1101, '591', '002', 0, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20261110', '20261111', '5', 7001, '510', '002', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0002', '20261110', '20261111', '5', 7001, '510', '002', -2, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0001', '20261112', '20261112', '5', 7002, '520', '001', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0002', '20261120', '20261121', '5', 7003, '510', '001', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20261121', '20261121', '5', 7004, '510', '002', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0001', '20261108', '20261108', '5', 18101, '510', '001', -2, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0002', '20261112', '20261112', '5', 18102, '510', '002', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20250310', '20250310', '5', 23001, '510', '002', -100, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20250320', '20250320', '5', 23002, '510', '002', -50, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20250315', '20250315', '5', 23003, '510', '002', -20, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20250318', '20250318', '5', 23004, '520', '002', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0002', '20261010', '20261010', '5', 24001, '510', '002', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0002', '20261015', '20261015', '5', 24002, '510', '002', -9, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20260605', '20260605', '5', 54001, '510', '002', -100, -12000, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20260620', '20260620', '5', 54002, '510', '002', -50, -8000, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20260610', '20260610', '5', 54003, '510', '002', -50, -4000, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20250610', '20250610', '5', 54004, '510', '002', -100, -15000, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20250520', '20250520', '5', 79001, '510', '002', -6, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20250525', '20250525', '5', 79002, '510', '002', -4, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0002', '20250525', '20250525', '5', 79002, '510', '002', -5, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20261102', '20261102', '5', 80001, '510', '002', -10, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0001', '20261102', '20261102', '5', 80002, '510', '001', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0002', '20261105', '20261105', '5', 80003, '510', '001', -1, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'A0001', '20261106', '20261106', '5', 80004, '510', '002', -5, 0, 0, 'C22', '9999'),
    ('0001', '0001', 'R0001', '20261106', '20261106', '1', 18201, '110', '001', 2, 0, 0, '', '9999'),
    ('0001', '0001', 'A0002', '20250515', '20250515', '1', 79001, '110', '002', 5, 1000, 0, '', '9999'),
    ('0001', '0001', 'R0003', '20261204', '20261204', 'A', 900001, 'A12', '', -1, 0, 0, '', '9999'),
    ('0001', '0001', 'R0002', '20261210', '20261210', 'A', 900002, 'A12', '', -1, 0, 0, '', '9999');
-- the receivables rows (R11) that D11 writes for each sale: per 伝区, tax code and rate, the lines' amounts
-- with the 伝区's URIK_FUGO (伝区 of URIK_FUGO 0 left out)
INSERT INTO R11_URINYUKN (KAISYA_CD, SEQSK_CD, TOKSK_CD, SETL_YMD, MON_SIMYMD, DEN_YMD, JIGYOU_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, KAZEI_CD, ZEIRIT, SIME_TYPE, ZEIOFF, ZEI, IKKATUZEI, KEIJO_FL, MNT_PG_ID, INPMAN)
    SELECT UH.KAISYA_CD, UH.SEQSK_CD, UH.TOKSK_CD, UH.SETL_YMD, UH.MON_SIMYMD, UH.DEN_YMD, UH.JIGYOU_CD, LEFT(UB.DENKU_CD, 1), UH.DATA_NO, UB.DENKU_CD, UB.KAZEI_CD, UB.ZEIRIT, UH.SIME_TYPE,
        SUM(UB.ZEIOFF) * DK.URIK_FUGO, SUM(UB.ZEI) * DK.URIK_FUGO, SUM(UB.IKKATUZEI) * DK.URIK_FUGO, UH.KEIJO_FL, 'C22', UH.INPMAN
    FROM D11_URI_HD AS UH
        INNER JOIN D12_URI_BD AS UB ON (UH.KAISYA_CD = UB.KAISYA_CD AND UH.DATA_NO = UB.DATA_NO)
        INNER JOIN C06_DENKU AS DK ON (UB.KAISYA_CD = DK.KAISYA_CD AND UB.DENKU_CD = DK.DENKU_CD)
    WHERE UH.KAISYA_CD = '0001' AND DK.URIK_FUGO <> 0
    GROUP BY UH.KAISYA_CD, UH.SEQSK_CD, UH.TOKSK_CD, UH.SETL_YMD, UH.MON_SIMYMD, UH.DEN_YMD, UH.JIGYOU_CD, UH.DATA_NO, UB.DENKU_CD, UB.KAZEI_CD, UB.ZEIRIT, UH.SIME_TYPE, DK.URIK_FUGO, UH.KEIJO_FL, UH.INPMAN;
