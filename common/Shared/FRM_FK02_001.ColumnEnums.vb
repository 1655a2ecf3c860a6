' Declares zero-based column indexes for the form's spread grids, and each enum's trailing ColEnd
' equals its column count.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form


#Region "列挙体"
    '--Spread内容
    ''' <summary>送付先側のColumn列挙体</summary>
    Private Enum enmSoufu As Integer
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum
    ''' <summary>摘要の名称列挙体</summary>
    Private Enum enmTeki As Integer
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum
    Private Enum enmToksk As Integer
        Cd
        ''' <summary>
        ''' Km shifts the later members, so Nm1 is 2 here but 1 in the other enums.
        ''' </summary>
        Km
        Nm1
        Nm2
        ColEnd
    End Enum
    Private Enum enmUnsou As Integer
        Cd
        Nm
        ''' <summary>
        ''' ColEnd is 2 here, the column count.
        ''' </summary>
        ColEnd
    End Enum

#End Region
End Class
