' Collects the distinct department codes found in header rows, with one overload reading a
' DataTable and another reading a DAO Recordset. Both return a VB Collection holding each code
' once, in the order it first appears. The module also holds shared flags and objects for other
' code, and declares native routines.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports RECDNCHECKLib

Partial Module WriteDetailRecord

    Public furigana As String

    '西暦
    Private Const HEISEI_START As Integer = 1988

    '返戻区分(7:返戻)
    Public UseHenrei As Integer

    Private Declare Sub fromKIGEN Lib "drsutil.dll" (ByVal kigen As Integer, ByRef year As Integer, ByRef month As Integer, ByRef day As Integer)
    Private Declare Function PA_GetSamePaperID Lib "SBFutan.dll" Alias "SBF_PA_GetSamePaperID" (ByVal paperid As Integer) As Integer

    'by 基金
    Public bymaste_obj As Object
    '期限処理
    Public fBY_KIGEN As Boolean
    '本家資料への変換テーブル
    Private honkazTbl As Dictionary(Of Integer, Integer)
    '********金額過誤対応***********
    '国保の分類番号リスト
    Private kokuhoPaperList() As Integer = New Integer() {1, 2, 7, 8, 17, 18, 23, 24, 25, 26, 37, 38, 39, 40, 41, 42, 43, 44, 49, 50, 51, 52}
    '社保の分類番号リスト
    Private shahoPaperList() As Integer = New Integer() {3, 4, 5, 6, 9, 10, 15, 16, 19, 20, 21, 22}


    '診療科名の配列を作る
    Public Function MakeShinryoukaArray(ByRef dt_hdr As System.Data.DataTable) As Microsoft.VisualBasic.Collection

        Dim col As New Collection
        Dim drHdr As System.Data.DataRow
        Dim v As Object
        Dim inArray As Boolean
        Dim i As Integer

        '各レコードの診療科コードを調べる
        For i = 0 To dt_hdr.Rows.Count - 1
            drHdr = dt_hdr.Rows(i)
            inArray = False
            ' Each row's code is checked against every code kept so far, so rows with codes A, B,
            ' A give a collection of A then B.
            For Each v In col
                If v = drHdr("shinryoCode") Then
                    inArray = True
                End If
            Next
            If inArray = False Then
                col.Add(drHdr("shinryoCode"))
            End If
        Next

        ' A table with no rows gives an empty collection.
        Return col

    End Function

    '診療科名の配列を作る
    Public Function MakeShinryoukaArray(ByRef rs_hdr As DAO.Recordset) As Microsoft.VisualBasic.Collection

        Dim col As New Collection
        Dim v As Object

        ' Rewinding first makes the scan cover every record whatever the current position. DAO
        ' needs at least one record here, and the recordset is left at EOF afterward.
        rs_hdr.MoveFirst()
        '各レコードの診療科コードを調べる
        Do Until rs_hdr.EOF
            Dim inArray As Boolean = False
            For Each v In col
                If v = rs_hdr.Fields("shinryoCode").Value Then
                    inArray = True
                End If
            Next
            If inArray = False Then
                col.Add(rs_hdr.Fields("shinryoCode").Value)
            End If
            ' Without this step the EOF test never becomes true and the loop does not end.
            rs_hdr.MoveNext()
        Loop

        Return col

    End Function

End Module
