Option Strict Off
Option Explicit On

''' <summary>
''' 汎用テーブル（pantb32.CPantbCtrl）のインスタンスを作る・共有する。
''' </summary>
Public Class PantbWrapper
    ''' <summary>
    ''' This field holds one instance shared across the process. It is Nothing until the first
    ''' GetGlobalPantb and again after ReleaseGlobalPantb.
    ''' </summary>
    Private Shared globalPantb As Object

    ''' <summary>新しい汎用テーブル。</summary>
    Public Shared Function CreatePantb() As Object
        ' CreateObject binds late to the COM class by its ProgID and throws if that class cannot
        ' be created.
        Return CreateObject("pantb32.CPantbCtrl")
    End Function

    ''' <summary>
    ''' 処理全体で共有する汎用テーブル。初めて使うときに作る。作れなければ Nothing（呼び出し元が調べる）。
    ''' </summary>
    Public Shared Function GetGlobalPantb() As Object
        If globalPantb Is Nothing Then
            Try
                globalPantb = CreatePantb()
            Catch ex As Exception
                ' A failed creation leaves the field as Nothing, so the next call tries again.
                globalPantb = Nothing
            End Try
        End If
        Return globalPantb
    End Function

    ''' <summary>共有の汎用テーブルを手放す。次の GetGlobalPantb で作り直す。</summary>
    Public Shared Sub ReleaseGlobalPantb()
        ' This only drops the reference and calls no closedb, so callers close any table they
        ' opened.
        globalPantb = Nothing
    End Sub

    ''' <summary>GetFields の文字列からフィールドの値を取り出す。</summary>
    Public Shared Function GetFieldValue(ByVal name As String, ByVal fields As String) As String
        Return PantbObject.GetFieldValue(name, fields)
    End Function
End Class
