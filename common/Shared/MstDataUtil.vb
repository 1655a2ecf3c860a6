Option Explicit On

Imports System.Reflection

''' <summary>
''' マスタデータクラス（CLS_M32_Toksk, CLS_M42_Sirsk など）の共通処理：
''' 列と構造体項目の対応による読み込み・INSERT・UPDATE の SQL 作成と実行。
''' </summary>
''' <remarks>
''' A data class lists its table's columns once as typCol (column name, structure field). Reading
''' copies each column of a DataRow into the field of the same entry (strings trimmed, DBNull to the
''' field's empty value, date-time columns as "yyyy/MM/dd HH:mm:ss"); writing sends every listed
''' column as a parameter @p0, @p1, ... of Com01. KAISYA_CD, TRK_YMD, MNT_YMD, INPMAN and CNTER
''' are handled here and need no entry.
''' </remarks>
Friend Module MstDataUtil

    ''' <summary>列と構造体項目の対応</summary>
    Friend Structure typCol
        Public ColNm As String
        Public FieldNm As String
        Public Sub New(ByVal PI_ColNm As String, Optional ByVal PI_FieldNm As String = "")
            ColNm = PI_ColNm
            FieldNm = If(PI_FieldNm = "", PI_ColNm, PI_FieldNm)
        End Sub
    End Structure

    Private Const C_YMD_FORMAT As String = "yyyy/MM/dd HH:mm:ss"

    ''' <summary>
    ''' DataRow の列を構造体の同名（対応表）項目に入れる。行にない列・構造体にない項目は飛ばす。
    ''' </summary>
    Friend Sub RowToStruct(Of T As Structure)(ByVal PI_Row As DataRow, ByRef PO_Struct As T, ByVal PI_Cols As IEnumerable(Of typCol))
        ' Held as ValueType, not Object: Visual Basic copies a boxed structure whenever an Object
        ' holding it is passed on, so SetValue would change a copy.
        Dim boxed As ValueType = CType(CObj(PO_Struct), ValueType)
        Dim tp As Type = GetType(T)
        For Each col As typCol In PI_Cols
            If Not PI_Row.Table.Columns.Contains(col.ColNm) Then Continue For
            Dim fi As FieldInfo = tp.GetField(col.FieldNm, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If fi Is Nothing Then Continue For
            fi.SetValue(boxed, ToFieldValue(PI_Row.Item(col.ColNm), fi.FieldType))
        Next
        PO_Struct = CType(CObj(boxed), T)
    End Sub

    ''' <summary>
    ''' DB の値を項目の型にする（DBNull は ""・0、日時は文字列 yyyy/MM/dd HH:mm:ss）
    ''' </summary>
    Friend Function ToFieldValue(ByVal PI_Value As Object, ByVal PI_Type As Type) As Object
        If PI_Type Is GetType(String) Then
            If PI_Value Is Nothing OrElse IsDBNull(PI_Value) Then Return ""
            If TypeOf PI_Value Is Date Then
                Return CDate(PI_Value).ToString(C_YMD_FORMAT, Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
            Return CStr(PI_Value).Trim
        End If
        If PI_Type.IsEnum Then
            If PI_Value Is Nothing OrElse IsDBNull(PI_Value) Then Return [Enum].ToObject(PI_Type, 0)
            Return [Enum].ToObject(PI_Type, Convert.ToInt32(PI_Value))
        End If
        If PI_Value Is Nothing OrElse IsDBNull(PI_Value) Then
            Return Activator.CreateInstance(PI_Type)
        End If
        If PI_Type Is GetType(Boolean) AndAlso Not TypeOf PI_Value Is Boolean Then
            Return Convert.ToInt32(PI_Value) <> 0
        End If
        Return Convert.ChangeType(PI_Value, PI_Type, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 構造体項目の値を SQL パラメータの値にする（列挙体は数値、文字列は Nothing を ""）
    ''' </summary>
    Friend Function ToDbValue(ByVal PI_Value As Object) As Object
        If PI_Value Is Nothing Then Return ""
        If PI_Value.GetType.IsEnum Then Return Convert.ToInt32(PI_Value)
        Return PI_Value
    End Function

    ''' <summary>構造体の項目の値</summary>
    Friend Function FieldValue(Of T)(ByVal PI_Struct As T, ByVal PI_FieldNm As String) As Object
        Dim fi As FieldInfo = GetType(T).GetField(PI_FieldNm, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        If fi Is Nothing Then Return ""
        Return ToDbValue(fi.GetValue(PI_Struct))
    End Function

    ''' <summary>
    ''' 登録日・更新日の値（構造体の値が空ならサーバー時刻）
    ''' </summary>
    Friend Function YmdValue(ByVal PI_Ymd As String) As Object
        If PI_Ymd Is Nothing OrElse PI_Ymd.Trim = "" Then
            Return CDate(FK01.gcnnMain.GetSvrTime(False))
        End If
        Return CDate(PI_Ymd)
    End Function

    ''' <summary>
    ''' INSERT 文（会社コード・列・登録日・更新日・入力者・カウンタ0）と値を作る
    ''' </summary>
    Friend Function MakeInsert(Of T)(ByVal PI_Table As String, ByVal PI_Struct As T, ByVal PI_Cols As IEnumerable(Of typCol),
                                     ByVal PI_TrkYmd As String, ByVal PI_MntYmd As String, ByVal PI_InpMan As String,
                                     ByVal PO_Values As List(Of Object)) As String
        Dim sbCols As New System.Text.StringBuilder("KAISYA_CD")
        Dim sbVals As New System.Text.StringBuilder("@p" & PO_Values.Count)
        PO_Values.Add(FK01.gstrKaiCd)
        For Each col As typCol In PI_Cols
            sbCols.Append(", ").Append(col.ColNm)
            sbVals.Append(", @p").Append(PO_Values.Count)
            PO_Values.Add(FieldValue(PI_Struct, col.FieldNm))
        Next
        sbCols.Append(", TRK_YMD, MNT_YMD, INPMAN, CNTER")
        sbVals.Append(", @p").Append(PO_Values.Count) : PO_Values.Add(YmdValue(PI_TrkYmd))
        sbVals.Append(", @p").Append(PO_Values.Count) : PO_Values.Add(YmdValue(PI_MntYmd))
        sbVals.Append(", @p").Append(PO_Values.Count) : PO_Values.Add(If(PI_InpMan Is Nothing OrElse PI_InpMan = "", FK01.gstrInpMan, PI_InpMan))
        sbVals.Append(", 0")
        Return "INSERT INTO " & PI_Table & " (" & sbCols.ToString & ") VALUES (" & sbVals.ToString & ")"
    End Function

    ''' <summary>
    ''' UPDATE 文（キー以外の列・更新日・入力者・カウンタ+1）と値を作る。WHERE は会社コードとキー列。
    ''' </summary>
    Friend Function MakeUpdate(Of T)(ByVal PI_Table As String, ByVal PI_Struct As T, ByVal PI_Cols As IEnumerable(Of typCol),
                                     ByVal PI_KeyCols As IEnumerable(Of typCol), ByVal PI_MntYmd As String, ByVal PI_InpMan As String,
                                     ByVal PO_Values As List(Of Object)) As String
        Dim lstKey As New List(Of String)
        For Each key As typCol In PI_KeyCols
            lstKey.Add(key.ColNm.ToUpperInvariant)
        Next
        Dim sb As New System.Text.StringBuilder("UPDATE " & PI_Table & " SET ")
        For Each col As typCol In PI_Cols
            If lstKey.Contains(col.ColNm.ToUpperInvariant) Then Continue For
            sb.Append(col.ColNm).Append(" = @p").Append(PO_Values.Count).Append(", ")
            PO_Values.Add(FieldValue(PI_Struct, col.FieldNm))
        Next
        sb.Append("MNT_YMD = @p").Append(PO_Values.Count).Append(", ") : PO_Values.Add(YmdValue(PI_MntYmd))
        sb.Append("INPMAN = @p").Append(PO_Values.Count).Append(", ") : PO_Values.Add(If(PI_InpMan Is Nothing OrElse PI_InpMan = "", FK01.gstrInpMan, PI_InpMan))
        sb.Append("CNTER = CNTER + 1 ")
        sb.Append("WHERE KAISYA_CD = @p").Append(PO_Values.Count) : PO_Values.Add(FK01.gstrKaiCd)
        For Each key As typCol In PI_KeyCols
            sb.Append(" AND ").Append(key.ColNm).Append(" = @p").Append(PO_Values.Count)
            PO_Values.Add(FieldValue(PI_Struct, key.FieldNm))
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' 使用区分の条件（" AND 別名.SIYO_KBN = n "、All は条件なし ""）
    ''' </summary>
    Friend Function WhereSiyoKbn(ByVal PI_Alias As String, ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn) As String
        If PI_FindSiyoKbn = MstDef.defFindSiyoKbn.All Then Return ""
        Return " AND " & PI_Alias & ".SIYO_KBN = " & CInt(PI_FindSiyoKbn) & " "
    End Function

    ''' <summary>LIKE の特別な文字（[ % _）を括る</summary>
    Friend Function EscLike(ByVal PI_Value As String) As String
        Return PI_Value.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
    End Function

    ''' <summary>
    ''' 例外のメッセージ（内容・クラス・メソッド）。PI_Frame は例外を受けたメソッドの New StackTrace().GetFrame(0)。
    ''' </summary>
    Friend Function ExMessage(ByVal ex As Exception, ByVal PI_Frame As StackFrame) As String
        Return ExMessage(ex, PI_Frame.GetMethod.ReflectedType, PI_Frame.GetMethod.Name)
    End Function

    ''' <summary>
    ''' 例外のメッセージ（内容・クラス・メソッド）
    ''' </summary>
    ''' <param name="ex">例外</param>
    ''' <param name="PI_Class">例外を受けたクラス（基底クラスのメソッドでは、呼び出されたクラス）</param>
    ''' <param name="PI_MethodNm">例外を受けたメソッドの名前</param>
    Friend Function ExMessage(ByVal ex As Exception, ByVal PI_Class As Type, ByVal PI_MethodNm As String) As String
        Return ex.Message & vbCrLf & vbCrLf & PI_Class.ToString & vbCrLf & PI_MethodNm
    End Function

End Module
