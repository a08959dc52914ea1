''' <summary>
''' The update check of the main window's first activation against the stand-in update
''' service (stubs/LiveUpdate, started here on a free port), Aggiorna and Documentazione.
''' </summary>
Public Class LiveUpdateTests
    Public Sub New()
        ' VBCodeProvider compiles the service proxy with vbnc, whose stand-in is in stubs/.
        Dim strStubs As String = Path.Combine(Ambiente.Radice, "stubs")
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(strStubs) Then
            Environment.SetEnvironmentVariable("PATH", strStubs & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub

    <Fact>
    Public Sub NewerVersionShowsPanel_AggiornaDownloads_DocumentazioneOpensNotes()
        Dim amb As New Ambiente
        Dim strAperto As String = Apertura(amb)
        File.WriteAllText(Path.Combine(amb.Cartella, "BNCTGEST_9.1.zip"), "aggiornamento")
        Dim nPorta As Integer
        Using srv As Process = Servizio(amb, nPorta, "BNCTGEST|1.0.0.0|/|BNCTGEST_1.0.zip|", "BNCTGEST|9.1.0.0|/|BNCTGEST_9.1.zip|/note.txt", "BNCTGESTX|9.9.0.0|/|x.zip|")
            Try
                Using f As FRMCTGEST = Apri(amb, nPorta)
                    Assert.True(f.pnLiveUpdate.Visible)
                    Assert.True(f.cmdUpdate.Visible And f.cmdDoc.Visible And f.lbAgg.Visible)
                    Assert.Contains("9.1.0.0", f.lbAgg.Text)

                    f.cmdUpdate.PerformClick()
                    Assert.Equal("aggiornamento", File.ReadAllText(Path.Combine(amb.oApp.NetDir, "BNCTGEST_9.1.zip")))

                    f.cmdDoc.PerformClick()
                    Assert.Equal("http://127.0.0.1:" & nPorta & "/note.txt", Aperto(strAperto))
                End Using
            Finally
                srv.Kill()
            End Try
        End Using
        Assert.Equal({"Confermi di voler installare l'aggiornamento?", "Aggiornamento scaricato in " & Path.Combine(amb.oApp.NetDir, "BNCTGEST_9.1.zip")}, amb.Messaggi)
    End Sub

    <Fact>
    Public Sub NoPanelWhenServiceIsDownOrHasNoNewerVersion()
        Dim amb As New Ambiente
        Dim nPorta As Integer
        Using srv As Process = Servizio(amb, nPorta, "BNCTGEST|1.0.0.0|/|BNCTGEST_1.0.zip|")
            Try
                Using f As FRMCTGEST = Apri(amb, nPorta)
                    Assert.False(f.pnLiveUpdate.Visible)
                    Assert.Equal("Versione 1.0.0.0", f.lbVersion.Text)
                End Using
            Finally
                srv.Kill()
                srv.WaitForExit()
            End Try
        End Using
        Using f As FRMCTGEST = Apri(amb, nPorta)
            Assert.False(f.pnLiveUpdate.Visible)
            Assert.True(f.pnVersion.Visible)
        End Using
        Assert.Empty(amb.Messaggi)
    End Sub

    ''' <summary>The main window as the launcher opens it, once its first activation has asked for the update.</summary>
    Friend Shared Function Apri(ByVal amb As Ambiente, ByVal nPorta As Integer) As FRMCTGEST
        amb.oApp.Settings("BSCTGEST\LIVEUPDATE\.\Wsdl") = "http://127.0.0.1:" & nPorta & "/LiveUpdate?wsdl"
        Dim f As New FRMCTGEST
        Assert.True(f.Init(amb.oMenu, Nothing, "DEMO"))
        f.Show()
        For i As Integer = 1 To 100
            Application.DoEvents()
            If f.lbVersion.Text.StartsWith("Versione ") Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return f
    End Function

    ''' <summary>The stand-in update service on a free port, with these lines as its data.</summary>
    Private Shared Function Servizio(ByVal amb As Ambiente, ByRef nPorta As Integer, ParamArray righe As String()) As Process
        Dim tl As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tl.Start()
        nPorta = CType(tl.LocalEndpoint, Net.IPEndPoint).Port
        tl.Stop()
        Dim strDati As String = Path.Combine(amb.Cartella, "aggiornamenti.txt")
        File.WriteAllLines(strDati, righe)
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LiveUpdate.exe") & """ " & nPorta & " """ & strDati & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        p.StandardOutput.ReadLine()
        Return p
    End Function

    ''' <summary>Sets the opener of NTSProcessStart to a script that writes what it opens into the file returned.</summary>
    Friend Shared Function Apertura(ByVal amb As Ambiente) As String
        Dim strScript As String = Path.Combine(amb.Cartella, "apri")
        File.WriteAllText(strScript, "#!/bin/sh" & vbLf & "echo ""$1"" >> ""$0.txt""" & vbLf)
        Process.Start("chmod", "+x """ & strScript & """").WaitForExit()
        amb.oApp.Settings("Opener") = strScript
        Return strScript & ".txt"
    End Function

    ''' <summary>What the opener was given, once it has run.</summary>
    Friend Shared Function Aperto(ByVal strFile As String) As String
        For i As Integer = 1 To 50
            If File.Exists(strFile) Then Return File.ReadAllText(strFile).Trim
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function
End Class

''' <summary>Guida (toolbar) and F1 open the program's help, HelpFile relative to the settings file, once each.</summary>
Public Class GuidaTests
    <Fact>
    Public Sub GuidaAndF1OpenTheHelpFileOnceEach()
        Dim amb As New Ambiente
        Dim strIni As String = Path.Combine(amb.Cartella, "sytavan.ini")
        File.AppendAllText(strIni, "HelpFile=guida.html" & vbLf)
        amb.oApp.LeggiImpostazioni(strIni)
        Dim strAperto As String = LiveUpdateTests.Apertura(amb)
        Dim strGuida As String = Path.Combine(amb.Cartella, "guida.html")
        Using f As FRMCTGEST = LiveUpdateTests.Apri(amb, 9)
            Ambiente.ClicBarra(f, "tlbGuida")
            Assert.Equal(strGuida, LiveUpdateTests.Aperto(strAperto))
            Ambiente.Tasti("F1")
            Threading.Thread.Sleep(500)
            Assert.Equal({strGuida, strGuida}, File.ReadAllLines(strAperto))
        End Using
    End Sub
End Class
