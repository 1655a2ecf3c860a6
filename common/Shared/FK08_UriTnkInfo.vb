' Declares the enums and the private price holder that the FK08 price lookups and price dialog
' launchers share. typMstTnk carries one row read from the customer-product, quantity or
' supplier-product price table. The four rowId enums give the fixed position of each price row in
' gtypFK08TnkCalcInfo.Rows, and their last member RowCnt sizes that array.
Option Strict Off
Option Explicit On

Partial Public Module FK08

   ''' <summary>
   ''' 売上単価基準の単価情報
   ''' </summary>
   Private Structure typMstTnk
      ''' <summary>単価(税抜)</summary>
      Public TRK_TNK_NUKI As Decimal

      ''' <summary>単価(税込)</summary>
      Public TRK_TNK_KOMI As Decimal

      ''' <summary>レンタル単価(税抜)</summary>
      Public TRK_TNK_NUKI_RENT As Decimal

      ''' <summary>レンタル単価(税込)</summary>
      Public TRK_TNK_KOMI_RENT As Decimal

      ''' <summary>
      ''' 初期化
      ''' </summary>
      Public Sub Initialize()
         ' Every master reader calls this before its query. Columns the query does not select,
         ' such as the rental pair for the quantity and supplier tables, therefore stay zero, as
         ' does every field after a no-row or failed read.
         TRK_TNK_NUKI = Decimal.Zero
         TRK_TNK_KOMI = Decimal.Zero
         TRK_TNK_NUKI_RENT = Decimal.Zero
         TRK_TNK_KOMI_RENT = Decimal.Zero
      End Sub

   End Structure

   ''' <summary>フォーム上の単価計算で使用する列識別子</summary>
   Public Enum FK08ColIdx As Integer
      ''' <summary>売上単価1 or 仕入単価1 or 売上単価(標準)</summary>
      TrkTnk = 0
   End Enum

   ''' <summary>売上単価取得元テーブル種類</summary>
   Public Enum FK08GetUriTnk_SorceTable As Integer
      ''' <summary>該当する売上単価は見つからなかった</summary>
      None
      ''' <summary>商品マスタより取得した</summary>
      Hin
      ''' <summary>得意先商品別単価マスタより取得した</summary>
      TokHinTnk
      ''' <summary>得意先納入先数量別単価マスタより取得した</summary>
      SurTnk
   End Enum

   ''' <summary>金額種別</summary>
   Public Enum FK08ZeiType As Integer
      ''' <summary>
      ''' Only Komi is ever tested; every other value takes the tax-excluded branch and reads the
      ''' NUKI columns.
      ''' </summary>
      Nuki
      Komi
   End Enum

   ''' <summary>
   ''' 単価の用途種別
   ''' </summary>
   Public Enum FK08TnkType As Integer

      ''' <summary>売上単価(レンタル)</summary>
      Uri_Rental

      ''' <summary>売上単価(ハンバイ)</summary>
      Uri_Hanbai

      ''' <summary>仕入単価(レンタル)</summary>
      Sir_Rental

      ''' <summary>仕入単価(ハンバイ)</summary>
      Sir_Hanbai
   End Enum

   ''' <summary>単価入力で使用する行識別子</summary>
   Private Enum rowId_Uri_Hanbai As Integer
      ''' <summary>
      ''' Sales sale layout: RowCnt comes one past MESSON_TNK, so the array has nine entries,
      ''' indexes 0 to 8.
      ''' </summary>
      URI_TNK1 = 0
      URI_TNK2 = 1
      URI_TNK3 = 2
      URI_TNK4 = 3
      HURI_TNK = 4
      T_H_TNK = 5
      T_H_SUR_TNK = 6
      T_N_H_SUR_TNK = 7
      MESSON_TNK = 8
      RowCnt
   End Enum

   ''' <summary>単価入力で使用する行識別子</summary>
   Private Enum rowId_Uri_Rental As Integer
      ''' <summary>
      ''' Sales rental layout with six entries and no quantity or loss rows.
      ''' </summary>
      URI_TNK1 = 0
      URI_TNK2 = 1
      URI_TNK3 = 2
      URI_TNK4 = 3
      HURI_TNK = 4
      T_H_TNK = 5
      RowCnt
   End Enum


   ''' <summary>単価入力で使用する行識別子</summary>
   Private Enum rowId_Sir_Hanbai As Integer
      ''' <summary>
      ''' Purchase sale layout with five entries, the standard sales price first.
      ''' </summary>
      HURI_TNK = 0
      HSIR_TNK = 1
      HGEN_TNK = 2
      S_H_TNK = 3
      MESSON_TNK = 4
      RowCnt
   End Enum

   ''' <summary>単価入力で使用する行識別子</summary>
   Private Enum rowId_Sir_Rental As Integer
      ''' <summary>
      ''' Purchase rental layout with three fixed rows and no optional row.
      ''' </summary>
      HURI_TNK = 0
      HSIR_TNK = 1
      HGEN_TNK = 2
      RowCnt
   End Enum


End Module
