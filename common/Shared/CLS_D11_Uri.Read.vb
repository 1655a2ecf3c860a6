Option Explicit On

Partial Public Class CLS_D11_Uri

#Region "publicプロシージャ（読込）"

    ''' <summary>
    ''' Keeps the Com01 instance that both reader methods use to run their queries, so it cannot be
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)

        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D11_Uri初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

        'データ検索条件のプロパティ
        Me.m_Joken.Initialize()

    End Sub

    ''' <summary>
    ''' 売上伝票データの読み込み(１枚)
    ''' </summary>
    ''' <param name="PI_DataNo">  (INP)データNo     </param>
    ''' <param name="PO_Struct">  (OUT)データ構造体 </param>
    ''' <param name="PO_ErrMsg">  (OUT)メッセージ </param>
    ''' <param name="PI_GetHdOnly">True:明細を読まない</param>
    ''' <returns>0:正常終了　15:対象データなし　-255:エラー</returns>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer,
                                 ByRef PO_Struct As gtypUriHd,
                                 ByRef PO_ErrMsg As String,
                                 Optional PI_GetHdOnly As Boolean = False) As Integer

        ' Stays -255 on every Exit Try and on any exception; only the explicit returns give 0 or
        ' 15.
        GetOneDenpyo = -255

        Dim p_Ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            With Me.m_Joken
                .Initialize()
                ' Setting both bounds to PI_DataNo limits the read to one data number, and m_Joken
                ' keeps this range after the call returns.
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            '-- 読込実行
            p_Ds = New DataSet
            ' The Inv result becomes 15, meaning no data. Ok falls through to the row copy, and
            ' any other result is a read failure. The Finally block still disposes the DataSet
            ' when Return 15 is taken.
            Select Case m_Com01.ExecuteAdapter(Me.MakeSqlRead(PI_GetHdOnly), p_Ds, "")
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Try
            End Select

            ' Row 0 supplies the header. Every row, including row 0, adds one detail line unless
            ' only the header was asked for. If the table has no rows, Rows(0) throws and the
            ' method returns -255.
            With p_Ds.Tables(0)
                SetToStructHd(.Rows(0), PO_Struct)
                If PI_GetHdOnly = False Then
                    For i As Integer = 0 To .Rows.Count - 1
                        SetToStructBd(.Rows(i), PO_Struct)
                    Next
                End If
            End With

            Return 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the declaring class and the method
            ' name.
            Dim st As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If p_Ds IsNot Nothing Then p_Ds.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' 売上伝票データの読み込み（m_Joken の条件で複数枚）
    ''' </summary>
    ''' <param name="PO_DataList"> (OUT)データリスト </param>
    ''' <param name="PO_ErrMsg">   (OUT)メッセージ </param>
    ''' <param name="PI_GetHdOnly">True:明細を読まない</param>
    ''' <returns>0:正常終了　15:対象データなし　-255:エラー</returns>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypUriHd),
                                 ByRef PO_ErrMsg As String,
                                 Optional PI_GetHdOnly As Boolean = False) As Integer

        GetDenpyoLst = -255

        Dim p_Ds As DataSet = Nothing
        Dim p_UriHd As New gtypUriHd

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "売上データを設定するリストがNothingです"
                Exit Try
            End If
            ' The list is cleared before reading, so a 15 or -255 result leaves it empty.
            PO_DataList.Clear()

            '-- 読込実行
            p_Ds = New DataSet
            Select Case m_Com01.ExecuteAdapter(Me.MakeSqlRead(PI_GetHdOnly), p_Ds, "")
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Try
            End Select

            With p_Ds.Tables(0)
                ' The loop groups consecutive rows by DATA_NO, so the rows must arrive ordered by
                ' data number. Example: DATA_NO 5, 5, 7 gives two entries, 5 with two details and
                ' 7 with one. A 5 that reappears after the 7 starts a new entry.
                SetToStructHd(.Rows(0), p_UriHd)
                For i As Integer = 0 To .Rows.Count - 1
                    ' データNoが変わったら、前の伝票をリストに加えて次の伝票を始める
                    If CInt(.Rows(i).Item("DATA_NO")) <> p_UriHd.DATA_NO Then
                        PO_DataList.Add(p_UriHd)
                        SetToStructHd(.Rows(i), p_UriHd)
                    End If
                    If PI_GetHdOnly = False Then
                        SetToStructBd(.Rows(i), p_UriHd)
                    End If
                Next
                ' The loop only adds a header when the data number changes, so the last one is
                ' added here.
                PO_DataList.Add(p_UriHd)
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
