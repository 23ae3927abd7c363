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

    ''' <summary>Adds one activity for a company the service holds, assigned to a member.</summary>
    Public Class AddActivityAction
        Inherits ApiAction
        Public Property Subject As String
        Public Property Notes As String
        Public Property DueDate As Date
        Public Property CompanyId As String
        Public Property MemberId As String
    End Class

End Namespace
