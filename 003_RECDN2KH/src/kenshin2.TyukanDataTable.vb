' Holds the shared DataTable that the multi-month import fills and merges.
Option Strict Off

Public Module kenshin2
    Public tyukanDataTable As System.Data.DataTable

End Module
