' Stand-in for the PSA system's SOAP integration service (integration_io.asmx, a vendor's server):
' it answers the operation ProcessClientAction the way the client proxy calls it, from a data
' file of its own:
'   <Service>
'     <Login><CompanyName/><IntegrationLoginId/><IntegrationPassword/></Login>  the one login it accepts
'     <Company><CompanyId/><CompanyName/></Company>  its partner companies, as many as it holds
'     <Activity>...</Activity>  the activities added to it, written here as they come
'   </Service>
' Start: IntegrationService.exe port datafile (serves http://localhost:port/ until stopped).
Public Module modService

    Private ReadOnly nsSoap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly nsService As XNamespace = "http://tempuri.org/"

    Public Sub Main(ByVal args() As String)
        Start(CInt(args(0)), args(1))
        Console.WriteLine("Serving " & args(1) & " on http://localhost:" & args(0) & "/ (Ctrl+C stops)")
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Serves on a background thread until the returned listener is closed.</summary>
    Public Function Start(ByVal Port As Integer, ByVal DataFile As String) As HttpListener
        Dim oListener As New HttpListener
        oListener.Prefixes.Add("http://localhost:" & Port & "/")
        oListener.Start()
        Dim oThread As New Thread(Sub() Serve(oListener, DataFile))
        oThread.IsBackground = True
        oThread.Start()
        Return oListener
    End Function

    Private Sub Serve(ByVal oListener As HttpListener, ByVal sDataFile As String)
        While oListener.IsListening
            Dim oContext As HttpListenerContext
            Try
                oContext = oListener.GetContext()
            Catch ex As Exception
                ' Closing the listener ends the wait with an error: the service stops.
                Exit Sub
            End Try
            Answer(oContext, sDataFile)
        End While
    End Sub

    ''' <summary>
    ''' Replies with the action's result in a ProcessClientActionResponse, or with a SOAP fault
    ''' (status 500, which the client throws as a SoapException) carrying why it failed.
    ''' </summary>
    Private Sub Answer(ByVal oContext As HttpListenerContext, ByVal sDataFile As String)
        Dim oBody As XElement
        Try
            oBody = New XElement(nsService + "ProcessClientActionResponse",
                                 New XElement(nsService + "ProcessClientActionResult", ProcessClientAction(ReadActionString(oContext.Request), sDataFile)))
        Catch ex As Exception
            oContext.Response.StatusCode = 500
            oBody = New XElement(nsSoap + "Fault", New XElement("faultcode", "soap:Client"), New XElement("faultstring", ex.Message))
        End Try
        Dim oEnvelope As New XElement(nsSoap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", nsSoap), New XElement(nsSoap + "Body", oBody))
        Dim aReply() As Byte = New UTF8Encoding(False).GetBytes(oEnvelope.ToString(SaveOptions.DisableFormatting))
        oContext.Response.ContentType = "text/xml; charset=utf-8"
        oContext.Response.ContentLength64 = aReply.Length
        oContext.Response.OutputStream.Write(aReply, 0, aReply.Length)
        oContext.Response.Close()
    End Sub

    ''' <summary>The actionString of a document/literal wrapped ProcessClientAction request.</summary>
    Private Function ReadActionString(ByVal oRequest As HttpListenerRequest) As String
        If ("" & oRequest.Headers("SOAPAction")).Trim(""""c) <> "http://tempuri.org/ProcessClientAction" Then
            Throw New Exception("Unknown SOAPAction " & oRequest.Headers("SOAPAction"))
        End If
        Dim oEnvelope As XElement = XElement.Load(oRequest.InputStream)
        Dim oCall As XElement = oEnvelope.Element(nsSoap + "Body").Element(nsService + "ProcessClientAction")
        If oCall Is Nothing OrElse oCall.Element(nsService + "actionString") Is Nothing Then
            Throw New Exception("Not a ProcessClientAction request")
        End If
        Return oCall.Element(nsService + "actionString").Value
    End Function

    ''' <summary>Checks the action's login against the data file, then does the action.</summary>
    Private Function ProcessClientAction(ByVal sActionXml As String, ByVal sDataFile As String) As String
        Dim oData As XElement = XElement.Load(sDataFile)
        Dim oAction As XElement = XElement.Parse(sActionXml)
        For Each sField As String In New String() {"CompanyName", "IntegrationLoginId", "IntegrationPassword"}
            If CStr(oAction.Element(sField)) <> CStr(oData.Element("Login").Element(sField)) Then
                Throw New Exception("Login refused")
            End If
        Next
        Select Case oAction.Name.LocalName
            Case "FindPartnerCompaniesAction"
                ' The one Companies element becomes a table of its own in the client's DataSet,
                ' which gives each Company row the Companies_Id column the client expects.
                Return New XElement("FindPartnerCompaniesActionResult", New XElement("Companies", oData.Elements("Company"))).ToString()
            Case "AddActivityAction"
                ' Activities are taken only for companies the service holds.
                Dim sCompanyId As String = CStr(oAction.Element("CompanyId"))
                If Not oData.Elements("Company").Any(Function(oCompany) CStr(oCompany.Element("CompanyId")) = sCompanyId) Then
                    Throw New Exception("Unknown company " & sCompanyId)
                End If
                Dim oActivity As New XElement("Activity", From sField In New String() {"Subject", "Notes", "DueDate", "CompanyId", "MemberId"} Select oAction.Element(sField))
                oData.Add(oActivity)
                oData.Save(sDataFile)
                Return New XElement("AddActivityActionResult", oActivity).ToString()
            Case Else
                Throw New Exception("Unknown action " & oAction.Name.LocalName)
        End Select
    End Function

End Module
