Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class OrderReferenceForm
    Inherits CommonBaseForm

#Region "外部変数"
#End Region

#Region "内部変数"
#End Region

#Region "イベントの定義"
#End Region

#Region "定数定義"
#End Region

#Region "構造体定義"

#End Region

#Region "列挙体定義"
#End Region

#Region "プロパティの定義"
#End Region

#Region "コンストラクタ"
#End Region

#Region "メソッド"

    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As OrderHeader)

        ' Every column is converted without a DBNull check, so a null in any of them throws.
        ' Strings are trimmed so padded values compare equal to typed ones.
        PO_Struct.KAISYA_CD = CType(PI_dr("KAISYA_CD"), String).Trim
        PO_Struct.HDATA_NO = CInt(PI_dr("HDATA_NO"))
        PO_Struct.HTU_NO = CType(PI_dr("HTU_NO"), String).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CType(PI_dr("JYU_NO"), String).Trim
        PO_Struct.SETL_YMD = CType(PI_dr("SETL_YMD"), String).Trim
        PO_Struct.DEN_YMD = CType(PI_dr("DEN_YMD"), String).Trim
        PO_Struct.SIYO_NITTEI = CType(PI_dr("SIYO_NITTEI"), String).Trim
        PO_Struct.START_YMD = CType(PI_dr("START_YMD"), String).Trim
        PO_Struct.HAIT_YMD = CType(PI_dr("HAIT_YMD"), String).Trim
        PO_Struct.HAIT_TIME = CType(PI_dr("HAIT_TIME"), String).Trim
        PO_Struct.HAIT_KBN = CType(PI_dr("HAIT_KBN"), String).Trim
        PO_Struct.HAIT_KBN_NM = CType(PI_dr("HAIT_KBN_NM"), String).Trim
        PO_Struct.HAIT_JOKEN = CType(PI_dr("HAIT_JOKEN"), String).Trim
        PO_Struct.END_YMD = CType(PI_dr("END_YMD"), String).Trim
        PO_Struct.HENK_TIME = CType(PI_dr("HENK_TIME"), String).Trim
        PO_Struct.HENK_KBN = CType(PI_dr("HENK_KBN"), String).Trim
        PO_Struct.HENK_KBN_NM = CType(PI_dr("HENK_KBN_NM"), String).Trim
        PO_Struct.HENK_JOKEN = CType(PI_dr("HENK_JOKEN"), String).Trim
        PO_Struct.KIKAN = CType(PI_dr("KIKAN"), String).Trim
        PO_Struct.TIKU_CD = CType(PI_dr("TIKU_CD"), String).Trim
        PO_Struct.TIKU_NM = CType(PI_dr("TIKU_NM"), String).Trim
        PO_Struct.SIRSK_CD = CType(PI_dr("SIRSK_CD"), String).Trim
        PO_Struct.GOTANTOU = CType(PI_dr("GOTANTOU"), String).Trim
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), Definitions.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), Definitions.genmTaxProcFl)
        PO_Struct.TAN_CD = CType(PI_dr("TAN_CD"), String).Trim
        PO_Struct.TAN_RM = CType(PI_dr("TAN_RM"), String).Trim
        PO_Struct.BUKA_CD = CType(PI_dr("BUKA_CD"), String).Trim
        PO_Struct.JIGYOU_CD = CType(PI_dr("JIGYOU_CD"), String).Trim
        PO_Struct.JIGYOU_RM = CType(PI_dr("JIGYOU_RM"), String).Trim
        PO_Struct.KENMEI = CType(PI_dr("KENMEI"), String).Trim
        PO_Struct.CHOKUSO_CD = CType(PI_dr("CHOKUSO_CD"), String).Trim
        PO_Struct.CHOKUSO_NM1 = CType(PI_dr("CHOKUSO_NM1"), String).Trim
        PO_Struct.CHOKUSO_NM2 = CType(PI_dr("CHOKUSO_NM2"), String).Trim
        PO_Struct.POST_NO = CType(PI_dr("POST_NO"), String).Trim
        PO_Struct.ADR1 = CType(PI_dr("ADR1"), String).Trim
        PO_Struct.ADR2 = CType(PI_dr("ADR2"), String).Trim
        PO_Struct.TELNO = CType(PI_dr("TELNO"), String).Trim
        PO_Struct.HTU_STATE = CType(PI_dr("HTU_STATE"), Definitions.genmHtuState)
        PO_Struct.TEKI_CD = CType(PI_dr("TEKI_CD"), String).Trim
        PO_Struct.TEKI_NM1 = CType(PI_dr("TEKI_NM1"), String).Trim
        PO_Struct.TEKI_NM2 = CType(PI_dr("TEKI_NM2"), String).Trim
        PO_Struct.MEMO = CType(PI_dr("MEMO"), String).Trim
        PO_Struct.FILE_PATH = CType(PI_dr("FILE_PATH"), String).Trim
        PO_Struct.TORIHIKI_HOU = CType(PI_dr("TORIHIKI_HOU"), String).Trim
        PO_Struct.DENHA_FL = CInt(PI_dr("DENHA_FL"))
        PO_Struct.LOG_FL = CType(PI_dr("LOG_FL"), Definitions.genmLogKbn)
        PO_Struct.MNT_PG_ID = CType(PI_dr("MNT_PG_ID"), String).Trim
        PO_Struct.MNT_PC_NM = CType(PI_dr("MNT_PC_NM"), String).Trim
        ' InvariantInfo keeps the "/" and ":" separators fixed whatever the machine's culture is,
        ' so the text is the same on every PC.
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CType(PI_dr("INPMAN"), String).Trim
        PO_Struct.INPMAN_RM = CType(PI_dr("INPMAN_RM"), String).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        ' Stored as read, with no conversion or trim, unlike the other columns.
        PO_Struct.IMPORT_FL = PI_dr("IMPORT_FL")

        '画面用
        PO_Struct.ZEIOFF_Sum = 0
        ' The screen totals all start at zero here. Rental_Sum through GokeiKin and ZEI_Denpyo are
        ' compared later, so both copies must get their totals filled the same way before
        ' CompareDataList is called.
        PO_Struct.ZEI_Sum = 0
        PO_Struct.IKKATUZEI_Sum = 0
        PO_Struct.ZEI_Denpyo = 0
        PO_Struct.Rental_Sum = 0
        PO_Struct.Hanbai_Sum = 0
        PO_Struct.Other_Sum = 0
        PO_Struct.KIN_Sum = 0
        PO_Struct.GokeiKin = 0
        PO_Struct.Jur_Sum = 0

        ' A fresh list drops any lines from an earlier load. SetToStructBd fills one line but does
        ' not add it to this list.
        PO_Struct.Bd = New List(Of DetailRecord)
        PO_Struct.Bd.Clear()

    End Sub

    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As DetailRecord)

        PO_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_Struct.DENKU_CD = CType(PI_dr("DENKU_CD"), String).Trim
        PO_Struct.DENKU_RM = CType(PI_dr("DENKU_RM"), String).Trim
        PO_Struct.NYUUKA_FL = CType(PI_dr("NYUUKA_FL"), Definitions.genmNyuukaFl)
