''' <summary>
''' 請求先の選択条件（請求書 DL18 / DL19 の共通部品）: the issue state and exclusion kinds of the
''' billing customers, and the conditions gusrFK26_Joken that the invoice programs fill before
''' they read the billing customers of a closing date.
''' </summary>
Public Module MDL_FK26_SEIQ

    ''' <summary>発行区分（全て／未発行／発行済: M32_TOKSK.SEIQ_FL）</summary>
    Public Enum enmFk26HakkoKbn
        All = 0
        Yet = 1
        Already = 2
    End Enum

    ''' <summary>除外区分（運用情報 JOGAI に数値で保存される）</summary>
    Public Enum enmFk26Jogai
        None = 0
    End Enum

    ''' <summary>請求先の選択条件</summary>
    Public Structure usrFK26_Joken
        Public PgId As String
        Public SimeYmd As String
        Public onlyPreSime As Boolean
        Public WRRenkeiOnly As Boolean
        Public HakkoKbn As enmFk26HakkoKbn
        Public gokeiUriOnly As Boolean
        Public FuyoFukumu As Boolean
        Public Jogai As enmFk26Jogai
        Public SeqskCdFr As String
        Public SeqskCdTo As String
        Public TokskBnrCd1 As String
        Public TikuCd As String
        Public JigyouCd As String
        Public Sub Initialize()
            Me.PgId = ""
            Me.SimeYmd = ""
            Me.onlyPreSime = True
            Me.WRRenkeiOnly = False
            Me.HakkoKbn = enmFk26HakkoKbn.All
            Me.gokeiUriOnly = False
            Me.FuyoFukumu = False
            Me.Jogai = enmFk26Jogai.None
            Me.SeqskCdFr = ""
            Me.SeqskCdTo = ""
            Me.TokskBnrCd1 = ""
            Me.TikuCd = ""
            Me.JigyouCd = ""
        End Sub
    End Structure

    Public gusrFK26_Joken As usrFK26_Joken

End Module
