' Gives the form's partial class an enum of zero-based column numbers, each taking its value from
' its declaration order.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.Co
Imports MiteRio.Co.CmCast
Imports MiteRio.Co.CmCheck
Imports MiteRio.Co.CmConv
Imports MiteRio.Co.CmDate
Imports MiteRio.Co.CmDB
Imports MiteRio.Co.CmExcel
Imports MiteRio.Co.CmFormat
Imports MiteRio.Co.CmFile
Imports MiteRio.Co.CmMsg
Imports MiteRio.Co.CmSpd
Imports MiteRio.Co.CmSql
Imports MiteRio.Co.CmStr


Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 列挙定義(見出しNO)
    ''' </summary>
    Private Enum enmCol As Integer
        ''' <summary>
        ''' Values are implicit, so this is 0 and each following member is one higher.
        ''' </summary>
        SeqskCd
        SeqskNm1
        SeqskNm2
        Zenkai
        KonkaiNyu
        Kurikosi
        KonkaiUri_Nuki
        KonkaiZei
        KonkaiUri_Komi '税込売上をおこす
        KonkaiZan
        HakkoKbnNm
        JigyouRm
        ''' <summary>
        ''' This is 12, one past JigyouRm, which makes it equal to the column count; insert new
        ''' columns above it.
        ''' </summary>
        ListEnd



    End Enum

End Class
