' Pairs a display string with an array of attached values, so an entry can show its text while its
' values are read back by position.
Option Strict Off
Option Explicit On

Public Class ItemListData
    Private DisplayDataString As String
    ''' <summary>
    ''' Nothing checks the array's length, so reading a position the array lacks throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private DataObject() As Object
    Public Sub New(ByVal DisplayData As String, ByVal Data() As Object)
        DisplayDataString = DisplayData
        DataObject = Data
    End Sub

    Public ReadOnly Property DisplayData() As String
        Get
            DisplayData = DisplayDataString
        End Get
    End Property

    ''' <summary>
    ''' ListData1 to ListData10 each return one fixed zero-based element, ListData1 being element 0.
    ''' </summary>
    Public ReadOnly Property ListData1() As Object
        Get
            ListData1 = DataObject(0)
        End Get
    End Property

    Public ReadOnly Property ListData2() As Object
        Get
            ListData2 = DataObject(1)
        End Get
    End Property

    Public ReadOnly Property ListData3() As Object
        Get
            ListData3 = DataObject(2)
        End Get
    End Property

    Public ReadOnly Property ListData4() As Object
        Get
            ListData4 = DataObject(3)
        End Get
    End Property

    Public ReadOnly Property ListData5() As Object
        Get
            ListData5 = DataObject(4)
        End Get
    End Property

    Public ReadOnly Property ListData6() As Object
        Get
            ListData6 = DataObject(5)
        End Get
    End Property

    Public ReadOnly Property ListData7() As Object
        Get
            ListData7 = DataObject(6)
        End Get
    End Property

    Public ReadOnly Property ListData8() As Object
        Get
            ListData8 = DataObject(7)
        End Get
    End Property

    Public ReadOnly Property ListData9() As Object
        Get
            ListData9 = DataObject(8)
        End Get
    End Property

    Public ReadOnly Property ListData10() As Object
        Get
            ListData10 = DataObject(9)
        End Get
    End Property

    ''' <summary>
    ''' One-based access: ListData(1) returns the same element as ListData1, and a No of 0 or beyond
    ''' the array's length throws.
    ''' </summary>
    Public Function ListData(ByVal No As Integer) As Object
        ListData = DataObject(No - 1)
    End Function
End Class
