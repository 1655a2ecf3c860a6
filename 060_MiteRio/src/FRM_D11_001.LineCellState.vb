' Sets which cells of one record in the main list spreadsheet, spd1_Main, can be edited, based on
' values already held in that record's cells and on global option flags. A record spans several
' sheet rows, so every cell is addressed as PI_FirstRow plus a field's Dan offset for the row,
' with the field's Retu as the column, both taken from m_SpdInfo. The method reads the record's
' values first. It then picks one of three branches, keyed on m_UriNew.DEN_NO and the parent
' revision number, and within the last two switches on the item code HINSCD. At the end, fields 12
' and 13 are shown or hidden by display setting 15, and any exception becomes a message box
' instead of reaching the caller.
Imports FKCom
Imports FKCom.Log
Imports FKCom.DB
Imports FkComLib.ComFunction
Imports FkComLib.ComCheck
Imports FkComLib.LogicD02
Imports FkComLib.LogicD11
Imports FkComLib.LogicD21
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '******************************************************************************
    '*  処理概要   :   スプレッドのセル状態を設定する
    '*  備考       :   一覧スプレッドのみ
    '*  引数       :   Integer PI_FirstRow : 先頭ページの行位置
    '******************************************************************************
    Private Sub SpdSetCellState_OneLine(
                        ByVal PI_FirstRow As Integer)

        ' Every decision below works from values read out of the record's own cells at call time,
        ' so the row must be filled before this is called. strErrMsg stays empty unless the Catch
        ' block fills it, and only a non-empty value raises the message box.
        Dim strErrMsg As String = ""
        Dim S013_JDATA_NO_KANREN As Integer
        Dim YOBIHINSCD As String
        Dim HINSCD As String
        Dim JDATA_NO As Integer
        Dim SYUSEI_NO_OYA As Integer
        Dim UNSOUGAI_CD As String
        Dim S033_HINSYU_BNR As FKDef.genmHinSyuBnr
        Dim S035_DENPYO_KBN As String
        Dim HAISOU_KBN As Integer
        Dim SOUKO_CD As String
        Dim DELT_SE As FKDef.genmSoukoKbn
        Dim HINSYU_BNR_IRAI As String
        Dim HINSYU_BNR As FKDef.genmHinSyuBnr
        Dim LI_SET_OYAKO As FKDef.genmSetOyakoFl
        Dim INP_SEQNO As Integer
        Dim TANKA As Decimal
        Dim STRHINSYUBNR As String
        Dim blnHyoji As Boolean

        ' Both early Exit Sub statements leave from inside the Try, so the Finally block still
        ' runs, but with strErrMsg empty it shows nothing.
        Try

            '----------------------------
            '一覧表の行数がゼロだったら、以降の処理を行わない　'2011.05.16
            '----------------------------
            If spd1_Main.RowCount = 0 Then Exit Sub

            '-------------------
            '行が削除されている場合は、処理を行わない
            '-------------------
            With m_SpdInfo
                ' Field 0 is read as a Boolean; when it is True the method ends before any cell
                ' state changes, so the row keeps whatever editability it already had. The same
                ' cell is locked further down for branch rows whose item code is 591.
                If SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu) Then Exit Sub
            End With

            '-------------------
            '商品分類を取得する '2013.01.15
            '-------------------
            With m_SpdInfo
                ' Each read below uses the same addressing: row PI_FirstRow + Fld(n).Dan, column
                ' Fld(n).Retu. For example, with PI_FirstRow 6 and a field whose Dan is 1 and Retu
                ' is 4, the cell read is row 7, column 4. Field 27 supplies S013_JDATA_NO_KANREN,
                ' and any non-zero value keeps field 1 locked in both parent and branch rows.
                S013_JDATA_NO_KANREN = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu)
            End With

            '-------------------
            '前工程データを取得する '2013.01.15
            '-------------------
            With m_SpdInfo
                JDATA_NO = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu)
            End With
            '-------------------
            '修正番号（親）を取得する
            '-------------------
            With m_SpdInfo
                ' SYUSEI_NO_OYA chooses between the two main branches below: zero leads to the
                ' parent-row rules, any other value to the branch-row rules.
                SYUSEI_NO_OYA = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu)
            End With
            '-------------------
            '品名コードを取得する
            '-------------------
            With m_SpdInfo
                ' HINSCD is compared as an exact string against fixed codes, so a value with extra
                ' spaces matches none of the Case lists below.
                HINSCD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu)
            End With
            '-------------------
            '運送会社コードを取得する
            '-------------------
            With m_SpdInfo
                ' After trimming, a blank UNSOUGAI_CD sends a parent row into the rule set where
                ' most fields are locked; any other value takes the wider rule set.
                UNSOUGAI_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
            End With

            '-------------------
            '１行分の品種分類を取得する
            '-------------------
            With m_SpdInfo
                STRHINSYUBNR = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu)
                ' S033_HINSYU_BNR is read as an integer and held as a genmHinSyuBnr value. Only
                ' its equality with Rent_Ikkatu is tested later, which decides field 11 and, for
                ' branch rows with codes 510, 520 or 530, field 3.
                S033_HINSYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu)
            End With
            '-------------------
            '伝票区分を取得する
            '-------------------
            With m_SpdInfo
                ' S035_DENPYO_KBN is only ever tested for being blank after trimming; a blank
                ' value is required for opening fields 1, 3, 4, 7, 8, 20 and 24 in the branches
                ' that check it.
                S035_DENPYO_KBN = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu)
            End With

            With m_SpdInfo
                HAISOU_KBN = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu)
            End With

            '-------------------
            '倉庫コードを取得する
            '-------------------
            With m_SpdInfo
                SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu)
                ' SOUKO_CD and DELT_SE feed only the field 24 test: field 24 can open only when
                ' SOUKO_CD is non-blank and DELT_SE is non-zero.
                DELT_SE = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu)
            End With

            '-------------------
            '前工程品種分類を取得する
            '-------------------
            With m_SpdInfo
                ' YOBIHINSCD matters only for a parent row with item code 591, where field 8 opens
                ' only if it is 510 or 520 and HINSYU_BNR is Rent_Ikkatu.
                YOBIHINSCD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu)
            End With

            '-------------------
            '品種分類（依頼）を取得する '2013.01.15
            '-------------------
            With m_SpdInfo
                HINSYU_BNR_IRAI = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu)
            End With

            '-------------------
            '品種分類（依頼）を取得する
            '-------------------
            With m_SpdInfo
                ' HINSYU_BNR, from field 62, is separate from S033_HINSYU_BNR, from field 41; only
                ' the 591 parent case consults HINSYU_BNR.
                HINSYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu)
            End With

            '-------------------
            '親子品種判定
            '-------------------
            With m_SpdInfo
                ' LI_SET_OYAKO is compared with Oya and Ko: an Oya row never gets field 18 or
                ' field 24 opened, and in branch rows a Ko value locks fields 1, 9, 14 and 15.
                LI_SET_OYAKO = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu)
            End With

            '-------------------
            '単価
            '-------------------
            With m_SpdInfo
                TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu)
            End With


            '2013.01.15 BEGIN
            '-------------------
            '出庫数（選択）
            '-------------------
            With m_SpdInfo
                ' INP_SEQNO must be zero, together with a non-Oya LI_SET_OYAKO, for field 18 to
                ' open in a parent row with a non-blank UNSOUGAI_CD.
                INP_SEQNO = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu)
            End With
            '2013.01.15 END

            '------------------------
            '新規行の状態設定
            '------------------------
            If m_UriNew.DEN_NO = 999999999 Then

                ''2013.01.15 BEGIN
                With m_SpdInfo
                    ' This branch tests m_UriNew, a form-level value, not the row itself, and sets
                    ' fixed states: fields 5, 6, 15, 16, 17 and 23 open and the other listed
                    ' fields lock, with no dependence on the values read above. Field 20 is not
                    ' touched here and keeps its previous state.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)

                    ' Field 7 is touched only when FK01.gunyUSE_SOUKO is Ari; otherwise it keeps
                    ' whatever state it had. The same guard recurs in most branches below.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)                 '倉庫コード
                    End If
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)                 '2013.09.12
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, True)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                    ' Field 23 is unlocked directly on the spread cell and then also made editable
                    ' through SpdComm. Each of the three branches repeats this pair, so any change
                    ' to how field 23 is handled has to be made in all three places.
                    With spd1_Main.Cells(PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu)
                        .Locked = False
                    End With
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, True)
                    ' In this branch field 24 is locked without the handy-option check used in the
                    ' other branches.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)
                End With
                ''2013.01.15 END


            Else

                ' A zero parent revision number selects the parent-row rules. Fields 3, 16, 17 and
                ' 23 are set before the UNSOUGAI_CD split, so both sub-branches share them.
                If SYUSEI_NO_OYA = 0 Then

                    With m_SpdInfo
                        ' Example: HINSCD "510" with a blank S035_DENPYO_KBN opens field 3, while
                        ' HINSCD "591", or any non-blank S035_DENPYO_KBN, locks it.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, (S035_DENPYO_KBN.Trim = "" AndAlso HINSCD <> "591"))
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, True)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, True)
                        With spd1_Main.Cells(PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu)
                            .Locked = False
                        End With
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, True)

                        ' Trim makes an all-space UNSOUGAI_CD count as blank, so such a row also
                        ' takes this path.
                        If Trim(UNSOUGAI_CD) = "" Then
                            If S013_JDATA_NO_KANREN = 0 Then
                                ' All four conditions must hold for field 1 to open, and the first
                                ' one uses the form-level m_Target.JDATA_NO rather than the row's
                                ' own field 28. For example, JDATA_NO 5, HINSCD "510" and a blank
                                ' S035_DENPYO_KBN open it, while HINSCD "590" keeps it locked.
                                If m_Target.JDATA_NO <> 0 And HINSCD <> "590" And HINSCD <> "591" And S035_DENPYO_KBN.Trim = "" Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, True)
                                Else
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)
                                End If


                            Else
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)

                            End If

                            ' The twelve codes from 510 to 533 plus 591 open field 4 and lock
                            ' fields 5 and 6; any other code, such as "590", gets the reverse.
                            Select Case HINSCD
                                Case "510", "520", "530",
                                     "511", "521", "531",
                                     "512", "522", "532",
                                     "513", "523", "533",
                                     "591"
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, False)

                                Case Else
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)

                            End Select

                            If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)           '倉庫コード
                            End If
                            ' After the split, every remaining listed field is locked. Of the
                            ' fields this path sets, only 3, 16, 17 and 23, plus field 1 and
                            ' either field 4 or fields 5 and 6 as decided above, can end up
                            ' editable.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)       '2013.09.12
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)
                        Else
                            ' With a non-blank UNSOUGAI_CD, field 1 is always locked and fields 5,
                            ' 6, 10 and 22 always open; the other fields depend on the row's
                            ' values.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, S035_DENPYO_KBN.Trim = "")
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)
                            ' Code 591 locks fields 9, 14 and 15 here; every other code opens
                            ' them.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, HINSCD <> "591")
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, True)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, HINSCD <> "591")
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, HINSCD <> "591")
                            ' Example: INP_SEQNO 0 with LI_SET_OYAKO Ko opens field 18, while
                            ' INP_SEQNO 3, or LI_SET_OYAKO Oya, locks it.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, (INP_SEQNO = 0 AndAlso
                                                                                                              Not LI_SET_OYAKO = FKDef.genmSetOyakoFl.Oya))
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, True)

                            ' This Select has no Case Else, so a code outside the four groups
                            ' leaves fields 7, 8, 11, 12, 13, 20, 21 and 24 in whatever state they
                            ' already had.
                            Select Case HINSCD
                                Case "510", "520", "530"
                                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, S035_DENPYO_KBN.Trim = "")
                                    End If
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, S035_DENPYO_KBN.Trim = "")
                                    ' Field 11 opens only when S033_HINSYU_BNR is Rent_Ikkatu.
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, S033_HINSYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                    ' Fields 12 and 13 follow display setting 15 directly, so the
                                    ' same setting that hides them at the end of the method also
                                    ' locks them here.
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(15))
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(15))
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                                    ' Field 24 is set only when FK01.gunyHANDY_OPTION is Ari;
                                    ' otherwise it is left unchanged. Example: SOUKO_CD "A",
                                    ' DELT_SE 1, LI_SET_OYAKO not Oya and a blank S035_DENPYO_KBN
                                    ' open it, while a blank SOUKO_CD or DELT_SE 0 alone keeps it
                                    ' locked.
                                    If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, SOUKO_CD.Trim <> "" AndAlso DELT_SE <> 0 AndAlso LI_SET_OYAKO <> FKDef.genmSetOyakoFl.Oya AndAlso S035_DENPYO_KBN.Trim = "")
                                    End If

                                ' Codes 511, 521 and 531 open field 7 without checking
                                ' S035_DENPYO_KBN, and lock field 24 whatever the handy option is.
                                Case "511", "521", "531"
                                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, True)
                                    End If
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(15))
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(15))
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)

                                ' Codes 512, 522 and 532 lock field 7 without the gunyUSE_SOUKO
                                ' check, and lock every other field this Select handles.
                                Case "512", "522", "532"
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)

                                ' Codes 513, 523 and 533 lock every field here except field 24,
                                ' which follows the same handy-option test as the 510 group.
                                Case "513", "523", "533"
                                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                                    End If
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                                    If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, SOUKO_CD.Trim <> "" AndAlso DELT_SE <> 0 AndAlso LI_SET_OYAKO <> FKDef.genmSetOyakoFl.Oya AndAlso S035_DENPYO_KBN.Trim = "")
                                    End If

                                Case "591"
                                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, S035_DENPYO_KBN.Trim = "")
                                    End If
                                    ' Field 8 opens only for HINSYU_BNR Rent_Ikkatu together with
                                    ' YOBIHINSCD "510" or "520"; for example, YOBIHINSCD "530"
                                    ' keeps it locked.
                                    If HINSYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu AndAlso (YOBIHINSCD = "520" Or YOBIHINSCD = "510") Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, True)
                                    Else
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                                    End If
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, S033_HINSYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                                    If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                                        ' This reads the value held in field 24, not its
                                        ' editability, so a checked field 24 locks field 20 even
                                        ' when S035_DENPYO_KBN is blank. Without the handy option,
                                        ' field 20 depends on S035_DENPYO_KBN alone.
                                        If SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu) Then
                                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                                        Else
                                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, S035_DENPYO_KBN.Trim = "")
                                        End If
                                    Else
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, S035_DENPYO_KBN.Trim = "")
                                    End If
                                    If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, SOUKO_CD.Trim <> "" AndAlso DELT_SE <> 0 AndAlso LI_SET_OYAKO <> FKDef.genmSetOyakoFl.Oya AndAlso S035_DENPYO_KBN.Trim = "")
                                    End If
                            End Select
                        End If
                    End With
                Else

                    '枝番の行
                    With m_SpdInfo
                        ' For branch rows, field 1 opens only when S013_JDATA_NO_KANREN is zero
                        ' and LI_SET_OYAKO is not Ko.
                        If S013_JDATA_NO_KANREN = 0 Then
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, Not LI_SET_OYAKO = FKDef.genmSetOyakoFl.Ko)
                        Else
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)
                        End If
                        ' For branch rows, fields 4, 8, 18 and 20 are always locked and fields 5,
                        ' 6, 10, 16, 17, 22 and 23 always opened before the item-code Select
                        ' adjusts the rest.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                        ' A Ko value locks fields 9, 14 and 15; any other LI_SET_OYAKO, including
                        ' Oya, opens them.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, Not LI_SET_OYAKO = FKDef.genmSetOyakoFl.Ko)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, True)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, Not LI_SET_OYAKO = FKDef.genmSetOyakoFl.Ko)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, Not LI_SET_OYAKO = FKDef.genmSetOyakoFl.Ko)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, True)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, True)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, True)
                        With spd1_Main.Cells(PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu)
                            .Locked = False
                        End With
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, True)

                        ' As in the parent path there is no Case Else, so a code outside these
                        ' groups leaves fields 3, 7, 11, 12, 13, 21 and 24 unchanged.
                        Select Case HINSCD
                            Case "510", "520", "530"
                                ' Fields 3 and 11 are set as opposites from S033_HINSYU_BNR:
                                ' Rent_Ikkatu opens field 11 and locks field 3, and any other
                                ' value does the reverse.
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, Not S033_HINSYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu)
                                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    ' Here field 7 needs FK01.gunyUSE_RELAY_SOUKO_HENKO to be Ari
                                    ' as well as a blank S035_DENPYO_KBN.
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, (FK01.gunyUSE_RELAY_SOUKO_HENKO = FKDef.genmKyokaKbn.Ari AndAlso S035_DENPYO_KBN.Trim = ""))         '倉庫コード
                                End If
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, S033_HINSYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(15))
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(15))
                                If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, SOUKO_CD.Trim <> "" AndAlso DELT_SE <> 0 AndAlso LI_SET_OYAKO <> FKDef.genmSetOyakoFl.Oya AndAlso S035_DENPYO_KBN.Trim = "")
                                End If

                            Case "511", "521", "531"
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)
                                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    ' For these codes the relay flag alone decides field 7;
                                    ' S035_DENPYO_KBN is not checked.
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, FK01.gunyUSE_RELAY_SOUKO_HENKO = FKDef.genmKyokaKbn.Ari)          '倉庫コード
                                End If
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(15))
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(15))
                                ' Field 24 is locked here regardless of FK01.gunyHANDY_OPTION.
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)

                            Case "512", "522", "532"
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)
                                ' Field 7 is locked here without the gunyUSE_SOUKO check used in
                                ' the other groups.
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)

                            Case "513", "523", "533"
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)
                                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                                End If
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                                If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, SOUKO_CD.Trim <> "" AndAlso DELT_SE <> 0 AndAlso LI_SET_OYAKO <> FKDef.genmSetOyakoFl.Oya AndAlso S035_DENPYO_KBN.Trim = "")
                                End If

                            Case "591"
                                ' Code 591 makes field 0, the cell read at entry as the exit flag,
                                ' non-editable both by setting Locked directly and through
                                ' SpdComm.
                                spd1_Main.Cells(PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu).Locked = True
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)
                                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, (FK01.gunyUSE_RELAY_SOUKO_HENKO = FKDef.genmKyokaKbn.Ari AndAlso S035_DENPYO_KBN.Trim = ""))
                                End If
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, S033_HINSYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                                If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, SOUKO_CD.Trim <> "" AndAlso DELT_SE <> 0 AndAlso LI_SET_OYAKO <> FKDef.genmSetOyakoFl.Oya AndAlso S035_DENPYO_KBN.Trim = "")
                                End If
                        End Select


                    End With

                End If

            End If

            ' Every branch that got past the early exits reaches this point. blnHyoji is read once
            ' and applied to both fields 12 and 13.
            blnHyoji = MDL_Main.g_Settei.Hyoji_ItemValue(15)
            With m_SpdInfo
                ' The CType needs fields 12 and 13 to hold a CurrencyCellType; any other cell type
                ' throws InvalidCastException, which the Catch turns into a message. When blnHyoji
                ' is False, NegativeRed is cleared and the text colour becomes Transparent, so the
                ' values stay in the cells but cannot be seen; True gives black text with red
                ' negatives.
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = blnHyoji
                spd1_Main.Cells(PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu).ForeColor = If(blnHyoji, Color.Black, Color.Transparent)
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = blnHyoji
                spd1_Main.Cells(PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu).ForeColor = If(blnHyoji, Color.Black, Color.Transparent)
            End With
            ' Returning inside the Try still runs Finally, which shows nothing because strErrMsg
            ' is still empty.
            Return

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method itself, so the message adds the
            ' form's type and this method's name after the exception text.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbCr & vbLf &
                        sf.GetMethod.Name

        Finally
            ' Only a caught exception fills strErrMsg, so the message box, titled with
            ' C_GAMEN_NAME, appears only on failure. The exception is not rethrown, so the caller
            ' carries on as if the call had succeeded.
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

End Class
