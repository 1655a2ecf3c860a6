''' <summary>
''' Result codes and settings of the database class Com01, shared by every part.
''' </summary>
Public Module Com01Def

    ''' <summary>
    ''' Result of a Com01 call: Ok is 0, no rows is the positive 15 (the "no data" code that the
    ''' callers pass on), and the failures are negative, so callers test "&lt; 0" for an error.
    ''' </summary>
    Public Enum Com01Err
        ''' <summary>正常</summary>
        Ok = 0
        ''' <summary>該当データなし</summary>
        Inv = 15
        ''' <summary>キー重複</summary>
        PrKeyErr = -100
        ''' <summary>ロックタイムアウト・デッドロック</summary>
        LockErr = -115
        ''' <summary>その他のエラー</summary>
        Ers = -255
    End Enum

    ''' <summary>
    ''' Where the database runs: on the office LAN, in SQL Azure, or in SQL Azure with the
    ''' customer's own user ID (Self).
    ''' </summary>
    Public Enum genmDBServerFl
        LAN = 0
        Cloud = 1
        Self = 2
    End Enum

    ''' <summary>
    ''' Command time-out in seconds for every Com01 command; a long batch may raise it.
    ''' </summary>
    Public C_sqlTimeout As Integer = 30

End Module
