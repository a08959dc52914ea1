Imports SytaVan.CLN__STD
Imports System.Runtime.InteropServices
Partial Public Class FRMCTGEST
   Inherits FRM__CHIL

   ''' <summary>
   ''' The address and file name are filled by CheckUpdate only when the service reports a newer
   ''' version. An empty value means no update is known, so the click does nothing and asks nothing.
   ''' </summary>
   Public Overridable Sub cmdUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
      Try

         If strURL = "" Or strNomeFileAgg = "" Then Exit Sub

         If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 131450327147631109, "Confermi di voler installare l'aggiornamento?")) = Windows.Forms.DialogResult.No Then Exit Sub

         UpdateChild(strURL, strNomeFileAgg)

      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   ''' <summary>
   ''' Opens the documentation address that CheckUpdate stored in strURLDoc.
   ''' </summary>
   Public Overridable Sub cmdDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDoc.Click
      Try

         ' The prefix check below reads the first four characters, so a shorter address would make
         ' Substring throw. Shorter addresses are refused with a message instead.
         If strURLDoc.Trim.Length < 4 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128650711816250000, "Manca sito Web oppure nome sito non valido"))
            Exit Sub
         End If

         If strURLDoc.Substring(0, 4).ToLower <> "http" Then
            strURLDoc = "http://" & strURLDoc
         End If

         If IsBis() Then
            IS_ExecOnSbc("", strURLDoc)
         Else
            NTSProcessStart(strURLDoc, "")
         End If

      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   ''' <summary>
   ''' Builds or reuses the SOAP proxy through InizializzaWebService, finds the method named
   ''' strNomeFunzione on it by reflection and calls it with params. It returns the result, or
   ''' Nothing when the proxy can't be set up, the call fails or the answer is an error. Only
   ''' TargetInvocationException, which Invoke raises when the service method throws, is caught
   ''' here; other exceptions go to the caller.
   ''' </summary>
   Public Overridable Function CallWebService(ByVal strUrl As String, ByVal strServiceName As String, ByVal strTypeName As String, ByVal strNomeFunzione As String, ByVal params() As Object, ByRef strErrWS As String) As Object

      Dim ris As Object = Nothing

      Try

         If InizializzaWebService(strUrl, strServiceName, strTypeName, strNomeFunzione, params, strErrWS) Then

            Dim mi As System.Reflection.MethodInfo = proxyInstance.GetType().GetMethod(strNomeFunzione)


            If params IsNot Nothing AndAlso params.Length > 0 Then
               ris = mi.Invoke(proxyInstance, params)
            Else
               ris = mi.Invoke(proxyInstance, Nothing)
            End If

            If Not ris Is Nothing Then
               ' PadRight(5) lets a result shorter than five characters reach Substring without
               ' throwing. A result starting with "*ERR*" goes into strErrWS, and the function
               ' falls through to return Nothing.
               If ris.ToString.PadRight(5).Substring(0, 5) = "*ERR*" Then
                  strErrWS = vbCrLf & oApp.Tr(Me, 129641102092792969, "Si è verificato un errore in esecuzione procedura nel WebService." & vbCrLf & "Errore: ") & vbCrLf & ris.ToString
               Else
                  Return ris
               End If
            End If
         End If

      Catch exTGTInvocation As System.Reflection.TargetInvocationException
         strErrWS = vbCrLf & exTGTInvocation.Message & vbCrLf & "Unable to invoke the requested method." & vbCrLf & "Ensure the service is available or the service configuration information is correct"
         Return Nothing
      End Try

      Return Nothing

   End Function

   ''' <summary>
   ''' proxyInstance is kept between calls. A new proxy is generated only when there is none yet or
   ''' its ToString differs from strServiceName. strUrl is not part of that test, so a different URL
   ''' with the same service name reuses the existing proxy. It returns True when a proxy exists
   ''' after these steps.
   ''' </summary>
   Public Overridable Function InizializzaWebService(ByVal strUrl As String, ByVal strServiceName As String, ByVal strTypeName As String, ByVal strNomeFunzione As String, ByVal params() As Object, ByRef strErrWS As String) As Boolean

      Try

         If (proxyInstance Is Nothing) OrElse proxyInstance.ToString <> strServiceName Then

            ' ServicePointManager is process-wide. This turns off the 100-Continue handshake for
            ' every later HTTP request of the application, not only this service.
            System.Net.ServicePointManager.Expect100Continue = False
            ' Read the WSDL file describing a service.
            Dim description As System.Web.Services.Description.ServiceDescription
            Dim reader As System.Xml.XmlReader
            Try
               reader = System.Xml.XmlReader.Create(strUrl)
            Catch exnoURL As Exception
               strErrWS = vbCrLf & exnoURL.Message & vbCrLf & "URL non disponibile " & strUrl
               Return False
            End Try
            ' The reader is closed even when the WSDL can't be parsed. The parse exception then
            ' reaches the outer Catch.
            Try
               description = System.Web.Services.Description.ServiceDescription.Read(reader)
            Finally
               reader.Close()
            End Try

            ' Loop through the Services property to validate the name.
            Dim serviceFound As Boolean = False
            For Each sd1 As System.Web.Services.Description.Service In description.Services
               ' Equals compares case-sensitively, so the service name must match the WSDL
               ' exactly.
               If sd1.Name.Equals(strServiceName) Then
                  serviceFound = True
                  Exit For
               End If
            Next

            If Not serviceFound Then
               strErrWS = vbCrLf & "Invalid Service Name."
               Return False
            End If

            Dim importer As New System.Web.Services.Description.ServiceDescriptionImporter()
            importer.ProtocolName = "Soap"
            importer.AddServiceDescription(description, String.Empty, String.Empty)

            ' Use CodeDom to generate proxy code.
            Dim nmSpace As New System.CodeDom.CodeNamespace()
            Dim proxyCodeUnit As New System.CodeDom.CodeCompileUnit()
            proxyCodeUnit.Namespaces.Add(nmSpace)
            ' Import writes the generated SOAP client classes into nmSpace, which has an empty
            ' name. It returns warning flags, and compilation below runs only when there are none.
            Dim warning As System.Web.Services.Description.ServiceDescriptionImportWarnings = importer.Import(nmSpace, proxyCodeUnit)
            Dim results As System.CodeDom.Compiler.CompilerResults = Nothing
            Dim assembly As System.Reflection.Assembly = Nothing

            If warning = 0 Then
               Dim compiler As New Microsoft.VisualBasic.VBCodeProvider()
               Dim parameters As New System.CodeDom.Compiler.CompilerParameters()
               With parameters
                  .GenerateExecutable = False
                  ' The proxy assembly is compiled and loaded into the current process without
                  ' being written to disk.
                  .GenerateInMemory = True
                  .IncludeDebugInformation = False
                  .ReferencedAssemblies.Add("System.dll")
                  .ReferencedAssemblies.Add("System.Data.dll")
                  .ReferencedAssemblies.Add("System.Web.Services.dll")
                  .ReferencedAssemblies.Add("System.XML.dll")
               End With
               ' Invoke the compiler and compile the proxy class.
               results = compiler.CompileAssemblyFromDom(parameters, proxyCodeUnit)
               compiler.Dispose()
            End If

            If results IsNot Nothing Then

               ' Use reflection to create an instance of the newly created proxy class.
               assembly = results.CompiledAssembly
               If assembly IsNot Nothing Then
                  ' The generated proxy class is named after the WSDL service and sits in the
                  ' empty namespace. That is why CheckUpdate passes the service name as
                  ' strTypeName. The True argument makes the type lookup case-insensitive.
                  proxyInstance = assembly.CreateInstance(strTypeName, True)
               End If

            End If

         End If

         If proxyInstance Is Nothing Then
            Return False
         End If

         Return True

      Catch ex As Exception
         ' After an exception the message goes to strErrWS. The function then ends without a
         ' Return, so it yields False, the default Boolean.
         strErrWS = vbCrLf & ex.Message
      End Try

   End Function

   ''' <summary>
   ''' Fields are laid out sequentially in declaration order, mirroring the Win32
   ''' PROCESS_INFORMATION structure.
   ''' </summary>
   Public Structure PROCESS_INFO
      Public hProcess As IntPtr
      Public hThread As IntPtr
      Public dwProcessId As Integer
      Public dwThreadId As Integer
   End Structure

   Public Structure SECURITY_ATTRIBUTES
      Public nLength As Integer
      Public lpSecurityDescriptor As Integer
      Public bInheritHandle As Integer
   End Structure

   Public Structure STARTUP_INFO
      Public cb As Integer
      Public lpReserved As Integer
      <MarshalAs(UnmanagedType.LPTStr)> Public lpDesktop As String
      <MarshalAs(UnmanagedType.LPTStr)> Public lpTitle As String
      Public dwX As Long
      Public dwY As Integer
      Public dwXSize As Integer
      Public dwYSize As Integer
      Public dwXCountChars As Integer
      Public dwYCountChars As Integer
      Public dwFillAttribute As Integer
      Public dwFlags As Integer
      Public wShowWindow As Short
      Public cbReserved2 As Short
      Public lpReserved2 As Integer
      Public hStdInput As Integer
      Public hStdOutput As Integer
      Public hStdError As Integer
   End Structure
End Class
