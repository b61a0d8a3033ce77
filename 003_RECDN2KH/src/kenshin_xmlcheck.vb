' Validates a set of XML files under one folder against XSD schemas through a late-bound validator
' COM object. It returns True when every validation passes, and also when the validator cannot be
' created. Two fixed files are checked first. Then every file in the DATA subfolder is checked
' under the HL7 namespace, and then every file in the CLAIMS subfolder; kubun selects which schema
' pair those two subfolders use. Properties are set on the one validator before each DoValidation
' call, so a property that is not reassigned keeps its earlier value.
Option Strict Off
Option Explicit On
Module kenshin_xmlcheck
    Public Const KenshinXMLErrorlogName As String = "kenshin_XMLCheck.log"

    ' XMLのチェック
    Public Function DoXmlCheck(ByVal FolderPath As String, ByVal kubun As Integer) As Boolean
        On Error Resume Next
        Dim validator As Object
        Dim isValid As Boolean
        Dim obj As Object
        Dim fs As Object
        isValid = True
        validator = CreateObject("kenshin.CKenshinValidator")

        'XMLチェッカーが入っていない時はバイパス
        If validator Is Nothing Then
            DoXmlCheck = True
            Exit Function
        End If
        On Error GoTo 0

        ' FolderPath is joined to file names without a separator, so it must already end with a
        ' backslash.
        With validator
            .NameSpaceURI = "http://tokuteikenshin.jp/checkup/2007"
            .OutputPath = KenshinXMLErrorlogName
            .xmlpath = FolderPath & "ix08_V08.xml"
            .XSDPath = FolderPath & "XSD\ix08_V08.xsd"
        End With
        'XMLのチェック
        'エラーログファイル自体は１つですが、追記になってます
        isValid = isValid And validator.DoValidation

        ' And does not short-circuit, so DoValidation still runs for later files after a failure
        ' and every error reaches the log.
        With validator
            .xmlpath = FolderPath & "su08_V08.xml"
            .XSDPath = FolderPath & "XSD\su08_V08.xsd"
        End With
        'XMLのチェック
        'エラーログファイル自体は１つですが、追記になってます
        isValid = isValid And validator.DoValidation

        fs = CreateObject("Scripting.FileSystemObject")

        With validator
            .NameSpaceURI = "urn:hl7-org:v3"
            ' kubun 1 selects the hc/cc schemas for DATA and CLAIMS, and any other value selects
            ' hg/gc.
            If kubun = 1 Then
                .XSDPath = FolderPath & "XSD\hc08_V08.xsd"
            Else
                .XSDPath = FolderPath & "XSD\hg08_V08.xsd"
            End If
        End With

        For Each obj In fs.GetFolder(FolderPath & "DATA").Files
            With validator
                .xmlpath = FolderPath & "DATA\" & obj.name
            End With
            'XMLのチェック
            'エラーログファイル自体は１つですが、追記になってます
            isValid = isValid And validator.DoValidation
        Next

        With validator
            .NameSpaceURI = "http://tokuteikenshin.jp/checkup/2007"
            If kubun = 1 Then
                .XSDPath = FolderPath & "XSD\cc08_V08.xsd"
            Else
                .XSDPath = FolderPath & "XSD\gc08_V08.xsd"
            End If
        End With

        For Each obj In fs.GetFolder(FolderPath & "CLAIMS").Files
            With validator
                .xmlpath = FolderPath & "CLAIMS\" & obj.name
            End With
            'XMLのチェック
            'エラーログファイル自体は１つですが、追記になってます
            isValid = isValid And validator.DoValidation
        Next

        validator = Nothing
        DoXmlCheck = isValid

        Exit Function
    End Function

End Module
