' Stand-in for DNN's provider configuration (the host program's): reads the provider section
' dotnetnuke/<type> of the web.config beside the running program, as DNN does.
Imports System.Collections.Specialized
Imports System.Xml.Linq

Namespace DotNetNuke.Framework.Providers

    Public Class ProviderConfiguration

        Public Property DefaultProvider As String
        Public ReadOnly Property Providers As New Hashtable()

        Public Shared Function GetProviderConfiguration(ByVal strProvider As String) As ProviderConfiguration
            Dim section As XElement = WebConfig().Root.Element("dotnetnuke").Element(strProvider)
            Dim configuration As New ProviderConfiguration With {.DefaultProvider = section.@defaultProvider}
            For Each element As XElement In section.Element("providers").Elements("add")
                Dim objProvider As New Provider()
                For Each attribute As XAttribute In element.Attributes()
                    objProvider.Attributes.Add(attribute.Name.LocalName, attribute.Value)
                Next
                configuration.Providers.Add(element.@name, objProvider)
            Next
            Return configuration
        End Function

    End Class

    Friend Module WebConfigFile

        ''' <summary>The web.config beside the running program.</summary>
        Friend Function WebConfig() As XDocument
            Return XDocument.Load(IO.Path.Combine(AppContext.BaseDirectory, "web.config"))
        End Function

    End Module

    Public Class Provider

        Public ReadOnly Property Attributes As New NameValueCollection()

    End Class

End Namespace

Namespace DotNetNuke.Common.Utilities

    Public Class Config

        ''' <summary>The portal's connection string, SiteSqlServer under connectionStrings.</summary>
        Public Shared Function GetConnectionString() As String
            Return DotNetNuke.Framework.Providers.WebConfig().Root.Element("connectionStrings").Elements("add").First(Function(e) e.@name = "SiteSqlServer").@connectionString
        End Function

    End Class

End Namespace
