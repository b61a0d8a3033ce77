' Wraps one late-bound MSXML DOM document held in gXMLDoc: XML_Load creates and loads it, and the
' XPath lookups, node creation, text and attribute edits and XML_Save all work on that same
' document, so XML_Load must run before any of them. Child lookups walk a parent's childNodes and
' match names case-insensitively through ComStr. InitXMLDoc reads the file version of the MSXML
' library in the system directory and records IE4 or IE5 in gMSXMLVersion. CutRootNodeName peels
' one segment at a time off a slash-separated path.
Option Strict Off
Option Explicit On

Module kenshin_xml
    Public Const IE4 As Integer = 1
    Public Const IE5 As Integer = 2
    Public Const DEFAULT_MSXMLVersion As Integer = 2
    Public gMSXMLVersion As Integer
    ''' <summary>
    ''' Late-bound DOM document; it is Nothing until XML_Load runs, and each XML_Load replaces it,
    ''' dropping unsaved edits.
    ''' </summary>
    Dim gXMLDoc

    Public Declare Function GetSystemDirectory Lib "kernel32.dll" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetFileVersionInfoSize Lib "version.dll" Alias "GetFileVersionInfoSizeA" (ByVal lpstrFileName As String, ByVal lpdwHandle As Integer) As Integer
    Public Declare Function GetFileVersionInfo Lib "version.dll" Alias "GetFileVersionInfoA" (ByVal lpstrFileName As String, ByVal dwHandle As Integer, ByVal dwLen As Integer, ByVal lpData() As Byte) As Integer
    Public Declare Function VerQueryValue Lib "version.dll" Alias "VerQueryValueA" (ByVal pBlock() As Byte, ByVal lpSubBlock As String, ByRef lplpBuffer As IntPtr, ByRef puLen As Integer) As Integer

    ''' <summary>
    ''' Field layout matching the fixed version block that VerQueryValue points at, so MoveMemory
    ''' can copy that block into it.
    ''' </summary>
    Public Structure VS_FIXEDFILEINFO
        Public dwSignature As Integer
        Public dwStrucVersionl As Integer ' e.g. = &h 0000 0042 
        Public dwStrucVersionh As Integer ' e.g. = &h 0000 0042 
        Public dwFileVersionMSl As Integer ' e.g. = &h 00030075 
        Public dwFileVersionMSh As Integer ' e.g. = &h 00000000 
        Public dwFileVersionLSl As Integer ' e.g. = &h 00000031 
        Public dwFileVersionLSh As Integer ' e.g. = &h 00000000 
        Public dwProductVersionMSl As Integer ' e.g. = &h 00030010 
        Public dwProductVersionMSh As Integer ' e.g. = &h 00000000 
        Public dwProductVersionLSl As Integer ' e.g. = &h 00000031 
        Public dwProductVersionLSh As Integer ' e.g. = &h 00000000 
        Public dwFileFlagsMask As Integer ' = &h 0000003F
        Public dwFileFlags As Integer ' e.g. VFF_DEBUG Or VFF_PRERELEASE
        Public dwFileOS As Integer ' e.g. VOS_DOS_WINDOWS16
        Public dwFileType As Integer ' e.g. VFT_DRIVER 
        Public dwFileSubtype As Integer ' e.g. VFT2_DRV_KEYBOARD 
        Public dwFileDateMS As Integer ' e.g. = &h 0 
        Public dwFileDateLS As Integer ' e.g. = &h 0
    End Structure
    Public Declare Sub MoveMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef dest As VS_FIXEDFILEINFO, ByVal Source As IntPtr, ByVal length As Integer)

    ''' <summary>
    ''' Matches on baseName, the name without any namespace prefix, and returns the first match in
    ''' node-list order.
    ''' </summary>
    Function SearchXMLItemEx(ByVal ItemName As String, ByRef parentNodeList As Object) As Object
        SearchXMLItemEx = SearchXMLItem2(ItemName, parentNodeList)
    End Function

    Private Function SearchXMLItem(ByVal ItemName As String, ByRef parentNodeList As Object) As Object
        For Each Item In parentNodeList
            If ComStr(Item.TagName, ItemName) Then
                SearchXMLItem = Item
                Exit Function
            End If
        Next
        SearchXMLItem = Nothing
    End Function

    Private Function SearchXMLItem2(ByVal ItemName As String, ByRef parentNodeList As Object) As Object
        For Each Item In parentNodeList
            If ComStr(Item.baseName, ItemName) Then
                SearchXMLItem2 = Item
                Exit Function
            End If
        Next
        SearchXMLItem2 = Nothing
    End Function

    ''' <summary>
    ''' Returns 1 or 0 rather than a Boolean; callers rely on nonzero counting as True in an If.
    ''' </summary>
    Function ComStr(ByVal Str1 As String, ByVal str2 As String) As Integer
        If UCase(Str1) = UCase(str2) Then
            ComStr = 1
        Else
            ComStr = 0
        End If
    End Function

    Function xmltag(ByVal item) As String
        xmltag = item.baseName
    End Function

    Function XMLNode(ByVal item)
        XMLNode = item.childNodes
    End Function

    ''' <summary>
    ''' Returns the DOM Load result converted to Integer: nonzero when the file parsed, 0 when
    ''' loading failed.
    ''' </summary>
    Function XML_Load(ByVal XMLName As String) As Integer
        gXMLDoc = CreateObject("Microsoft.XMLDOM")

        XML_Load = gXMLDoc.Load(XMLName)
    End Function

    Function GetXmlChildObject(ByVal tagstr As String, ByVal XmlParentitem As Object) As Object
        Dim rci As Object
        rci = SearchXMLItemEx(tagstr, XMLNode(XmlParentitem))

        On Error GoTo ErrorHandle

        ' Holds Nothing when no child of XmlParentitem has a matching name.
        GetXmlChildObject = rci
        Exit Function

ErrorHandle:
    End Function

    Function GetXmlChildData(ByVal tagstr As String, ByVal XmlParentitem As Object) As String
        Dim rci As Object
        rci = GetXmlChildObject(tagstr, XmlParentitem)

        On Error GoTo ErrorHandle

        ' When no child matched, rci is Nothing and reading text raises; the handler swallows
        ' that, so the function returns its default Nothing string.
        GetXmlChildData = rci.text

        Exit Function

ErrorHandle:
    End Function


    Function GetXmlText_All(ByVal XmlParentitem) As String
        ' The DOM text property gives the concatenated text of the node and all its descendants.
        GetXmlText_All = XmlParentitem.text
    End Function


    Function InitXMLDoc() As Boolean
        ' Rounds the version to an Integer: a FileVersion of "8.110.7601" gives Val 8.11 and then
        ' 8, which selects IE5; 3 or a failed read of 0 gives False and leaves gMSXMLVersion
        ' unchanged.
        Select Case GetMSXMLMajorVersionNumber
            Case 4
                gMSXMLVersion = IE4
            Case Is > 4
                gMSXMLVersion = IE5
            Case Else
                InitXMLDoc = False
                Exit Function
        End Select
        InitXMLDoc = True
    End Function


    Function GetMSXMLMajorVersionNumber() As Integer
        Dim buffer() As Byte
        Dim verInfo As FileVersionInfo
        Dim fileLen As Integer

        Dim WindowsPath As String
        Dim len_Renamed As Integer


        WindowsPath = Space(50)
        len_Renamed = GetSystemDirectory(WindowsPath, 50)

        Dim ver As String
        ver = Space(50)
        WindowsPath = Trim(WindowsPath)
        ' GetSystemDirectory writes the path plus a terminating null into the space-filled buffer;
        ' Trim removes the trailing spaces and this Mid drops the null that is left at the end.
        WindowsPath = Mid(WindowsPath, 1, Len(WindowsPath) - 1)
        ' From here any failure, such as a missing DLL, skips the failing statement, so the
        ' function then returns its default 0.
        On Error Resume Next
        WindowsPath = WindowsPath & "\MSXML3.dll"
        ' Falls back to MSXML.dll only when MSXML3.dll is absent from the system directory.
        If Dir(WindowsPath) = "" Then
            WindowsPath = Space(50)
            len_Renamed = GetSystemDirectory(WindowsPath, 50)
            ver = Space(50)
            WindowsPath = Trim(WindowsPath)
            WindowsPath = Mid(WindowsPath, 1, Len(WindowsPath) - 1)
            WindowsPath = WindowsPath & "\MSXML.dll"
        End If

        fileLen = GetFileVersionInfoSize(WindowsPath, 0)
        ReDim buffer(fileLen)

        verInfo = FileVersionInfo.GetVersionInfo(WindowsPath)

        GetMSXMLMajorVersionNumber = Val(verInfo.FileVersion)

    End Function

    Sub SetXmlTextData(ByVal xpath As String, ByVal data As String)
        Dim item

        item = GetSingleNode(xpath)
        ' Replaces all existing content of the node; if the XPath matches nothing, item is Nothing
        ' and this line raises.
        item.text = data
    End Sub


    Sub XML_Save(ByVal XMLName As String)
        gXMLDoc.Save(XMLName)
    End Sub

    Function GetNodes(ByVal xpath As String)
        GetNodes = gXMLDoc.selectNodes(xpath)
    End Function

    Function GetSingleNode(ByVal xpath As String)
        GetSingleNode = gXMLDoc.selectSingleNode(xpath)
    End Function

    Function CreateNode(ByVal parent As Object, ByVal name As String)
        Dim obj, Node

        ' Node type 1 is an element; using the parent's namespace URI keeps the new element in the
        ' parent's namespace.
        Node = gXMLDoc.CreateNode(1, name, parent.NameSpaceURI)
        ' The line-break text nodes on both sides give the new element its own line when the
        ' document is saved.
        parent.appendChild(gXMLDoc.CreateTextNode(vbCrLf))
        parent.appendChild(Node)
        parent.appendChild(gXMLDoc.CreateTextNode(vbCrLf))

        CreateNode = Node
    End Function


    Function CreateNodeBefore(ByVal trgt As Object, ByVal name As String)
        Dim obj, Node
        Dim parentNode

        parentNode = trgt.parentNode

        Node = gXMLDoc.CreateNode(1, name, parentNode.NameSpaceURI)

        parentNode.InsertBefore(gXMLDoc.CreateTextNode(vbCrLf), trgt)
        ' Inserting line break, element, line break in turn before trgt places all three directly
        ' ahead of it; the inserted element is returned.
        CreateNodeBefore = parentNode.InsertBefore(Node, trgt)
        parentNode.InsertBefore(gXMLDoc.CreateTextNode(vbCrLf), trgt)

    End Function

    Function CreateNodeAfter(ByVal trgt As Object, ByVal name As String)
        Dim obj, Node
        Dim parentNode

        parentNode = trgt.parentNode
        ' When trgt is the last child, NextSibling is Nothing, and InsertBefore with Nothing
        ' appends at the end of parentNode.
        trgt = trgt.NextSibling

        Node = gXMLDoc.CreateNode(1, name, parentNode.NameSpaceURI)

        ' All three inserts go ahead of the old next sibling, so they land right after the
        ' original target.
        parentNode.InsertBefore(gXMLDoc.CreateTextNode(vbCrLf), trgt)
        CreateNodeAfter = parentNode.InsertBefore(Node, trgt)
        parentNode.InsertBefore(gXMLDoc.CreateTextNode(vbCrLf), trgt)

    End Function

    Sub SetNodeText(ByVal node As Object, ByVal data As String)
        Dim txtnode
        txtnode = gXMLDoc.CreateTextNode(data)

        ' Appends a new text node instead of replacing existing text, so repeated calls
        ' concatenate.
        node.appendChild(txtnode)
    End Sub

    Sub SetNodeAttribute(ByVal node As Object, ByVal name As String, ByVal data As String)
        Dim objattr

        objattr = gXMLDoc.createAttribute(name)
        objattr.value = data
        ' setNamedItem replaces any existing attribute with the same name.
        node.Attributes.setNamedItem(objattr)
    End Sub

    ''' <summary>
    ''' Skips the first character of str, returns the text up to the next key (matched
    ''' case-insensitively), and leaves str starting at that key: "/a/b" returns "a" with str set to
    ''' "/b", and then "b" with str empty.
    ''' </summary>
    Function CutRootNodeName(ByRef str As String, Optional ByVal key As String = "/") As String
        Dim i As Integer
        CutRootNodeName = ""
        i = InStr(2, str, key, CompareMethod.Text)
        If i = 0 Then
            CutRootNodeName = Mid(str, 2)
            str = ""
        Else
            CutRootNodeName = Mid(Left(str, i - 1), 2)
            str = Mid(str, i + Len(key) - 1)
        End If
    End Function
End Module