#Region "データの内容より処理名取得"
        ' A flag outside these three cases leaves NYUUKA_FL_NM as it was, since the structure is
        ' passed ByRef.
        Select Case PO_Struct.NYUUKA_FL
            Case Definitions.genmNyuukaFl.All
                PO_Struct.NYUUKA_FL_NM = "完納"
            Case Definitions.genmNyuukaFl.Itibu
                PO_Struct.NYUUKA_FL_NM = "一部"
            Case Definitions.genmNyuukaFl.Mi
                PO_Struct.NYUUKA_FL_NM = "未納"
        End Select
#End Region
        PO_Struct.HIN_CD = CType(PI_dr("HIN_CD"), String).Trim
        PO_Struct.HIN_NM1 = CType(PI_dr("HIN_NM1"), String).Trim
        PO_Struct.KIKAKU = CType(PI_dr("KIKAKU"), String).Trim
        PO_Struct.SOUKO_CD = CType(PI_dr("SOUKO_CD"), String).Trim
        PO_Struct.SOUKO_RM = CType(PI_dr("SOUKO_RM"), String).Trim
        PO_Struct.HIN_SYU_CD = CType(PI_dr("HIN_SYU_CD"), String).Trim
        PO_Struct.HIN_SYU_RM = CType(PI_dr("HIN_SYU_RM"), String).Trim
        PO_Struct.HIN_SYU_BNR = CType(PI_dr("HIN_SYU_BNR"), Definitions.genmHinSyuBnr)
        PO_Struct.SUR = CDec(PI_dr("SUR"))
        PO_Struct.TANI_NM = CType(PI_dr("TANI_NM"), String).Trim
        PO_Struct.MEI_END_YMD = CType(PI_dr("MEI_END_YMD"), String).Trim
        PO_Struct.KIKAN = CType(PI_dr("KIKAN"), String).Trim
        PO_Struct.TANKA = CDec(PI_dr("TANKA"))
        PO_Struct.KIN = CDec(PI_dr("KIN"))
        PO_Struct.BIKOU = CType(PI_dr("BIKOU"), String).Trim
        PO_Struct.BIKOU2 = CType(PI_dr("BIKOU2"), String).Trim
        PO_Struct.JYU_NO = CType(PI_dr("JYU_NO"), String).Trim
        PO_Struct.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        PO_Struct.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        PO_Struct.KAZEI_CD = CType(PI_dr("KAZEI_CD"), String).Trim
        PO_Struct.KAZEI_RM = CType(PI_dr("KAZEI_RM"), String).Trim

        '画面用
        PO_Struct.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        PO_Struct.ZEI = CDec(PI_dr("ZEI"))
        PO_Struct.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))

        PO_Struct.Hin_TANI_JUR = CDec(PI_dr("Hin_TANI_JUR"))

    End Sub

    '***********************************************************************
    '*  Function   : Integerを返す
    '*  Content    : 2つのデータが一致するかチェックする
    '*  Argument   : [IN] PI_OneHd1 'データ
    '*             : [IN] PI_OneHd2 'データ
    '*             : [OUT] PO_ErrMsg 'エラーメッセージ
    '*  Result     :  0 = データが一致
    '                -255 = システムエラー
    '*             : 
    '*  Caution    : なし
    '*
    '*
    '***********************************************************************
    Private Function CompareDataList(ByRef PI_OneHd1 As OrderHeader, ByRef PI_OneHd2 As OrderHeader, ByRef PO_ErrMsg As String) As Integer
        ' Return codes: 0 when every compared field matches, -255 on an exception, and 50 when any
        ' difference is found, because each Exit Try skips the line that sets 0.
        Dim lngRet As Integer = 50
        Dim lngI As Integer

        Try

            ' Fields not checked below, such as KAISYA_CD, HDATA_NO, the MNT_ stamps, INPMAN and
            ' CNTER, never count as a change. Neither do the names like HAIT_KBN_NM.
            PO_ErrMsg = ""
            '変更チェック
            If PI_OneHd1.DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
            If PI_OneHd1.SIYO_NITTEI <> PI_OneHd2.SIYO_NITTEI Then Exit Try
            If PI_OneHd1.START_YMD <> PI_OneHd2.START_YMD Then Exit Try
            If PI_OneHd1.HAIT_YMD <> PI_OneHd2.HAIT_YMD Then Exit Try
            If PI_OneHd1.HAIT_TIME <> PI_OneHd2.HAIT_TIME Then Exit Try
            If PI_OneHd1.HAIT_KBN <> PI_OneHd2.HAIT_KBN Then Exit Try
            If PI_OneHd1.HAIT_JOKEN <> PI_OneHd2.HAIT_JOKEN Then Exit Try
            If PI_OneHd1.END_YMD <> PI_OneHd2.END_YMD Then Exit Try
            If PI_OneHd1.HENK_TIME <> PI_OneHd2.HENK_TIME Then Exit Try
            If PI_OneHd1.HENK_KBN <> PI_OneHd2.HENK_KBN Then Exit Try
            If PI_OneHd1.KIKAN <> PI_OneHd2.KIKAN Then Exit Try
            If PI_OneHd1.TIKU_CD <> PI_OneHd2.TIKU_CD Then Exit Try
            If PI_OneHd1.GOTANTOU <> PI_OneHd2.GOTANTOU Then Exit Try
            If PI_OneHd1.GENKAKE_FL <> PI_OneHd2.GENKAKE_FL Then Exit Try
            If PI_OneHd1.TAX_PROC_FL <> PI_OneHd2.TAX_PROC_FL Then Exit Try
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try

            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try

            If PI_OneHd1.KENMEI <> PI_OneHd2.KENMEI Then Exit Try
            If PI_OneHd1.CHOKUSO_CD <> PI_OneHd2.CHOKUSO_CD Then Exit Try
            If PI_OneHd1.CHOKUSO_NM1 <> PI_OneHd2.CHOKUSO_NM1 Then Exit Try
            If PI_OneHd1.CHOKUSO_NM2 <> PI_OneHd2.CHOKUSO_NM2 Then Exit Try
            If PI_OneHd1.POST_NO <> PI_OneHd2.POST_NO Then Exit Try
            If PI_OneHd1.ADR1 <> PI_OneHd2.ADR1 Then Exit Try
            If PI_OneHd1.ADR2 <> PI_OneHd2.ADR2 Then Exit Try
            If PI_OneHd1.TELNO <> PI_OneHd2.TELNO Then Exit Try
            If PI_OneHd1.HTU_STATE <> PI_OneHd2.HTU_STATE Then Exit Try
            If PI_OneHd1.TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
            If PI_OneHd1.TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Exit Try
            If PI_OneHd1.TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Exit Try
            If PI_OneHd1.MEMO <> PI_OneHd2.MEMO Then Exit Try
            If PI_OneHd1.FILE_PATH <> PI_OneHd2.FILE_PATH Then Exit Try
            If PI_OneHd1.TORIHIKI_HOU <> PI_OneHd2.TORIHIKI_HOU Then Exit Try
            If PI_OneHd1.Rental_Sum <> PI_OneHd2.Rental_Sum Then Exit Try
            If PI_OneHd1.Hanbai_Sum <> PI_OneHd2.Hanbai_Sum Then Exit Try
            If PI_OneHd1.Other_Sum <> PI_OneHd2.Other_Sum Then Exit Try
            If PI_OneHd1.KIN_Sum <> PI_OneHd2.KIN_Sum Then Exit Try
            If PI_OneHd1.ZEI_Denpyo <> PI_OneHd2.ZEI_Denpyo Then Exit Try
            If PI_OneHd1.GokeiKin <> PI_OneHd2.GokeiKin Then Exit Try
            '上記で、空白、０は区別がつかない

            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then Exit Try
            If PI_OneHd1.IMPORT_FL <> PI_OneHd2.IMPORT_FL Then Exit Try

            ' Only the fields listed here are compared. Display names such as DENKU_RM and
            ' SOUKO_RM, and the tax amounts, are not.
            For lngI = 0 To PI_OneHd1.Bd.Count - 1
                If PI_OneHd1.Bd(lngI).LINE_NO <> PI_OneHd2.Bd(lngI).LINE_NO Then Exit Try
                If PI_OneHd1.Bd(lngI).DENKU_CD <> PI_OneHd2.Bd(lngI).DENKU_CD Then Exit Try
                If PI_OneHd1.Bd(lngI).NYUUKA_FL <> PI_OneHd2.Bd(lngI).NYUUKA_FL Then Exit Try
                If PI_OneHd1.Bd(lngI).HIN_CD <> PI_OneHd2.Bd(lngI).HIN_CD Then Exit Try
                If PI_OneHd1.Bd(lngI).HIN_NM1 <> PI_OneHd2.Bd(lngI).HIN_NM1 Then Exit Try
                If PI_OneHd1.Bd(lngI).KIKAKU <> PI_OneHd2.Bd(lngI).KIKAKU Then Exit Try
                If PI_OneHd1.Bd(lngI).SOUKO_CD <> PI_OneHd2.Bd(lngI).SOUKO_CD Then Exit Try
                If PI_OneHd1.Bd(lngI).HIN_SYU_CD <> PI_OneHd2.Bd(lngI).HIN_SYU_CD Then Exit Try
                If PI_OneHd1.Bd(lngI).SUR <> PI_OneHd2.Bd(lngI).SUR Then Exit Try
                If PI_OneHd1.Bd(lngI).TANI_NM <> PI_OneHd2.Bd(lngI).TANI_NM Then Exit Try
                If PI_OneHd1.Bd(lngI).MEI_END_YMD <> PI_OneHd2.Bd(lngI).MEI_END_YMD Then Exit Try
                If PI_OneHd1.Bd(lngI).KIKAN <> PI_OneHd2.Bd(lngI).KIKAN Then Exit Try
                If PI_OneHd1.Bd(lngI).TANKA <> PI_OneHd2.Bd(lngI).TANKA Then Exit Try
                If PI_OneHd1.Bd(lngI).KIN <> PI_OneHd2.Bd(lngI).KIN Then Exit Try
                If PI_OneHd1.Bd(lngI).BIKOU <> PI_OneHd2.Bd(lngI).BIKOU Then Exit Try
                If PI_OneHd1.Bd(lngI).BIKOU2 <> PI_OneHd2.Bd(lngI).BIKOU2 Then Exit Try
                If PI_OneHd1.Bd(lngI).JYU_NO <> PI_OneHd2.Bd(lngI).JYU_NO Then Exit Try
                If PI_OneHd1.Bd(lngI).JLINE_NO <> PI_OneHd2.Bd(lngI).JLINE_NO Then Exit Try
                If PI_OneHd1.Bd(lngI).CHECK_MK <> PI_OneHd2.Bd(lngI).CHECK_MK Then Exit Try
                If PI_OneHd1.Bd(lngI).KAZEI_CD <> PI_OneHd2.Bd(lngI).KAZEI_CD Then Exit Try
            Next lngI

            lngRet = 0

            '*************************************

        Catch ex As Exception
            ' A new StackTrace taken here has this method as frame 0, so the message always names
            ' CompareDataList, not the code that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
            lngRet = -255
        End Try

        Return lngRet

    End Function

    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        '引数チェック
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label
            ' Only a numeric value below zero turns red. Nothing, text or an empty value gives
            ' black and an empty label.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            .Text = ""
            If IsNumeric(PI_Value) Then
                ' The label is matched by Name, so only lblJurSum uses the decimal format from
                ' gstrFmtJurSyosuDisp.
                If PI_Label.Name = Me.lblJurSum.Name Then
                    .Text = Format(CDec(PI_Value), AppColors.gstrFmtJurSyosuDisp)
                Else
                    ' Other amounts show as whole numbers with thousands separators, for example
                    ' 1234567 shows as "1,234,567".
                    .Text = Format(CDec(PI_Value), "#,##0")
                End If
            End If
        End With
    End Sub

    '***********************************************************************
    ' Function   : None
    ' Content    : 税区分ラベルテキスト表示
    ' Argument   :   [IN] PI_GenkakeFl
    '               [IN] PI_TaxProcFl
    ' Result     : None
    ' Caution    : None
    '
    '***********************************************************************
    Private Sub SetZeiKbnText(ByVal PI_GenkakeFl As Definitions.genmGenKakeFl, ByVal PI_TaxProcFl As Definitions.genmTaxProcFl)

        Dim strText As String = ""

        ' An unknown payment flag puts spaces in place of the name, so the "－" separator and the
        ' tax part still follow.
        Select Case PI_GenkakeFl
            Case Definitions.genmGenKakeFl.Kake
                strText = "掛仕入"
            Case Definitions.genmGenKakeFl.Cash
                strText = "現金仕"
            Case Definitions.genmGenKakeFl.Mae
                strText = "前払仕"
            Case Else
                strText = "      "
        End Select

        strText &= "－"

        ' Any tax flag not listed, including an unset one, shows the non-taxable text.
        Select Case PI_TaxProcFl
            Case Definitions.genmTaxProcFl.SeiqSoto
                strText &= "支払時－外税"
            Case Definitions.genmTaxProcFl.DenSoto
                strText &= "伝票毎－外税"
            Case Definitions.genmTaxProcFl.DenUti
                strText &= "伝票毎－内税"
            Case Definitions.genmTaxProcFl.DenMeisaiSoto
                strText &= "明細毎－外税"
            Case Else
                strText &= "不課税"
        End Select

        ' Shown as payment method, then "－", then timing and tax type. For example, Kake with
        ' DenSoto gives "掛仕入－伝票毎－外税".
        TaxKindLabel.Text = strText

    End Sub

#End Region

End Class
