Imports System.Globalization
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The test environment, as the launcher prepares it: fresh demo databases (stubs/db/setup.sh
''' --reset, once a run, suffix SYTAVAN_DB or "_test"), folders in a temporary directory, the host's
''' CLE__APP and CLE__MENU, and an answerer that records the messages and answers the questions.
''' </summary>
Public Class Ambiente
    Public Shared ReadOnly Radice As String = TrovaRadice()
    Public Shared ReadOnly Suffisso As String = If(Environment.GetEnvironmentVariable("SYTAVAN_DB"), "_test")
    Private Shared bDbPronto As Boolean

    Public ReadOnly oApp As New CLE__APP
    Public ReadOnly oMenu As CLE__MENU
    Public ReadOnly Cartella As String = Path.Combine(Path.GetTempPath(), "sytavan_" & Guid.NewGuid.ToString("N"))
    Public ReadOnly Messaggi As New List(Of String)
    ''' <summary>Answers to the next questions, in order; a question with none left is answered yes.</summary>
    Public ReadOnly Risposte As New Queue(Of MsgBoxResult)

    Public Sub New(Optional ByVal bDbNuovo As Boolean = False)
        Thread.CurrentThread.CurrentCulture = CultureInfo.GetCultureInfo("it-IT")
        ' A dialog an earlier test waited for and never saw is not this test's.
        For Each h In InAttesa
            RemoveHandler Application.Idle, h
        Next
        InAttesa.Clear()
        ErroriDialogo.Clear()
        If Not bDbPronto OrElse bDbNuovo Then
            Esegui("bash", """" & Path.Combine(Radice, "stubs", "db", "setup.sh") & """ --reset")
            bDbPronto = True
        End If
        Directory.CreateDirectory(Cartella)
        Dim strIni As String = Path.Combine(Cartella, "sytavan.ini")
        File.WriteAllLines(strIni, {"Ditta=DEMO", "Opener=true", "DbAzi=sytaazi" & Suffisso, "DbPrc=sytaprc" & Suffisso,
                                    "AscDir=asc", "RptDir=" & Path.Combine(Radice, "src", "Rpt"), "NetDir=net", "MailPickupDir=" & Path.Combine(Cartella, "mail")})
        oApp.LeggiImpostazioni(strIni)
        oMenu = New CLE__MENU(oApp)
        oApp.MessageHandler = Function(m, s)
                                  Messaggi.Add(m)
                                  If (s And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then Return If(Risposte.Count > 0, Risposte.Dequeue(), MsgBoxResult.Yes)
                                  Return MsgBoxResult.Ok
                              End Function
    End Sub

    ''' <summary>The entity as the main window creates it, its messages recorded (MSG_YESNO answered from Risposte).</summary>
    Public Function Entita() As CLECTGEST
        Dim o As Object = Nothing
        Dim strErr As String = ""
        Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCTGEST", "BECTGEST", o, strErr), strErr)
        Dim ent As CLECTGEST = CType(o, CLECTGEST)
        AddHandler ent.RemoteEvent, AddressOf Ascolta
        Assert.True(ent.Init(oApp, Nothing, Nothing))
        Dim strErr2 As String = ""
        Assert.True(ent.EsistonoTabelle(strErr2), strErr2)
        Return ent
    End Function

    Public Sub Ascolta(ByVal sender As Object, ByRef e As NTSEventArgs)
        If e.TipoEvento = "GRIAGG" OrElse e.TipoEvento = "NomeFile" Then Exit Sub
        Messaggi.Add(e.Message)
        If e.TipoEvento = "MSG_YESNO" Then e.RetValue = If(Risposte.Count = 0 OrElse Risposte.Dequeue() = MsgBoxResult.Yes, "SI", "NO")
    End Sub

    ''' <summary>One value of the company database.</summary>
    Public Function Valore(ByVal strSQL As String) As Object
        Dim o As New CLD__BASE
        o.Init(oApp)
        Dim dt As DataTable = CType(o.OpenRecordset(strSQL), DataTable)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function

    Public Function Esegui(ByVal strSQL As String, Optional ByVal tipo As CLE__APP.DBTIPO = CLE__APP.DBTIPO.DBAZI) As Integer
        Dim o As New CLD__BASE
        o.Init(oApp)
        Return o.Execute(strSQL, tipo)
    End Function

    Private Shared Sub Esegui(ByVal strProg As String, ByVal strArgs As String)
        Dim psi As New ProcessStartInfo(strProg, strArgs) With {.UseShellExecute = False}
        psi.EnvironmentVariables("SYTAVAN_DB") = Suffisso
        Using p As Process = Process.Start(psi)
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception(strProg & " " & strArgs & " exit " & p.ExitCode)
        End Using
    End Sub

    Private Shared Function TrovaRadice() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing AndAlso Not File.Exists(Path.Combine(d.FullName, "src", "SytaVan.vbproj"))
            d = d.Parent
        End While
        Return d.FullName
    End Function
End Class

Partial Public Class Ambiente
    ''' <summary>
    ''' A new communication as FRMCTNUOV hands it to the entity (progressive from GetProgressivo,
    ''' the quarter's period), elaborated and saved; ds holds it afterwards.
    ''' </summary>
    Public Function NuovaComunicazione(ByVal ent As CLECTGEST, ByRef ds As DataSet, ByVal nAnno As Integer, ByVal strPeriodicita As String, ByVal nTrimestre As Integer, Optional ByVal bSalva As Boolean = True, Optional ByVal strDescr As String = "") As Boolean
        Dim nProgr As Integer = 0
        Assert.True(ent.GetProgressivo(nAnno, nProgr))
        ent.nProgr = nProgr
        ent.strDescrElab = If(strDescr <> "", strDescr, "Prova " & strPeriodicita & nTrimestre)
        ent.nAnno = nAnno
        ent.strPeriodicita = strPeriodicita
        ent.b1Trimestre = nTrimestre = 1
        ent.b2Trimestre = nTrimestre = 2
        ent.b3Trimestre = nTrimestre = 3
        ent.b4Trimestre = nTrimestre = 4
        ent.strCodFisDich = "RSSMRA80A01H501U"
        ent.nCodCarica = 1
        ent.bFirmaDich = True
        ent.strInizioPeriodo = New Date(nAnno, nTrimestre * 3 - 2, 1).ToString("dd/MM/yyyy")
        ent.strFinePeriodo = New Date(nAnno, nTrimestre * 3, 1).AddMonths(1).AddDays(-1).ToString("dd/MM/yyyy")
        If Not ent.Elabora(ds) Then Return False
        Return Not bSalva OrElse ent.Salva(False)
    End Function
End Class

Partial Public Class Ambiente
    Public Shared ReadOnly ErroriDialogo As New List(Of String)

    ''' <summary>Runs azione, once, on the next visible form of type T: the user's part in a modal dialog.</summary>
    Public Shared Sub AlDialogo(Of T As Form)(ByVal azione As Action(Of T))
        Dim h As EventHandler = Nothing
        h = Sub(s, e)
                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                If f Is Nothing Then Exit Sub
                RemoveHandler Application.Idle, h
                InAttesa.Remove(h)
                Try
                    azione(f)
                Catch ex As Exception
                    ' A failed check closes the dialog, so the test goes on to report it.
                    ErroriDialogo.Add(ex.Message)
                    f.Close()
                End Try
            End Sub
        AddHandler Application.Idle, h
        InAttesa.Add(h)
    End Sub

    Private Shared ReadOnly InAttesa As New List(Of EventHandler)

    ''' <summary>The main window as the launcher opens it.</summary>
    Public Function Finestra() As FRMCTGEST
        Dim f As New FRMCTGEST
        Assert.True(f.Init(oMenu, Nothing, "DEMO"))
        f.Show()
        Application.DoEvents()
        Return f
    End Function
End Class

Partial Public Class Ambiente
    ''' <summary>A real click of the mouse (xdotool) at a point of a control, its centre when none is given.</summary>
    Public Shared Sub Clic(ByVal c As Control, Optional ByVal p As Drawing.Point? = Nothing)
        Dim s As Drawing.Point = c.PointToScreen(If(p, New Drawing.Point(c.Width \ 2, c.Height \ 2)))
        Xdotool("mousemove " & s.X & " " & s.Y & " sleep 0.2 click 1")
    End Sub

    ''' <summary>A real click on a cell of a grid (column by name, row by index).</summary>
    Public Shared Sub Clic(ByVal g As DataGridView, ByVal nRiga As Integer, ByVal strColonna As String)
        Dim r As Drawing.Rectangle = g.GetCellDisplayRectangle(g.Columns(strColonna).Index, nRiga, False)
        Clic(g, New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
    End Sub

    ''' <summary>A real click on the toolbar item of the form named strNome.</summary>
    Public Shared Sub ClicBarra(ByVal f As Form, ByVal strNome As String)
        Dim ts As ToolStrip = Tutti(f).OfType(Of ToolStrip).First(Function(t) t.Items.ContainsKey(strNome))
        Dim r As Drawing.Rectangle = ts.Items(strNome).Bounds
        Clic(ts, New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
    End Sub

    ''' <summary>Real keys (xdotool key names, e.g. "Return", "shift+F4") or text typed.</summary>
    Public Shared Sub Tasti(ByVal strTasti As String)
        Xdotool("key " & strTasti)
    End Sub
    Public Shared Sub Scrivi(ByVal strTesto As String)
        Xdotool("type """ & strTesto & """")
    End Sub

    Private Shared Function Tutti(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Tutti(x)))
    End Function

    ''' <summary>Runs xdotool on the display, then lets the program handle the events it caused.</summary>
    Private Shared Sub Xdotool(ByVal strArgs As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", strArgs) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        ' A real message loop for a while: DoEvents would leave out the dialog keys (Enter, Tab).
        Dim ctx As New ApplicationContext
        Using t As New Global.System.Windows.Forms.Timer With {.Interval = 400}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   ctx.ExitThread()
                               End Sub
            t.Start()
            Application.Run(ctx)
        End Using
    End Sub
End Class
