' Stand-in for the ERP host framework's entity base (CLE__BASE) and send entity (CLE__SEND):
' the entity creates its data layer by name, raises its messages to the form (RemoteEvent) and
' keeps a text log; CLE__SEND sends mail through System.Net.Mail to the SMTP server, or the
' pickup folder, that the settings name.
Imports System.IO
Imports System.Net.Mail

Public Class CLE__BASE
    Public oApp As CLE__APP
    Public oScript As INT__SCRIPT
    Public oCleLbmenu As Object
    Public ocldBase As Object
    Public strNomeDal As String = "BD__BASE"
    Public strNomeTabella As String = ""
    Public strDittaCorrente As String = ""
    Public dsShared As DataSet
    Public strPrevCelValue As String = ""

    Public Event RemoteEvent As NTSEventHandler

    Public Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object) As Boolean
        Return Init(App, oScriptEngine, oCleLbmenu, "", False, "", "")
    End Function

    Public Overridable Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        oApp = App
        oScript = oScriptEngine
        Me.oCleLbmenu = oCleLbmenu
        strNomeTabella = strTabella
        strDittaCorrente = App.Ditta
        Dim strErr As String = ""
        If strNomeDal <> "BD__BASE" Then
            If Not NTSIstanziaDll(App.ServerDir, App.NetDir, "BN" & strNomeDal.Substring(2), strNomeDal, ocldBase, strErr) Then Throw New NTSException(strErr)
        Else
            ocldBase = New CLD__BASE
        End If
        Return True
    End Function

    ''' <summary>Hands a message to the forms listening to this entity.</summary>
    Public Overridable Sub ThrowRemoteEvent(ByVal e As NTSEventArgs)
        RaiseEvent RemoteEvent(Me, e)
    End Sub

    Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
        Return True
    End Function

    Public Overridable Function TestPreSalva() As Boolean
        Return True
    End Function

    ''' <summary>The company's extended-module flags (licence data), from the company table.</summary>
    Public Overridable Function ModuliExtDittaDitt(ByVal strDitta As String) As Integer
        Dim o As New CLD__BASE
        o.Init(oApp)
        Return o.LeggiModuliExtDitta(strDitta)
    End Function

#Region "Log"
    Public nCountLog As Integer
    Public LogFileName As String = ""
    Private oLog As StreamWriter

    ''' <summary>Opens a new text log in the host's folder for logs (AscDir\log).</summary>
    Public Overridable Sub LogStart(ByVal strNome As String)
        LogStop()
        Dim strDir As String = Path.Combine(oApp.AscDir, "log")
        Directory.CreateDirectory(strDir)
        For Each ch In Path.GetInvalidFileNameChars().Concat({"/"c, "\"c})
            strNome = strNome.Replace(ch, "_"c)
        Next
        LogFileName = Path.Combine(strDir, strNome & ".log")
        nCountLog = 0
        oLog = New StreamWriter(LogFileName, False)
    End Sub

    Public Overridable Sub LogWrite(ByVal strText As String, Optional ByVal bCount As Boolean = True)
        If oLog Is Nothing Then Exit Sub
        oLog.WriteLine(strText)
        If bCount Then nCountLog += 1
    End Sub

    Public Overridable Sub LogStop()
        If oLog Is Nothing Then Exit Sub
        oLog.Close()
        oLog = Nothing
    End Sub
#End Region
End Class

''' <summary>The host's mail entity: InviaMail sends a message with its attachments.</summary>
Public Class CLE__SEND
    Inherits CLE__BASE

    Public Overridable Function InviaMail(ByVal strDitta As String, ByVal strTo As String, ByVal strCc As String, ByVal strBcc As String, ByVal strSubject As String, ByVal strAllegati As String(), ByVal bHtml As Boolean, ByVal strBody As String, ByRef strErrore As String) As Boolean
        Try
            Using msg As New MailMessage()
                msg.From = New MailAddress(oApp.Setting("MailFrom", "comunicazioni@localhost"))
                For Each a In strTo.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                    msg.To.Add(a.Trim)
                Next
                For Each a In If(strCc, "").Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                    msg.CC.Add(a.Trim)
                Next
                For Each a In If(strBcc, "").Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                    msg.Bcc.Add(a.Trim)
                Next
                msg.Subject = strSubject
                msg.Body = strBody
                msg.IsBodyHtml = bHtml
                For Each f In If(strAllegati, New String() {})
                    If Not String.IsNullOrEmpty(f) Then msg.Attachments.Add(New Attachment(f))
                Next
                Using smtp As New SmtpClient()
                    Dim strPickup As String = oApp.Setting("MailPickupDir", "")
                    If strPickup <> "" Then
                        Directory.CreateDirectory(strPickup)
                        smtp.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                        smtp.PickupDirectoryLocation = strPickup
                    Else
                        smtp.Host = oApp.Setting("SmtpServer", "127.0.0.1")
                        smtp.Port = CInt(oApp.Setting("SmtpPort", "25"))
                    End If
                    smtp.Send(msg)
                End Using
            End Using
            strErrore = ""
            Return True
        Catch ex As Exception
            strErrore = ex.Message
            Return False
        End Try
    End Function
End Class
