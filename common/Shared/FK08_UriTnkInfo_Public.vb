' Defines the argument and state structures passed between the price lookup functions, the dialog
' launchers and the dialog form. The two Arg structures carry a customer's or supplier's price
' settings into the Get and Show functions. gtypFK08TnkCalcInfo is the working record a Show
' function fills before it opens the dialog, and from which it then reads the selection back. Each
' InitializeFor method resets that record, sizes Rows from the matching rowId enum and titles each
' row. Fixed rows are made visible there, while optional master rows stay hidden until a
' launcher's read finds data.
Option Strict Off
Option Explicit On

Partial Public Module FK08

   ''' <summary>
   ''' Customer settings for the sales lookups: the plain fields drive the sale functions and the
   ''' RENT fields drive the rental functions, so the two uses can have different price kinds and
   ''' rates.
   ''' </summary>
   Public Structure gtypFK08UriTnkArg

      ''' <summary>得意先コード (i) max512 byte 得意先コードより取得</summary>
      Public TOKSK_CD As String                            '得意先コード

      ''' <summary>得意先別売上単価種類 (i)</summary>
      Public TKA_SYURUI As genmTokskTkaSyurui

      ''' <summary>得意先別売上単価掛率 (i)</summary>
      Public TKA_KAKE_RATE As Integer

      ''' <summary>得意先別売上単価種類 (i)</summary>
      Public TKA_SYURUI_RENT As genmTokskTkaSyurui

      ''' <summary>得意先別売上単価掛率 (i)</summary>
      Public TKA_KAKE_RATE_RENT As Integer

      '================

      ''' <summary>金額種別 (i)</summary>
      Public ZeiType As FK08ZeiType

      '================

      ''' <summary>消費税端数処理 (i)</summary>
      Public TAX_HSU_FL As genmTaxHsuFl

      ''' <summary>金額端数処理 (i)</summary>
      Public KNG_HSU_FL As genmKngHsuFl

      ''' <summary>得意先商品単価区分 (i)</summary>
      ''' <remarks>0:得意先商品単価を無視する
      '''          1:得意先商品単価を参照する
      '''          2:数量別条件単価を参照する</remarks>
      Public TOKHIN_TANKA_KBN As genmTokhinTankaKbn

      ''' <summary>
      ''' Defaults give the unscaled standard price: a rate of 100 makes price * 100 / 100 leave
      ''' 1200 as 1200. Prices are tax-excluded, rounding is Down, and the customer-product table is
      ''' consulted but not the quantity table.
      ''' </summary>
      Public Sub Initialize()
         TOKSK_CD = ""
         TKA_SYURUI = genmTokskTkaSyurui.HyojunUri
         TKA_KAKE_RATE = 100
         TKA_SYURUI_RENT = genmTokskTkaSyurui.HyojunUri
         TKA_KAKE_RATE_RENT = 100

         ZeiType = FK08ZeiType.Nuki

         TAX_HSU_FL = genmTaxHsuFl.Down
         KNG_HSU_FL = genmKngHsuFl.Down
         TOKHIN_TANKA_KBN = genmTokhinTankaKbn.TokHin
      End Sub

   End Structure

   ''' <summary>
   ''' Supplier counterpart used by the purchase lookups and dialogs; SIRHIN_TANKA_KBN gates the
   ''' supplier-product table as the customer flag gates the customer tables.
   ''' </summary>
   Public Structure gtypFK08SirTnkArg
      'フォーム上、仕入単価を取り扱う場所で、画面にまとめて表示する単価は以下の通り
      '     標準売上単価
      '    標準仕入単価
      '    原価単価
      '    仕入先商品別単価
      '    滅損単価

      ''' <summary>仕入先コード (i) max512 byte 仕入先コードより取得</summary>
      Public SIRSK_CD As String                            '仕入先コード

      ''' <summary>仕入先別売上単価種類 (i)</summary>
      Public TKA_SYURUI As genmSirskTkaSyurui

      ''' <summary>仕入先別売上単価掛率 (i)</summary>
      Public TKA_KAKE_RATE As Integer


      ''' <summary>仕入先別売上単価種類 (i)</summary>
      Public TKA_SYURUI_RENT As genmSirskTkaSyurui

      ''' <summary>仕入先別売上単価掛率 (i)</summary>
      Public TKA_KAKE_RATE_RENT As Integer

      ''' <summary>
      ''' Only Komi is tested; a Komi request for the standard cost price yields zero in both the
      ''' lookups and the dialogs, because no tax-included cost column is read.
      ''' </summary>
      Public ZeiType As FK08ZeiType

      ''' <summary>消費税端数処理 (i)</summary>
      Public TAX_HSU_FL As genmTaxHsuFl

      ''' <summary>金額端数処理 (i)</summary>
      Public KNG_HSU_FL As genmKngHsuFl

      ''' <summary>仕入先商品単価区分 (i)</summary>
      ''' <remarks>0:仕入先商品単価を無視する
      '''          1:仕入先商品単価を参照する</remarks>
      Public SIRHIN_TANKA_KBN As genmSirhinTankaKbn


      ''' <summary>
      ''' Same neutral defaults as the customer version: rate 100, tax-excluded, round Down,
      ''' supplier-product prices consulted.
      ''' </summary>
      Public Sub Initialize()
         SIRSK_CD = ""
         TKA_SYURUI = genmSirskTkaSyurui.HyojunUri
         TKA_KAKE_RATE = 100
         TKA_SYURUI_RENT = genmSirskTkaSyurui.HyojunUri
         TKA_KAKE_RATE_RENT = 100

         ZeiType = FK08ZeiType.Nuki

         TAX_HSU_FL = genmTaxHsuFl.Down
         KNG_HSU_FL = genmKngHsuFl.Down
         SIRHIN_TANKA_KBN = genmSirhinTankaKbn.SirHin
      End Sub

   End Structure

   ''' <summary>
   ''' 単価に関する情報
   ''' </summary>
   Public Structure gtypFK08TnkInfo
      ''' <summary>
      ''' Price shown in the row's cell; the launchers store master prices already rounded, but
      ''' never multiplied by the rate.
      ''' </summary>
      Public Kin As Decimal
      ''' <summary>
      ''' Launchers copy the product's rate flag into the rows that come from the product master's
      ''' standard prices; customer, supplier, quantity and loss rows keep False.
      ''' </summary>
      Public IsUseTkaKakeRate As Boolean
      ''' <summary>
      ''' Set True for every row a launcher loads, including rows whose price is zero; rows left as
      ''' initialised stay unselectable.
      ''' </summary>
      Public CanSelect As Boolean

      Public Sub Initialize()
         Kin = Decimal.Zero
         IsUseTkaKakeRate = False
         CanSelect = False
      End Sub
   End Structure


   ''' <summary>
   ''' 単価計算の表示行に関する情報
   ''' </summary>
   Public Structure gtypFK08RowInfo
      ''' <summary>行タイトル</summary>
      Public Title As String

      ''' <summary>行が見える状態かどうか</summary>
      Public IsVisible As Boolean

      ''' <summary>
      ''' The only price column, addressed by FK08ColIdx.TrkTnk.
      ''' </summary>
      Public TrkTnk As gtypFK08TnkInfo

      ''' <summary>
      ''' Clears title, price and flags and hides the row; callers set the title and visibility
      ''' after this.
      ''' </summary>
      Public Sub Initialize()
         Title = ""
         IsVisible = False
         TrkTnk.Initialize()
      End Sub

   End Structure

   ''' <summary>
   ''' 単価計算機能クラス内部処理向け
   ''' </summary>
   Public Structure gtypFK08TnkCalcInfo

      ''' <summary>単価についての種類</summary>
      Public TnkType As FK08TnkType

      ''' <summary>金額種別</summary>
      Public ZeiType As FK08ZeiType

      ''' <summary>
      ''' Period prices for rental sales. ShowUriTnkBox_Rental stores the caller's list here, so the
      ''' dialog works on the same List object rather than a copy.
      ''' </summary>
      Public KikanTnkLst As List(Of CLS_M61_KikanTnk.gtypKikanTnk)
      ''' <summary>
      ''' Index into KikanTnkLst; the InitializeFor methods set -1, meaning no period is chosen.
      ''' </summary>
      Public KikanIdx As Integer

      ''' <summary>
      ''' Percentage rate copied from the Arg structure: 100 leaves a price unchanged, and 80 turns
      ''' 1000 into 800.
      ''' </summary>
      Public TKA_KAKE_RATE As Integer

      ''' <summary>掛率を加味して単価を計算するかどうかを表します</summary>
      Public IsUseTkaKakeRate As Boolean

      ''' <summary>端数処理区分</summary>
      Public KNG_HSU_FL As genmKngHsuFl

      ''' <summary>単価入力行情報</summary>
      Public Rows() As gtypFK08RowInfo

      ''' <summary>初期カーソル行Index</summary>
      Public InitRowIdx As Integer
      ''' <summary>
      ''' Every launcher sets this to FK08ColIdx.TrkTnk (0), because the dialog rows have one price
      ''' column.
      ''' </summary>
      Public InitColIdx As Integer

      ''' <summary>選択された単価</summary>
      Public SelectedTnk As Decimal
      ''' <summary>選択された期間名称</summary>
      Public SelectedKikanNm As String
      ''' <summary>単価を選択したときTrue。キャンセルを選択したときFalse。</summary>
      Public IsSelected As Boolean

      ''' <summary>売上単価(ハンバイ)用として単価計算情報を初期化する</summary>
      Public Sub InitializeForUriHanbai()
         ' Resets every field, because m_FK08Info is one module-level record reused by each dialog
         ' launch. No selection, period list or row from an earlier launch may survive. The
         ' launcher must call this before filling rows, since the ReDim below re-creates the Rows
         ' array.
         TnkType = FK08TnkType.Uri_Hanbai

         ZeiType = FK08ZeiType.Nuki

         KikanTnkLst = New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
         KikanTnkLst.Clear()
         KikanIdx = -1

         TKA_KAKE_RATE = 100

         IsUseTkaKakeRate = False
         KNG_HSU_FL = genmKngHsuFl.Down
         InitRowIdx = 0
         InitColIdx = 0

         SelectedTnk = Decimal.Zero
         SelectedKikanNm = ""
         IsSelected = False

         ' Nine entries, 0 to 8, because RowCnt sits one past MESSON_TNK; each With block then
         ' indexes a row by its enum name.
         ReDim Rows(rowId_Uri_Hanbai.RowCnt - 1)
         With Rows(rowId_Uri_Hanbai.URI_TNK1)
            .Initialize()
            .Title = "売上単価1"
            .IsVisible = True
         End With

         With Rows(rowId_Uri_Hanbai.URI_TNK2)
            .Initialize()
            .Title = "売上単価2"
            .IsVisible = True
         End With

         With Rows(rowId_Uri_Hanbai.URI_TNK3)
            .Initialize()
            .Title = "売上単価3"
            .IsVisible = True
         End With

         With Rows(rowId_Uri_Hanbai.URI_TNK4)
            .Initialize()
            .Title = "売上単価4"
            .IsVisible = True
         End With

         With Rows(rowId_Uri_Hanbai.HURI_TNK)
            .Initialize()
            .Title = "標準売上単価"
            .IsVisible = True
         End With

         ' The customer-product row and both quantity rows stay hidden here. ShowUriTnkBox_Hanbai
         ' shows each one only when its master read returns a row.
         With Rows(rowId_Uri_Hanbai.T_H_TNK)
            .Initialize()
            .Title = "得意先商品別単価"
         End With

         With Rows(rowId_Uri_Hanbai.T_H_SUR_TNK)
            .Initialize()
            .Title = "数量別単価(納入先無)"
         End With

         With Rows(rowId_Uri_Hanbai.T_N_H_SUR_TNK)
            .Initialize()
            .Title = "数量別単価(納入先有)"
         End With

         With Rows(rowId_Uri_Hanbai.MESSON_TNK)
            .Initialize()
            .Title = "滅損単価"
            ' The loss row is always visible, even before the launcher loads its price.
            .IsVisible = True
         End With

      End Sub

      ''' <summary>売上単価(レンタル)用として単価計算情報を初期化する</summary>
      Public Sub InitializeForUriRental()
         ' Same reset as the sale version, with the six-entry rental layout.
         TnkType = FK08TnkType.Uri_Rental

         ZeiType = FK08ZeiType.Nuki

         KikanTnkLst = New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
         KikanTnkLst.Clear()
         KikanIdx = -1

         TKA_KAKE_RATE = 100

         IsUseTkaKakeRate = False
         KNG_HSU_FL = genmKngHsuFl.Down
         InitRowIdx = 0
         InitColIdx = 0

         SelectedTnk = Decimal.Zero
         SelectedKikanNm = ""
         IsSelected = False

         ' Six entries, 0 to 5; a rental launch has no quantity or loss rows.
         ReDim Rows(rowId_Uri_Rental.RowCnt - 1)
         With Rows(rowId_Uri_Rental.URI_TNK1)
            .Initialize()
            .Title = "売上単価1"
            .IsVisible = True
         End With

         With Rows(rowId_Uri_Rental.URI_TNK2)
            .Initialize()
            .Title = "売上単価2"
            .IsVisible = True
         End With

         With Rows(rowId_Uri_Rental.URI_TNK3)
            .Initialize()
            .Title = "売上単価3"
            .IsVisible = True
         End With

         With Rows(rowId_Uri_Rental.URI_TNK4)
            .Initialize()
            .Title = "売上単価4"
            .IsVisible = True
         End With

         With Rows(rowId_Uri_Rental.HURI_TNK)
            .Initialize()
            .Title = "標準売上単価"
            .IsVisible = True
         End With

         ' Hidden until ShowUriTnkBox_Rental finds a customer-product row.
         With Rows(rowId_Uri_Rental.T_H_TNK)
            .Initialize()
            .Title = "得意先商品別単価"
         End With
      End Sub

      ''' <summary>仕入単価(ハンバイ)用として単価計算情報を初期化する</summary>
      Public Sub InitializeForSirHanbai()
         ' Five entries: three standard prices, the supplier-product row and the loss row.
         TnkType = FK08TnkType.Sir_Hanbai

         ZeiType = FK08ZeiType.Nuki

         KikanTnkLst = New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
         KikanTnkLst.Clear()
         KikanIdx = -1

         TKA_KAKE_RATE = 100

         IsUseTkaKakeRate = False
         KNG_HSU_FL = genmKngHsuFl.Down
         InitRowIdx = 0
         InitColIdx = 0

         SelectedTnk = Decimal.Zero
         SelectedKikanNm = ""
         IsSelected = False

         ReDim Rows(rowId_Sir_Hanbai.RowCnt - 1)
         With Rows(rowId_Sir_Hanbai.HURI_TNK)
            .Initialize()
            .Title = "標準売上単価"
            .IsVisible = True
         End With

         With Rows(rowId_Sir_Hanbai.HSIR_TNK)
            .Initialize()
            .Title = "標準仕入単価"
            .IsVisible = True
         End With

         With Rows(rowId_Sir_Hanbai.HGEN_TNK)
            .Initialize()
            .Title = "標準原価単価"
            .IsVisible = True
         End With

         ' Hidden until ShowSirTnkBox_Hanbai finds a supplier-product row.
         With Rows(rowId_Sir_Hanbai.S_H_TNK)
            .Initialize()
            .Title = "仕入先商品別単価"
         End With

         With Rows(rowId_Sir_Hanbai.MESSON_TNK)
            .Initialize()
            .Title = "滅損単価"
            .IsVisible = True
         End With

      End Sub

      ''' <summary>仕入単価(レンタル)用として単価計算情報を初期化する</summary>
      Public Sub InitializeForSirRental()
         ' Three always-visible standard rows; the rental purchase layout has no optional rows.
         TnkType = FK08TnkType.Sir_Rental

         ZeiType = FK08ZeiType.Nuki

         KikanTnkLst = New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
         KikanTnkLst.Clear()
         KikanIdx = -1

         TKA_KAKE_RATE = 100

         IsUseTkaKakeRate = False
         KNG_HSU_FL = genmKngHsuFl.Down
         InitRowIdx = 0
         InitColIdx = 0

         SelectedTnk = Decimal.Zero
         SelectedKikanNm = ""
         IsSelected = False

         ReDim Rows(rowId_Sir_Rental.RowCnt - 1)
         With Rows(rowId_Sir_Rental.HURI_TNK)
            .Initialize()
            .Title = "標準売上単価"
            .IsVisible = True
         End With

         With Rows(rowId_Sir_Rental.HSIR_TNK)
            .Initialize()
            .Title = "標準仕入単価"
            .IsVisible = True
         End With

         With Rows(rowId_Sir_Rental.HGEN_TNK)
            .Initialize()
            .Title = "標準原価単価"
            .IsVisible = True
         End With

      End Sub

   End Structure

End Module
