''' <summary>
''' The members of FRM_M62_001 that its code sets in the constructor and reads (they are not
''' declared in the first commit): the user's permissions and the accounting software in use.
''' </summary>
Partial Class FRM_M62_001

    Private m_kengenHyj As Boolean          '参照権限
    Private m_kengenAdd As Boolean          '追加権限
    Private m_kengenEdt As Boolean          '修正権限
    Private m_kengenDel As Boolean          '削除権限

    Private m_canUseYayoi As Boolean        '弥生会計の科目を使う
    Private m_canUseBugyo_i As Boolean      '奉行iの科目を使う
    Private m_canUseDaijin As Boolean       '大臣の科目を使う

End Class
