' Stand-in for the update web service that the main window asks on its first activation
' (CheckUpdate -> CallWebService): a SOAP 1.1 document/literal service, its WSDL at
' http://127.0.0.1:<port>/<service name>?wsdl (the service takes its name from the address), with the
' one operation VerificaAggiornamento(programma, versione) As String. The answer comes from the data
' file: "version|download address|file|documentation address" of the newest version of the program
' above the one asked, empty when there is none; addresses without http are of this server, which
' also serves the files beside the data file (the update file and its notes) by name.
' Usage: mono LiveUpdate.exe [port, 8765] [data file, aggiornamenti.txt of this folder]
Imports <xmlns:wsdl="http://schemas.xmlsoap.org/wsdl/">
Imports <xmlns:soap="http://schemas.xmlsoap.org/wsdl/soap/">
Imports <xmlns:s="http://www.w3.org/2001/XMLSchema">
Imports <xmlns:env="http://schemas.xmlsoap.org/soap/envelope/">
Imports <xmlns:tns="http://tempuri.org/">

Public Module Servizio
    Private strDati As String

    Public Sub Main(ByVal args As String())
        Dim nPorta As Integer = If(args.Length > 0, CInt(args(0)), 8765)
        strDati = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "aggiornamenti.txt")))
        Dim oListener As New HttpListener
        oListener.Prefixes.Add("http://127.0.0.1:" & nPorta & "/")
        oListener.Prefixes.Add("http://localhost:" & nPorta & "/")
        oListener.Start()
        Console.WriteLine("LiveUpdate: http://127.0.0.1:" & nPorta & "/LiveUpdate?wsdl, dati " & strDati)
        Do
            Dim ctx As HttpListenerContext = oListener.GetContext()
            Try
                Rispondi(ctx)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                ctx.Response.StatusCode = 500
            End Try
            ctx.Response.Close()
        Loop
    End Sub

    Private Sub Rispondi(ByVal ctx As HttpListenerContext)
        Dim strBase As String = ctx.Request.Url.GetLeftPart(UriPartial.Authority)
        Dim strNome As String = ctx.Request.Url.AbsolutePath.Trim("/"c)
        Dim x As XElement
        If ctx.Request.HttpMethod = "POST" Then
            Dim req As XElement = XElement.Load(ctx.Request.InputStream)
            Dim strProg As String = req.Descendants(GetXmlNamespace(tns) + "programma").Single.Value
            Dim strVers As String = req.Descendants(GetXmlNamespace(tns) + "versione").Single.Value
            x = <env:Envelope><env:Body><tns:VerificaAggiornamentoResponse>
                    <tns:VerificaAggiornamentoResult><%= Aggiornamento(strProg, strVers, strBase) %></tns:VerificaAggiornamentoResult>
                </tns:VerificaAggiornamentoResponse></env:Body></env:Envelope>
        ElseIf ctx.Request.Url.Query.ToLowerInvariant = "?wsdl" Then
            x = Wsdl(strNome, strBase & "/" & strNome)
        Else
            Dim strFile As String = Path.Combine(Path.GetDirectoryName(strDati), Path.GetFileName(strNome))
            If strNome = "" OrElse Not File.Exists(strFile) Then
                ctx.Response.StatusCode = 404
            Else
                Dim b As Byte() = File.ReadAllBytes(strFile)
                ctx.Response.OutputStream.Write(b, 0, b.Length)
            End If
            Exit Sub
        End If
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        Dim bXml As Byte() = Text.Encoding.UTF8.GetBytes(x.ToString(SaveOptions.DisableFormatting))
        ctx.Response.OutputStream.Write(bXml, 0, bXml.Length)
    End Sub

    ''' <summary>The newest update of the program above the version asked, from the data file; "" when there is none.</summary>
    Private Function Aggiornamento(ByVal strProg As String, ByVal strVers As String, ByVal strBase As String) As String
        Dim riga As String() = Nothing
        For Each r As String In File.ReadAllLines(strDati)
            Dim c As String() = r.Split("|"c)
            If r.StartsWith("#") OrElse c.Length < 5 OrElse Not c(0).Trim.Equals(strProg, StringComparison.OrdinalIgnoreCase) Then Continue For
            If New Version(c(1).Trim) > New Version(strVers) AndAlso (riga Is Nothing OrElse New Version(c(1).Trim) > New Version(riga(1).Trim)) Then riga = c
        Next
        If riga Is Nothing Then Return ""
        Return String.Join("|", riga(1).Trim, Indirizzo(riga(2), strBase), riga(3).Trim, Indirizzo(riga(4), strBase))
    End Function

    Private Function Indirizzo(ByVal s As String, ByVal strBase As String) As String
        s = s.Trim
        Return If(s = "" OrElse s.StartsWith("http", StringComparison.OrdinalIgnoreCase), s, strBase & "/" & s.TrimStart("/"c))
    End Function

    Private Function Wsdl(ByVal strServizio As String, ByVal strIndirizzo As String) As XElement
        Dim strPort As String = strServizio & "Soap"
        Return <wsdl:definitions xmlns:tns="http://tempuri.org/" targetNamespace="http://tempuri.org/">
                   <wsdl:types>
                       <s:schema elementFormDefault="qualified" targetNamespace="http://tempuri.org/">
                           <s:element name="VerificaAggiornamento">
                               <s:complexType><s:sequence>
                                   <s:element minOccurs="0" maxOccurs="1" name="programma" type="s:string"/>
                                   <s:element minOccurs="0" maxOccurs="1" name="versione" type="s:string"/>
                               </s:sequence></s:complexType>
                           </s:element>
                           <s:element name="VerificaAggiornamentoResponse">
                               <s:complexType><s:sequence>
                                   <s:element minOccurs="0" maxOccurs="1" name="VerificaAggiornamentoResult" type="s:string"/>
                               </s:sequence></s:complexType>
                           </s:element>
                       </s:schema>
                   </wsdl:types>
                   <wsdl:message name="VerificaAggiornamentoSoapIn"><wsdl:part name="parameters" element="tns:VerificaAggiornamento"/></wsdl:message>
                   <wsdl:message name="VerificaAggiornamentoSoapOut"><wsdl:part name="parameters" element="tns:VerificaAggiornamentoResponse"/></wsdl:message>
                   <wsdl:portType name=<%= strPort %>>
                       <wsdl:operation name="VerificaAggiornamento">
                           <wsdl:input message="tns:VerificaAggiornamentoSoapIn"/>
                           <wsdl:output message="tns:VerificaAggiornamentoSoapOut"/>
                       </wsdl:operation>
                   </wsdl:portType>
                   <wsdl:binding name=<%= strPort %> type=<%= "tns:" & strPort %>>
                       <soap:binding transport="http://schemas.xmlsoap.org/soap/http"/>
                       <wsdl:operation name="VerificaAggiornamento">
                           <soap:operation soapAction="http://tempuri.org/VerificaAggiornamento" style="document"/>
                           <wsdl:input><soap:body use="literal"/></wsdl:input>
                           <wsdl:output><soap:body use="literal"/></wsdl:output>
                       </wsdl:operation>
                   </wsdl:binding>
                   <wsdl:service name=<%= strServizio %>>
                       <wsdl:port name=<%= strPort %> binding=<%= "tns:" & strPort %>>
                           <soap:address location=<%= strIndirizzo %>/>
                       </wsdl:port>
                   </wsdl:service>
               </wsdl:definitions>
    End Function
End Module
