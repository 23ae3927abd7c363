Imports System.Xml.Serialization

Namespace ConnectWiseWebServices

    ''' <summary>
    ''' Base of every action sent as XML through integration_io.ProcessClientAction: the
    ''' integration login that the service checks first. Property names become element names.
    ''' </summary>
    Public Class ApiAction
        Public Property CompanyName As String
        Public Property IntegrationLoginId As String
        Public Property IntegrationPassword As String
    End Class

    ''' <summary>Asks the service for its partner companies.</summary>
    Public Class FindPartnerCompaniesAction
        Inherits ApiAction
    End Class

End Namespace
