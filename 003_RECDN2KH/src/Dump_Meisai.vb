''' <summary>
''' Holds the selection criteria for detail-statement dumps and the logic that applies them, in two
''' parallel sets: mc for the social insurance (社保) side and mc_k for the national health insurance
''' (国保) side. SetMeisVar and SetMeisVar_k copy screen values into these shared module fields, so
''' they must run before the check functions or the title builder read them.
''' CheckDumpRecordForMeisai and CheckDumpRecordForMeisai_k then test one record at a time,
''' returning 1 for a match and 0 otherwise, mostly by reading single characters of the paper ID.
''' GetRepTitleStrFromFormControls turns the same criteria, plus combo box texts from the open
''' export form, into a bracketed report title that it also keeps in MeisTitle.
''' </summary>
Module Dump_Meisai
    ''' <summary>
    ''' Shared social-insurance criteria, filled by SetMeisVar and read by CheckDumpRecordForMeisai
    ''' and the title builder; values persist between calls until the next SetMeisVar.
    ''' </summary>
    Public mc As Meis_Criteria
    ''' <summary>
    ''' Shared national-insurance criteria, filled by SetMeisVar_k and read by
    ''' CheckDumpRecordForMeisai_k and the title builder.
    ''' </summary>
    Public mc_k As Meis_Criteria_k
    Public Const DataSourceQryforMeisai As String = "QryForDumpRpt_meisai" '20041203 明細用クエリ名を定数宣言として定義

    Public G_Rep_KouhiAri As Integer
    Public G_Rep_KouhiNasi As Integer

    ''' <summary>
    ''' External routine given a page argument and the last six characters of an insurer number; the
    ''' national-insurance check only compares its result with 999 to pick the inside or outside
    ''' area case.
    ''' </summary>
    Public Declare Function SM_GetMatomeNo Lib "RECEPT32.DLL" Alias "SM_GetMatomeNo" (ByVal page As Integer, ByVal hokenno As String) As Integer

    ''' <summary>
    ''' Nonzero values make GetRepTitleStrFromFormControls return an empty title, either when both
    ''' are nonzero or when the set one does not match the destination code.
    ''' </summary>
    Public G_OpenForm_Kokuho As Integer
    Public G_OpenForm_Shaho As Integer

    ''' <summary>
    ''' Last built title; cleared at the start of each title build, so an early exit leaves it
    ''' empty.
    ''' </summary>
    Public MeisTitle As String = ""

    ''' <summary>
    ''' The checks treat each chb_ field as a switch tested for nonzero, applying its paired cmb_ or
    ''' flag value only when set; gaizainyuflag and ihoroukouflag are compared or branched on even
    ''' when no switch is set.
    ''' </summary>
    Structure Meis_Criteria '20041203 明細の選択条件。共通変数
        Public gaizainyuflag As Integer
        Public chb_ihoroukou As Integer
        Public ihoroukouflag As Integer
        Public chb_ihorou_kubun As Integer
        Public cmb_ihorou_kubun As Integer
        Public chb_tanhei As Integer
        Public tanheiflag As Integer
        Public chb_iho_hobetu As Integer
        Public cmb_iho_hobetu As Integer
        Public chb_kouhi_kubun As Integer
        Public cmb_kouhi_kubun As Integer
        Public chb_kouhi_hobetu As Integer
        ''' <summary>
        ''' cmb_kouhi_hobetu1 and 2 come from one text value split by SetMeisVar; the second stays 0
        ''' when only one number was given.
        ''' </summary>
        Public cmb_kouhi_hobetu1 As Integer
        Public cmb_kouhi_hobetu2 As Integer
    End Structure

    ''' <summary>
    ''' Unlike Meis_Criteria, the in/out-patient value has its own switch chb_gaizainyu, and a
    ''' single public expense number is matched against either of a record's two numbers.
    ''' </summary>
    Structure Meis_Criteria_k '20041203 国保の明細選択条件。メンバ形式とした
        Public hokenshaflag As Integer
        ''' <summary>
        ''' Compared as text with the last six characters of a record's insurer number when
        ''' hokenshaflag is 3; SetMeisVar_k stores "0" here for null or empty input.
        ''' </summary>
        Public hokennum As String
        Public ihoroukouflag As Integer
        Public chb_ihorou_kubun As Integer
        Public cmb_ihorou_kubun As Integer
        Public chb_tanhei As Integer
        Public tanheiflag As Integer
        Public chb_kouhi_hobetu As Integer
        Public cmb_kouhi_hobetu As Integer
        Public chb_gaizainyu As Integer
        Public gaizainyuflag As Integer
    End Structure

    ''' <summary>
    ''' Tests one social-insurance record against mc. Each stage resets flag to 0 and exits with the
    ''' preset result 0 when it is switched on and flag stays 0, so the final 1 is reached only when
    ''' every active stage passes.
    ''' </summary>
    Public Function CheckDumpRecordForMeisai(ByVal gaizainyuflag As Integer, _
                                             ByVal paperid As String, _
                                             ByVal hohoubetu As Object, _
                                             ByVal rohoubetu As Object, _
                                             ByVal kohoubetu1 As Object, _
                                             ByVal kohoubetu2 As Object, _
                                             ByVal jiyu As Object) As Integer '20041203 社保の選択条件に一致するかチェック
        CheckDumpRecordForMeisai = 0

        '外来入院区分
        If mc.gaizainyuflag <> gaizainyuflag Then Exit Function

        Dim flag As Integer
        Dim ipptype As String
        Dim kbncode As String
        Dim totalnumber As String '総枚数（明細書）をチェック

        ' paperid is read by position (character 2, character 3 and the last character) and each
        ' is converted with Val; a missing character gives an empty string, which Val turns into
        ' 0.
        ipptype = Mid(paperid, 2, 1)    'IPP区分
        kbncode = Mid(paperid, 3, 1)    '請求区分
        totalnumber = Right(paperid, 1) '総枚数（明細書）

        '医保、国保、老人、後期
        flag = 0    '20041203 合致フラグ初期化
        If mc.chb_ihoroukou Then
            ' Matches when the second character equals ihoroukouflag, or, with flag 2, when it is
            ' 1 or 3 and the third character is above 1. Example: a paper ID whose 2nd and 3rd
            ' characters are 1 and 2 passes with flag 2 through the second branch.
            If mc.ihoroukouflag = CDbl(Val(ipptype)) Then
                '医保か国保か後期
                flag = 1
            ElseIf mc.ihoroukouflag = 2 And ((CDbl(Val(ipptype)) = 1 Or CDbl(Val(ipptype)) = 3) And CDbl(Val(kbncode)) > 1) Then
                '公費：本則以外、主従の従
                flag = 1
            End If
            If flag <> 1 Then Exit Function
        End If

        ' Only flags 1 and 3 reach the insurance checks below; flag 2 goes to the public expense
        ' block, and any other value skips both, so such records pass once the earlier stages do.
        If mc.ihoroukouflag = 1 Or mc.ihoroukouflag = 3 Then '20041203 医保・老人：公費は別途

            Dim isIsal As Integer

            '医保の場合、様式１(１号，３号)の付加給付を見る
            '20041203 求めた条件により、様式１の1号～3号を判定。エラーの場合は抜ける
            flag = 0
            If mc.chb_ihorou_kubun Then
                ' Each selection accepts two last-character values, e.g. selection 2 accepts a
                ' paper ID ending in 9 or 0; a selection outside 1 to 5 leaves flag 0 and rejects
                ' every record.
                Select Case mc.cmb_ihorou_kubun
                    Case 1  '同一県内自己負担額
                        If totalnumber = "7" Or totalnumber = "8" Then flag = 1
                    Case 2  '高額療養費
                        If totalnumber = "9" Or totalnumber = "0" Then flag = 1
                    Case 3  '家族合算
                        If totalnumber = "1" Or totalnumber = "2" Then flag = 1
                    Case 4  '食事療養
                        If totalnumber = "5" Or totalnumber = "6" Then flag = 1
                    Case 5  '生活療養
                        If totalnumber = "3" Or totalnumber = "4" Then flag = 1
                End Select
                If flag <> 1 Then Exit Function
            End If

            '単独公費併用
            If mc.chb_tanhei Then
                '単独
                If mc.tanheiflag And CDbl(Val(kbncode)) = 1 Then
                    Exit Function   '公費併用のみ
                ElseIf (mc.tanheiflag = 0 And CDbl(Val(kbncode)) > 1) Then
                    Exit Function   '単独のみ
                End If
            End If

            ' isIsal splits codes 02 and 31 to 34 below: 0 when jiyu is null or empty, 1
            ' otherwise.
            If Not IsDBNull(jiyu) Then
                If jiyu = "" Then
                    isIsal = 0    '事由が設定されていない（通常レセ）
                Else
                    isIsal = 1    '事由が設定されている（続紙レセ）
                End If
            Else
                isIsal = 0        '事由がNull（通常レセ．要するに前の２つの条件式が不成立）
            End If

            '20041203　保険の部分でなく、opencheckの時判定を入れる／続紙レセ入院・通常レセ入院
            '併用なしの保険 10を追加
            flag = 0
            If mc.chb_iho_hobetu Then
                ' Selections 3/4 and 9/10 take the same codes as 2 and 11 but also require isIsal
                ' 0 or 1 respectively, while 2 and 11 accept both.
                If mc.cmb_iho_hobetu = 1 And hohoubetu = "01" Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 2 And hohoubetu = "02" Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 3 And hohoubetu = "02" And isIsal = 0 Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 4 And hohoubetu = "02" And isIsal Then
                    '区分別合算（特定給付対象外）
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 5 And hohoubetu = "03" Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 6 And hohoubetu = "04" Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 7 And hohoubetu = "06" Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 8 And hohoubetu = "07" Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 9 And _
                       (hohoubetu = "31" Or hohoubetu = "32" Or hohoubetu = "33" Or hohoubetu = "34") And isIsal = 0 Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 10 And _
                       (hohoubetu = "31" Or hohoubetu = "32" Or hohoubetu = "33" Or hohoubetu = "34") And isIsal Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 11 And _
                       (hohoubetu = "31" Or hohoubetu = "32" Or hohoubetu = "33" Or hohoubetu = "34") Then
                    flag = 1
                ElseIf mc.cmb_iho_hobetu = 12 And _
                       (hohoubetu = "63" Or hohoubetu = "72" Or hohoubetu = "73" Or hohoubetu = "74" Or hohoubetu = "75") Then
                    flag = 1
                End If
                If flag <> 1 Then Exit Function
            End If
        End If

        If mc.ihoroukouflag = 2 Then '公費

            '公費の場合、請求区分で公費を見る
            flag = 0
            ' Selection 1 needs a second character of 1 or 3 with the third above 1; selection 2
            ' needs 2 with the third above 1; selection 3 needs 2 with the third equal to 1.
            If mc.chb_kouhi_kubun Then                                      'チェックボックスの指定がある
                If mc.cmb_kouhi_kubun = 1 And (Val(ipptype) = 1 Or Val(ipptype) = 3) And Val(kbncode) > 1 Then
                    flag = 1
                ElseIf mc.cmb_kouhi_kubun = 2 And Val(ipptype) = 2 And Val(kbncode) > 1 Then
                    flag = 1
                ElseIf mc.cmb_kouhi_kubun = 3 And Val(ipptype) = 2 And Val(kbncode) = 1 Then
                    flag = 1
                End If
                If flag <> 1 Then Exit Function
            End If

            '公費の場合、保険番号で公費を見る
            flag = 0
            ' A null second number becomes "0" so Val gives 0 and can equal an unset
            ' cmb_kouhi_hobetu2.
            If IsDBNull(kohoubetu2) Then kohoubetu2 = "0"
            If mc.chb_kouhi_hobetu Then
                ' With kouhi_kubun 1, either record number may equal hobetu1, which must be
                ' nonzero, and hobetu2 must be 0; otherwise both numbers must match in order.
                ' Example: criteria 12 with no second number and a record 12/null pass the second
                ' branch as 12=12 and 0=0.
                If mc.cmb_kouhi_kubun = 1 Then                                          '併用の場合
                    If ((Val(kohoubetu1) = mc.cmb_kouhi_hobetu1 Or (Val(kohoubetu2) = mc.cmb_kouhi_hobetu1)) And mc.cmb_kouhi_hobetu1 And mc.cmb_kouhi_hobetu2 = 0) Then
                        flag = 1
                    End If
                Else
                    If Val(kohoubetu1) = mc.cmb_kouhi_hobetu1 And Val(kohoubetu2) = mc.cmb_kouhi_hobetu2 Then
                        flag = 1
                    End If
                End If
                If flag <> 1 Then Exit Function
            End If

        End If

        ' Reached only when every switched-on stage passed.
        CheckDumpRecordForMeisai = 1

    End Function

    ''' <summary>
    ''' Copies thirteen screen values, in parameter order, into mc and always returns 1. var5, var9,
    ''' var11 and var13 may be DBNull or empty, which become 0; otherwise Val keeps their leading
    ''' number.
    ''' </summary>
    Public Function SetMeisVar(ByVal var1 As Integer, _
                               ByVal var2 As Integer, _
                               ByVal var3 As Integer, _
                               ByVal var4 As Integer, _
                               ByVal var5 As Object, _
                               ByVal var6 As Integer, _
                               ByVal var7 As Integer, _
                               ByVal var8 As Integer, _
                               ByVal var9 As Object, _
                               ByVal var10 As Integer, _
                               ByVal var11 As Object, _
                               ByVal var12 As Integer, _
                               ByVal var13 As Object) As Integer '20041203 明細空のメンバに社保のデータをセット

        Dim i As Integer
        Dim numlen As Integer

        If IsDBNull(var5) OrElse var5 = "" Then    '20041203 Null名チェック
            var5 = 0
        Else
            var5 = Val(var5)
        End If

        If IsDBNull(var9) OrElse var9 = "" Then    '20041203 Null名チェック
            var9 = 0
        Else
            var9 = Val(var9)
        End If

        If IsDBNull(var11) OrElse var11 = "" Then    '20041203 Null名チェック
            var11 = 0
        Else
            var11 = Val(var11)
        End If

        Dim orgno As Object
        Dim hokenno As Object = Nothing
        ' var13 may hold two numbers joined by one character: the first goes to hobetu1 and the
        ' part after that character to hobetu2. Example: "10-21" gives Val 10, numlen 2 and length
        ' 5, so Right takes 2 characters and hokenno is 21.
        If IsDBNull(var13) OrElse var13 = "" Then    '20041203 Null名チェック
            var13 = 0
        Else
            orgno = var13
            var13 = Val(var13)
            numlen = Len(CStr(var13))
            i = Len(orgno)
            ' With only one number, i equals numlen, hokenno stays Nothing and hobetu2 receives 0.
            If i - numlen > 0 Then
                hokenno = Val(Right$(orgno, i - numlen - 1))
            End If
        End If

        mc.gaizainyuflag = var1
        mc.chb_ihoroukou = var2
        mc.ihoroukouflag = var3
        mc.chb_ihorou_kubun = var4
        mc.cmb_ihorou_kubun = var5
        mc.chb_tanhei = var6
        mc.tanheiflag = var7
        mc.chb_iho_hobetu = var8
        mc.cmb_iho_hobetu = var9
        mc.chb_kouhi_kubun = var10
        mc.cmb_kouhi_kubun = var11
        mc.chb_kouhi_hobetu = var12
        mc.cmb_kouhi_hobetu1 = var13
        mc.cmb_kouhi_hobetu2 = hokenno

        Return (1)

    End Function

    ''' <summary>
    ''' Builds the report title from mc or mc_k, joining labels with "･", and returns it in brackets
    ''' while also storing it in MeisTitle; e.g. inpatient, 医保 and 単独 on the social side give
    ''' "(社保･入院･医保･単独)".
    ''' </summary>
    Public Function GetRepTitleStrFromFormControls() As String

        Dim tstr As String
        Dim workstr As String
        Dim retstr As String
        Dim cForm_shaho As FDdump_Exp_Shaho
        Dim cForm_kokuho As FDdump_Exp_Kokuho
        Dim frm As Object

        retstr = ""
        GetRepTitleStrFromFormControls = retstr
        MeisTitle = ""

        ' Early exits return "" with MeisTitle already cleared.
        If G_OpenForm_Shaho And G_OpenForm_Kokuho Then Exit Function

        ' The destination code picks the branch: "1" uses the social-insurance form and mc, "2"
        ' the national-insurance form and mc_k; any other value leaves retstr empty and the result
        ' is "()".
        tstr = DumpFDMain.GetTeisyutusaki()

        If G_OpenForm_Shaho And tstr = 2 Then Exit Function
        If G_OpenForm_Kokuho And tstr = 1 Then Exit Function

        If tstr = "1" Then

            ' The last FDdump_Exp_Shaho instance found in FormObjects supplies the combo box texts
            ' used below.
            For Each frm In CommonAccessClass.FormObjects
                If TypeOf frm Is FDdump_Exp_Shaho Then
                    cForm_shaho = CType(frm, FDdump_Exp_Shaho)
                End If
            Next

            retstr = "社保"
            '外来---------------------------------------------------------------------
            If mc.gaizainyuflag = 0 Then
                retstr &= "･外来"
            ElseIf mc.gaizainyuflag = 1 Then
                retstr &= "･在宅"
            ElseIf mc.gaizainyuflag = 2 Then
                retstr &= "･入院"
            End If
            '-------------------------------------------------------------------------

            If mc.chb_ihoroukou Then
                '医保---------------------------------------------------------------------
                If mc.ihoroukouflag = 1 Or mc.ihoroukouflag = 3 Then
                    If mc.ihoroukouflag = 1 Then
                        retstr &= "･医保"
                    ElseIf mc.ihoroukouflag = 3 Then
                        retstr &= "･老人"
                    End If

                    If mc.chb_ihorou_kubun AndAlso mc.cmb_ihorou_kubun Then
                        workstr = cForm_shaho.combobox_ihorou_kubun.SelectedValue
                        ' Combo texts lose a fixed prefix before being appended: two characters
                        ' here and for kouhi_kubun, three for iho_hobetu, none for kouhi_hobetu. A
                        ' 6-character value keeps its last 4 characters here.
                        retstr &= "･" & Right$(workstr, Len(workstr) - 2)
                    End If

                    If mc.chb_tanhei Then
                        If mc.tanheiflag = 0 Then
                            retstr &= "･単独"
                        ElseIf mc.tanheiflag = 1 Then
                            retstr &= "･公費併用"
                        End If
                    End If

                    If mc.chb_iho_hobetu AndAlso mc.cmb_iho_hobetu Then
                        workstr = cForm_shaho.combobox_iho_hobetu.SelectedValue
                        retstr &= "･" & Right$(workstr, Len(workstr) - 3)
                    End If
                End If
                '-------------------------------------------------------------------------

                '公費---------------------------------------------------------------------
                If mc.ihoroukouflag = 2 Then
                    retstr &= "･公費"

                    If mc.chb_kouhi_kubun AndAlso mc.cmb_kouhi_kubun Then
                        workstr = cForm_shaho.combobox_kouhi_kubun.SelectedValue
                        retstr &= "･" & Right$(workstr, Len(workstr) - 2)
                    End If

                    If mc.chb_kouhi_hobetu AndAlso mc.cmb_kouhi_hobetu1 Then
                        workstr = cForm_shaho.combobox_kouhi_hobetu.SelectedValue
                        retstr &= "･" & workstr
                    End If
                End If
                '-------------------------------------------------------------------------
            End If
        ElseIf tstr = "2" Then

            For Each frm In CommonAccessClass.FormObjects
                If TypeOf frm Is FDdump_Exp_Kokuho Then
                    cForm_kokuho = CType(frm, FDdump_Exp_Kokuho)
                End If
            Next

            retstr = "国保"
            ' hokenshaflag 3 appends the stored insurer number itself rather than a combo text.
            If mc_k.hokenshaflag = 1 Then
                retstr &= "･都道府県内"
            ElseIf mc_k.hokenshaflag = 2 Then
                retstr &= "･都道府県外"
            ElseIf mc_k.hokenshaflag = 3 Then
                retstr &= "･保険者番号" & CStr(mc_k.hokennum)
            End If

            If mc_k.ihoroukouflag = 1 Then
                retstr &= "･国保"
            ElseIf mc_k.ihoroukouflag = 3 Then
                retstr &= "･老人"
            ElseIf mc_k.ihoroukouflag = 4 Then
                retstr &= "･退職"
            ElseIf mc_k.ihoroukouflag = 5 Then
                retstr &= "･老人以外"
            End If

            If mc_k.ihoroukouflag = 1 Or mc_k.ihoroukouflag = 3 Or mc_k.ihoroukouflag = 4 Then
                If mc_k.chb_ihorou_kubun AndAlso mc_k.cmb_ihorou_kubun Then
                    workstr = cForm_kokuho.combobox_ihorou_kubun.SelectedValue
                    retstr &= "･" & Right$(workstr, Len(workstr) - 2)
                End If

                If mc_k.chb_tanhei Then
                    If mc_k.tanheiflag = 0 Then
                        retstr &= "･単独"
                    ElseIf mc_k.tanheiflag = 1 Then
                        retstr &= "･公費併用"
                    End If
                End If
            End If

            If mc_k.ihoroukouflag = 2 Then
                retstr &= "･公費"
                If mc_k.chb_kouhi_hobetu AndAlso mc_k.cmb_kouhi_hobetu Then
                    workstr = cForm_kokuho.combobox_kouhi_hobetu.SelectedValue
                    ' Str prefixes non-negative numbers with a space, so selection 12 appears as
                    ' "･ 12".
                    retstr &= "･" & Str(mc_k.cmb_kouhi_hobetu)
                End If
            End If

            ' The in/out-patient label appears only when its switch is on, whereas the
            ' social-insurance branch adds it for values 0 to 2 without a switch.
            If mc_k.chb_gaizainyu Then
                If mc_k.gaizainyuflag = 0 Then
                    retstr &= "･外来"
                ElseIf mc_k.gaizainyuflag = 1 Then
                    retstr &= "･在宅"
                ElseIf mc_k.gaizainyuflag = 2 Then
                    retstr &= "･入院"
                End If
            End If
        End If

        GetRepTitleStrFromFormControls = "(" & retstr & ")"
        MeisTitle = "(" & retstr & ")"

    End Function

    ''' <summary>
    ''' Copies eleven screen values into mc_k and always returns 1; var2 becomes the text "0" when
    ''' null or empty, while var5 and var9 become 0 then and their Val value otherwise.
    ''' </summary>
    Public Function SetMeisVar_k(ByVal var1 As Integer, _
                                  ByVal var2 As Object, _
                                  ByVal var3 As Integer, _
                                  ByVal var4 As Integer, _
                                  ByVal var5 As Object, _
                                  ByVal var6 As Integer, _
                                  ByVal var7 As Integer, _
                                  ByVal var8 As Integer, _
                                  ByVal var9 As Object, _
                                  ByVal var10 As Integer, _
                                  ByVal var11 As Integer) As Integer '20041203 明細用

        If IsDBNull(var2) OrElse var2 = "" Then
            var2 = "0"
        End If

        If IsDBNull(var5) OrElse var5 = "" Then    '20041203 Null名チェック
            var5 = 0
        Else
            var5 = Val(var5)
        End If

        If IsDBNull(var9) OrElse var9 = "" Then    '20041203 Null名チェック
            var9 = 0
        Else
            var9 = Val(var9)
        End If

        mc_k.hokenshaflag = var1
        mc_k.hokennum = var2
        mc_k.ihoroukouflag = var3
        mc_k.chb_ihorou_kubun = var4
        mc_k.cmb_ihorou_kubun = var5
        mc_k.chb_tanhei = var6
        mc_k.tanheiflag = var7
        mc_k.chb_kouhi_hobetu = var8
        mc_k.cmb_kouhi_hobetu = var9
        mc_k.chb_gaizainyu = var10      '外来入院区分
        mc_k.gaizainyuflag = var11      '外来入院区分

        Return (1)

    End Function

    ''' <summary>
    ''' Tests one national-insurance record against mc_k in three gates: insurer area, insurance
    ''' kind from paperid, then in/out-patient together with the kind-specific checks; it returns 0
    ''' at the first failing gate and 1 only after all pass.
    ''' </summary>
    Public Function CheckDumpRecordForMeisai_k(ByVal gaizainyuflag As Integer, _
                                               ByVal kennum As String, _
                                               ByVal paperid As String, _
                                               ByVal hohoubetu As Object, _
                                               ByVal hokennumstr As String, _
                                               ByVal rohoubetu As Object, _
                                               ByVal kohoubetu1 As Object, _
                                               ByVal kohoubetu2 As Object) As Integer '20041203 国保の明細条件に一致するか判定

        Dim ipptype As String
        Dim kbncode As String
        Dim totalnumber As String

        Dim flag As Integer
        Dim hnum As String

        CheckDumpRecordForMeisai_k = 0

        ' Characters 3 and 4 of the record's insurer number are compared with kennum. Example:
        ' "12345678" gives "34", and Right$ of 6 gives "345678" for SM_GetMatomeNo and the
        ' hokenshaflag 3 test.
        hnum = Mid(hokennumstr, 3, 2)

        flag = 0
        ' Flag 1 accepts a matching kennum or a SM_GetMatomeNo result of 999 or less; flag 2 needs
        ' both a different kennum and a result above 999; any hokenshaflag other than 1 to 3
        ' matches nothing.
        If mc_k.hokenshaflag = 1 Then
            '都道府県内
            If kennum = hnum Then   '国保事業番号
                flag = 1
            Else
                If SM_GetMatomeNo(1, Right$(hokennumstr, 6)) <= 999 Then flag = 1
            End If
        ElseIf mc_k.hokenshaflag = 2 Then
            '都道府県外
            If kennum <> hnum Then  '国保事業番号
                If SM_GetMatomeNo(1, Right$(hokennumstr, 6)) > 999 Then flag = 1
            End If
        ElseIf mc_k.hokenshaflag = 3 Then
            '保険者番号
            If mc_k.hokennum = Right$(hokennumstr, 6) Then flag = 1
        End If

        If flag = 1 Then

            ipptype = Mid(paperid, 2, 1)    'IPP区分
            kbncode = Mid(paperid, 3, 1)    '請求区分
            totalnumber = Right(paperid, 1) '総枚数（明細書）

            '医保、国保、老人、後期、日雇
            flag = 0
            ' Flag 6 accepts every kind, 5 any second character except 3, and 2 any record whose
            ' third character is above 1, whatever its second.
            If mc_k.ihoroukouflag = 1 And Val(ipptype) = 1 Then
                flag = 1
            ElseIf mc_k.ihoroukouflag = 2 And Val(kbncode) > 1 Then
                flag = 1
            ElseIf mc_k.ihoroukouflag = 3 And Val(ipptype) = 3 Then
                flag = 1
            ElseIf mc_k.ihoroukouflag = 4 And Val(ipptype) = 4 Then
                flag = 1
            ElseIf mc_k.ihoroukouflag = 5 And Val(ipptype) <> 3 Then
                flag = 1
            ElseIf mc_k.ihoroukouflag = 6 Then
                flag = 1
            End If

            If flag = 1 Then

                '外来入院区分
                '20041203 外来入院区分列の追加
                If mc_k.chb_gaizainyu = 0 Or mc_k.gaizainyuflag = gaizainyuflag Then

                    If mc_k.ihoroukouflag = 1 Or mc_k.ihoroukouflag = 3 Or mc_k.ihoroukouflag = 4 Then

                        '医保の場合、様式１(１号，３号)の付加給付を見る
                        '20041203 求めた条件により、様式１の1号～3号を判定。エラーの場合は抜ける
                        flag = 0
                        If mc_k.chb_ihorou_kubun Then
                            ' Same character pairs as the social-insurance check, except that
                            ' selection 3 with ihoroukouflag 1 also accepts endings 5 and 6.
                            Select Case mc_k.cmb_ihorou_kubun
                                Case 1  '同一県内自己負担額
                                    If totalnumber = "7" Or totalnumber = "8" Then flag = 1
                                Case 2  '高額療養費
                                    If totalnumber = "9" Or totalnumber = "0" Then flag = 1
                                Case 3  '家族合算
                                    If totalnumber = "1" Or totalnumber = "2" Then
                                        flag = 1
                                    ElseIf mc_k.ihoroukouflag = 1 Then
                                        If totalnumber = "5" Or totalnumber = "6" Then flag = 1
                                    End If
                                Case 4  '食事療養
                                    If totalnumber = "5" Or totalnumber = "6" Then flag = 1
                                Case 5  '生活療養
                                    If totalnumber = "3" Or totalnumber = "4" Then flag = 1
                            End Select
                            If flag <> 1 Then Exit Function
                        End If

                        '単独公費併用
                        If mc_k.chb_tanhei Then
                            '単独
                            If mc_k.tanheiflag And CDbl(Val(kbncode)) = 1 Then
                                Exit Function   '公費併用のみ
                            ElseIf (mc_k.tanheiflag = 0 And CDbl(Val(kbncode)) > 1) Then
                                Exit Function   '単独のみ
                            End If
                        End If
                    End If

                    If mc_k.ihoroukouflag = 2 Then  '公費
                        If mc_k.chb_kouhi_hobetu Then
                            '公費の場合、保険番号で公費を見る 国保
                            flag = 0
                            If IsDBNull(kohoubetu2) Then kohoubetu2 = "0"
                            ' Matches when either record number equals the chosen one and the
                            ' chosen one is nonzero, so a switched-on check with selection 0
                            ' rejects every record.
                            If (Val(kohoubetu1) = mc_k.cmb_kouhi_hobetu Or (Val(kohoubetu2) = mc_k.cmb_kouhi_hobetu)) And mc_k.cmb_kouhi_hobetu Then
                                flag = 1
                            End If
                            If flag <> 1 Then Exit Function
                        End If
                    End If

                    ' Flags 5 and 6 skip both blocks above, so they pass once the area, kind and
                    ' in/out-patient gates pass.
                    CheckDumpRecordForMeisai_k = 1

                End If
            End If
        End If

    End Function


End Module
