Option Strict Off
Option Explicit On
Imports System.IO

'------------------------------------------------------------------------------------------
' XMLファイル
'  Installer.xml（gstrInstallerXmlPath）：CDの設定。ルート要素の下にキーごとの要素
'      <Installer><INSTALLER_VERSION>5</INSTALLER_VERSION><EXEC_BACKUP>1</EXEC_BACKUP>...</Installer>
'  BrainsUpdate.xml（CD）：今回の更新の年月とコメント  <BrainsUpdate><YM>202506</YM><Comment>...</Comment></BrainsUpdate>
'  Install.xml（DRSフォルダ）：インストール記録。1回の更新ごとに <Install> を追記する
'------------------------------------------------------------------------------------------
Module xml
    'インストール記録
    Public Class install
        ''' <summary>
        ''' Filled by the caller and written by writeInstallXml as the YM and Comment elements;
        ''' because both default to "", those two elements are written even when the caller never
        ''' sets them.
        ''' </summary>
        Public ym As String = ""
        Public comment As String = ""
        ''' <summary>
        ''' Each of these six lists becomes one named element holding an Item child per entry; a
        ''' list left as Nothing writes no element at all, while an empty list writes an empty
        ''' element.
        ''' </summary>
        Public copyFiles As List(Of String)
        Public copyNewFiles As List(Of String)
        Public createDirectory As List(Of String)
        Public copyDBUpdateFiles As List(Of String)
        Public copyTables As List(Of String)
        Public copyDBUpdateTables As List(Of String)
    End Class

    '更新の年月とコメント
    Public Class BrainsUpdateXml
        Public YM As String = ""
        Public Comment As String = ""
    End Class

    ''' <summary>
    ''' Loads the whole file through a read-only stream, so a missing file or malformed XML throws;
    ''' callers that allow a missing file check File.Exists first.
    ''' </summary>
    Private Function LoadXml(ByVal strPath As String) As Global.System.Xml.XmlDocument
        Dim doc As New Global.System.Xml.XmlDocument
        Using fs As New FileStream(strPath, FileMode.Open, FileAccess.Read)
            doc.Load(fs)
        End Using
        Return doc
    End Function

    'Installer.xml のキーの値（ない場合は ""）
    Public Function ReadInstallerXml(ByVal strKey As String) As String
        ' Installer.xml is read again on every call, and the key is used as an XPath expression
        ' relative to the root, so only a direct child with that name matches.
        Dim node As Global.System.Xml.XmlNode = LoadXml(gstrInstallerXmlPath).DocumentElement.SelectSingleNode(strKey)
        If node Is Nothing Then Return ""
        Return node.InnerText.Trim()
    End Function

    'BrainsUpdate.xml（""：CDの BrainsUpdate.xml）。ない場合は年月・コメントとも ""
    Public Function readBrainsUpdateXml(ByVal strPath As String) As BrainsUpdateXml
        ' An empty path selects BrainsUpdate.xml in the application folder.
        If strPath = "" Then strPath = gstrAppPath & "\BrainsUpdate.xml"
        Dim t As New BrainsUpdateXml
        ' A missing file returns both fields as "" instead of throwing.
        If File.Exists(strPath) Then
            Dim root As Global.System.Xml.XmlElement = LoadXml(strPath).DocumentElement
            ' Each element is read on its own, so a file with only YM still returns its YM plus an
            ' empty comment.
            If root.SelectSingleNode("YM") IsNot Nothing Then t.YM = root.SelectSingleNode("YM").InnerText.Trim()
            If root.SelectSingleNode("Comment") IsNot Nothing Then t.Comment = root.SelectSingleNode("Comment").InnerText.Trim()
        End If
        Return t
    End Function

    'インストール記録を DRSフォルダの Install.xml に追記する
    Public Sub writeInstallXml(ByVal st As install)
        ' The same resolved path is used both for the existence check and for saving.
        Dim strPath As String = io.FindPath(gstrDrsDir & "\Install.xml")
        Dim doc As Global.System.Xml.XmlDocument
        ' An existing log is loaded so the new record is added after the earlier ones; otherwise a
        ' new document with a utf-8 declaration and an Installs root is started.
        If File.Exists(strPath) Then
            doc = LoadXml(strPath)
        Else
            doc = New Global.System.Xml.XmlDocument
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            doc.AppendChild(doc.CreateElement("Installs"))
        End If
        Dim rec As Global.System.Xml.XmlElement = doc.CreateElement("Install")
        rec.SetAttribute("date", NowDateTime())
        ' For example, an INSTALLER_VERSION of 5 is written as version="5", and a missing key is
        ' written as version="".
        rec.SetAttribute("version", ReadInstallerXml("INSTALLER_VERSION"))
        rec.AppendChild(doc.CreateElement("YM")).InnerText = st.ym
        rec.AppendChild(doc.CreateElement("Comment")).InnerText = st.comment
        AddList(rec, "CopyFiles", st.copyFiles)
        AddList(rec, "CopyNewFiles", st.copyNewFiles)
        AddList(rec, "CreateDirectory", st.createDirectory)
        AddList(rec, "CopyDBUpdateFiles", st.copyDBUpdateFiles)
        AddList(rec, "CopyTables", st.copyTables)
        AddList(rec, "CopyDBUpdateTables", st.copyDBUpdateTables)
        doc.DocumentElement.AppendChild(rec)
        ' FileMode.Create truncates the file, so the whole document (the earlier records plus the
        ' new one) is written back.
        Using fs As New FileStream(strPath, FileMode.Create, FileAccess.Write)
            doc.Save(fs)
        End Using
    End Sub

    Private Sub AddList(ByVal rec As Global.System.Xml.XmlElement, ByVal strName As String, ByVal items As List(Of String))
        If items Is Nothing Then Exit Sub
        Dim list As Global.System.Xml.XmlNode = rec.AppendChild(rec.OwnerDocument.CreateElement(strName))
        For Each strItem As String In items
            list.AppendChild(rec.OwnerDocument.CreateElement("Item")).InnerText = strItem
        Next
    End Sub
End Module
