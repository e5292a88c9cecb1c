' Stand-in for the handheld's Microsoft.WindowsMobile.Configuration.ConfigurationManager,
' covering only the UnInstall configuration service the program uses.
' The handheld's installed applications are a plain text file, one name a line:
' windows\InstalledApps.txt under the current directory (the folder standing for the handheld's root).
' A missing file means no applications.
Imports System.Collections.Generic
Imports System.IO
Imports System.Xml

Namespace Microsoft.WindowsMobile.Configuration
    Public Class ConfigurationManager

        Private Shared ReadOnly Property AppsFile As String
            Get
                Return Path.Combine(Environment.CurrentDirectory, "windows", "InstalledApps.txt")
            End Get
        End Property

        Private Shared Function ReadApps() As List(Of String)
            Dim apps As New List(Of String)
            If File.Exists(AppsFile) Then
                For Each line As String In File.ReadAllLines(AppsFile)
                    If line.Trim() <> "" Then apps.Add(line.Trim())
                Next
            End If
            Return apps
        End Function

        ' Query: <characteristic-query type="UnInstall"/> answers
        '   <wap-provisioningdoc><characteristic type="UnInstall">
        '     <characteristic label="NAME" />   (one per installed application)
        '   </characteristic></wap-provisioningdoc>
        ' Removal: <characteristic type="UnInstall"><characteristic type="NAME"><parm name="uninstall" value="1"/>
        '   takes NAME out of the file; the document is returned as given.
        Public Shared Function ProcessConfiguration(ByVal configDoc As XmlDocument, ByVal metadata As Boolean) As XmlDocument
            Dim query As XmlElement = CType(configDoc.SelectSingleNode("/wap-provisioningdoc/characteristic-query[@type='UnInstall']"), XmlElement)
            If query IsNot Nothing Then
                Dim reply As New XmlDocument
                Dim root As XmlElement = reply.CreateElement("wap-provisioningdoc")
                reply.AppendChild(root)
                Dim list As XmlElement = reply.CreateElement("characteristic")
                list.SetAttribute("type", "UnInstall")
                root.AppendChild(list)
                For Each app As String In ReadApps()
                    Dim item As XmlElement = reply.CreateElement("characteristic")
                    item.SetAttribute("label", app)
                    list.AppendChild(item)
                Next
                Return reply
            End If

            Dim removals As XmlNodeList = configDoc.SelectNodes("/wap-provisioningdoc/characteristic[@type='UnInstall']/characteristic[parm[@name='uninstall' and @value='1']]")
            If removals.Count > 0 Then
                Dim apps As List(Of String) = ReadApps()
                For Each node As XmlElement In removals
                    Dim name As String = node.GetAttribute("type").Trim()
                    apps.RemoveAll(Function(a) String.Equals(a, name, StringComparison.OrdinalIgnoreCase))
                Next
                If File.Exists(AppsFile) Then File.WriteAllLines(AppsFile, apps.ToArray())
            End If
            Return configDoc
        End Function
    End Class
End Namespace
