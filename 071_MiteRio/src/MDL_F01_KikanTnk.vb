' Imports per-product period prices from a tab- or comma-separated text file into the period price
' table, and lists the columns a user can map for that import. Import_KikanTnk checks permission,
' reads the file and loads masters through GetMasterList_NeedAlways. It then passes each data line
' to CheckDataLine, which merges the line into the product's stored rows, and to Kousin, which
' rewrites those rows, all inside one transaction. Module-level state links these steps: the
' column map m_arrID, the product master list, the tax rate, the per-line existing-row flag and
' the list of touched product codes checked after the loop.
Option Strict On
Option Explicit On

Module MDL_F01_KikanTnk
  Private Const C_PG_ID As String = "M61"   '商品別期間単価画面

  ''' <summary>
  ''' Values start at 0 in declaration order and are compared with the entries of m_arrID, which
  ''' maps each file column position to one of these IDs.
  ''' </summary>
  Private Enum ImportColumn As Integer
    ProductCode           '商品コード
    LINE_NO               '行No
    KIKAN_TNK_FL          '期間単価区分
    KIKAN_NM              '期間名
    ToMonth               'TO期間月
    TO_DAY                'TO期間日
    KAKERIT               '掛率
    NetPrice              '期間単価(税抜)
    TNK_KOMI              '期間単価(税込)

    ''' <summary>
    ''' Count marker that bounds the loop in SetListKikanTnkItem; it is not a real column, so an
    ''' m_arrID entry with this value falls into the Case Else error of CheckDataLine.
    ''' </summary>
    ListEnd
  End Enum

  Private m_clsKikanTnk As CLS_M61_KikanTnk
  Private m_clsHin As CLS_M52_Hin

  Private m_clsKazei As CLS_M01_Kazei = Nothing
  ''' <summary>
  ''' Tax percentage read once per import and used as (100 + rate) / 100 when the tax-included price
  ''' is recalculated.
  ''' </summary>
  Private m_zeiritA2 As Integer
  ''' <summary>
  ''' Set by the LINE_NO column of the current line: True when that line number already exists for
  ''' the product. It decides the timestamps in CheckDataLine and the insert or update counter in
  ''' Kousin.
  ''' </summary>
  Private m_existMyRec As Boolean
  ''' <summary>
  ''' True when the tax-excluded and tax-included price columns, respectively, appear in m_arrID;
  ''' together they decide whether the tax-included price is recalculated.
  ''' </summary>
  Private m_existIdNuki As Boolean
  Private m_existIdKomi As Boolean

  ''' <summary>
  ''' Whole product master, loaded once per import; CheckDataLine searches it linearly by trimmed
  ''' code.
  ''' </summary>
  Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)
  ''' <summary>
  ''' Distinct product codes touched by the import, in first-seen order, rechecked after all lines
  ''' are written.
  ''' </summary>
  Private m_hinCdList As New List(Of String)                               '商品コードリスト

#Region "単価インポート"
  Public Function Import_KikanTnk(ByVal PI_FilePath As String,
                                ByVal PI_IdLineNo As Integer,
                                ByRef PO_ErrMsg As String) As Integer
    ' Stays -255 unless every step succeeds; the Finally block relies on it to decide whether to
    ' roll back.
    Dim wkRv As Integer = -255
    Dim wkUpd As Boolean = False

    Dim PrgAuthority As Integer           '権限

    Try

      PO_ErrMsg = ""                                                            'エラーメッセージクリア
      ' Reset here because they accumulate across all lines through Kousin.
      m_insCnt = 0
      m_updCnt = 0
      m_hinCdList.Clear()

      '========権限の取得(更新権限か)========================================
      If FK01_GetKengen(C_PG_ID, gstrInpMan, PrgAuthority, PO_ErrMsg) < 0 Then
        Exit Try
      End If
      If FK01_Kengen_CanExecute(PrgAuthority) = False Then
        PO_ErrMsg = "商品別期間単価登録の更新権限がありません"
        Exit Try
      End If

      If PI_FilePath = "" Then
        PO_ErrMsg = "商品別期間単価マスタインポートのファイルパスが指定されていません"
        Exit Try
      End If

      m_frmSyori.SetBarValue(1, 0, 0)

      Dim fileArray As String()
      ' Code page is chosen by the import setting: 0 selects code page 932, any other value UTF-8.
      If m_txtCharactorCode = 0 Then
        fileArray = IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
      Else
        fileArray = IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001)) 'UTF8
      End If
      ' The bar is told the line count only later, so this first step moves it on the placeholder
      ' scale set just above.
      m_frmSyori.CountUp(0)
      Application.DoEvents()
      If m_frmSyori.CancelClicked = True Then             '中止してよいか
        PO_ErrMsg = "処理を中止しました。"
        Exit Try
      End If

      If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then
        Exit Try
      End If

      ' Scanned once per import so CheckDataLine does not recheck the column map on every line.
      m_existIdNuki = False
      m_existIdKomi = False
      For i As Integer = 0 To m_arrID.Count - 1
        If m_arrID.Item(i) = ImportColumn.NetPrice Then
          m_existIdNuki = True
        End If
        If m_arrID.Item(i) = ImportColumn.TNK_KOMI Then
          m_existIdKomi = True
        End If
      Next

      m_frmSyori.SetBarValue(fileArray.Length, 0, 0)

      If gcnnMain.BeginTrans <> 0 Then            'トランザクション開始
        PO_ErrMsg = "トランザクションの開始に失敗しました。"
        Exit Try
      End If

      ' From here on, any failure exit leaves wkRv nonzero, so Finally rolls the transaction back.
      wkUpd = True

      ' PI_IdLineNo is the count of leading lines to skip. For example, 1 starts at index 1 and
      ' skips one header line.
      For lCnt As Integer = PI_IdLineNo To fileArray.Length - 1           'ヘッダー行分飛ばし

        ' Filled by CheckDataLine with all stored rows of the line's product plus the merged line,
        ' sorted by LINE_NO.
        Dim lstKikanTnk As New List(Of CLS_M61_KikanTnk.gtypKikanTnk)     '内容チェックされた期間別単価リスト

        If CheckDataLine(fileArray(lCnt), lstKikanTnk, PO_ErrMsg) <> 0 Then
          ' lCnt is zero-based, so the message shows the one-based line number in the file.
          PO_ErrMsg = (lCnt + 1) & "行目" & vbCrLf & PO_ErrMsg
          Exit Try
        End If

        If Kousin(lstKikanTnk, PO_ErrMsg) <> 0 Then
          PO_ErrMsg = (lCnt + 1) & "行目" & vbCrLf & PO_ErrMsg
          Exit Try
        End If

        m_frmSyori.CountUp(3)
        Application.DoEvents()
        If m_frmSyori.CancelClicked = True Then             '中止してよいか
          PO_ErrMsg = "処理を中止しました。"
          Exit Try
        End If
      Next

      ' Runs after every line is written, so it sees the final state of each touched product.
      For iKoumoku As Integer = 0 To m_hinCdList.Count - 1

        'インポートされたデータの単価登録で元々単価のなかった行No数値がデータに影響している場合に対応（例:旧801行目の値 → 更新後19行目に登録）
        '登録された商品コードのデータ行を取得して行Noがちゃんと連続しているか確認

        Dim lstKikanTnk As New List(Of CLS_M61_KikanTnk.gtypKikanTnk)     '期間別単価リスト

        If m_clsKikanTnk.GetKikanTnk(m_hinCdList.Item(iKoumoku), lstKikanTnk, PO_ErrMsg) < 0 Then
          Exit Try
        End If

        For i As Integer = 1 To lstKikanTnk.Count - 1
          ' Example: stored rows 1, 2, 4 fail here, because an imported line number may leave a
          ' gap the stored rows never filled.
          If lstKikanTnk.Item(i - 1).LINE_NO + 1 <> lstKikanTnk.Item(i).LINE_NO Then
            PO_ErrMsg = "商品コード" & m_hinCdList.Item(iKoumoku) & "の行Noに抜けがあります（連続していません）"
            Exit Try
          End If
        Next

        '必ず最後の1行のTo期間月・To期間日を999/999にする
        If lstKikanTnk.Item(lstKikanTnk.Count - 1).TO_MON = 999 And lstKikanTnk.Item(lstKikanTnk.Count - 1).TO_DAY = 999 Then
          'OK
        Else
          '自動データ追加
          Dim udtSave As New CLS_M61_KikanTnk.gtypKikanTnk
          udtSave.Initialize()

          ' The appended closing row copies product and price type from the first row and takes
          ' the next line number, so the consecutive-number rule still holds.
          udtSave.HIN_CD = lstKikanTnk.Item(0).HIN_CD
          udtSave.LINE_NO = lstKikanTnk.Item(lstKikanTnk.Count - 1).LINE_NO + 1
          udtSave.KIKAN_TNK_FL = lstKikanTnk.Item(0).KIKAN_TNK_FL
          udtSave.TO_MON = 999
          udtSave.TO_DAY = 999
          ' Written through the same connection, so it commits or rolls back together with the
          ' imported rows.
          If m_clsKikanTnk.FncInsert(udtSave, False, PO_ErrMsg) < 0 Then
            Exit Try
          End If
        End If
      Next

      gcnnMain.Commit()
      ' Cleared after commit so the Finally block does not roll back a committed transaction.
      wkUpd = False

      wkRv = 0

    Catch ex As Exception
      ' Frame 0 is this method, so the message ends with the module type and method name where the
      ' exception was caught.
      Dim st As New StackTrace(New StackFrame(0, True))
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
      Exit Try

    Finally
      ' Rolls back only when a failure happened after BeginTrans succeeded; earlier failures have
      ' no open transaction.
      If wkRv <> 0 And wkUpd Then
        gcnnMain.RollBack()
        wkUpd = False
      End If
    End Try

    Return wkRv
  End Function

  Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
    Dim wkRv As Integer = -255

    Try
      PO_ErrMsg = ""                                                            'エラーメッセージクリア

      ' Three progress steps, one for each object or value loaded below, each followed by a chance
      ' to cancel.
      m_frmSyori.SetBarValue(3, 0, 0)
      m_clsKikanTnk = New CLS_M61_KikanTnk(gcnnMain)
      m_frmSyori.CountUp(1)
      Application.DoEvents()
      If m_frmSyori.CancelClicked = True Then             '中止してよいか
        PO_ErrMsg = "処理を中止しました。"
        Exit Try
      End If

      m_clsHin = New CLS_M52_Hin(gcnnMain)

      If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
        Exit Try
      End If

      m_frmSyori.CountUp(1)
      Application.DoEvents()
      If m_frmSyori.CancelClicked = True Then             '中止してよいか
        PO_ErrMsg = "処理を中止しました。"
        Exit Try
      End If

      '消費税率取得
      m_clsKazei = New CLS_M01_Kazei(gcnnMain)
      m_zeiritA2 = 0

      ' The rate is taken for today's server-independent date formatted as yyyyMMdd with the
      ' invariant culture; any nonzero return counts as failure, not only negative ones.
      If m_clsKazei.GetZeirit("A2", Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), m_zeiritA2, PO_ErrMsg) <> 0 Then
        Exit Try
      End If

      m_frmSyori.CountUp(1)
      Application.DoEvents()
      If m_frmSyori.CancelClicked = True Then             '中止してよいか
        PO_ErrMsg = "処理を中止しました。"
        Exit Try
      End If

      wkRv = 0

    Catch ex As Exception
      Dim st As New StackTrace(New StackFrame(0, True))
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
    End Try

    Return wkRv
  End Function

  ''' <summary>
  ''' Validates one line column by column in m_arrID order and returns in PO_List the product's full
  ''' row set with this line merged in. The order of m_arrID matters: existing rows are only found
  ''' when the product code column comes before LINE_NO, and price fields are only read when the
  ''' type column comes before them.
  ''' </summary>
  Private Function CheckDataLine(ByVal PI_Line As String,
                                 ByRef PO_List As List(Of CLS_M61_KikanTnk.gtypKikanTnk),
                                 ByRef PO_ErrMsg As String) As Integer

    Dim wkRv As Integer = -255
    Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    Dim fields As String()
    Dim nowIndex As Integer = 0                                                       '現在プロパティ
    Dim nowName As String                                                             '現在項目名
    Dim val As String
    Dim vfy As Integer
    Dim existHin As Boolean
    Dim hinIndex As Integer = 0                                                       '対象商品の位置
    Dim udtKikanTnk As New CLS_M61_KikanTnk.gtypKikanTnk

    Try
      PO_ErrMsg = ""

      udtKikanTnk.Initialize()
      ' This default survives only when no name column is processed and no stored row replaces the
      ' record.
      udtKikanTnk.KIKAN_NM = "(名称なし)"

      fields = Nothing
      If m_txtSeparator = 0 Then
        fields = PI_Line.Split(CChar(vbTab))
      Else
        fields = PI_Line.Split(","c)
      End If
      ' Extra fields beyond the mapped columns are ignored; fewer fields are an error.
      If fields.Length < m_arrID.Count Then
        PO_ErrMsg = "ファイルの項目数が足りません"
        Exit Try
      End If

      '項目１つずつチェック
      For nowIndex = 0 To m_arrID.Count - 1

        fields(nowIndex) = fields(nowIndex).Trim()

        ' Removes at most one leading and one trailing double quote. For example, "ABC" becomes
        ' ABC. The split has already happened, so a quoted field cannot contain the separator.
        val = fields(nowIndex).Trim           'ダブルコーテーション削除
        If val = "" Then
        Else
          If val.Substring(0, 1) = Chr(34) Then
            val = val.Substring(1)
          End If
          If val <> "" AndAlso val.Substring(val.Length - 1, 1) = Chr(34) Then
            val = val.Substring(0, val.Length - 1)
          End If
        End If

        Select Case m_arrID.Item(nowIndex)
          Case ImportColumn.ProductCode                    '商品コード
            'Nullチェック(必ず数値のキー項目のため)
            nowName = "商品コード" & "  (" & CStr(nowIndex + 1) & "列目)  "
            If val = "" Then
              PO_ErrMsg = nowName & "が指定されていません"
              Exit Try
            End If

            'マスタ存在チェック
            existHin = False
            For iHin As Integer = 0 To m_lstHin.Count - 1
              If m_lstHin.Item(iHin).CD.Trim = val Then
                existHin = True
                ' Remembered so the tax recalculation after the loop uses this product's tax code,
                ' digit count and rounding mode.
                hinIndex = iHin
                Exit For
              End If
            Next
            If existHin = False Then
              PO_ErrMsg = nowName & "に未登録のコードが指定されています" & "     値 = " & val
              Exit Try
            End If

            udtKikanTnk.HIN_CD = val

            ' Locks the product's stored rows before reading them. 0 means rows exist and are
            ' loaded into PO_List, -150 means none exist and PO_List stays empty, and any other
            ' value aborts.
            vfy = m_clsKikanTnk.FncLockMyRec(udtKikanTnk.HIN_CD, PO_ErrMsg, -1)
            If vfy = 0 Then

              If m_clsKikanTnk.GetKikanTnk(udtKikanTnk.HIN_CD, PO_List, PO_ErrMsg) < 0 Then
                Exit Try
              End If

            ElseIf vfy = -150 Then
              'データなし
              PO_ErrMsg = ""
            Else
              'エラー
              Exit Try
            End If

            Dim exist As Boolean = False
            For iKoumoku As Integer = 0 To m_hinCdList.Count - 1
              If m_hinCdList.Item(iKoumoku) = val Then
                exist = True
                Exit For
              End If
            Next
            If exist = False Then
              ' Added once per product even when several lines name it, so the closing check runs
              ' once per product.
              m_hinCdList.Add(val)
            End If

          Case ImportColumn.LINE_NO                   '行No(ユニーク)

            nowName = "通しNo(行No)" & "  (" & CStr(nowIndex + 1) & "列目)  "
            If val = "" Then
              PO_ErrMsg = nowName & "が指定されていません"
              Exit Try
            End If

            '型チェック
            If IsNumeric(val) = False Then
              PO_ErrMsg = nowName & "が数値ではありません" & "     値 = " & val
              Exit Try
            End If
            ' IsNumeric accepts decimals, so CInt rounds before this range check.
            If CInt(val) < 1 Or CInt(val) > 999 Then             '整数 1～999
              PO_ErrMsg = nowName & "が範囲外です" & "(指定可能範囲　1～999)" & "     値 = " & val
              Exit Try
            End If

            m_existMyRec = False
            ' Has no Exit For, so if several stored rows share the number, the last one wins.
            For iKoumoku As Integer = 0 To PO_List.Count - 1
              If CInt(val) = PO_List.Item(iKoumoku).LINE_NO Then
                ' Replaces the whole record with the stored row, so values from columns processed
                ' before LINE_NO are discarded for an existing line.
                udtKikanTnk = PO_List.Item(iKoumoku)
                m_existMyRec = True
              End If
            Next

            If m_existMyRec = False Then
              udtKikanTnk.LINE_NO = CInt(val)
              '新規（初回）MEMO:単価インポート機能では要らない
            Else
              '更新（2回目～or2度目以降）

            End If

          Case ImportColumn.KIKAN_TNK_FL              '期間単価区分

            nowName = "登録区分" & " (" & CStr(nowIndex + 1) & "列目) "

            ' Compared as text against the enum's integer values, so only those exact strings
            ' pass; for example, a padded value such as 01 is rejected.
            If val <> CInt(FKDef.genmKikanTnkFl.Rit).ToString And val <> CInt(FKDef.genmKikanTnkFl.Tnk).ToString Then        '　0:掛率  1:単価 以外
              PO_ErrMsg = nowName & "に " & CInt(FKDef.genmKikanTnkFl.Rit).ToString & "," & CInt(FKDef.genmKikanTnkFl.Tnk).ToString & " 以外の値が指定されています" & "     値 = " & val
              Exit Try
            End If

            udtKikanTnk.KIKAN_TNK_FL = CType(CInt(val), FKDef.genmKikanTnkFl)

            '商品コードについてループする全てのレコードで、期間単価区分を一緒にする
            For iKoumoku As Integer = 0 To PO_List.Count - 1
              Dim udt As CLS_M61_KikanTnk.gtypKikanTnk = PO_List.Item(iKoumoku)
              udt.KIKAN_TNK_FL = udtKikanTnk.KIKAN_TNK_FL
              PO_List.RemoveAt(iKoumoku)
              PO_List.Insert(iKoumoku, udt)
            Next

          Case ImportColumn.KIKAN_NM                  '期間名

            nowName = "期間名" & " (" & CStr(nowIndex + 1) & "列目) "

            '「'」を「’」に置き換える　MEMO:登録画面の「ダブりチェック」をしないで、MEMO-PGから直接「'」を期間名に登録しようとしている人がいたので対応。
            val = val.Replace("'", "’")

            'サイズチェック・デコーダー
            val = Com06.Com06_StrCut(val, 8, "L", False)                   'DBは8ﾊﾞｲﾄのため8ﾊﾞｲトまで(全角4文字まで)

            'クラスにセット
            udtKikanTnk.KIKAN_NM = val

          Case ImportColumn.ToMonth                    'To期間の月

            nowName = "To期間月" & " (" & CStr(nowIndex + 1) & "列目) "

            'NULLチェックなし：0を指定の意味あり

            '数値型チェック
            If IsNumeric(val) = False Then
              PO_ErrMsg = nowName & "が数値ではありません" & "     値 = " & val
              Exit Try
            End If
            If CInt(val) < 0 Or CInt(val) > 999 Then             '整数 0～999
              PO_ErrMsg = nowName & "が範囲外です" & "(指定可能範囲　0～999)" & "     値 = " & val
              Exit Try
            End If

            ' 999 here and in TO_DAY marks the closing, open-ended period that Import_KikanTnk
            ' requires on the last row.
            udtKikanTnk.TO_MON = CInt(val)

          Case ImportColumn.TO_DAY                    'To期間日

            'MEMO:整数を入力させることにする。1～31ではなく、何でも良い。（入力月によって変わってしまうため）

            nowName = "To期間日" & " (" & CStr(nowIndex + 1) & "列目) "

            'NULLチェックなし：0を指定の意味あり

            '数値型チェック
            If IsNumeric(val) = False Then
              PO_ErrMsg = nowName & "が数値ではありません" & "     値 = " & val
              Exit Try
            End If
            If CInt(val) < 0 Or CInt(val) > 999 Then             '整数 0～999
              PO_ErrMsg = nowName & "が範囲外です" & "(指定可能範囲　0～999)" & "     値 = " & val
              Exit Try
            End If

            udtKikanTnk.TO_DAY = CInt(val)

          Case ImportColumn.KAKERIT                   '掛率

            ' Read only for the rate type; otherwise the column is ignored and the stored or
            ' initialized rate stays.
            If udtKikanTnk.KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Rit Then

              nowName = "期間掛率" & " (" & CStr(nowIndex + 1) & "列目) "

              'NULLチェックなし：0を指定の意味あり

              '数値型チェック
              If IsNumeric(val) = False Then
                PO_ErrMsg = nowName & "が数値ではありません" & "     値 = " & val
                Exit Try
              End If
              If CDec(val) < 0 Or CDec(val) > 999.99 Then     '0～999.99 小数を含む数値型
                PO_ErrMsg = nowName & "が範囲外です" & "(指定可能範囲　0～999.99)" & "     値 = " & val
                Exit Try
              End If

              'クラスにセット
              udtKikanTnk.KAKERIT = CDec(val)

            End If

          Case ImportColumn.NetPrice                  '期間単価(税抜)

            ' Read only for the price type; for the rate type the column is skipped entirely, even
            ' if it holds text.
            If udtKikanTnk.KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Tnk Then

              nowName = "期間単価(税抜)" & " (" & CStr(nowIndex + 1) & "列目) "

              'NULLチェックなし：0を指定の意味あり

              '数値型チェック
              If IsNumeric(val) = False Then
                PO_ErrMsg = nowName & "が数値ではありません" & "     値 = " & val
                Exit Try
              End If
              If CDec(val) < 0 Or CDec(val) > 999999999 Then     '0～999999999 小数を含まない数値型
                PO_ErrMsg = nowName & "が範囲外です" & "(指定可能範囲　0～" & CDec(999999999).ToString & ")" & "     値 = " & val
                Exit Try
              End If

              'クラスにセット
              udtKikanTnk.TNK_NUKI = CDec(val)

            End If

          Case ImportColumn.TNK_KOMI                  '期間単価(税込)

            If udtKikanTnk.KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Tnk Then

              nowName = "期間単価(税込)" & " (" & CStr(nowIndex + 1) & "列目) "

              '数値型チェック
              If IsNumeric(val) = False Then
                PO_ErrMsg = nowName & "が数値ではありません" & "     値 = " & val
                Exit Try
              End If
              If CDec(val) < 0 Or CDec(val) > 999999999 Then     '0～999999999 小数を含まない数値型
                PO_ErrMsg = nowName & "が範囲外です" & "(指定可能範囲　0～" & CDec(999999999).ToString & ")" & "     値 = " & val
                Exit Try
              End If

              'クラスにセット
              udtKikanTnk.TNK_KOMI = CDec(val)

            End If

          ' Reached for any mapped ID outside the columns handled above, such as ListEnd.
          Case Else
            PO_ErrMsg = "指定された項目IDが見つかりません"
            Exit Try

        End Select

      Next

      '商品マスタ 消費税区分がA2の場合、必ず単価税込の値を再計算代入する
      If (m_existIdNuki And (Not m_existIdKomi)) And m_lstHin(hinIndex).KAZEI_URICD = "A2" Then
        'ユーザーの設定に関わらず、掛率でインポートする時は税込金額を再計算しないといけない
        udtKikanTnk.TNK_KOMI = CDec(FK01_RoundDecimal(udtKikanTnk.TNK_NUKI * (100 + m_zeiritA2) / 100, gKetaTANKA_SYOSU_DISP, m_lstHin.Item(hinIndex).KNG_HSU_FL))
      End If

      '更新処理
      If m_existMyRec = True Then   '更新データの場合
        '更新時
        udtKikanTnk.MNT_YMD = gcnnMain.GetSvrTime(False)
        ' Existing rows keep their stored registration date; only new rows get TRK_YMD.
        udtKikanTnk.INPMAN = gstrInpMan
      Else
        '新規
        udtKikanTnk.MNT_YMD = gcnnMain.GetSvrTime(False)
        udtKikanTnk.TRK_YMD = gcnnMain.GetSvrTime(False)
        udtKikanTnk.INPMAN = gstrInpMan
      End If

      ' An empty list means the product had no stored rows, so the line becomes the only row.
      If PO_List.Count = 0 Then
        PO_List.Add(udtKikanTnk)
      Else

        For iKoumoku As Integer = 0 To PO_List.Count - 1

          ' Inserts in ascending LINE_NO order. Example: stored 1, 2, 4 with incoming 3 inserts
          ' before 4, while incoming 2 replaces the stored 2.
          If udtKikanTnk.LINE_NO = PO_List.Item(iKoumoku).LINE_NO Then
            PO_List.RemoveAt(iKoumoku)
            PO_List.Insert(iKoumoku, udtKikanTnk)
            Exit For
          ElseIf udtKikanTnk.LINE_NO < PO_List.Item(iKoumoku).LINE_NO Then
            PO_List.Insert(iKoumoku, udtKikanTnk)
            Exit For
          End If

        Next
        ' Only a number larger than every stored one gets here unplaced; after a middle insert or
        ' a replacement, the last element is equal or larger, so nothing is appended twice.
        If udtKikanTnk.LINE_NO > PO_List.Item(PO_List.Count - 1).LINE_NO Then
          PO_List.Add(udtKikanTnk)
        End If

      End If

      wkRv = 0

    Catch ex As Exception
      Dim st As New StackTrace(New StackFrame(0, True))
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
    End Try

    Return wkRv
  End Function

  ''' <summary>
  ''' Rewrites a product's rows by deleting them all and inserting the merged list from
  ''' CheckDataLine, which always holds at least the imported line, so Item(0) names the product.
  ''' </summary>
  Private Function Kousin(ByRef PI_List As List(Of CLS_M61_KikanTnk.gtypKikanTnk),
                          ByRef PO_ErrMsg As String) As Integer

    Dim wkRv As Integer = -255

    Try

      PO_ErrMsg = ""

      If m_clsKikanTnk.FncDelete(PI_List.Item(0).HIN_CD, PO_ErrMsg) < 0 Then           '削除してから登録（ライン数が減っても大丈夫なように）
        Exit Try
      End If
      For iIndx As Integer = 0 To PI_List.Count - 1
        ' Rows are inserted in list order, which CheckDataLine keeps sorted by LINE_NO.
        If m_clsKikanTnk.FncInsert(PI_List.Item(iIndx), False, PO_ErrMsg) < 0 Then
          Exit Try
        End If
      Next


      ' Counts one insert or update per file line, decided by the flag CheckDataLine set for that
      ' line, not per database row.
      If m_existMyRec = False Then
        m_insCnt += 1
      Else
        m_updCnt += 1
      End If

      wkRv = 0

    Catch ex As Exception
      Dim st As New StackTrace(New StackFrame(0, True))
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
      Exit Try
    End Try

    Return wkRv

  End Function

#End Region

#Region "メソッド:単価リスト項目設定"
  ''' <summary>
  ''' Refills the list view with one item per importable column and stores the ImportColumn value in
  ''' Tag, so a column map built from the checked items uses the same IDs CheckDataLine handles.
  ''' </summary>
  Public Function SetListKikanTnkItem(ByRef PO_ListView As ListView,
                                     ByRef PO_ErrMsg As String) As Integer

    Dim wkRv As Integer = -255

    Try
      PO_ErrMsg = ""

      If PO_ListView Is Nothing Then
        PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
        Exit Try
      End If

      PO_ListView.Items.Clear()

      ' ListEnd is the count of real columns, so the loop covers every column value once.
      For iKoumoku As Integer = 0 To ImportColumn.ListEnd - 1

        Dim ItemTNK As New ListViewItem
        Select Case iKoumoku
          Case ImportColumn.ProductCode
            ' Product code, line number and price type are not offered here; the items start from
            ' the period name.
            Continue For
          Case ImportColumn.LINE_NO
            Continue For
          Case ImportColumn.KIKAN_TNK_FL
            Continue For
          Case ImportColumn.KIKAN_NM
            ItemTNK.Text = "期間名"
            ' The tooltip starts empty, so each line begins with a line break; 8 / 2 evaluates to
            ' 4.
            ItemTNK.ToolTipText &= vbCrLf & 8 & " ﾊﾞｲﾄまで（全角" & 8 / 2 & "文字まで)"
          Case ImportColumn.ToMonth
            ItemTNK.Text = "TO期間月"
            ItemTNK.ToolTipText &= vbCrLf & "数値を指定"                                              '単価インポートの場合は、0を指定していないと、1、2が飛ばない。
            ItemTNK.ToolTipText &= vbCrLf & "0～999"
          Case ImportColumn.TO_DAY                                                                              'MEMO お客様からの質問等によれば1～31日まで入力できる？？
            ItemTNK.Text = "TO期間日"
            ItemTNK.ToolTipText &= vbCrLf & "数値を指定"                                              '単価インポートの場合は、0を指定していないと、1、2が飛ばない。
            ItemTNK.ToolTipText &= vbCrLf & "0～999"
          Case ImportColumn.KAKERIT
            ItemTNK.Text = "掛率"
            ItemTNK.ToolTipText &= vbCrLf & "数値を指定"
            ItemTNK.ToolTipText &= vbCrLf & "0～999.99"
          Case ImportColumn.NetPrice                                                                                'MEMO:2回目以降に０を指定した時、元々の登録値になる。
            ItemTNK.Text = "単価(税抜)"
            ItemTNK.ToolTipText &= vbCrLf & "数値を指定"
            ItemTNK.ToolTipText &= vbCrLf & "0～" & CDec(999999999).ToString
          Case ImportColumn.TNK_KOMI                                                                                'MEMO:2回目以降に０を指定した時、元々の登録値になる。
            ItemTNK.Text = "単価(税込)"
            ItemTNK.ToolTipText &= vbCrLf & "数値を指定"
            ItemTNK.ToolTipText &= vbCrLf & "0～" & CDec(999999999).ToString
          Case Else

        End Select
        ' Items that fall into Case Else would still be added with no text, tagged with their
        ' value.
        ItemTNK.Tag = iKoumoku
        PO_ListView.Items.Add(ItemTNK)

        'ここでは無視列Listは作らない

      Next

      wkRv = 0

    Catch ex As Exception
      Dim st As New StackTrace(New StackFrame(0, True))
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
      Exit Try
    End Try

    Return wkRv
  End Function
#End Region

End Module
