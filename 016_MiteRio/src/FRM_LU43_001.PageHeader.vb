' Lays out each page of the sales results report in XlsxReport1: page breaks, ruled lines around
' each printed block, and the header placeholders. KaiPage compares the shared row counter
' m_xlsOutRowCount with the design constants (start row, rows per block, last page row). When the
' next block would not fit, it closes the outgoing page and starts a new one. It then rewrites the
' header through Tyohyo_Header and resets the counter to 0. PrintKeisen draws borders for the
' block at the current counter, and Tyohyo_Header fills named cells from m_Joken, the form
' controls and the key arguments.
Option Strict Off
Option Explicit On

Imports AdvanceSoftware.VBReport

Partial Public Class FRM_LU43_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns True only when a page break was made. Callers can use that to know the counter is
    ''' back at 0 and the header has been rewritten.
    ''' </summary>
    Private Function KaiPage(ByVal PI_KeyCd As String _
                                      , ByVal PI_KeyRm As String _
                                      , ByVal PI_SheetFlg As Integer _
                                      , ByVal PI_MustKaiPage As Boolean _
                                      , ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        'ExcelのKaiPageと同じ処理を行う

        KaiPage = False

        Dim xlsOutRowCount As Integer = Me.m_xlsOutRowCount
        ' Converts the page-relative counter into an absolute design row. Example: start row 5 and
        ' counter 39 give row 44.
        Dim xlsOutRow As Integer = Me.m_xlsOutRowCount + Me.m_Design_StartRow
        With XlsxReport1
            ' A break happens when it is forced, when the start row is already at or past the last
            ' page row, or when the block's last row would pass it. Example: page row 45 and 3
            ' rows per block. Row 43 ends at 45 and still fits, but row 44 ends at 46 and breaks.
            If PI_MustKaiPage Or xlsOutRow >= m_Design_PageRow Or (xlsOutRow + (m_Design_Rows - 1)) > m_Design_PageRow Then   '出力行が帳票ページを超えるときは改ページ

                'ページ計算
                If PI_SheetFlg = 2 Or PI_SheetFlg = 3 Then
                    ' Flags 2 and 3 draw a thin black bottom line under columns 0 to 3 of the
                    ' key-name placeholder at the current counter offset. This closes the group on
                    ' the outgoing page, so it has to run before Page.Next.
                    .Cell("**KEY名称1", 0, xlsOutRowCount).Attr.LineBottom(BorderStyle.Thin, xlColor.Black)
                    .Cell("**KEY名称1", 1, xlsOutRowCount).Attr.LineBottom(BorderStyle.Thin, xlColor.Black)
                    .Cell("**KEY名称1", 2, xlsOutRowCount).Attr.LineBottom(BorderStyle.Thin, xlColor.Black)
                    .Cell("**KEY名称1", 3, xlsOutRowCount).Attr.LineBottom(BorderStyle.Thin, xlColor.Black)
                End If
                .Page.Next(True)                            '改ページ
                ' The header is written after the break so its placeholders fill on the new page,
                ' not the one just finished.
                .Page.Repeat(1, m_Design_PageRow)                  '先頭ページのヘッダー部の設定をする
                '帳票先頭部分の設定、出力

                If PI_MustKaiPage And PI_ReplaceKaiSheetNm = True Then
                    Tyohyo_Header(PI_SheetFlg, PI_KeyCd, PI_KeyRm, True)     'エクセル出力時改シート名をセットする
                Else
                    Tyohyo_Header(PI_SheetFlg, PI_KeyCd, PI_KeyRm)           'エクセル出力時改シート名をセットしない
                End If


                ' Resetting the counter makes the next block start again at m_Design_StartRow on
                ' the new page.
                m_xlsOutRowCount = 0
                KaiPage = True

            End If
        End With

    End Function

    ''' <summary>
    ''' Returns 0 when every border call succeeds and -255 when an exception is caught. In that case
    ''' the error is also shown in a message box.
    ''' </summary>
    Private Function PrintKeisen(ByVal PI_IsTotal As Boolean) As Integer

        ' This stays empty unless the Catch block fills it, and the Finally block uses that to
        ' decide whether to show a message.
        Dim strDBG As String = ""
        PrintKeisen = -255

        Try
            With XlsxReport1
                Dim lineStyle As BorderStyle = BorderStyle.Thin
                Dim colLeft As Integer = 1
                ' rowTop sits one row above StartRow + counter. Example: start row 5, counter 3, 2
                ' rows per block and 10 columns give rows 7 to 8 and columns 1 to 10.
                Dim rowTop As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim colRight As Integer = colLeft + (m_Design_Cols - 1)              '列番号は1から始まるが、１回目の-1は0から開始するから、
                Dim rowBottom As Integer = rowTop + (m_Design_Rows - 1)              '２回目の-1は1行出力するから
                ' Putting a right border on every cell of the rectangle draws the vertical rules
                ' between all the columns of the block.
                .Pos(colLeft, rowTop, colRight, rowBottom).Attr.LineRight(lineStyle, CType(1879048200, xlColor))

                ' For these two-key report kinds, a block that is neither a total nor on a per-key
                ' sheet gets its top and bottom lines only from colLeft+4. That leaves columns 1
                ' to 4 without horizontal lines.
                If (m_Joken.Tyohyo = TyohyoKind.TanSeq _
                    Or m_Joken.Tyohyo = TyohyoKind.TanToksk _
                    Or m_Joken.Tyohyo = TyohyoKind.HinBnrHin _
                    Or m_Joken.Tyohyo = TyohyoKind.TanHinBnr _
                    Or m_Joken.Tyohyo = TyohyoKind.TanHin _
                    Or m_Joken.Tyohyo = TyohyoKind.TokHin) Then
                    ' Totals and per-key sheets get full-width horizontal lines, the same as the
                    ' single-key report kinds in the Else branch.
                    If PI_IsTotal Or m_Joken.KaiSheet Then
                        .Pos(colLeft, rowTop, colRight, rowTop).Attr.LineTop(lineStyle, CType(1879048200, xlColor))
                        .Pos(colLeft, rowBottom, colRight, rowBottom).Attr.LineBottom(lineStyle, CType(1879048200, xlColor))
                    Else
                        .Pos(colLeft + 4, rowTop, colRight, rowTop).Attr.LineTop(lineStyle, CType(1879048200, xlColor))
                        .Pos(colLeft + 4, rowBottom, colRight, rowBottom).Attr.LineBottom(lineStyle, CType(1879048200, xlColor))
                    End If
                Else
                    .Pos(colLeft, rowTop, colRight, rowTop).Attr.LineTop(lineStyle, CType(1879048200, xlColor))
                    .Pos(colLeft, rowBottom, colRight, rowBottom).Attr.LineBottom(lineStyle, CType(1879048200, xlColor))
                End If

                ' The left edge of the first column and the right edge of the last column close
                ' the outline of the block on both sides.
                .Pos(colLeft, rowTop, colLeft, rowBottom).Attr.LineLeft(lineStyle, CType(1879048200, xlColor))
                .Pos(colRight, rowTop, colRight, rowBottom).Attr.LineRight(lineStyle, CType(1879048200, xlColor))
            End With

            PrintKeisen = 0


        Catch ex As Exception
            '例外発生時対応
            Dim stThisFrame As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is PrintKeisen itself. The message therefore names this
            ' form's type and method after the exception text.
            strDBG = ex.Message + vbCrLf + vbCrLf _
                                    + stThisFrame.GetMethod.ReflectedType.ToString + vbCrLf _
                                    + stThisFrame.GetMethod.Name
        Finally
            If strDBG <> "" Then
                MessageBox.Show(strDBG, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Fills the header placeholders for one page. The shared cells come first, then the title and
    ''' name-column labels chosen by PI_SheetFlg and m_Joken.Tyohyo, then the periods, and last the
    ''' key and sheet-name cells.
    ''' </summary>
    Private Function Tyohyo_Header(ByRef PI_SheetFlg As Integer, ByVal PI_Key1Cd As String _
                                                       , ByVal PI_Key1Rm As String, Optional ByVal PI_ForExcel As Boolean = False) As Integer
        Tyohyo_Header = -255

        With XlsxReport1
            .Cell("**会社コード", 0, 0).Value = gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
            ' Formatting with the invariant culture keeps the date separators as slashes whatever
            ' the machine's regional settings.
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "作成"
            .Cell("**事業所名", 0, 0).Value = cboJigyou.Text

            ' When neither checkbox is checked, none of the branches match and the kind cell is
            ' left as it was.
            If chkRental.Checked = True AndAlso chkSaleOther.Checked = True Then
                .Cell("**種別", 0, 0).Value = "種別 ： 全て"
            ElseIf chkRental.Checked = True AndAlso chkSaleOther.Checked = False Then
                .Cell("**種別", 0, 0).Value = "種別 ： レンタル"
            ElseIf chkRental.Checked = False AndAlso chkSaleOther.Checked = True Then
                .Cell("**種別", 0, 0).Value = "種別 ： 販売・その他"
            End If

            ' Flags 0 and 1 are single-key layouts with one range line. Flags 2 and 4 are the
            ' two-key layouts for staff, and every other flag falls to the two-key product
            ' layouts.
            If PI_SheetFlg = 0 Or PI_SheetFlg = 1 Then
                If PI_SheetFlg = 0 Then
                    If m_Joken.TitleCdFr <> "" Then
                        .Cell("**範囲FromTo1", 0, 0).Value = "範囲： " & m_Joken.TitleCdFr & " " & m_Joken.TitleNmFr & " ～ " & m_Joken.TitleCdTo & " " & m_Joken.TitleNmTo
                    End If

                    If m_Joken.Tyohyo = TyohyoKind.Toksk Then             '得意先別売上実績表
                        .Cell("**タイトル", 0, 0).Value = "得意先別売上実績表"
                        .Cell("**名称", 0, 0).Value = "得意先名"
                    ElseIf m_Joken.Tyohyo = 0 Then           '請求先別売上実績表
                        .Cell("**タイトル", 0, 0).Value = "請求先別売上実績表"
                        .Cell("**名称", 0, 0).Value = "請求先名"
                    Else                                    '担当者別売上実績表
                        .Cell("**タイトル", 0, 0).Value = "担当者別売上実績表"
                        .Cell("**名称", 0, 0).Value = "担当者名"
                    End If
                Else
                    If m_Joken.TitleCdFr <> "" Then
                        .Cell("**範囲FromTo1", 0, 0).Value = "範囲： " & m_Joken.TitleCdFr & " " & m_Joken.TitleNmFr & " ～ " & m_Joken.TitleCdTo & " " & m_Joken.TitleNmTo
                    End If
                    If m_Joken.Tyohyo = TyohyoKind.HinBnr Then             '商品分類別売上実績表
                        ' The product category caption comes from FK01.gstrHIN_BNR1, so the title
                        ' and column label follow that setting, not fixed text.
                        .Cell("**タイトル", 0, 0).Value = FK01.gstrHIN_BNR1 & "別売上実績表"
                        .Cell("**名称", 0, 0).Value = FK01.gstrHIN_BNR1 & "名"
                    Else                                     '商品別売上実績表
                        .Cell("**タイトル", 0, 0).Value = "商品別売上実績表"
                        .Cell("**名称", 0, 0).Value = "商品名1"
                    End If
                End If
            ElseIf PI_SheetFlg = 4 Or PI_SheetFlg = 2 Then
                If m_Joken.TitleCdFr <> "" Then
                    .Cell("**範囲FromTo1", 0, 0).Value = "範囲： " & m_Joken.TitleCdFr & " " & m_Joken.TitleNmFr & " ～ " & m_Joken.TitleCdTo & " " & m_Joken.TitleNmTo
                End If
                If m_Joken.TitleCdFr2 <> "" Then
                    .Cell("**範囲FromTo2", 0, 0).Value = "範囲： " & m_Joken.TitleCdFr2 & " " & m_Joken.TitleNmFr2 & " ～ " & m_Joken.TitleCdTo2 & " " & m_Joken.TitleNmTo2
                End If

                If m_Joken.Tyohyo = TyohyoKind.TanSeq Then             '担当者別請求先別売上実績表
                    .Cell("**タイトル", 0, 0).Value = "担当者別請求先別売上実績表"
                    ' With one key per sheet, the outer key is not printed in the rows, so only
                    ' the single name column is labelled. Otherwise both name columns get labels.
                    If m_Joken.KaiSheet Then
                        .Cell("**名称", 0, 0).Value = "請求先名"
                    Else
                        .Cell("**名称1", 0, 0).Value = "担当者名"
                        .Cell("**名称2", 0, 0).Value = "請求先名"
                    End If
                Else                                    '担当者別得意先別売上実績表
                    .Cell("**タイトル", 0, 0).Value = "担当者別得意先別売上実績表"
                    If m_Joken.KaiSheet Then
                        .Cell("**名称", 0, 0).Value = "得意先名"
                    Else
                        .Cell("**名称1", 0, 0).Value = "担当者名"
                        .Cell("**名称2", 0, 0).Value = "得意先名"
                    End If
                End If
            Else
                If m_Joken.TitleCdFr <> "" Then
                    .Cell("**範囲FromTo1", 0, 0).Value = "範囲： " & m_Joken.TitleCdFr & " " & m_Joken.TitleNmFr & " ～ " & m_Joken.TitleCdTo & " " & m_Joken.TitleNmTo
                End If
                If m_Joken.TitleCdFr2 <> "" Then
                    .Cell("**範囲FromTo2", 0, 0).Value = "範囲： " & m_Joken.TitleCdFr2 & " " & m_Joken.TitleNmFr2 & " ～ " & m_Joken.TitleCdTo2 & " " & m_Joken.TitleNmTo2
                End If
                If m_Joken.Tyohyo = TyohyoKind.HinBnrHin Then             '商品分類別商品別売上実績表
                    .Cell("**タイトル", 0, 0).Value = FK01.gstrHIN_BNR1 & "別商品別売上実績表"
                    ' The same rule holds for every product layout: KaiSheet selects the single
                    ' name label, and otherwise the outer key and inner key labels are both set.
                    If m_Joken.KaiSheet Then
                        .Cell("**名称", 0, 0).Value = "商品名1"
                    Else
                        .Cell("**名称1", 0, 0).Value = FK01.gstrHIN_BNR1 & "名"
                        .Cell("**名称2", 0, 0).Value = "商品名1"
                    End If
                ElseIf m_Joken.Tyohyo = TyohyoKind.TanHinBnr Then
                    .Cell("**タイトル", 0, 0).Value = "担当者別" & FK01.gstrHIN_BNR1 & "別売上実績表"
                    If m_Joken.KaiSheet Then
                        .Cell("**名称", 0, 0).Value = FK01.gstrHIN_BNR1 & "名"
                    Else
                        .Cell("**名称1", 0, 0).Value = "担当者名"
                        .Cell("**名称2", 0, 0).Value = FK01.gstrHIN_BNR1 & "名"
                    End If
                ElseIf m_Joken.Tyohyo = TyohyoKind.TokHin Then                                     '得意先別商品別売上実績表
                    .Cell("**タイトル", 0, 0).Value = "得意先別商品別売上実績表"
                    If m_Joken.KaiSheet Then
                        .Cell("**名称", 0, 0).Value = "商品名1"
                    Else
                        .Cell("**名称1", 0, 0).Value = "得意先名"
                        .Cell("**名称2", 0, 0).Value = "商品名1"
                    End If
                Else                             '担当者別商品別売上実績表
                    .Cell("**タイトル", 0, 0).Value = "担当者別商品別売上実績表"
                    If m_Joken.KaiSheet Then
                        .Cell("**名称", 0, 0).Value = "商品名1"
                    Else
                        .Cell("**名称1", 0, 0).Value = "担当者名"
                        .Cell("**名称2", 0, 0).Value = "商品名1"
                    End If
                End If
            End If

            ' An eight-space value marks an unset period bound. The four branches print an open
            ' start, an open end, both open, or both dates.
            If m_Joken.KikanFr = "        " AndAlso Not m_Joken.KikanTo = "        " Then
                .Cell("**集計期間1", 0, 0).Value = "【集計期間1】            ～ " & Com06_DayFmt(m_Joken.KikanTo)
            ElseIf Not m_Joken.KikanFr = "        " AndAlso m_Joken.KikanTo = "        " Then
                .Cell("**集計期間1", 0, 0).Value = "【集計期間1】 " & Com06_DayFmt(m_Joken.KikanFr) & " ～ "
            ElseIf m_Joken.KikanFr = "        " AndAlso m_Joken.KikanTo = "        " Then
                .Cell("**集計期間1", 0, 0).Value = "【集計期間1】            ～ "
            Else
                .Cell("**集計期間1", 0, 0).Value = "【集計期間1】 " & Com06_DayFmt(m_Joken.KikanFr) & " ～ " & Com06_DayFmt(m_Joken.KikanTo)
            End If
            ' The second period is written only when its option is on. Otherwise the placeholder
            ' for the second period is left untouched.
            If m_Joken.chkKikanSiyo = True Then
                If m_Joken.KikanFr2 = "        " AndAlso Not m_Joken.KikanTo2 = "        " Then
                    .Cell("**集計期間2", 0, 0).Value = "【集計期間2】            ～ " & Com06_DayFmt(m_Joken.KikanTo2)
                ElseIf Not m_Joken.KikanFr2 = "        " AndAlso m_Joken.KikanTo2 = "        " Then
                    .Cell("**集計期間2", 0, 0).Value = "【集計期間2】 " & Com06_DayFmt(m_Joken.KikanFr2) & " ～ "
                ElseIf m_Joken.KikanFr2 = "        " AndAlso m_Joken.KikanTo2 = "        " Then
                    .Cell("**集計期間2", 0, 0).Value = "【集計期間2】            ～ "
                Else
                    .Cell("**集計期間2", 0, 0).Value = "【集計期間2】 " & Com06_DayFmt(m_Joken.KikanFr2) & " ～ " & Com06_DayFmt(m_Joken.KikanTo2)
                End If
            End If

            ' Only flags 4 and 5 show the current key code and name in the header. For the other
            ' flags these arguments matter only for the sheet-name cell below.
            If PI_SheetFlg = 4 Or PI_SheetFlg = 5 Then
                'キーコード等の設定
                .Cell("**KEYコード1", 0, 0).Value = PI_Key1Cd
                .Cell("**KEY名称1", 0, 0).Value = PI_Key1Rm
            End If

            ' Within this file, PI_ForExcel is True only from KaiPage's forced-break branch with
            ' its replace flag set. Ordinary page breaks therefore never rename the sheet.
            If m_Joken.KaiSheet = True And PI_ForExcel = True Then
                'エクセル出力時改シート名
                .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_Key1Rm
            End If
        End With
    End Function

End Class
