Partial Public Class FRM_FK03_SYU
    Inherits System.Windows.Forms.Form

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '画面設計書上の設定項目（設定可能な定数）
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Const C_GAMEN_NAME As String = "修理伝票検索"   'メニューに表示する画面名称
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5        '一覧の各列の最低幅

    '入力画面呼び出し時の設定値
    Private Const C_NYKDSP_PGID As String = "D61S"                     '入力画面のプログラムID
    ''' <summary>
    ''' Keep this file name paired with the program ID above, since both describe the same input
    ''' screen.
    ''' </summary>
    Private Const C_NYKDSP_EXENAME As String = "FkHb_D61S.exe"         '入力画面の実行形式ファイル

    Private m_InitialCond As FK03Syu.gtypFK03SyuInitialCond 'この画面の初期条件

    '検索開始年月日　初期値（年次毎に違う場合）


    '画面の見た目の高さに関する設定値

    '検索処理時に使用する変数
    Private m_ds As System.Data.DataSet             '検索結果データセットオブジェクト

    'iniファイルに書き込む時のセクション名

#Region "【独自】WIN32　API関数宣言"
    ''' <summary>
    ''' Sleep blocks the calling thread for the given number of milliseconds. Called on the UI
    ''' thread, the form stops repainting and responding to input for that time.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        ' kernel32's Sleep is not there under Mono: the framework's own wait does the same.
        Threading.Thread.Sleep(dwMilliseconds)
    End Sub
#End Region

#Region "【独自】バックグラウンド処理関連"
#End Region

End Class
