Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace LU51

    ''' <summary>受注No別原価表 (LU51) on the rows of db/data.sql (customer LU5101's orders 5101 and 5102).</summary>
    Public NotInheritable Class LU51Screen
        Inherits ListScreen(Of OrderCostReportForm)

        ''' <summary>SetUp of ListScreen; the search conditions start from their Initialize.</summary>
        Public Shared Sub Init()
            SetUp("LU51", "受注No別原価表")
            Joken("Initialize", Nothing)
        End Sub

        Public Sub New()
            MyBase.New("LU51", "受注No別原価表", True)
        End Sub

        ''' <summary>
        ''' The search conditions (MDL_LU51_Main.m_Joken, a Friend module of the program): PI_Field set
        ''' to PI_Value (an enum member by its name), or its Initialize run when PI_Field is "Initialize";
        ''' returns the field's value.
        ''' </summary>
        Public Shared Function Joken(ByVal PI_Field As String, ByVal PI_Value As Object) As Object
            Dim main As Type = GetType(OrderCostReportForm).Assembly.GetType("MiteRio.MDL_LU51_Main")
            Dim fld As Reflection.FieldInfo = main.GetField("m_Joken", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            Dim boxed As ValueType = CType(fld.GetValue(Nothing), ValueType)
            If PI_Field = "Initialize" Then
                boxed.GetType().GetMethod("Initialize").Invoke(boxed, Nothing)
                fld.SetValue(Nothing, boxed)
                Return Nothing
            End If
            Dim f As Reflection.FieldInfo = boxed.GetType().GetField(PI_Field, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            If PI_Value IsNot Nothing Then
                f.SetValue(boxed, If(f.FieldType.IsEnum, [Enum].Parse(f.FieldType, CStr(PI_Value)), PI_Value))
                fld.SetValue(Nothing, boxed)
            End If
            Return f.GetValue(boxed)
        End Function

        ''' <summary>The order-No range, the order-date range (yyyyMMdd) and customer LU5101, as typed.</summary>
        Public Sub Conditions(ByVal PI_NoFr As String, ByVal PI_NoTo As String, Optional ByVal PI_YmdFr As String = "", Optional ByVal PI_YmdTo As String = "")
            Ctl(Of Control)("txtJyuNoFr").Text = PI_NoFr
            Ctl(Of Control)("txtJyuNoTo").Text = PI_NoTo
            Ctl(Of Control)("txtJyuYmdFr").Text = PI_YmdFr
            Ctl(Of Control)("txtJyuYmdTo").Text = PI_YmdTo
            Ctl(Of Control)("txtTokskCd").Text = "LU5101"
        End Sub

        ''' <summary>集計 (F1) with the report type's radio button checked; the grid's rows.</summary>
        Public Function Search(Optional ByVal PI_Radio As String = "radJyuNoGokei") As String
            Ctl(Of RadioButton)(PI_Radio).Checked = True
            Ctl(Of Button)("btnSearch").PerformClick()
            Ui.PumpFor(100)
            Return Rows()
        End Function

        ''' <summary>A total sheet as "No/amount/purchase/profit" per row (the order No without the padding that right-aligns it in 9), a detail sheet as its cell texts.</summary>
        Public Function Rows() As String
            Dim parts As New List(Of String)
            If Not Listed Then Return ""
            For r As Integer = 0 To Sheet.RowCount - 1
                If Sheet Is Ctl(Of FpSpread)("spdMain").Sheets(0) Then
                    parts.Add(Sheet.Cells(r, 1).Text.Trim() & "/" & Sheet.Cells(r, 6).Text & "/" & Sheet.Cells(r, 7).Text & "/" & Sheet.Cells(r, 8).Text)
                Else
                    Dim cells As New List(Of String)
                    For c As Integer = 1 To Sheet.ColumnCount - 1
                        If Sheet.Cells(r, c).Text.Trim() <> "" Then cells.Add(Sheet.Cells(r, c).Text.Trim())
                    Next
                    parts.Add(String.Join(",", cells))
                End If
            Next
            Return String.Join(" | ", parts)
        End Function

    End Class

End Namespace
