Option Strict On
Option Explicit On

Imports System.IO
Imports System.Text

''' <summary>
''' The import keeps its state in module fields shared by every call. m_existMyRec carries the
''' insert-or-update decision from CheckDataLine to Kousin for the same line.
''' </summary>
Module MDL_F01_Sirsk
    ''' <summary>
    ''' Program ID under which FK01_GetKengen looks up the logged-in user's rights. The import is
    ''' allowed or refused by the rights granted to this master's screen.
    ''' </summary>
    Const C_PG_ID As String = "M42"

    ''' <summary>
    ''' This is created in GetMasterList_NeedAlways and must exist before CheckDataLine locks or
    ''' reads any supplier.
    ''' </summary>
    Dim m_clsSirsk As CLS_M42_Sirsk
    ''' <summary>
    ''' m_clsJigyou, m_clsKoza, m_clsTiku and m_clsToksk are created by GetOtherMaster only when
    ''' their column is among the selected IDs, so they stay Nothing for an import that does not use
    ''' them. m_clsKaisyu, m_clsTanto and m_clsSirskBnr are created on every import by
    ''' GetMasterList_NeedAlways.
    ''' </summary>
    Dim m_clsJigyou As CLS_M20_Jigyou
    Dim m_clsKaisyu As CLS_M23_Kaisyu
    Dim m_clsKoza As CLS_M24_Koza
    Dim m_clsTiku As CLS_M27_Tiku
    Dim m_clsTanto As CLS_M29_Tanto
    Dim m_clsToksk As CLS_M32_Toksk
    Dim m_clsSirskBnr As CLS_M41_SirskBnr

    ''' <summary>
    ''' This is set for each line by the SIRSK_CD case and read at the end of CheckDataLine and in
    ''' Kousin.
    ''' </summary>
    Dim m_existMyRec As Boolean
    ''' <summary>
    ''' This and the flag below are set by GetOtherMaster. They tell the SIRSK_NM1 case whether the
    ''' short name and 弥生補助 columns are supplied by the file.
    ''' </summary>
    Dim m_existIdRm As Boolean
    Dim m_existIdYayoiHjo As Boolean

