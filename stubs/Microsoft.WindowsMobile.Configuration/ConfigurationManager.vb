' Stand-in for the handheld's Microsoft.WindowsMobile.Configuration.ConfigurationManager.
Namespace Microsoft.WindowsMobile.Configuration
    Public Class ConfigurationManager
        Public Shared Function ProcessConfiguration(ByVal configDoc As Xml.XmlDocument, ByVal metadata As Boolean) As Xml.XmlDocument
            Return configDoc
        End Function
    End Class
End Namespace
