Option Strict Off
Option Explicit On

Imports System.Text

''' <summary>
''' レセ電算レコードを調べるための小さな関数（項目の取り出し、バイト数、年月の変換、審査支払機関名）。
''' </summary>
Module ch_ErrorCheckUtil

    ''' <summary>
    ''' レコードの n 番目（1 から数える）の項目。1 はレコード識別情報。項目がなければ ""。
    ''' 例：ch_YCsplit("RE,1,1112,50203", 4) は "50203"。
    ''' </summary>
    Public Function ch_YCsplit(ByVal record As String, ByVal n As Integer) As String
        Dim fields() As String = Split(record, ",")
        If n < 1 Or n > fields.Length Then
            Return ""
        End If
        Return fields(n - 1)
    End Function

    ''' <summary>
    ''' Shift_JIS でのバイト数。すべて全角なら zenkaku を 1 に、半角文字が混ざっていれば 0 にする。
    ''' </summary>
    Public Function ch_YClen(ByVal s As String, ByRef zenkaku As Integer) As Integer
        Dim sjis As Encoding = Encoding.GetEncoding(932)
        Dim length As Integer = sjis.GetByteCount(s)
        If length = 2 * s.Length Then
            zenkaku = 1
        Else
            zenkaku = 0
        End If
        Return length
    End Function

    ''' <summary>n 番目（0 から数える）のコンマの位置（CsvWriter.CommaInstr と同じ）。</summary>
    Public Function ch_CommaInstr(ByVal n As Integer, ByVal record As String) As Integer
        Return CsvWriter.CommaInstr(n, record)
    End Function

    ''' <summary>
    ''' 和暦の年月 gyymm（元号 1 明治 2 大正 3 昭和 4 平成 5 令和）を西暦の yyyymm にする。
    ''' 例：令和2年3月 "50203" は "202003"。元号が分からなければ ""。
    ''' </summary>
    Public Function GetSeirekiStr(ByVal gyymm As String) As String
        Dim offset As Integer
        Select Case Left(gyymm, 1)
            Case "1" : offset = 1867
            Case "2" : offset = 1911
            Case "3" : offset = 1925
            Case "4" : offset = 1988
            Case "5" : offset = 2018
            Case Else
                Return ""
        End Select
        Return CStr(Val(Mid(gyymm, 2, 2)) + offset) & Mid(gyymm, 4, 2)
    End Function

    ''' <summary>IR レコードの審査支払機関（1 支払基金、2 国保連合会）の名前。ほかは ""。</summary>
    Public Function GetKikanStrForErcheck(ByVal kikan As String) As String
        Select Case kikan
            Case "1"
                Return "支払基金"
            Case "2"
                Return "国保連合会"
            Case Else
                Return ""
        End Select
    End Function
End Module