#Region "PrivateDec"
    'マスタ内容保持用
    Dim m_lstJigyou As List(Of CLS_M20_Jigyou.gtypJigyou) = New List(Of CLS_M20_Jigyou.gtypJigyou)
    ''' <summary>
    ''' Filled on every import by GetMasterList_NeedAlways. It supplies m_defaultKaisyuCd and is the
    ''' lookup table for both the KAISYU_CD1 and KAISYU_CD_TUDO columns.
    ''' </summary>
    Dim m_lstKaisyu As List(Of CLS_M23_Kaisyu.gtypKaisyu) = New List(Of CLS_M23_Kaisyu.gtypKaisyu)
    Dim m_lstKoza As List(Of CLS_M24_Koza.gtypKoza) = New List(Of CLS_M24_Koza.gtypKoza)
    ''' <summary>
    ''' Region codes are held in the shared code-and-name type. The list is filled only when TIKU_CD
    ''' is selected, and CheckDataLine reads it only in the TIKU_CD case, so it is never searched
    ''' for an import that did not load it.
    ''' </summary>
    Dim m_lstTiku As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
    ''' <summary>
    ''' Filled on every import. A value in the EIG_TNT_CD column must equal one of its trimmed
    ''' codes.
    ''' </summary>
    Dim m_lstTanto As List(Of CLS_M29_Tanto.gtypTanto) = New List(Of CLS_M29_Tanto.gtypTanto)
    ''' <summary>
    ''' Filled on every import. An empty result stops the import before any line is read, and the
    ''' SIRSK_BNR_CD column is checked against it.
    ''' </summary>
    Dim m_lstSirskBnr As List(Of MstDef.gtypBnr) = New List(Of MstDef.gtypBnr)
    ''' <summary>
    ''' Filled only when SOUSAI_TOKSK_CD is selected, and read only to check that column.
    ''' </summary>
    Dim m_lstToksk As List(Of CLS_M32_Toksk.gtypToksk) = New List(Of CLS_M32_Toksk.gtypToksk)

    ''' <summary>
    ''' Cleared and chosen again by each call to GetMasterList_NeedAlways. CheckDataLine copies it
    ''' into KAISYU_CD1 and KAISYU_CD_TUDO at the start of every line, so a new supplier gets it
    ''' whenever those columns are not in the file.
    ''' </summary>
    Dim m_defaultKaisyuCd As String = ""        '回収・決済方法が１つしかない場合、そのコードいれる

    'インポート項目ID対応順     ※0始まりであることに注意
    Private Enum MyId
        ''' <summary>
        ''' The numeric value of each member is what m_arrID entries and ListViewItem.Tag carry, so
        ''' moving or inserting a member changes which field a given number stands for. ListEnd must
        ''' stay last because SetListSirskItem loops up to it, and SIRSK_KBN1 to SIRSK_KBN5 must
        ''' stay adjacent for its range Case.
        ''' </summary>
        SIRSK_CD
        SIRSK_KM
        SIRSK_NM1
        SIRSK_NM2
        KEISYO_NM
        SIRSK_RM
        ''' <summary>
        ''' YAYOI_HJO, BUGYO_TORISK, BUGYO_HJO and DAIJIN_HJO each belong to one accounting software
        ''' setting, and SetListSirskItem offers each one only when gunyKAIKEI_SOFT names that
        ''' setting.
        ''' </summary>
        YAYOI_HJO
        BUGYO_TORISK
        BUGYO_HJO
        DAIJIN_HJO
        TIKU_CD
        POST_NO
        ADR1
        ADR2
        TELNO
        FAXNO
        MAIL
        URL
        SIME_TYPE
        KAISYU_CD_TUDO
        SIME_YMD1
        KAISYU_CD1
        GENKAKE_FL
        TESUURYO_FL
        TEGATA_SITE
        CHU_PRN_FL
        SIRSK_SYUBETU
        SIRSK_KBN1
        SIRSK_KBN2
        SIRSK_KBN3
        SIRSK_KBN4
        SIRSK_KBN5
        KNG_HSU_FL
        JIGYOU_CD
        EIG_TNT_CD
        SIRSK_BNR_CD
        SIHSK_CD
        TKA_SYURUI
        TKA_KAKE_RATE
        TKA_SYURUI_RENT
        TKA_KAKE_RATE_RENT
        TAX_PROC_FL
        TAX_HSU_FL
        KOZA_CD
        SOUSAI_TOKSK_CD
        BIKOU
        BIKOU2
        BIKOU3
        SIYO_KBN
        ''' <summary>
        ''' FB_FL through FB_FURI_HOU_FL are offered by SetListSirskItem only when
        ''' gunyMIHARAI_OPTION is Ari.
        ''' </summary>
        FB_FL
        FB_BANK_CD
        FB_BANK_NM
        FB_BANK_KN
        FB_SITEN_CD
        FB_SITEN_NM
        FB_SITEN_KN
        FB_KOZA_NO
        FB_KOZA_SYU
        FB_KOZA_KN
        FB_TAKO_FL
        FB_TESURYO_FL
        FB_TESURYO
        FB_FURI_HOU_FL
        ''' <summary>
        ''' This is an end marker only, never an importable column.
        ''' </summary>
        ListEnd
    End Enum

#End Region

#Region "インポート処理"
    ''' <summary>
    ''' Imports every line from PI_IdLineNo onward and returns 0 on success, otherwise -255. The
    ''' message is empty when the user declined a duplicate prompt. m_insCnt and m_updCnt count the
    ''' inserts and updates.
    ''' </summary>
    Public Function Import_Sirsk(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Rtn becomes 0 only after the commit. Every Exit Try before that point leaves it at -255,
        ' and the Finally block uses that value to decide whether to roll back.
        Dim Rtn As Integer = -255
        Dim Rtn_Func As Integer
        ' This is True from a successful BeginTrans until Commit returns. A failure before
        ' BeginTrans leaves it False, so the Finally block never rolls back a transaction that
        ' this call did not open.
        Dim bolTran As Boolean = False

        Try
            PO_ErrMsg = ""
            ' Both counters are zeroed here and raised by Kousin for each written line. After a
            ' failed import they still hold the number of lines written before the rollback.
            m_insCnt = 0
            m_updCnt = 0

            '権限チェック
            Dim NowKengen As Integer
            ' NowKengen receives the rights for C_PG_ID and the login user gstrInpMan. A negative
            ' return stops here with the message that FK01_GetKengen wrote.
            Rtn_Func = FK01_GetKengen(C_PG_ID, gstrInpMan, NowKengen, PO_ErrMsg)
            If Rtn_Func < 0 Then Exit Try
            ' Both rights are required because any line may insert or update.
            If FK01_Kengen_CanAdd(NowKengen) = False Or FK01_Kengen_CanEdit(NowKengen) = False Then
                PO_ErrMsg = "仕入先登録の追加、変更権限がありません"
                Exit Try
            End If

            ' Only an empty path is caught here. A path to a file that does not exist or cannot be
            ' opened makes ReadAllLines throw, and the Catch below turns that into the message.
            If PI_FilePath = "" Then
                PO_ErrMsg = "仕入先マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            m_frmSyori.SetBarValue(1, 0, 0)     'ステータスメッセージのみ表示
            Dim arrLine() As String
            ' A value of 0 means Shift_JIS and any other value UTF-8. The whole file is read
            ' before the transaction starts, so a read error changes nothing in the database.
            If m_txtCharactorCode = 0 Then
                ' ReadAllLines splits on CR, LF or CR LF and drops a trailing line break, so a
                ' final newline yields no extra empty entry. A byte order mark in the file takes
                ' precedence over the encoding chosen here.
                arrLine = System.IO.File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(932))      'シフトJIS
            Else
                arrLine = System.IO.File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(65001))     'UTF-8
            End If
            m_frmSyori.CountUp(0)
            ' This lets the progress form handle a click on cancel, which is polled right after.
            System.Windows.Forms.Application.DoEvents() '処理を譲る 
            ' A cancel at this point leaves before the master lists are loaded and before any
            ' transaction exists.
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '前処理(マスタデータ取得)
            Rtn_Func = GetMasterList_NeedAlways(PO_ErrMsg)
            ' No transaction is open yet, so a failure while loading masters needs no rollback.
            ' Its message is passed on unchanged, without a line number.
            If Rtn_Func <> 0 Then Exit Try

            'その他項目マスタデータ取得
            Rtn_Func = GetOtherMaster(PO_ErrMsg)
            ' GetOtherMaster reads m_arrID, so the selected column IDs must already be set when
            ' Import_Sirsk is called. It also sets m_existIdRm and m_existIdYayoiHjo, which every
            ' line depends on.
            If Rtn_Func <> 0 Then Exit Try

            ' From here the bar is sized by the number of lines in the file, header lines
            ' included.
            m_frmSyori.SetBarValue(arrLine.Length, 0, 0)

            ' Every data line runs in this one transaction. A failing line, a refused duplicate
            ' prompt, a cancel or an exception rolls back all lines written before it, so either
            ' the whole file is applied or nothing is.
            If gcnnMain.BeginTrans() <> 0 Then
                ' A non-zero return from BeginTrans is a failure. bolTran is still False here, so
                ' Finally does not roll back.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bolTran = True

            ' PI_IdLineNo is the 0-based index of the first data line, so 1 skips one header line.
            ' If it is at or past the end of the file, no line is processed and the empty
            ' transaction is committed with a return of 0.
            For i As Integer = PI_IdLineNo To arrLine.Length - 1

                '１データレコードのチェック
                Dim typSirsk As CLS_M42_Sirsk.gtypSirsk = New CLS_M42_Sirsk.gtypSirsk
                ' A fresh structure is created for each line so nothing from the previous supplier
                ' carries over. CheckDataLine either fills it from defaults and file values, or
                ' replaces it with the stored record and then applies the file values on top.
                Rtn_Func = CheckDataLine(i, arrLine(i), typSirsk, PO_ErrMsg)
                ' Any non-zero result ends the loop. Both -255 and -100 leave this method's Rtn at
                ' -255, so the Finally block rolls back every line written so far.
                If Rtn_Func <> 0 Then
                    '-100は警告として表示、-1等で処理中断
                    If Rtn_Func <> -100 Then
                        ' -100 arrives with an empty message after the user answered No to a
                        ' duplicate prompt, so no line prefix is added. The import still stops and
                        ' rolls back. Error line numbers are 1-based: index 1 is reported as 2行目.
                        PO_ErrMsg = CType(i + 1, String) & "行目" & vbCrLf & PO_ErrMsg
                    End If
                    Exit Try
                End If

                '詳細登録前チェック(登録はできるが警告メッセージを表示するケースに対応)
                Dim lstErr As List(Of MstDef.gtypMstErrCheck) = m_clsSirsk.FncErrCheck(typSirsk, PO_ErrMsg)

                ' FncErrCheck returns findings for the completed structure. Any entry stops the
                ' whole import, and the message built here replaces whatever FncErrCheck left in
                ' PO_ErrMsg. With two findings the text is the line number, the fixed heading, and
                ' then each finding on its own line after a bullet.
                If lstErr.Count <> 0 Then       '警告先行表示
                    PO_ErrMsg = CType(i + 1, String) & "行目" & vbCrLf & "登録前チェックでエラー"
                    For iErr As Integer = 0 To lstErr.Count - 1
                        PO_ErrMsg &= vbCrLf & "・" & lstErr(iErr).ErrMsg
                    Next
                    Exit Try
                End If

                '１レコード更新
                Rtn_Func = Kousin(typSirsk, PO_ErrMsg)
                ' Kousin inserts or updates according to the m_existMyRec value set by the
                ' CheckDataLine call just made for this same line. Its failure message gets the
                ' same 1-based line prefix.
                If Rtn_Func <> 0 Then
                    PO_ErrMsg = CType(i + 1, String) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                'ｶｳﾝﾄｱｯﾌﾟ
                m_frmSyori.CountUp(3)
                ' Cancel is polled after the line is written, so a cancel rolls back this line
                ' together with all earlier ones.
                System.Windows.Forms.Application.DoEvents() '処理を譲る 
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            '201103_コミットしてなかったバグ修正
            gcnnMain.Commit()
            ' Clearing the flag after Commit keeps the Finally block from rolling back a
            ' transaction that is already committed.
            bolTran = False

            Rtn = 0
        Catch ex As Exception
            ' Frame 0 is the method running this Catch, so the report names the method that caught
            ' the exception, not the one that threw it.
            Dim st As StackFrame = New StackTrace().GetFrame(0)     '直近のスタックフレーム取得
            ' The message is laid out as the exception text, a blank line, the type that the
            ' method was reflected from, and then the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod().ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        Finally
            ' A rollback happens only when the import did not succeed and a transaction is still
            ' open.
            If Rtn <> 0 And bolTran = True Then
                ' This runs on every failure path after BeginTrans succeeded, including an
                ' exception thrown inside the loop, so no partly imported file is committed.
                gcnnMain.RollBack()
                bolTran = False
            End If
        End Try

        Return Rtn
    End Function

    ''' <summary>
    ''' データレコード登録前に必要なマスタデータを取得する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when all three master lists are loaded and non-empty and m_defaultKaisyuCd is
        ' set. Otherwise it returns -255 with PO_ErrMsg filled. It runs before the transaction
        ' starts.
        Dim Rtn As Integer = -255
        Dim Rtn_Func As Integer

        Try
            PO_ErrMsg = ""
            'ステータスメッセージ可変に変更して表示
            m_frmSyori.SetBarValue(3, 0, 0)

            ' The supplier class is created on gcnnMain, the connection on which Import_Sirsk
            ' later opens its transaction. This one instance is reused for every line's lock,
            ' read, checks and write.
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
            '始めにカウントアップしておく(初期化による待ちに対応)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents() '処理を譲る 
            ' Each load is followed by a progress step and a cancel poll, so the user can stop the
            ' import between master loads.
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            Rtn_Func = m_clsKaisyu.GetKaisyu(m_lstKaisyu, PO_ErrMsg, "", 0)
            ' A negative return is a load error, and GetKaisyu has already set its message.
            If Rtn_Func < 0 Then Exit Try
            ' A return of 15 means the master has no entries, which blocks the import before any
            ' line is read.
            If Rtn_Func = 15 Then
                PO_ErrMsg = "回収方法が１つも登録されていないので仕入先登録はできません"
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents() '処理を譲る 
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsTanto = New CLS_M29_Tanto(gcnnMain)
            Rtn_Func = m_clsTanto.GetTanto(m_lstTanto, PO_ErrMsg)
            ' Same pattern as for the payment methods. A negative return is an error, and 15 means
            ' no staff member is registered, so the import is refused.
            If Rtn_Func < 0 Then Exit Try
            If Rtn_Func = 15 Then
                PO_ErrMsg = "担当者が１つも登録されていないので仕入先登録はできません"
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents() '処理を譲る 
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsSirskBnr = New CLS_M41_SirskBnr(gcnnMain)
            Rtn_Func = m_clsSirskBnr.GetSirskBnr(m_lstSirskBnr, PO_ErrMsg)
            ' An empty supplier classification master blocks the import even when the SIRSK_BNR_CD
            ' column is not selected.
            If Rtn_Func < 0 Then Exit Try
            If Rtn_Func = 15 Then
                PO_ErrMsg = "仕入先分類が１つも登録されていないので商品登録はできません"
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents() '処理を譲る 
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '１つしかない場合はそのコードをm_defaultKaisyuCdに格納しておく
            Dim bolFind As Boolean = False
            ' Cleared first, so a code chosen during an earlier import is never reused.
            m_defaultKaisyuCd = ""
            For i As Integer = 0 To m_lstKaisyu.Count - 1
                If m_lstKaisyu(i).KAISYU_CD.Trim = m_defaultKaisyuCd Then
                    bolFind = True
                    Exit For
                End If
            Next
            ' m_lstKaisyu(0) is reached only after the return-15 check above has turned away an
            ' empty list.
            If bolFind = False Then
                ' The first entry is taken in the order GetKaisyu returned.
                m_defaultKaisyuCd = m_lstKaisyu(0).KAISYU_CD.Trim
            End If

            Rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     '直近のスタックフレーム取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod().ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        End Try
        Return Rtn
    End Function

    ''' <summary>
    ''' その他項目にマスタ設定がされている場合、使用するマスタデータを取得する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 after scanning all selected IDs. It returns -255 when a master load fails or
        ' throws, with the message from that load.
        Dim Rtn As Integer = -255

        Try
            PO_ErrMsg = ""
            ' Both flags are reset before the scan so that the column choice of a previous import
            ' does not leak into this one.
            m_existIdRm = False
            m_existIdYayoiHjo = False
            ' One pass over the selected column IDs sets the two flags and loads only the masters
            ' that the selected columns need. For example, with TIKU_CD and KOZA_CD selected, only
            ' the region and account masters are read.
            For i As Integer = 0 To m_arrID.Count - 1
                If m_arrID(i) = MyId.SIRSK_RM Then m_existIdRm = True
                If m_arrID(i) = MyId.YAYOI_HJO Then m_existIdYayoiHjo = True
                ' IDs not listed here need no extra master. Their values are free text or enum
                ' digits, are checked against the lists that GetMasterList_NeedAlways always
                ' loads, or are checked by a search of their own.
                Select Case m_arrID(i)
                    Case MyId.TIKU_CD
                        m_clsTiku = New CLS_M27_Tiku(gcnnMain)
                        ' A negative return stops the scan with Rtn at -255, and Import_Sirsk then
                        ' aborts before opening the transaction.
                        If m_clsTiku.GetTiku(m_lstTiku, PO_ErrMsg) < 0 Then Exit Try
                    Case MyId.JIGYOU_CD
                        m_clsJigyou = New CLS_M20_Jigyou(gcnnMain)
                        If m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg) < 0 Then Exit Try
                    Case MyId.KOZA_CD
                        m_clsKoza = New CLS_M24_Koza(gcnnMain)
                        If m_clsKoza.GetKoza(m_lstKoza, PO_ErrMsg) < 0 Then Exit Try
                    Case MyId.SOUSAI_TOKSK_CD
                        m_clsToksk = New CLS_M32_Toksk(gcnnMain)
                        If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < 0 Then Exit Try
                End Select
            Next

            Rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     '直近のスタックフレーム取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod().ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        End Try
        Return Rtn
    End Function

    ''' <summary>
    ''' データレコード1行をチェック
    ''' </summary>
    ''' <param name="PI_LineNo">行数</param>
    ''' <param name="PI_Line">レコード文字列</param>
    ''' <param name="PO_Struct">データレコードParseしたstructure格納用</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function CheckDataLine(ByVal PI_LineNo As Integer, ByVal PI_Line As String, ByRef PO_Struct As CLS_M42_Sirsk.gtypSirsk, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when every selected field passes and the structure is complete. It returns
        ' -100 when the user refuses a duplicate prompt, and -255 for any other failure with
        ' PO_ErrMsg set. PI_LineNo is the 0-based index and is used only in the prompts.
        Dim Rtn As Integer = -255
        Dim Rtn_Func As Integer
        Dim errFieldName As String          'エラー表示用項目名
        Dim arrData() As String     '１行split後
        Dim strData As String       '１行split後を１項目チェックする用
        Dim bolExist As Boolean
        ' This encoding is used only for byte counts. GetByteCount equal to Length means every
        ' character took one byte: 'AB1' is 3 bytes for 3 characters and passes, while a
        ' full-width Ａ is 2 bytes for 1 character and fails. Half-width katakana are single bytes
        ' and pass, and so does a character that Shift_JIS cannot encode, because it counts as its
        ' one-byte replacement.
        Dim sjisEnc As Encoding = Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""
            'まず初期化
            PO_Struct.Initialize(False)
            PO_Struct.Initialize(True)   '必須項目

            ' This placeholder marks a name that has not been given. The SIRSK_NM1 case treats it
            ' as replaceable.
            PO_Struct.NM1 = "(名称なし)"     '名称が無ければ「(名称なし)」で登録
            '名称略も同じ　常にこの文字列が入る(更新でこの文字列のままの場合は更新しない)
            PO_Struct.RM = "(名称なし)"

            'デフォルト値を初期入力
            PO_Struct.KAISYU_CD1 = m_defaultKaisyuCd
            ' These defaults serve a new supplier. For an existing supplier the SIRSK_CD case
            ' replaces the whole structure with the stored record, which drops these defaults and
            ' the name placeholders. Any column read before SIRSK_CD is dropped the same way, so
            ' SIRSK_CD has to come first in m_arrID.
            PO_Struct.KAISYU_CD_TUDO = m_defaultKaisyuCd
            PO_Struct.EIG_TNT_CD = gstrInpMan

            'タブ区切りかカンマ区切りか
            arrData = Nothing
            ' Splitting ignores quotes. A separator inside a quoted value still starts a new
            ' field; only one outer quote on each side of a field is removed later.
            If m_txtSeparator = 0 Then
                ' CType of the one-character string vbTab gives the tab character. Split keeps
                ' empty entries, so two separators in a row give an empty field at that position.
                arrData = PI_Line.Split(CType(vbTab, Char))
            Else
                arrData = PI_Line.Split(","c)
            End If

            ' Fields beyond the selected columns are ignored, and fewer fields is an error. A
            ' blank line splits into one empty field, so it fails whenever two or more columns are
            ' selected.
            If arrData.Length < m_arrID.Count Then
                ' The message has no column number; Import_Sirsk adds only the line number.
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            ' Field i is read as column m_arrID(i). The order of selected IDs is therefore the
            ' column order of the file.
            For i As Integer = 0 To m_arrID.Count - 1
                ' The field is trimmed before the quotes are removed, so spaces outside the quotes
                ' disappear while spaces inside them stay. A field of "␣abc␣" inside quotes
                ' becomes ␣abc␣, not abc.
                arrData(i) = arrData(i).Trim
                strData = arrData(i).Trim
                '先頭末尾のダブルクォート外す
                If strData <> "" Then
                    ' Each side is checked separately. A lone quote character becomes empty after
                    ' the first strip, and the AndAlso guard then skips the second test. A doubled
                    ' quote inside the value is left as two characters.
                    If strData.Substring(0, 1) = """" Then
                        strData = strData.Substring(1)
                    End If
                    If strData <> "" AndAlso strData.Substring(strData.Length - 1, 1) = """" Then
                        strData = strData.Substring(0, strData.Length - 1)
                    End If
                End If
                ' Each m_arrID entry is cast to MyId, so an entry whose number has no member
                ' reaches Case Else.
                Select Case CType(m_arrID(i), MyId)
                    Case MyId.SIRSK_CD
                        ' Column numbers in messages are 1-based, so field index 0 is reported as
                        ' 1列目.
                        errFieldName = "仕入先コード (" & CType(i + 1, String) & "列目) "
                        If strData = "" Then
                            PO_ErrMsg = errFieldName & "が指定されていません"
                            Exit Try
                        End If
                        '半角用(↓で怪しい文字が入ってないかチェックもしている)
                        If sjisEnc.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = errFieldName & "に全角文字が入っています     値 = " & strData
                            Exit Try
                        End If
                        'Com05_ChangeFileUseStr(strData　シングルコーテーションを全角へ変換)の前段
                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errFieldName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strData
                            Exit Try
                        End If
                        ' The symbols are joined with non-short-circuit Or, so every IndexOf runs,
                        ' and one hit anywhere rejects the code. Characters such as + - $ % \ , .
                        ' are not rejected here and are left to the next check.
                        If strData.IndexOf("*") >= 0 Or
                         strData.IndexOf("/") >= 0 Or
                         strData.IndexOf("!") >= 0 Or
                         strData.IndexOf("#") >= 0 Or
                         strData.IndexOf("&") >= 0 Or
                         strData.IndexOf("?") >= 0 Or
                         strData.IndexOf("@") >= 0 Or
                         strData.IndexOf("(") >= 0 Or strData.IndexOf(")") >= 0 Or
                         strData.IndexOf("<") >= 0 Or strData.IndexOf(">") >= 0 Or
                         strData.IndexOf("[") >= 0 Or strData.IndexOf("]") >= 0 Or
                         strData.IndexOf("「") >= 0 Or strData.IndexOf("」") >= 0 Or
                         strData.IndexOf("{") >= 0 Or strData.IndexOf("}") >= 0 Or
                         strData.IndexOf("【") >= 0 Or strData.IndexOf("】") >= 0 Or
                         strData.IndexOf("|") >= 0 Or
                         strData.IndexOf("~") >= 0 Or
                         strData.IndexOf("`") >= 0 Or
                         strData.IndexOf("^") >= 0 Or
                         strData.IndexOf("_") >= 0 Or
                         strData.IndexOf("=") >= 0 Or
                         strData.IndexOf(":") >= 0 Or
                         strData.IndexOf(";") >= 0 Then
                            PO_ErrMsg = errFieldName & "に" &
                            "下記いずれかの使用禁止記号が入っています" & vbCrLf &
                            "* / ! # & ? @  " &
                            "() <> [] 「」{} 【】" &
                            "| ~ ` ^ _ = : ; " & vbCrLf & "値 = " & strData
                            Exit Try
                        End If
                        '半角英数子用
                        If Not Com06.Com06_IsCdVal(strData) Then
                            PO_ErrMsg = errFieldName & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）" _
                                        & "以外の文字が入っています     値 = " & strData
                            Exit Try
                        End If
                        ' Only single-byte characters are left at this point, so 14 characters are
                        ' also 14 bytes, as the message says.
                        If strData.Length > 14 Then
                            PO_ErrMsg = errFieldName & "が" & CType(14, String) & "ﾊﾞｲﾄを超えています     値 = " & strData
                            Exit Try
                        End If
                        '仕入先コードが無ければ追加、あれば更新
                        PO_Struct.CD = strData
                        ' By default a supplier is its own payee. A later SIHSK_CD column
                        ' overrides this, and for an existing supplier the stored value replaces
                        ' it.
                        PO_Struct.SIHSK_CD = PO_Struct.CD
                        ' This is reset on every line before the lookup, so a value left over from
                        ' the previous line can never decide between insert and update.
                        m_existMyRec = False    '更新の場合同じトランザクションで複数更新される場合があるので追加の可能性がある場合常にLock
                        Rtn_Func = m_clsSirsk.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)

                        ' A return of 0 means the code exists and is now locked. -150 means no
                        ' such supplier, so the line inserts. Any other value is an error, with
                        ' the message already filled in by FncLockMyRec.
                        Select Case Rtn_Func
                            Case 0
                                m_existMyRec = True
                                '既存レコード取得
                                Rtn_Func = m_clsSirsk.GetOneSirsk(PO_Struct.CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                                ' A negative return aborts the line with the message from
                                ' GetOneSirsk. On success, the line below replaces the whole
                                ' structure with the stored record.
                                If Rtn_Func < 0 Then Exit Try

                                '既存データ取得
                                PO_Struct = m_clsSirsk.myData
                            Case -150     '新規なのでrec単位でロックする必要なし
                                m_existMyRec = False
                            Case Else
                                Exit Try    'その他エラー
                        End Select

                    ' No value is required here. An empty cell still overwrites the stored kana
                    ' name of an existing supplier, which holds for every text column below.
                    Case MyId.SIRSK_KM
                        '↓必須チェックは要らず
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 100, "L", False)
                        ' Com06_StrCut applies a limit of 100, which matches the 100 ﾊﾞｲﾄ that the
                        ' list tooltip gives for this column.
                        PO_Struct.KM = strData

                    Case MyId.SIRSK_NM1
                        errFieldName = "仕入先名１ (" & CType(i + 1, String) & "列目) "
                        ' Once selected, 仕入先名１ must have a value, so the placeholder set above is
                        ' used only when the column is absent.
                        If strData = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & errFieldName & "は必ず値を指定してください"
                            Exit Try
                        End If
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")

                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 100, "L", False)

                        ' Example for a new supplier with no SIRSK_RM column: RM still holds the
                        ' placeholder, so a 仕入先名１ of ABC商事 also becomes the short name, cut to 20.
                        ' When SIRSK_RM is selected, m_existIdRm is True and its own case sets the
                        ' short name, whichever of the two columns comes first.
                        PO_Struct.NM1 = strData
                        ' The short name is taken from 仕入先名１, cut to 20, only when the SIRSK_RM
                        ' column is not selected and the short name is still the placeholder or
                        ' blank. An existing supplier's stored short name is therefore kept.
                        If m_existIdRm = False And (PO_Struct.RM.Trim = "(名称なし)" Or PO_Struct.RM.Trim = "") Then
                            '指定されていなかった場合
                            ''interface要素の略名に変な文字が入っていると即エラーになるので名称１から入れる
                            PO_Struct.RM = Com06.Com06_StrCut(strData, 20, "L", False)
                        End If
                        ' A 弥生補助 derived here from 仕入先名１ is not passed through FncCheckYayoiHjo.
                        ' That duplicate check runs only for an explicit YAYOI_HJO column.
                        If m_existIdYayoiHjo = False And PO_Struct.YAYOI_HJO.Trim = "" And gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi Then
                            '指定されていなかった　かつ　会計ソフトが弥生の時
                            ''弥生補助に強制的に名称１から入れる
                            PO_Struct.YAYOI_HJO = Com06.Com06_StrCut(strData, 24, "L", False)
                        End If

                    ' No value is required, and an empty field stores an empty second name.
                    Case MyId.SIRSK_NM2
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 100, "L", False)
                        PO_Struct.NM2 = strData

                    ' The honorific is cut to 4, the 4 ﾊﾞｲﾄ shown in its tooltip.
                    Case MyId.KEISYO_NM
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 4, "L", False)
                        PO_Struct.KEISYO_NM = strData

                    ' Required once selected, like 仕入先名１. Because m_existIdRm is then True, 仕入先名１
                    ' never overwrites this short name.
                    Case MyId.SIRSK_RM
                        errFieldName = "仕入先略名 (" & CType(i + 1, String) & "列目) "
                        If strData = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & errFieldName & "は必ず値を指定してください"
                            Exit Try
                        End If
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 20, "L", False)
                        PO_Struct.RM = strData

                    ' Unlike the code columns, full-width text is not rejected here. Only the
                    ' quote is converted, and the length is cut to 24.
                    Case MyId.YAYOI_HJO
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 24, "L", False)
                        'このタイミングで既存レコードが無い場合などの補助の重複チェック
                        '不要の場合は""を返してくる
                        Dim strErrFind As String = ""
                        ' The duplicate check runs only when the accounting software is 弥生 and a
                        ' value is given. On -100, strErrFind holds the other supplier shown in
                        ' the prompt.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi And strData <> "" Then
                            ' The prompt holds the import until it is answered. Yes keeps the
                            ' duplicate value and goes on with the next column.
                            Rtn_Func = m_clsSirsk.FncCheckYayoiHjo(PO_Struct.CD, strData, strErrFind, PO_ErrMsg)
                            Select Case Rtn_Func
                                Case -100
                                    '重複するものが見つかった
                                    If MessageBox.Show(CType(PI_LineNo + 1, String) & "行目" & vbCrLf & "弥生補助「" & strData & "」は他の仕入先「" &
                                           strErrFind & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                           "続行する場合は「はい」をクリックしてください",
                                           "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.No Then
                                        '続行する場合はとりあえずそのまま
                                    Else
                                        PO_ErrMsg = ""
                                        ' Returning -100 with an empty message makes Import_Sirsk
                                        ' stop without an error text and roll back every line
                                        ' written so far.
                                        Rtn = -100  'warning
                                        Exit Try
                                    End If
                                ' Any other negative result is an error whose message comes from
                                ' the check. Rtn stays -255, and Import_Sirsk adds the line
                                ' prefix.
                                Case Is < 0
                                    Exit Try
                            End Select
                        End If

                        ' The value is stored even when blank, which clears the stored 弥生補助 of an
                        ' existing supplier. A blank value never triggers the duplicate check.
                        PO_Struct.YAYOI_HJO = strData

                    Case MyId.BUGYO_TORISK
                        errFieldName = "奉行取引先 (" & CType(i + 1, String) & "列目) "
                        ' Unlike the name columns, a half-width quote here is rejected rather than
                        ' converted, and only single-byte text is allowed.
                        If sjisEnc.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = errFieldName & "に全角文字が入っています     値 = " & strData
                            Exit Try
                        End If
                        'Com05_ChangeFileUseStr_Semimain(strData　シングルコーテーションを全角へ変換)の前段
                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errFieldName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strData
                            Exit Try
                        End If
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 13, "L", False)
                        ' The value is stored before its duplicate check. If the user answers No,
                        ' the whole import is rolled back, so this value never reaches the
                        ' database.
                        PO_Struct.BUGYO_TORISK = strData
                        'このタイミングで既存レコードが無い場合などの補助の重複チェック
                        '不要の場合は""を返してくる
                        Dim strErrFind As String = ""
                        ' The duplicate check for 奉行取引先 runs only under Bugyo_i, and only for a
                        ' non-blank value.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i And strData <> "" Then
                            Rtn_Func = m_clsSirsk.FncCheckBugyoTorisk(PO_Struct.CD, strData, strErrFind, PO_ErrMsg)
                            Select Case Rtn_Func
                                Case -100
                                    '重複するものが見つかった
                                    If MessageBox.Show(CType(PI_LineNo + 1, String) & "行目" & vbCrLf & "奉行取引先「" & strData & "」は他の仕入先「" &
                                           strErrFind & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                           "続行する場合は「はい」をクリックしてください",
                                           "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.No Then
                                        '続行する場合はとりあえずそのまま
                                    Else
                                        PO_ErrMsg = ""
                                        Rtn = -100  'warning
                                        Exit Try
                                    End If
                                Case Is < 0
                                    Exit Try
                            End Select
                        End If

                    ' Same rules as 奉行取引先, with a limit of 4 and the duplicate check run only
                    ' under 大臣.
                    Case MyId.DAIJIN_HJO
                        errFieldName = "大臣補助 (" & CType(i + 1, String) & "列目) "
                        If sjisEnc.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = errFieldName & "に全角文字が入っています     値 = " & strData
                            Exit Try
                        End If
                        'Com05_ChangeFileUseStr_Semimain(strData　シングルコーテーションを全角へ変換)の前段
                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errFieldName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strData
                            Exit Try
                        End If
                        strData = Com06.Com06_StrCut(strData, 4, "L", False)
                        PO_Struct.DAIJIN_HJO = strData
                        'このタイミングで既存レコードが無い場合などの補助の重複チェック
                        '不要の場合は""を返してくる
                        Dim strErrFind As String = ""
                        ' The duplicate check for 大臣補助 runs only under 大臣, and only for a
                        ' non-blank value.
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin And strData <> "" Then
                            Rtn_Func = m_clsSirsk.FncCheckDaijinHjo(PO_Struct.CD, strData, strErrFind, PO_ErrMsg)
                            Select Case Rtn_Func
                                Case -100
                                    '重複するものが見つかった
                                    If MessageBox.Show(CType(PI_LineNo + 1, String) & "行目" & vbCrLf & "大臣補助「" & strData & "」は他の仕入先「" &
                                           strErrFind & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf &
                                           "続行する場合は「はい」をクリックしてください",
                                           "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.No Then
                                        '続行する場合はとりあえずそのまま
                                    Else
                                        PO_ErrMsg = ""
                                        Rtn = -100  'warning
                                        Exit Try
                                    End If
                                Case Is < 0
                                    Exit Try
                            End Select
                        End If

                    Case MyId.TIKU_CD
                        ' A blank code is allowed and clears the region. A non-blank code must be
                        ' in the list loaded by GetOtherMaster.
                        If strData <> "" Then
                            'マスタに登録してあればおk
                            '登録されていなかったらエラー
                            bolExist = False
                            For im As Integer = 0 To m_lstTiku.Count - 1
                                ' Only the master code is trimmed here, because the file value was
                                ' trimmed earlier. The comparison is exact and case-sensitive, so
                                ' a master code ab does not match AB.
                                If m_lstTiku(im).CD.Trim = strData Then
                                    bolExist = True
                                    Exit For
                                End If
                            Next
                            If bolExist = False Then
                                PO_ErrMsg = "地区コード (" & CType(i + 1, String) & "列目) に未登録のコードが指定されています" &
                                    "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.TIKU_CD = strData

                    ' Only the quote is converted and the length cut; the postal code format
                    ' itself is not checked.
                    Case MyId.POST_NO
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 8, "L", False)
                        PO_Struct.POST_NO = strData

                    Case MyId.ADR1
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 100, "L", False)
                        PO_Struct.ADR1 = strData
                    Case MyId.ADR2
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 100, "L", False)
                        PO_Struct.ADR2 = strData

                    ' Phone and fax numbers are free text cut to 15, and digits are not enforced.
                    Case MyId.TELNO
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 15, "L", False)
                        PO_Struct.TELNO = strData

                    Case MyId.FAXNO
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 15, "L", False)
                        PO_Struct.FAXNO = strData

                    ' Mail address and URL are cut to 50 with no format check.
                    Case MyId.MAIL
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 50, "L", False)
                        PO_Struct.MAIL = strData

                    Case MyId.URL
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 50, "L", False)
                        PO_Struct.URL = strData

                    Case MyId.SIME_TYPE
                        ' CType of an enum to String gives the digits of its value, so only that
                        ' exact text matches. For example a padded 00 never equals 0, and a blank
                        ' is rejected. The other enum columns below follow the same rule.
                        If strData <> CType(genmSimeType.Tuki, String) And strData <> CType(genmSimeType.Tudo, String) Then
                            PO_ErrMsg = "締切形式 (" & CType(i + 1, String) & "列目) に " & CType(genmSimeType.Tuki, String) & "," & CType(genmSimeType.Tudo, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        ' The digit text has already matched a member, so the conversion gives a
                        ' defined enum value.
                        PO_Struct.SIME_TYPE = CType(strData, genmSimeType)

                    Case MyId.KAISYU_CD_TUDO
                        ' A blank value is stored as given and replaces the default payment method
                        ' set at the top.
                        If strData <> "" Then
                            'マスタに登録してあればおk
                            '登録されていなかったらエラー
                            bolExist = False
                            For im As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(im).KAISYU_CD.Trim = strData Then
                                    bolExist = True
                                    Exit For
                                End If
                            Next
                            If bolExist = False Then
                                PO_ErrMsg = "決済方法コード都度支払用 (" & CType(i + 1, String) & "列目) に未登録のコードが指定されています" &
                                "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.KAISYU_CD_TUDO = strData

                    ' No range is enforced in this case; the tooltip's 1～27, 99 or 0 is not tested
                    ' here.
                    Case MyId.SIME_YMD1
                        errFieldName = "締日1 (" & CType(i + 1, String) & "列目) "
                        ' Only the numeric form is checked here. IsNumeric also accepts forms such
                        ' as 1.5, which CType rounds to even, so 2.5 becomes 2. A number too large
                        ' for Integer throws and ends up in the Catch.
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = errFieldName & "が数値ではありません     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.SIME_YMD1 = CType(strData, Integer)

                    Case MyId.KAISYU_CD1
                        ' As with the column above, an explicit blank overrides m_defaultKaisyuCd.
                        If strData <> "" Then
                            'マスタに登録してあればおk
                            '登録されていなかったらエラー
                            bolExist = False
                            For im As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(im).KAISYU_CD.Trim = strData Then
                                    bolExist = True
                                    Exit For
                                End If
                            Next
                            If bolExist = False Then
                                PO_ErrMsg = "決済方法コード１ (" & CType(i + 1, String) & "列目) に未登録のコードが指定されています" &
                                            "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.KAISYU_CD1 = strData

                    ' Only the digit text of Kake or Cash passes, so a blank fails, as it does for
                    ' every enum column except FB_TAKO_FL.
                    Case MyId.GENKAKE_FL
                        errFieldName = "現掛区分 (" & CType(i + 1, String) & "列目) "
                        If strData <> CType(genmGenKakeFl.Kake, String) And strData <> CType(genmGenKakeFl.Cash, String) Then
                            PO_ErrMsg = errFieldName & "に " & CType(genmGenKakeFl.Kake, String) & "," & CType(genmGenKakeFl.Cash, String) & ", 以外の値が指定されています" &
                                        "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.GENKAKE_FL = CType(strData, genmGenKakeFl)

                    Case MyId.TESUURYO_FL
                        If strData <> CType(genmTesuuryoFl.Touhou, String) And strData <> CType(genmTesuuryoFl.Senpou, String) Then
                            PO_ErrMsg = "手数料負担区分 (" & CType(i + 1, String) & "列目) に " & CType(genmTesuuryoFl.Touhou, String) & "," & CType(genmTesuuryoFl.Senpou, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TESUURYO_FL = CType(strData, genmTesuuryoFl)

                    Case MyId.TEGATA_SITE
                        errFieldName = "手形サイト (" & CType(i + 1, String) & "列目) "
                        ' Unlike 締日1, this column also has a range check, 0 to 999.
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = errFieldName & "が数値ではありません     値 = " & strData
                            Exit Try
                        End If
                        ' The range is tested after rounding, so 999.4 passes as 999.
                        If CType(strData, Integer) < 0 Or CType(strData, Integer) > 999 Then
                            PO_ErrMsg = errFieldName & "が範囲外です(指定可能範囲　0～999)     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TEGATA_SITE = CType(strData, Integer)

                    Case MyId.CHU_PRN_FL
                        If strData <> CType(genmChuPrnFL.Nasi, String) And strData <> CType(genmChuPrnFL.Common, String) Then
                            PO_ErrMsg = "注文書種類 (" & CType(i + 1, String) & "列目) に " & CType(genmChuPrnFL.Nasi, String) & "," & CType(genmChuPrnFL.Common, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.CHU_PRN_FL = CType(strData, genmChuPrnFL)

                    Case MyId.SIRSK_SYUBETU
                        If strData <> CType(genmSirskSyubetu.Common, String) And strData <> CType(genmSirskSyubetu.Jisya, String) Then
                            PO_ErrMsg = "仕入先種別 (" & CType(i + 1, String) & "列目) に " & CType(genmSirskSyubetu.Common, String) & "," & CType(genmSirskSyubetu.Jisya, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.SIRSK_SYUBETU = CType(strData, genmSirskSyubetu)

                    Case MyId.SIRSK_KBN1
                        errFieldName = "仕入先区分１  (" & CType(i + 1, String) & "列目)  "
                        ' Only single-byte text is allowed, a quote is rejected, and the value is
                        ' cut to one character.
                        If sjisEnc.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = errFieldName & "に全角文字が入っています     値 = " & strData
                            Exit Try
                        End If
                        'Com05_ChangeFileUseStr_Semimain(strData　シングルコーテーションを全角へ変換)の前段
                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errFieldName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strData
                            Exit Try
                        End If
                        strData = Com06.Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.SIRSK_KBN1 = strData

                    Case MyId.SIRSK_KBN2
                        errFieldName = "仕入先区分２  (" & CType(i + 1, String) & "列目)  "
                        If sjisEnc.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = errFieldName & "に全角文字が入っています     値 = " & strData
                            Exit Try
                        End If
                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errFieldName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strData
                            Exit Try
                        End If
                        strData = Com06.Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.SIRSK_KBN2 = strData

                    Case MyId.SIRSK_KBN3
                        errFieldName = "仕入先区分３  (" & CType(i + 1, String) & "列目)  "
                        If sjisEnc.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = errFieldName & "に全角文字が入っています     値 = " & strData
                            Exit Try
                        End If
                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errFieldName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strData
                            Exit Try
                        End If
                        strData = Com06.Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.SIRSK_KBN3 = strData

                    Case MyId.SIRSK_KBN4
                        errFieldName = "仕入先区分４  (" & CType(i + 1, String) & "列目)  "
                        If sjisEnc.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = errFieldName & "に全角文字が入っています     値 = " & strData
                            Exit Try
                        End If
                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errFieldName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strData
                            Exit Try
                        End If
                        strData = Com06.Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.SIRSK_KBN4 = strData

                    Case MyId.SIRSK_KBN5
                        errFieldName = "仕入先区分５  (" & CType(i + 1, String) & "列目)  "
                        If sjisEnc.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = errFieldName & "に全角文字が入っています     値 = " & strData
                            Exit Try
                        End If
                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errFieldName & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています     値 = " & strData
                            Exit Try
                        End If
                        strData = Com06.Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.SIRSK_KBN5 = strData

                    Case MyId.KNG_HSU_FL
                        If strData <> CType(genmKngHsuFl.Down, String) And
                      strData <> CType(genmKngHsuFl.Up, String) And
                      strData <> CType(genmKngHsuFl.UpDown, String) And
                      strData <> CType(genmKngHsuFl.Up_2dan, String) And
                      strData <> CType(genmKngHsuFl.UpDown_2dan, String) Then
                            PO_ErrMsg = "金額端数区分 (" & CType(i + 1, String) & "列目) に " & CType(genmKngHsuFl.Down, String) & "," & CType(genmKngHsuFl.Up, String) & "," & CType(genmKngHsuFl.UpDown, String) _
                                & "," & CType(genmKngHsuFl.Up_2dan, String) & "," & CType(genmKngHsuFl.UpDown_2dan, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.KNG_HSU_FL = CType(strData, genmKngHsuFl)

                    ' A blank is allowed and stored, which clears the office. A non-blank code
                    ' must be in the office list loaded by GetOtherMaster.
                    Case MyId.JIGYOU_CD
                        If strData <> "" Then
                            'マスタに登録してあればおk
                            '登録されていなかったらエラー
                            bolExist = False
                            For im As Integer = 0 To m_lstJigyou.Count - 1
                                If m_lstJigyou(im).CD.Trim = strData Then
                                    bolExist = True
                                    Exit For
                                End If
                            Next
                            If bolExist = False Then
                                PO_ErrMsg = "事業所コード (" & CType(i + 1, String) & "列目) に未登録のコードが指定されています" &
                                             "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.JIGYOU_CD = strData

                    Case MyId.EIG_TNT_CD
                        errFieldName = "営業担当コード (" & CType(i + 1, String) & "列目)  "
                        ' When this column is not selected, a new supplier gets the logged-in
                        ' staff code from the default above, and an existing supplier keeps its
                        ' stored code.
                        If strData = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & errFieldName & "は必ず値を指定してください"
                            Exit Try
                        End If
                        'マスタに登録してあればおk
                        '登録されていなかったらエラー
                        bolExist = False
                        ' The staff list is loaded on every import, so this lookup does not depend
                        ' on GetOtherMaster.
                        For im As Integer = 0 To m_lstTanto.Count - 1
                            If m_lstTanto(im).CD.Trim = strData Then
                                bolExist = True
                                Exit For
                            End If
                        Next
                        If bolExist = False Then
                            PO_ErrMsg = errFieldName & "に未登録のコードが指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.EIG_TNT_CD = strData

                    ' There is no exemption for a blank. An empty value passes only if some
                    ' classification code trims to empty.
                    Case MyId.SIRSK_BNR_CD
                        errFieldName = "仕入先分類コード (" & CType(i + 1, String) & "列目)  "
                        'マスタに登録してあればおk
                        '登録されていなかったらエラー
                        bolExist = False
                        For im As Integer = 0 To m_lstSirskBnr.Count - 1
                            If m_lstSirskBnr(im).CD.Trim = strData Then
                                bolExist = True
                                Exit For
                            End If
                        Next
                        If bolExist = False Then
                            PO_ErrMsg = errFieldName & "に未登録のコードが指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.SIRSK_BNR_CD = strData

                    ' Order matters: the SIRSK_CD case sets SIHSK_CD to the supplier's own code,
                    ' so this column must come after SIRSK_CD to take effect. The supplier's own
                    ' code is accepted without a lookup. For example, CD A001 with payee A001
                    ' needs no search, while payee B002 must be found by FK02_Search_Sihsk.
                    Case MyId.SIHSK_CD
                        errFieldName = "支払先コード (" & CType(i + 1, String) & "列目)  "
                        If strData = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & errFieldName & "は必ず値を指定してください"
                            Exit Try
                        End If
                        'マスタに登録してあればおk
                        '登録されていなかったらエラー
                        '自分と一緒の場合、他の仕入先を探し自分が見つかった場合は自分
                        If strData <> PO_Struct.CD.Trim Then
                            ' Any result other than 0 is reported as an unregistered code.
                            Rtn_Func = FK02.FK02_Search_Sihsk(strData, False, FK02.FK02Siyokbn.SiyoAll, "")
                            If Rtn_Func <> 0 Then
                                PO_ErrMsg = errFieldName & "に未登録のコードが指定されています     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.SIHSK_CD = strData

                    Case MyId.TKA_SYURUI
                        If strData <> CType(genmSirskTkaSyurui.HyojunUri, String) And
                            strData <> CType(genmSirskTkaSyurui.HyojunSir, String) Then
                            PO_ErrMsg = "販売単価種類 (" & CType(i + 1, String) & "列目) に " & CType(genmSirskTkaSyurui.HyojunUri, String) & "," & CType(genmSirskTkaSyurui.HyojunSir, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TKA_SYURUI = CType(strData, genmSirskTkaSyurui)

                    Case MyId.TKA_KAKE_RATE
                        errFieldName = "販売単価掛率 (" & CType(i + 1, String) & "列目) "
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = errFieldName & "が数値ではありません     値 = " & strData
                            Exit Try
                        End If
                        ' The same rounding applies: 255.4 passes as 255, while 255.6 becomes 256
                        ' and is rejected.
                        If CType(strData, Integer) < 0 Or CType(strData, Integer) > 255 Then
                            PO_ErrMsg = errFieldName & "が範囲外です(指定可能範囲　0～255)     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TKA_KAKE_RATE = CType(strData, Integer)

                    Case MyId.TKA_SYURUI_RENT
                        If strData <> CType(genmSirskTkaSyurui.HyojunUri, String) And
                        strData <> CType(genmSirskTkaSyurui.HyojunSir, String) Then
                            PO_ErrMsg = "ﾚﾝﾀﾙ単価種類 (" & CType(i + 1, String) & "列目) に " & CType(genmSirskTkaSyurui.HyojunUri, String) & "," & CType(genmSirskTkaSyurui.HyojunSir, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TKA_SYURUI_RENT = CType(strData, genmSirskTkaSyurui)

                    Case MyId.TKA_KAKE_RATE_RENT
                        errFieldName = "ﾚﾝﾀﾙ単価掛率 (" & CType(i + 1, String) & "列目) "
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = errFieldName & "が数値ではありません     値 = " & strData
                            Exit Try
                        End If
                        If CType(strData, Integer) < 0 Or CType(strData, Integer) > 255 Then
                            PO_ErrMsg = errFieldName & "が範囲外です(指定可能範囲　0～255)     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TKA_KAKE_RATE_RENT = CType(strData, Integer)

                    ' Only the digit text of one of the four listed members passes.
                    Case MyId.TAX_PROC_FL
                        If strData <> CType(genmTaxProcFl.SeiqSoto, String) And
                           strData <> CType(genmTaxProcFl.DenSoto, String) And
                           strData <> CType(genmTaxProcFl.DenUti, String) And
                           strData <> CType(genmTaxProcFl.Nasi, String) Then
                            PO_ErrMsg = "税処理区分 (" & CType(i + 1, String) & "列目) に " & CType(genmTaxProcFl.SeiqSoto, String) & "," & CType(genmTaxProcFl.DenSoto, String) & "," & CType(genmTaxProcFl.DenUti, String) & "," & CType(genmTaxProcFl.Nasi, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TAX_PROC_FL = CType(strData, genmTaxProcFl)

                    Case MyId.TAX_HSU_FL
                        If strData <> CType(genmTaxHsuFl.Down, String) And
                           strData <> CType(genmTaxHsuFl.Up, String) And
                           strData <> CType(genmTaxHsuFl.UpDown, String) Then
                            PO_ErrMsg = "税端数区分 (" & CType(i + 1, String) & "列目) に " & CType(genmTaxHsuFl.Down, String) & "," & CType(genmTaxHsuFl.Up, String) & "," & CType(genmTaxHsuFl.UpDown, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TAX_HSU_FL = CType(strData, genmTaxHsuFl)

                    ' As with the other optional code columns, a blank is stored as given, and a
                    ' non-blank code must be in the account list loaded by GetOtherMaster.
                    Case MyId.KOZA_CD
                        If strData <> "" Then
                            'マスタに登録してあればおk
                            '登録されていなかったらエラー
                            bolExist = False
                            For im As Integer = 0 To m_lstKoza.Count - 1
                                If m_lstKoza(im).CD.Trim = strData Then
                                    bolExist = True
                                    Exit For
                                End If
                            Next
                            If bolExist = False Then
                                PO_ErrMsg = "口座コード (" & CType(i + 1, String) & "列目) に未登録のコードが指定されています     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.KOZA_CD = strData

                    ' A blank clears the offset customer. A non-blank code must match a customer
                    ' loaded by GetOtherMaster.
                    Case MyId.SOUSAI_TOKSK_CD

                        If strData <> "" Then
                            'マスタに登録してあればおk
                            '登録されていなかったらエラー
                            bolExist = False
                            For im As Integer = 0 To m_lstToksk.Count - 1
                                If m_lstToksk(im).CD.Trim = strData Then
                                    bolExist = True
                                    Exit For
                                End If
                            Next
                            If bolExist = False Then
                                PO_ErrMsg = "相殺得意先コード (" & CType(i + 1, String) & "列目) に未登録のコードが指定されています     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.SOUSAI_TOKSK_CD = strData


                    ' The three remark columns follow the same rule: the quote is converted, the
                    ' value is cut to 40, and a blank is allowed.
                    Case MyId.BIKOU
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 40, "L", False)
                        PO_Struct.BIKOU = strData

                    Case MyId.BIKOU2
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 40, "L", False)
                        PO_Struct.BIKOU2 = strData

                    Case MyId.BIKOU3
                        'サービスモードのCom05_ChangeFileUseStr_Semimain(strData)だと全部全角になってしまうので
                        'シングルコーテーションだけをチェック
                        strData = strData.Replace("'", "’")
                        '文字数カット
                        strData = Com06.Com06_StrCut(strData, 40, "L", False)
                        PO_Struct.BIKOU3 = strData

                    ' The three accepted digit texts come from SiyoOff, SiyoOn and SiyoTeisi.
                    ' Unlike the other columns, the message here does not echo the value.
                    Case MyId.SIYO_KBN
                        If strData <> CType(genmSiyoKbn.SiyoOff, String) And strData <> CType(genmSiyoKbn.SiyoOn, String) And strData <> CType(genmSiyoKbn.SiyoTeisi, String) Then
                            PO_ErrMsg = "使用区分 (" & CType(i + 1, String) & "列目) に " & CType(genmSiyoKbn.SiyoOff, String) & "," & CType(genmSiyoKbn.SiyoOn, String) & "," & CType(genmSiyoKbn.SiyoTeisi, String) & " 以外の値が指定されています"
                            Exit Try
                        End If
                        PO_Struct.SIYO_KBN = CType(strData, genmSiyoKbn)

                    Case MyId.FB_FL
                        If strData <> CType(genmFbFl.Sinai, String) And strData <> CType(genmFbFl.Suru, String) Then
                            PO_ErrMsg = "FB作成区分 (" & CType(i + 1, String) & "列目) に " & CType(genmFbFl.Sinai, String) & "," & CType(genmFbFl.Suru, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.FB_FL = CType(strData, genmFbFl)

                    Case MyId.FB_BANK_CD
                        ' IsNumeric of an empty string is False, so the column is required once
                        ' selected. The value is left-padded with zeros to 4, so 12 becomes 0012.
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = "FB取引銀行番号 (" & CType(i + 1, String) & "列目) に数字以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        ' The length is counted on the text as given, before padding, so at most 4
                        ' characters are accepted.
                        If strData.Length > 4 Then
                            PO_ErrMsg = "FB取引銀行番号 (" & CType(i + 1, String) & "列目) が" & CType(4, String) & "文字を超えています     値 = " & strData
                            Exit Try
                        End If
                        strData = strData.PadLeft(4, "0"c)
                        PO_Struct.FB_BANK_CD = strData

                    ' The bank name is cut to 30 without any character check, unlike the kana
                    ' columns.
                    Case MyId.FB_BANK_NM
                        strData = Com06.Com06_StrCut(strData, 30, "L", False)
                        PO_Struct.FB_BANK_NM = strData

                    Case MyId.FB_BANK_KN
                        ' Com06_IsZenginString decides which characters are allowed before the
                        ' value is cut to 15.
                        If Not Com06.Com06_IsZenginString(strData) Then
                            PO_ErrMsg = "FB銀行カナ (" & CType(i + 1, String) & "列目) に半角カナ以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        strData = Com06.Com06_StrCut(strData, 15, "L", False)
                        PO_Struct.FB_BANK_KN = strData

                    Case MyId.FB_SITEN_CD
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = "FB銀行支店番号 (" & CType(i + 1, String) & "列目) に数字以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        If strData.Length > 3 Then
                            PO_ErrMsg = "FB銀行支店番号 (" & CType(i + 1, String) & "列目) が" & CType(3, String) & "文字を超えています     値 = " & strData
                            Exit Try
                        End If
                        ' The value is padded to the fixed width of 3, so 7 becomes 007.
                        strData = strData.PadLeft(3, "0"c)
                        PO_Struct.FB_SITEN_CD = strData

                    Case MyId.FB_SITEN_NM
                        strData = Com06.Com06_StrCut(strData, 30, "L", False)
                        PO_Struct.FB_SITEN_NM = strData

                    Case MyId.FB_SITEN_KN
                        If Not Com06.Com06_IsZenginString(strData) Then
                            PO_ErrMsg = "FB銀行支店カナ (" & CType(i + 1, String) & "列目) に半角カナ以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        strData = Com06.Com06_StrCut(strData, 15, "L", False)
                        PO_Struct.FB_SITEN_KN = strData

                    Case MyId.FB_KOZA_NO
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = "FB口座番号 (" & CType(i + 1, String) & "列目) に数字以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        If strData.Length > 7 Then
                            PO_ErrMsg = "FB口座番号 (" & CType(i + 1, String) & "列目) が" & CType(7, String) & "文字を超えています     値 = " & strData
                            Exit Try
                        End If
                        ' The value is padded to the fixed width of 7, so 1234 becomes 0001234.
                        strData = strData.PadLeft(7, "0"c)
                        PO_Struct.FB_KOZA_NO = strData

                    Case MyId.FB_KOZA_SYU
                        If strData <> CType(genmKozaSyu.Toza, String) And strData <> CType(genmKozaSyu.Futu, String) Then
                            PO_ErrMsg = "FB口座種別 (" & CType(i + 1, String) & "列目) に " & CType(genmKozaSyu.Toza, String) & "," & CType(genmKozaSyu.Futu, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.FB_KOZA_SYU = CType(strData, genmKozaSyu)

                    Case MyId.FB_KOZA_KN
                        If Not Com06.Com06_IsZenginString(strData) Then
                            PO_ErrMsg = "FB口座名義カナ (" & CType(i + 1, String) & "列目) に半角カナ以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        strData = Com06.Com06_StrCut(strData, 30, "L", False)
                        PO_Struct.FB_KOZA_KN = strData

                    Case MyId.FB_TAKO_FL
                        '空なら標準値(Tako)に上書きしてからチェック
                        If strData = "" Then strData = CType(genmFbTakoFl.Tako, String)
                        ' A blank was already replaced by Tako's digit text above, so a blank
                        ' field always passes here and stores Tako.
                        If strData <> CType(genmFbTakoFl.DokoDoten, String) And strData <> CType(genmFbTakoFl.DokoTaten, String) And strData <> CType(genmFbTakoFl.Tako, String) Then
                            PO_ErrMsg = "自社口座との関係 (" & CType(i + 1, String) & "列目) に " &
                                CType(genmFbTakoFl.DokoDoten, String) & "," &
                                CType(genmFbTakoFl.DokoTaten, String) & "," &
                                CType(genmFbTakoFl.Tako, String) & " 以外の値が指定されています     値 = " &
                                strData
                            Exit Try
                        End If
                        PO_Struct.FB_TAKO_FL = CType(strData, genmFbTakoFl)

                    Case MyId.FB_TESURYO_FL
                        If strData <> CType(genmFbTesuryoFl.Jido, String) And strData <> CType(genmFbTesuryoFl.Kotei, String) Then
                            PO_ErrMsg = "FB手数料計算区分 (" & CType(i + 1, String) & "列目) に " & CType(genmFbTesuryoFl.Jido, String) & "," & CType(genmFbTesuryoFl.Kotei, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.FB_TESURYO_FL = CType(strData, genmFbTesuryoFl)

                    Case MyId.FB_TESURYO
                        errFieldName = "FB手数料 (" & CType(i + 1, String) & "列目) "
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = errFieldName & "が数値ではありません     値 = " & strData
                            Exit Try
                        End If
                        ' The range check runs after the Integer conversion, so the same rounding
                        ' applies.
                        If CType(strData, Integer) < 0 Or CType(strData, Integer) > 999999 Then
                            PO_ErrMsg = errFieldName & "が範囲外です(指定可能範囲　0～999999)     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.FB_TESURYO = CType(strData, Integer)

                    Case MyId.FB_FURI_HOU_FL
                        If strData <> CType(genmFbFuriHouFl.Densin, String) And strData <> CType(genmFbFuriHouFl.Bunsyo, String) Then
                            PO_ErrMsg = "FB振込方法 (" & CType(i + 1, String) & "列目) に " & CType(genmFbFuriHouFl.Densin, String) & "," & CType(genmFbFuriHouFl.Bunsyo, String) & " 以外の値が指定されています     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.FB_FURI_HOU_FL = CType(strData, genmFbFuriHouFl)

                    ' Any ID without a branch here, ListEnd included, aborts the line. A new
                    ' importable field needs its own Case.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません"
                        Exit Try
                End Select
            Next

            'チェックここまで

            '↑の中で指定が無い項目がありうるので必ず最後にセットする項目
            If PO_Struct.CD.Trim = PO_Struct.SIHSK_CD.Trim Then
                ' Example: CD A001 with SIHSK_CD A001, including the default set in the SIRSK_CD
                ' case, makes the supplier its own parent (Oya), while SIHSK_CD B002 makes it a
                ' child (Ko). Trimming both sides lets codes with trailing spaces still compare
                ' equal.
                PO_Struct.OYA_FL = genmOyaFl.Oya
            Else
                PO_Struct.OYA_FL = genmOyaFl.Ko
            End If

            ' Only an insert sets TRK_YMD. An update keeps the registration date loaded from the
            ' existing record and refreshes just MNT_YMD and INPMAN.
            If m_existMyRec = True Then '更新の場合は再処理対策設定不要
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                ' A new supplier gets its registration and maintenance dates from
                ' gcnnMain.GetSvrTime rather than from the local clock.
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            Rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     '直近のスタックフレーム取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod().ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        End Try
        Return Rtn
    End Function

    ''' <summary>
    ''' データレコードの更新
    ''' </summary>
    ''' <param name="PI_Struct"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function Kousin(ByRef PI_Struct As CLS_M42_Sirsk.gtypSirsk, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 after one insert or update, and -255 with PO_ErrMsg set otherwise. Either
        ' write runs inside the transaction that Import_Sirsk opened.
        Dim Rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '1行分を１レコードづつ更新
            If m_existMyRec = False Then
                ' The insert-or-update choice uses m_existMyRec as set by CheckDataLine for this
                ' same line. No other line may be checked between the two calls.
                If m_clsSirsk.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                'カウント
                m_insCnt += 1
            Else
                ' The update writes the whole structure. For an existing supplier that is the
                ' stored record with the file's columns applied over it.
                If m_clsSirsk.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                'カウント
                m_updCnt += 1
            End If

            Rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     '直近のスタックフレーム取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod().ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        End Try
        Return Rtn
    End Function


#End Region

#Region "仕入先マスタインポート時のインポート項目リスト設定"
    ''' <summary>
    ''' インポート項目のリストをリストビューへ設定する
    ''' </summary>
    ''' <param name="PO_ListView">リストビューオブジェクト</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function SetListSirskItem(ByRef PO_ListView As ListView, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 after filling the view, and -255 for a missing view or an exception. Which
        ' items appear depends on gunyKAIKEI_SOFT and gunyMIHARAI_OPTION at the time of the call.
        Dim Rtn As Integer = -255
        Dim lview As ListViewItem
        Dim i As Integer

        Try
            PO_ErrMsg = ""

            ' A missing list view returns -255 with a message instead of throwing.
            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If
            ' The list is rebuilt from scratch on every call.
            PO_ListView.Items.Clear()
            'ListViewへの追加内容の指定
            For i = 0 To CType(MyId.ListEnd, Integer) - 1
                ' An item is created on every pass, but a Continue For drops it without adding it.
                ' The Tag, not the item's position, identifies the field.
                lview = New ListViewItem

                ' The loop runs over numbers 0 to ListEnd - 1, so each member except ListEnd is
                ' visited once, in enum order, and that becomes the order of the list.
                Select Case i
                    ' SIRSK_CD never appears as a selectable item.
                    Case CType(MyId.SIRSK_CD, Integer)
                        Continue For
                    Case CType(MyId.SIRSK_KM, Integer)
                        lview.Text = "仕入先カナ名"
                        ' The tooltip starts with a line break. Later cases append with &= to the
                        ' new item's empty tooltip, which gives the same leading break.
                        lview.ToolTipText = vbCrLf & CType(100, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.SIRSK_NM1, Integer)
                        lview.Text = "仕入先名１"
                        lview.ToolTipText = vbCrLf & CType(100, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.SIRSK_NM2, Integer)
                        lview.Text = "仕入先名２"
                        lview.ToolTipText = vbCrLf & CType(100, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.KEISYO_NM, Integer)
                        lview.Text = "敬称"
                        lview.ToolTipText = vbCrLf & CType(4, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.SIRSK_RM, Integer)
                        lview.Text = "仕入先略名"
                        lview.ToolTipText = vbCrLf & CType(20, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.YAYOI_HJO, Integer)
                        ' This field is listed only when the accounting software is 弥生, matching
                        ' the duplicate check in CheckDataLine.
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Yayoi Then Continue For
                        lview.Text = "弥生補助"
                        lview.ToolTipText = vbCrLf & CType(24, String) & " ﾊﾞｲﾄまで"
                        lview.ToolTipText &= vbCrLf & "弥生補助はシフトJISで入力可能な文字しか設定できません。" & "シフトJIS以外の文字が指定された場合は文字化けする可能性があります"
                    Case CType(MyId.BUGYO_TORISK, Integer)
                        ' Offered only under Bugyo_i, the same setting under which CheckDataLine
                        ' runs its duplicate check.
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Bugyo_i Then Continue For
                        lview.Text = "奉行取引先"
                        'Com05_ChangeFileUseStr_Semimain(strData　シングルコーテーションを全角へ変換)の前段
                        lview.ToolTipText = vbCrLf & "半角文字のみ"
                        lview.ToolTipText &= vbCrLf & CType(13, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.BUGYO_HJO, Integer)
                        ' BUGYO_HJO is offered only under Bugyo.
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Bugyo Then Continue For
                        lview.Text = "奉行補助"
                        'Com05_ChangeFileUseStr_Semimain(strData　シングルコーテーションを全角へ変換)の前段
                        lview.ToolTipText = vbCrLf & "半角文字のみ"
                        lview.ToolTipText &= vbCrLf & CType(4, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.DAIJIN_HJO, Integer)
                        ' Offered only under 大臣, the same setting that enables its duplicate check
                        ' in CheckDataLine.
                        If gunyKAIKEI_SOFT <> genmKaikeiSoft.Daijin Then Continue For
                        lview.Text = "大臣補助"
                        'Com05_ChangeFileUseStr_Semimain(strData　シングルコーテーションを全角へ変換)の前段
                        lview.ToolTipText = vbCrLf & "半角文字のみ"
                        lview.ToolTipText &= vbCrLf & CType(4, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.TIKU_CD, Integer)
                        lview.Text = "地区コード"
                        lview.ToolTipText &= vbCrLf & "地区マスタに登録済みのコードを指定"
                    Case CType(MyId.POST_NO, Integer)
                        lview.Text = "郵便番号"
                        lview.ToolTipText &= vbCrLf & CType(8, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.ADR1, Integer)
                        lview.Text = "住所１"
                        lview.ToolTipText &= vbCrLf & CType(100, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.ADR2, Integer)
                        lview.Text = "住所２"
                        lview.ToolTipText &= vbCrLf & CType(100, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.TELNO, Integer)
                        lview.Text = "電話番号   "
                        lview.ToolTipText &= vbCrLf & CType(15, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.FAXNO, Integer)
                        lview.Text = "ＦＡＸ番号"
                        lview.ToolTipText &= vbCrLf & CType(15, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.MAIL, Integer)
                        lview.Text = "メールアドレス"
                        lview.ToolTipText &= vbCrLf & CType(50, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.URL, Integer)
                        lview.Text = "URL"
                        lview.ToolTipText &= vbCrLf & CType(50, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.SIME_TYPE, Integer)
                        lview.Text = "締切形式"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:月締め　2:都度支払"
                    Case CType(MyId.KAISYU_CD_TUDO, Integer)
                        lview.Text = "決済方法都度請求用"
                        lview.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"
                    Case CType(MyId.SIME_YMD1, Integer)
                        lview.Text = "締日1"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "月締めの場合1～27または99（末日）、都度の場合は0"
                    Case CType(MyId.KAISYU_CD1, Integer)
                        lview.Text = "決済方法コード1"
                        lview.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"
                    Case CType(MyId.GENKAKE_FL, Integer)
                        lview.Text = "現掛区分"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "1:掛仕入　2:現金仕入"
                    Case CType(MyId.TESUURYO_FL, Integer)
                        lview.Text = "手数料負担区分"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:当方　1:先方"
                    Case CType(MyId.TEGATA_SITE, Integer)
                        lview.Text = "手形サイト"
                        lview.ToolTipText &= vbCrLf & "数値を指定"
                        lview.ToolTipText &= vbCrLf & "0～999"
                    Case CType(MyId.CHU_PRN_FL, Integer)
                        lview.Text = "注文書種類"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:不要　1:標準"
                    Case CType(MyId.SIRSK_SYUBETU, Integer)
                        lview.Text = "仕入先種別"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:通常仕入先　1:自社"
                    ' This range relies on the five members being consecutive. The label number is
                    ' the offset plus one, so SIRSK_KBN3 shows as 仕入先区分3.
                    Case CType(MyId.SIRSK_KBN1, Integer) To CType(MyId.SIRSK_KBN5, Integer)
                        lview.Text = "仕入先区分" & CType(i - CType(MyId.SIRSK_KBN1, Integer) + 1, String)
                        'Com05_ChangeFileUseStr_Semimain(strData　シングルコーテーションを全角へ変換)の前段
                        lview.ToolTipText &= vbCrLf & "半角1文字のみ"
                    Case CType(MyId.KNG_HSU_FL, Integer)
                        lview.Text = "金額端数区分"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:切捨 1:切上 2:四捨五入"
                    Case CType(MyId.JIGYOU_CD, Integer)
                        lview.Text = "事業所コード"
                        lview.ToolTipText &= vbCrLf & "事業所マスタに登録済みのコードを指定"
                    Case CType(MyId.EIG_TNT_CD, Integer)
                        lview.Text = "営業担当コード"
                        lview.ToolTipText &= vbCrLf & "担当者マスタに登録済みのコードを指定"
                    Case CType(MyId.SIRSK_BNR_CD, Integer)
                        lview.Text = "仕入先分類コード"
                        lview.ToolTipText &= vbCrLf & "仕入先分類マスタに登録済みのコードを指定"
                    Case CType(MyId.SIHSK_CD, Integer)
                        lview.Text = "支払先コード"
                        lview.ToolTipText &= vbCrLf & "自仕入先コードまたは登録済みの支払先コードを指定"
                    Case CType(MyId.TKA_SYURUI, Integer)
                        lview.Text = "販売単価種類"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:標準売上単価　1:標準仕入単価"
                    Case CType(MyId.TKA_KAKE_RATE, Integer)
                        lview.Text = "販売単価掛率"
                        lview.ToolTipText &= vbCrLf & "数値を指定"
                        lview.ToolTipText &= vbCrLf & "0～255"
                    Case CType(MyId.TKA_SYURUI_RENT, Integer)
                        lview.Text = "ﾚﾝﾀﾙ単価種類"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:標準売上単価　1:標準仕入単価"
                    Case CType(MyId.TKA_KAKE_RATE_RENT, Integer)
                        lview.Text = "ﾚﾝﾀﾙ単価掛率"
                        lview.ToolTipText &= vbCrLf & "数値を指定"
                        lview.ToolTipText &= vbCrLf & "0～255"
                    Case CType(MyId.TAX_PROC_FL, Integer)
                        lview.Text = "税処理区分"
                        lview.ToolTipText &= vbCrLf & "数値を指定"
                        lview.ToolTipText &= vbCrLf & "0:支払時外税　1:伝票毎外税　2:伝票毎内税　9:税計算なし"
                    Case CType(MyId.TAX_HSU_FL, Integer)
                        lview.Text = "税端数区分"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:切捨 1:切上 2:四捨五入"
                    Case CType(MyId.KOZA_CD, Integer)
                        lview.Text = "口座コード"
                        lview.ToolTipText &= vbCrLf & "口座マスタに登録済みのコードを指定"
                    Case CType(MyId.SOUSAI_TOKSK_CD, Integer)
                        lview.Text = "相殺得意先コード"
                        lview.ToolTipText &= vbCrLf & "得意先マスタに登録済みのコードを指定"
                    Case CType(MyId.BIKOU, Integer)
                        lview.Text = "備考"
                        lview.ToolTipText &= vbCrLf & CType(40, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.BIKOU2, Integer)
                        lview.Text = "備考2"
                        lview.ToolTipText &= vbCrLf & CType(40, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.BIKOU3, Integer)
                        lview.Text = "備考3"
                        lview.ToolTipText &= vbCrLf & CType(40, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.SIYO_KBN, Integer)
                        lview.Text = "使用区分"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:使用しない　1:使用する　2:仕入停止"
                    Case CType(MyId.FB_FL, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB作成区分"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:作成しない　1:作成する"
                    Case CType(MyId.FB_BANK_CD, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB取引銀行番号"
                        lview.ToolTipText &= vbCrLf & "数字のみ"
                        lview.ToolTipText &= vbCrLf & CType(4, String) & " ﾊﾞｲﾄ"
                    Case CType(MyId.FB_BANK_NM, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB銀行名"
                        lview.ToolTipText &= vbCrLf & CType(30, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.FB_BANK_KN, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB銀行カナ"
                        lview.ToolTipText &= vbCrLf & "半角ｶﾅのみ"
                        lview.ToolTipText &= vbCrLf & CType(15, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.FB_SITEN_CD, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB銀行支店番号"
                        lview.ToolTipText &= vbCrLf & "数字のみ"
                        lview.ToolTipText &= vbCrLf & CType(3, String) & " ﾊﾞｲﾄ"
                    Case CType(MyId.FB_SITEN_NM, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB銀行支店名"
                        lview.ToolTipText &= vbCrLf & CType(30, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.FB_SITEN_KN, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB銀行支店カナ"
                        lview.ToolTipText &= vbCrLf & "半角ｶﾅのみ"
                        lview.ToolTipText &= vbCrLf & CType(15, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.FB_KOZA_NO, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB口座番号"
                        lview.ToolTipText &= vbCrLf & "数字のみ"
                        lview.ToolTipText &= vbCrLf & CType(7, String) & " ﾊﾞｲﾄ"
                    Case CType(MyId.FB_KOZA_SYU, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB口座種別"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "1:当座  2:普通"
                    Case CType(MyId.FB_KOZA_KN, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB口座名義カナ"
                        lview.ToolTipText &= vbCrLf & "半角ｶﾅのみ"
                        lview.ToolTipText &= vbCrLf & CType(30, String) & " ﾊﾞｲﾄまで"
                    Case CType(MyId.FB_TAKO_FL, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "自社口座との関係"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        ' The digits shown here come from genmFbTakoFl itself, so this tooltip
                        ' follows its values, while most other tooltips spell their digits as
                        ' fixed text.
                        lview.ToolTipText &= vbCrLf & CType(genmFbTakoFl.DokoDoten, String) & ":同行同店、" & CType(genmFbTakoFl.DokoTaten, String) & ":同行他店、" & CType(genmFbTakoFl.Tako, String) & ":他行"
                        lview.ToolTipText &= vbCrLf & "支払手数料の算出に利用されます。"
                    Case CType(MyId.FB_TESURYO_FL, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB手数料計算区分"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:自動、1:固定"
                        lview.ToolTipText &= vbCrLf & "手数料負担が「1:先方」の場合のみ設定できます。"
                        lview.ToolTipText &= vbCrLf & "「0:当方」の場合にFB手数料計算区分を設定しても無効です（自動になります）"
                    Case CType(MyId.FB_TESURYO, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB手数料"
                        lview.ToolTipText &= vbCrLf & "数値を指定"
                        lview.ToolTipText &= vbCrLf & "0～999999"
                        lview.ToolTipText &= vbCrLf & "FB手数料計算区分が「1:固定」の場合のみ設定できます。"
                        lview.ToolTipText &= vbCrLf & "「0:自動」の場合にFB手数料を指定しても無効です（0になります）"
                    Case CType(MyId.FB_FURI_HOU_FL, Integer)
                        '使用しない(不要)なら設定不可
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then Continue For
                        lview.Text = "FB振込方法"
                        lview.ToolTipText &= vbCrLf & "数字を指定"
                        lview.ToolTipText &= vbCrLf & "0:電信、1:文書"
                End Select

                ' The Tag holds the MyId number, which is how a listed item maps back to the Case
                ' it is checked under in CheckDataLine.
                lview.Tag = i
                PO_ListView.Items.Add(lview)
            Next

            Rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)     '直近のスタックフレーム取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod().ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        End Try
        Return Rtn
    End Function

#End Region

End Module
