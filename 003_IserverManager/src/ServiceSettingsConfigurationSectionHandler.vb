''' <summary>
''' Turns a configuration section's XML into an ArrayList of ServiceSettings, in document order.
''' Create reads each "serviceSettings" child element and takes the inner text of its "serviceName",
''' "log" and "source" children. It ignores parent and configContext. A missing child makes
''' InnerText throw. The list is an instance field, so a second Create call on the same handler
''' appends again.
''' </summary>
Public Class ServiceSettingsConfigurationSectionHandler
    Implements System.Configuration.IConfigurationSectionHandler


#Region " Members "

    Private m_ServiceSettingsCollection As New ArrayList

#End Region

#Region " Public Properties "

    Public ReadOnly Property ServiceSettingsCollection() As ArrayList
        Get
            Return m_ServiceSettingsCollection
        End Get
    End Property

#End Region


    Public Function Create(ByVal parent As Object, ByVal configContext As Object, ByVal section As System.Xml.XmlNode) As Object Implements System.Configuration.IConfigurationSectionHandler.Create

        Dim ServiceSettingsNodes As System.Xml.XmlNodeList = section.SelectNodes("serviceSettings")

        For Each ServiceSettingsNode As System.Xml.XmlNode In ServiceSettingsNodes
            With ServiceSettingsNode
                m_ServiceSettingsCollection.Add(New ServiceSettings(.Item("serviceName").InnerText, .Item("log").InnerText, .Item("source").InnerText))
            End With
        Next

        Return m_ServiceSettingsCollection
    End Function

End Class
