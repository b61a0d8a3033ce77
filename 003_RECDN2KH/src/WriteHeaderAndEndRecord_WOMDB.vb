''' <summary>
''' Writes two CSV lines through CsvWriter.WriteToCsv: a title line from the IR or YK row of
''' ImportFromDB_WOMDB.dtKhms that shares its keys with the view's first row, and a GO line
''' totalling record counts and points over a view. Both set WriteHeaderAndEndRecord.rcdstr before
''' writing. On IOException they show a message and return the exception; otherwise they return
''' Nothing.
''' </summary>
Module WriteHeaderAndEndRecord_WOMDB
    ''' <summary>
    ''' Returns Nothing, and writes nothing, when dv is empty or no IR or YK row matches.
    ''' </summary>
    Public Function WriteIR_YK_WOMDB(ByVal dv As DataView, ByVal MsDBName As String)
        '２行目造る
        Dim strFilter As String
        Dim dv2 As DataView
        If dv.Count <> 0 Then
            Dim drv As DataRowView = dv.Item(0)
            strFilter = "SEMONTH = '" & drv("semonth") & "'" & _
                                        " AND SIMONTH = '" & drv("SIMONTH") & "'" & _
                                        " AND KIKAN = '" & drv("kikan") & "'" & _
                                        " AND PAPERID = '" & drv("paperid") & "'" & _
                                        " AND (RECORD = 'IR' OR RECORD = 'YK')"
            ' Sorting by KANJA makes Item(0) the matching row with the lowest KANJA value.
            dv2 = New DataView(ImportFromDB_WOMDB.dtKhms, strFilter, "KANJA", DataViewRowState.CurrentRows)
        End If
        Dim data(5) As String
        If Not dv2 Is Nothing AndAlso dv2.Count > 0 Then

            '   ２行目造る：表題データ
            data(0) = Trim(dv2.Item(0).Item("data0"))
            data(1) = Trim(dv2.Item(0).Item("Data1"))
            data(2) = Trim(dv2.Item(0).Item("Data2"))
            data(3) = Trim(dv2.Item(0).Item("Data3"))

            ' Fields are trimmed and joined with no separator, unlike the comma-separated GO line.
            Dim CrlfOut As String = data(0) + data(1) + data(2) + data(3)

            ' These shared fields are set before the write, so any code that reads them sees this
            ' line's record type and KANJA.
            WriteHeaderAndEndRecord.rcdstr = dv2.Item(0).Item("record")
            WriteHeaderAndEndRecord.numstr = dv2.Item(0).Item("kanja")

            Try
                CsvWriter.WriteToCsv(CrlfOut)
            Catch ex As IO.IOException
                MessageBox.Show(ex.Message + "処理を中断します")
                Return ex
            End Try
        End If
    End Function

    Public Function WriteGO_WOMDB(ByVal dv As DataView)
        'GOデータの作成
        Dim data(5) As String
        Dim GONumOfRec As Integer = 0    'GOのレコード数
        Dim GOSumOfTen As Integer = 0    'GOのデータ数合計
        data(0) = "GO"    'データ区分
        If dv.Count <> 0 Then
            For i As Integer = 0 To dv.Count - 1
                Dim drv As DataRowView = dv.Item(i)
                ' The count rises by one for HO or RO, and by one each for KO1, KO2 and KO3; a row
                ' with ROHDL and ko1hdl set adds 2.
                If drv.Item("hohdl") Or drv.Item("ROHDL") Then
                    GONumOfRec = GONumOfRec + 1
                End If
                If drv.Item("ko1hdl") Then
                    GONumOfRec = GONumOfRec + 1
                End If
                If drv.Item("ko2hdl") Then
                    GONumOfRec = GONumOfRec + 1
                End If
                If drv.Item("KO3HDL") Then
                    GONumOfRec = GONumOfRec + 1
                End If

                ' Each row adds at most one point value, in the priority RO, then HO, then KO3 if
                ' KO1 is also set, else KO1. KO2 points are never added, and KO3 without KO1 adds
                ' nothing.
                If drv.Item("ROHDL") Then
                    GOSumOfTen = GOSumOfTen + drv.Item("ROTEN")
                    Continue For
                End If

                If drv.Item("hohdl") Then
                    GOSumOfTen = GOSumOfTen + drv.Item("HOTEN")
                    Continue For
                End If

                If drv.Item("ko1hdl") Then
                    If drv.Item("KO3HDL") Then
                        GOSumOfTen = GOSumOfTen + drv.Item("KO3TEN")
                        Continue For
                    Else
                        GOSumOfTen = GOSumOfTen + drv.Item("KO1TEN")
                        Continue For
                    End If
                End If

            Next
        End If
        data(1) = GONumOfRec
        data(2) = GOSumOfTen
        data(3) = 99    'エラーデータ数(一律99)

        ' With 3 records and 250 points, the line is GO,3,250,99.
        Dim CrlfOut As String = data(0) + "," + data(1) + "," + data(2) + "," + data(3)
        '（２）GOをファイルに書き込み
        WriteHeaderAndEndRecord.rcdstr = "GO"
        Try
            CsvWriter.WriteToCsv(CrlfOut)
        Catch ex As IO.IOException
            MessageBox.Show(ex.Message + "処理を中断します")
            Return ex
        End Try

    End Function
End Module
