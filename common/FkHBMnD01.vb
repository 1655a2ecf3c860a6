''' <summary>
''' 画面レイアウトの定数（一覧画面の設計が読む）。
''' </summary>
Public Module FkHBMnD01

    ''' <summary>スプレッドの列ヘッダの高さ（この高さの行・幅の部品にも使われる）</summary>
    Public Const C_SPD_COLHD_HEIGHT As Integer = 21

End Module
