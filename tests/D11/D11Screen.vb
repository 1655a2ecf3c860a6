Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace D11

    ''' <summary>
    ''' The D11 screen as its start shows it (FRM_D11_001 on the test's UI thread), with its controls
    ''' found by name, a ModalDriver for its questions and dialogs, and the wait for its save worker.
    ''' </summary>
    Public NotInheritable Class D11Screen
        Implements IDisposable

        Public ReadOnly Form As FRM_D11_001
        Public ReadOnly Driver As New ModalDriver

        ''' <param name="PI_Init">False: the start values the test set (a caller's command line) stay.</param>
        Public Sub New(Optional ByVal PI_Init As Boolean = True)
            If PI_Init Then D11Env.Init()
            Form = New FRM_D11_001()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 20000, "the screen to show")
            Ui.PumpFor(200)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public Function Txt(ByVal PI_Name As String) As Control
            Return Ui.Find(Of Control)(Form, PI_Name)
        End Function

        ''' <summary>The screen's mode (FRM_D11_001.MyMode as its name: Add_1, Add_2, Edit_1 ...).</summary>
        Public ReadOnly Property Mode As String
            Get
                Return Ui.Member(Of Object)(Form, "m_Mode").ToString()
            End Get
        End Property

        Public ReadOnly Property Sheet As SheetView
            Get
                Return Ctl(Of FpSpread)("spd1").ActiveSheet
            End Get
        End Property

        ''' <summary>The floating editor over the active cell, or Nothing.</summary>
        Public ReadOnly Property Editor As Control
            Get
                Return Ui.Member(Of Control)(Form, "m_curEditor")
            End Get
        End Property

        ''' <summary>Lets the screen's loop run until its save worker is idle.</summary>
        Public Sub WaitIdle(Optional ByVal PI_What As String = "the save")
            Dim bgw As System.ComponentModel.BackgroundWorker = Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgwKousin")
            Ui.Pump(Function() Not bgw.IsBusy, 30000, PI_What)
            Ui.PumpFor(200)
        End Sub

        ''' <summary>A function key pressed on the screen (its button's job runs), then the save finishes.</summary>
        Public Sub Key(ByVal PI_Key As Keys)
            Ui.PressKey(Form, PI_Key)
            WaitIdle(PI_Key.ToString())
        End Sub

        ''' <summary>Types into a header box and presses Enter there, as a user does.</summary>
        Public Sub Enter(ByVal PI_Name As String, ByVal PI_Text As String)
            Dim c As Control = Txt(PI_Name)
            c.Focus()
            c.Text = PI_Text
            SetModified(c)
            Ui.PressKey(c, Keys.Enter)
            Ui.PumpFor(100)
        End Sub

        Private Shared Sub SetModified(ByVal PI_Ctl As Control)
            Dim p As Reflection.PropertyInfo = PI_Ctl.GetType().GetProperty("Modified")
            If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(PI_Ctl, True, Nothing)
        End Sub

        ''' <summary>
        ''' Types into the editor over the active cell and presses Enter there: the value goes into the
        ''' cell and the editor moves on to the next cell.
        ''' </summary>
        Public Sub TypeInCell(ByVal PI_Value As Object)
            Dim ed As Control = Editor
            If ed Is Nothing Then Throw New InvalidOperationException("no editor is shown over the active cell")
            If TypeOf ed Is GrapeCity.Win.Editors.GcNumber Then
                DirectCast(ed, GrapeCity.Win.Editors.GcNumber).Value = CDec(PI_Value)
            Else
                ed.Text = CStr(PI_Value)
            End If
            SetModified(ed)
            Ui.PressKey(ed, Keys.Enter)
            Ui.PumpFor(100)
        End Sub

        ''' <summary>The active cell's field (FRM_D11_001.fldId name), or "" when none.</summary>
        Public Function ActiveField() As String
            Dim info As SpdComm2.gtypSpdInfo = Ui.Member(Of SpdComm2.gtypSpdInfo)(Form, "m_SpdInfo")
            Dim idx As Integer = -1
            SpdComm2.GetSpdFldIdx(info, Sheet.ActiveRowIndex, Sheet.ActiveColumnIndex, idx)
            Return If(idx < 0, "", info.Fld(idx).Nm)
        End Function

        ''' <summary>Clicks into a field of a slip line (0, 2, 4 ... as the line's first row): the editor shows over it.</summary>
        Public Sub GoCell(ByVal PI_Row As Integer, ByVal PI_Fld As String)
            Dim f As SpdComm2.gtypSpdFldInfo = Fld(PI_Fld)
            Sheet.SetActiveCell(PI_Row + f.Dan, f.Retu)
            Ui.CallPrivate(Form, "ShowEditor", PI_Row + f.Dan, f.Retu, True, False)
            Ui.PumpFor(100)
        End Sub

        Public Function Fld(ByVal PI_Fld As String) As SpdComm2.gtypSpdFldInfo
            Dim info As SpdComm2.gtypSpdInfo = Ui.Member(Of SpdComm2.gtypSpdInfo)(Form, "m_SpdInfo")
            For Each f As SpdComm2.gtypSpdFldInfo In info.Fld
                If f.Nm = PI_Fld Then Return f
            Next
            Throw New ArgumentException("no field " & PI_Fld)
        End Function

        ''' <summary>
        ''' 新規 as a user enters it: the customer typed and Enter (the grid opens), the product and
        ''' quantity typed into the first line, F5; the stock check that follows is closed.
        ''' </summary>
        Public Sub AddSlip(ByVal PI_Toksk As String, ByVal PI_Hin As String, ByVal PI_Sur As Decimal)
            Enter("txtTokskCd", PI_Toksk)
            GoCell(0, "HIN_CD")
            TypeInCell(PI_Hin)
            GoCell(0, "SUR")
            TypeInCell(PI_Sur)
            Driver.When(Of FRM_FK23)(Sub(f) f.Close())
            Key(Keys.F5)
        End Sub

        ''' <summary>修正 (F8) or 削除 (F9) of a slip: the key pressed, the slip number typed and Enter.</summary>
        Public Sub OpenSlip(ByVal PI_Key As Keys, ByVal PI_DenNo As String)
            Key(PI_Key)
            Enter("txtDenNo", PI_DenNo)
        End Sub

        ''' <summary>A title-menu item (その他 ...) clicked by its text.</summary>
        Public Sub Menu(ByVal PI_Text As String)
            Dim menu As MenuStrip = Ui.Member(Of MenuStrip)(Form, "titleMenu")
            For Each top As ToolStripItem In menu.Items
                If top.Text = PI_Text Then Ui.ClickItem(top) : Ui.PumpFor(100) : Exit Sub
                Dim mi As ToolStripMenuItem = TryCast(top, ToolStripMenuItem)
                If mi Is Nothing Then Continue For
                For Each sb As ToolStripItem In mi.DropDownItems
                    If sb.Text = PI_Text Then Ui.ClickItem(sb) : Ui.PumpFor(100) : Exit Sub
                Next
            Next
            Throw New ArgumentException("no menu item " & PI_Text)
        End Sub

        Public Function Cell(ByVal PI_Row As Integer, ByVal PI_Fld As String) As Object
            Dim info As SpdComm2.gtypSpdInfo = Ui.Member(Of SpdComm2.gtypSpdInfo)(Form, "m_SpdInfo")
            For Each f As SpdComm2.gtypSpdFldInfo In info.Fld
                If f.Nm = PI_Fld Then Return Sheet.Cells(PI_Row + f.Dan, f.Retu).Value
            Next
            Throw New ArgumentException("no field " & PI_Fld)
        End Function

        ''' <summary>Closes the screen (its question answered Yes).</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If Not Form.IsDisposed Then
                    Driver.Answer(DialogResult.Yes, DialogResult.Yes)
                    Form.Close()
                    Ui.PumpFor(100)
                    Form.Dispose()
                End If
            Finally
                Driver.Dispose()
            End Try
        End Sub

    End Class

End Namespace
