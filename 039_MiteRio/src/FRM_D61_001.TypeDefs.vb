' Declares the type vocabulary of the FRM_D61_001 form: delegate signatures for events raised
' after background work, mode, task and result enums, and small value structures holding keys,
' previous values, background task state, reference dates, target rows, permissions and checked
' stock entries. Most structures carry an Initialize method that sets strings to empty and other
' fields to explicit defaults, since a fresh Structure leaves its strings as Nothing.
Option Explicit On

Imports MiteRio.CmnDataScan_D61_001

Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001
#Region "メンバー変数&定数&Enumなどの定義、その他"

#Region "イベント要素"
    ''' <summary>
    ''' The sender is passed ByRef, so a handler can replace the reference the raising code holds.
    ''' </summary>
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)


#End Region

#Region "enumTyp定義"

#Region "列挙型定義"

    ''' <summary>
    ''' InitErr is 0, the value any new MyMode variable holds before assignment; values 1 to 3 and 4
    ''' to 6 form two parallel add, edit and delete groups.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        'Add_Kochikuji_Mode
        Add_1 = 1
        'Edit_Kochikuji_Mode
        Edit_1 = 2
        'Delete_Kochikuji_Mode
        Delete_1 = 3

        'Add_Kikitorigaitou_Mode
        Add_2 = 4
        'Edit_Kikitorigaitou_Mode
        Edit_2 = 5
        'Delete_Kikitorigaitou_Mode
        Delete_2 = 6
    End Enum

    Private Enum bgKousinResult As Integer
        Ok = 0
        Warikomi = 1
        Err = 2
    End Enum
    Private Enum bgKousinType As Integer
        Empty = 0
        DataInsert = 1
        DataUpdate = 2
        DataDelete = 3
    End Enum

    Private Enum bgKickResult As Integer
        Ok = 0
        Err = 1
    End Enum
    Private Enum bgKickType As Integer
        Empty = 0
        KickXxx = 1
    End Enum

#End Region

#Region "構造体定義"

    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public, and assigning a structure copies all
    ''' of its fields rather than sharing them.
    ''' </summary>
    Private Structure typNounyuKnskInitJoken
        Dim JigyouCd As String
        Dim TokskCd As String

        Public Sub Initialize()
            Me.JigyouCd = ""
            Me.TokskCd = ""
        End Sub
    End Structure
    Private Structure typPreVal
        Dim JigyouCd As String
        Dim GenkaKjnYmd As String
        Dim ZaikoKjnYmd As String
        Public Sub Initialize()
            Me.JigyouCd = ""
            Me.GenkaKjnYmd = ""
            Me.ZaikoKjnYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' BackGround更新情報用の領域のクラス
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim MntYmd As String
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        Dim SaiWrnMsg As String

        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control
        Public Sub Initialize()
            Me.TaskType = bgKousinType.Empty
            Me.MntYmd = ""
            ' Result starts as Err rather than the zero value Ok, so a task that never records its
            ' outcome reads as failed.
            Me.Result = bgKousinResult.Err
            Me.ErrMsg = ""
            Me.SaiWrnMsg = ""

            ' -1 lies below any zero-based row or column index, and FocusCtl is Nothing, so no
            ' focus target is held until one is set.
            Me.FocusRow = -1
            Me.FocusCol = -1
            Me.FocusCtl = Nothing
        End Sub
    End Structure

    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TargetPgId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        ''' <summary>
        ''' Both flags start False, so neither step counts as succeeded until it is set.
        ''' </summary>
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String
        Public Sub Initialize()
            Me.TaskType = bgKickType.Empty
            Me.TargetPgId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub
    End Structure

#End Region

#Region "一覧表示用Dataオブジェクト定義"
    Private Structure typKjnDate
        Dim StartUpSysYmd As String
        Dim GenkaKjnYmd As String
        Dim ZaikoKjnYmd As String
        Dim DefaultDenYmd As String
        Public Sub Initialize()

            Me.GenkaKjnYmd = ""
            Me.ZaikoKjnYmd = ""
            Me.DefaultDenYmd = ""
        End Sub
    End Structure
    Private Structure typTarget
        Dim DATA_NO As Integer
        Dim URI_DATA_NO As Integer
        Dim ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Dim SYURI_STATE As Integer

        Public Sub Initialize()
            Me.DATA_NO = 0
            Me.URI_DATA_NO = 0
            ' ZAIKO_YOUHI is set explicitly to Need, so a reset target carries that value whatever
            ' the enum's numbers are.
            Me.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need
            Me.SYURI_STATE = 0
        End Sub
    End Structure
#End Region


#Region "権限取得用"

    ''' <summary>
    ''' No Initialize here; a new instance starts with every flag False, so no permission is granted
    ''' until one is set.
    ''' </summary>
    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
        Dim Print As Boolean
    End Structure

#End Region

#Region "在庫チェックリストボックス用"

    ''' <summary>
    ''' No Initialize either; these strings start as Nothing, not as empty strings.
    ''' </summary>
    Private Structure typZaikoChecked
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim HIN_CD As String
    End Structure

#End Region

#End Region

#End Region

End Class
