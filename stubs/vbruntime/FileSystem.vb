' Stand-in for Microsoft.VisualBasic's FileOpen / FilePut / FileGet / FileClose in Binary mode.
' Mono's VB runtime writes every character of a string as one byte, so Japanese names come back
' as "?". This module sits in the program's own namespace, so the program's unqualified calls
' reach it first. It keeps the runtime's Binary layout: numbers little-endian (Boolean as 2
' bytes), strings in structures as a 2-byte byte count and the text in the Japanese ANSI code
' page (932), arrays as their elements only, so FileGet fills arrays already dimensioned.
Imports System.IO
Imports System.Reflection

Module FileSystem

    Private ReadOnly files As New Dictionary(Of Integer, FileStream)
    Private ReadOnly textEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

    Sub FileOpen(ByVal fileNumber As Integer, ByVal fileName As String, ByVal mode As OpenMode,
                 Optional ByVal access As OpenAccess = OpenAccess.Default)
        ' Like the runtime, writing does not shorten an existing file.
        If access = OpenAccess.Read Then
            files(fileNumber) = New FileStream(fileName, FileMode.Open, FileAccess.Read)
        Else
            files(fileNumber) = New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)
        End If
    End Sub

    Sub FileClose(ByVal fileNumber As Integer)
        If files.ContainsKey(fileNumber) Then
            files(fileNumber).Close()
            files.Remove(fileNumber)
        End If
    End Sub

    Sub FilePut(Of T)(ByVal fileNumber As Integer, ByVal value As T)
        Dim w As New BinaryWriter(files(fileNumber))
        putValue(w, value, GetType(T))
        w.Flush()
    End Sub

    Sub FileGet(Of T)(ByVal fileNumber As Integer, ByRef value As T)
        Dim r As New BinaryReader(files(fileNumber))
        value = CType(getValue(r, value, GetType(T)), T)
    End Sub

    Private Sub putValue(ByVal w As BinaryWriter, ByVal value As Object, ByVal t As Type)
        If t.IsArray Then
            If value IsNot Nothing Then
                For Each v As Object In CType(value, Array)
                    putValue(w, v, t.GetElementType())
                Next
            End If
        ElseIf t Is GetType(String) Then
            Dim b() As Byte = textEncoding.GetBytes(If(CStr(value), ""))
            w.Write(CShort(b.Length))
            w.Write(b)
        ElseIf t Is GetType(Integer) Then
            w.Write(CInt(value))
        ElseIf t Is GetType(Double) Then
            w.Write(CDbl(value))
        ElseIf t Is GetType(Boolean) Then
            w.Write(CShort(If(CBool(value), -1, 0)))
        ElseIf t Is GetType(Short) Then
            w.Write(CShort(value))
        Else
            For Each fld As FieldInfo In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                putValue(w, fld.GetValue(value), fld.FieldType)
            Next
        End If
    End Sub

    Private Function getValue(ByVal r As BinaryReader, ByVal value As Object, ByVal t As Type) As Object
        If t.IsArray Then
            If value IsNot Nothing Then
                Dim arr As Array = CType(value, Array)
                Dim idx(arr.Rank - 1) As Integer
                For n As Integer = 0 To arr.Length - 1
                    ' Row-major order, the order For Each gives when writing.
                    Dim rest As Integer = n
                    For d As Integer = arr.Rank - 1 To 0 Step -1
                        idx(d) = rest Mod arr.GetLength(d)
                        rest \= arr.GetLength(d)
                    Next
                    arr.SetValue(getValue(r, arr.GetValue(idx), t.GetElementType()), idx)
                Next
            End If
            Return value
        ElseIf t Is GetType(String) Then
            Return textEncoding.GetString(r.ReadBytes(r.ReadInt16()))
        ElseIf t Is GetType(Integer) Then
            Return r.ReadInt32()
        ElseIf t Is GetType(Double) Then
            Return r.ReadDouble()
        ElseIf t Is GetType(Boolean) Then
            Return r.ReadInt16() <> 0
        ElseIf t Is GetType(Short) Then
            Return r.ReadInt16()
        Else
            ' Typed as ValueType, so VB does not copy the box on each call and SetValue fills it.
            Dim box As ValueType = CType(If(value, Activator.CreateInstance(t)), ValueType)
            For Each fld As FieldInfo In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                fld.SetValue(box, getValue(r, fld.GetValue(box), fld.FieldType))
            Next
            Return box
        End If
    End Function

End Module
