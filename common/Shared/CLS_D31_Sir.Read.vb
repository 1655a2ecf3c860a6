Option Explicit On

Partial Public Class CLS_D31_Sir

#Region "publicプロシージャ（読込）"

    ''' <summary>
    ''' 仕入伝票データの読み込み（m_Joken の条件に合う伝票すべて）
    ''' </summary>
    ''' <param name="PO_DataList">(OUT)伝票のリスト（データNo 順）</param>
    ''' <param name="PO_ErrMsg">(OUT)メッセージ</param>
    ''' <param name="PI_GetHdOnly">True:明細を読まない</param>
    ''' <returns>0:正常終了　15:対象データなし　-255:エラー</returns>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypSirHd),
                                 ByRef PO_ErrMsg As String,
                                 Optional PI_GetHdOnly As Boolean = False) As Integer

        ' The result starts at -255, so every Exit Try ends the call with -255 and a message in
        ' PO_ErrMsg.
        GetDenpyoLst = -255

        Dim p_Ds As DataSet = Nothing
        Dim p_SirHd As New gtypSirHd

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "仕入データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()

            '-- 読込実行
            p_Ds = New DataSet
            ' The Return of 15 for Inv still passes through Finally, so the DataSet is disposed on
            ' that path too.
            Select Case m_Com01.ExecuteAdapter(Me.MakeSqlRead(PI_GetHdOnly), p_Ds, "")
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "仕入データの読み込みに失敗しました。"
                    Exit Try
            End Select

            With p_Ds.Tables(0)
                ' The first row seeds the current slip, so the first comparison in the loop
                ' matches and no empty header is added.
                SetToStructHd(.Rows(0), p_SirHd)
                For i As Integer = 0 To .Rows.Count - 1
                    ' データNoが変わったら、前の伝票をリストに加えて次の伝票を始める
                    If CInt(.Rows(i).Item("DATA_NO")) <> p_SirHd.DATA_NO Then
                        PO_DataList.Add(p_SirHd)
                        SetToStructHd(.Rows(i), p_SirHd)
                    End If
                    If PI_GetHdOnly = False Then
                        SetToStructBd(.Rows(i), p_SirHd)
                    End If
                Next
                ' The last slip is added here, since no later row triggers its addition inside the
                ' loop.
                PO_DataList.Add(p_SirHd)
            End With

            Return 0

        Catch ex As Exception
            Dim st As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If p_Ds IsNot Nothing Then p_Ds.Dispose()
        End Try

    End Function

#End Region

End Class
