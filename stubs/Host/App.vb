' Stand-in for the ERP host framework's application and menu objects (CLE__APP, CLE__MENU,
' CLE__CLDP, CLE__EVNT): folders, company, database, messages, translation, settings and the
' start of other programs, each in its plainest working form.
Imports System.IO

Public Class CLE__APP
    Public Enum DBTIPO
        DBAZI = 0
        DBPRC = 1
    End Enum

    ''' <summary>The connection data of one database.</summary>
    Public Class DbInfo
        Public Property Nome As String = ""
        Public Property Server As String = "127.0.0.1"
        Public Property Porta As Integer = 3306
        Public Property Utente As String = ""
        Public Property Password As String = ""
        Public Property SQLUnicode As Boolean
        Public ReadOnly Property ConnectionString As String
            Get
                Return "Server=" & Server & ";Port=" & Porta & ";Database=" & Nome & ";User ID=" & Utente & ";Password=" & Password & ";AllowUserVariables=True;NoBackslashEscapes=true;ConvertZeroDateTime=True;DefaultCommandTimeout=120"
            End Get
        End Property
    End Class

    ''' <summary>The host's table dictionary: dttDalconf lists, per table, its keys and description column.</summary>
    Public Class DbApInfo
        Public ReadOnly Property dttDalconf As New DataTable("DALCONF")
        Public Sub New()
            For Each c In {"dl_nome", "dl_tabella", "dl_perditta", "dl_prefisso", "dl_chiavi", "dl_tipichiavi", "dl_descr", "dl_tipo"}
                dttDalconf.Columns.Add(c, GetType(String))
            Next
            dttDalconf.Rows.Add("TABANAZ", "tabanaz", "N", "tb_az", "codditt", "S", "tb_azrags", "D")
            dttDalconf.Rows.Add("ANAZIVA", "anaziva", "S", "ai_", "ai_aanno", "N", "ai_aanno", "D")
            dttDalconf.AcceptChanges()
        End Sub
    End Class

    Public Shared Property Current As CLE__APP

    Public Property Ditta As String = ""
    Public Property Db As New DbInfo
    Public Property DbPrc As New DbInfo
    Public Property DbAp As New DbApInfo
    Public Property AscDir As String = ""
    Public Property RptDir As String = ""
    Public Property ChildImageDir As String = ""
    Public Property NetDir As String = ""
    Public Property ServerDir As String = ""
    Public Property FormatImporti As String = "#,##0.00"
    ''' <summary>The host's settings, from its settings file.</summary>
    Public ReadOnly Property Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Where the host's messages go: Nothing shows them in a message box; a caller that drives the
    ''' program without a screen (a test) sets its own answerer.
    ''' </summary>
    Public Property MessageHandler As Func(Of String, MsgBoxStyle, MsgBoxResult)

    Public Sub New()
        Current = Me
    End Sub

    ''' <summary>Reads a settings file of key=value lines (# starts a comment).</summary>
    Public Sub LeggiImpostazioni(ByVal strFile As String)
        For Each l In File.ReadAllLines(strFile)
            Dim s As String = l.Trim
            If s = "" OrElse s.StartsWith("#") OrElse Not s.Contains("=") Then Continue For
            Settings(s.Substring(0, s.IndexOf("=")).Trim) = s.Substring(s.IndexOf("=") + 1).Trim
        Next
        Ditta = Setting("Ditta", "DEMO")
        Db = New DbInfo With {.Nome = Setting("DbAzi", "sytaazi"), .Server = Setting("DbServer", "127.0.0.1"), .Porta = CInt(Setting("DbPort", "3306")), .Utente = Setting("DbUser", "sytavan"), .Password = Setting("DbPassword", "sytavan")}
        DbPrc = New DbInfo With {.Nome = Setting("DbPrc", "sytaprc"), .Server = Db.Server, .Porta = Db.Porta, .Utente = Db.Utente, .Password = Db.Password}
        Dim strBase As String = Path.GetDirectoryName(Path.GetFullPath(strFile))
        AscDir = Cartella("AscDir", strBase)
        RptDir = Cartella("RptDir", strBase)
        ChildImageDir = Cartella("ChildImageDir", strBase)
        NetDir = Cartella("NetDir", strBase)
        ServerDir = Cartella("ServerDir", strBase)
        If Setting("MailPickupDir", "") <> "" Then Settings("MailPickupDir") = Path.GetFullPath(Path.Combine(strBase, Setting("MailPickupDir", "")))
        ' A help file named relative to the settings file is under its folder; an address stays as it is.
        If Setting("HelpFile", "") <> "" AndAlso Not Setting("HelpFile", "").Contains("://") Then Settings("HelpFile") = Path.GetFullPath(Path.Combine(strBase, Setting("HelpFile", "")))
    End Sub

    Public Function Setting(ByVal strKey As String, ByVal strDefault As String) As String
        Dim v As String = Nothing
        If Settings.TryGetValue(strKey, v) AndAlso v <> "" Then Return v
        Return strDefault
    End Function

    Private Function Cartella(ByVal strKey As String, ByVal strBase As String) As String
        Dim v As String = Setting(strKey, strBase)
        If Not Path.IsPathRooted(v) Then v = Path.Combine(strBase, v)
        Directory.CreateDirectory(v)
        Return v.TrimEnd(Path.DirectorySeparatorChar)
    End Function

    ''' <summary>Translation: the host keeps Italian, the "|" marks around untranslated parts go.</summary>
    Public Function Tr(ByVal oSender As Object, ByVal lId As Long, ByVal strText As String, Optional ByVal strParam As String = "") As String
        Return strText.Replace("|", "")
    End Function

    Public Function Messaggio(ByVal strMsg As String, ByVal style As MsgBoxStyle) As MsgBoxResult
        If MessageHandler IsNot Nothing Then Return MessageHandler.Invoke(strMsg, style)
        Dim r As MsgBoxResult = MsgBox(strMsg, style, "Comunicazioni liquidazioni IVA")
        FRM__CHIL.RiattivaUltima()
        Return r
    End Function

    Public Sub MsgBoxErr(ByVal strMsg As String)
        Messaggio(strMsg, MsgBoxStyle.Critical)
    End Sub
    Public Sub MsgBoxInfo(ByVal strMsg As String)
        Messaggio(strMsg, MsgBoxStyle.Information)
    End Sub
    Public Function MsgBoxInfoYesNo_DefYes(ByVal strMsg As String) As DialogResult
        Return If(Messaggio(strMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton1) = MsgBoxResult.Yes, DialogResult.Yes, DialogResult.No)
    End Function
    Public Function MsgBoxInfoYesNo_DefNo(ByVal strMsg As String) As DialogResult
        Return If(Messaggio(strMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes, DialogResult.Yes, DialogResult.No)
    End Function

    ''' <summary>
    ''' Checks an Italian codice fiscale or partita IVA: nTipo 1 partita IVA, 2 codice fiscale of a
    ''' person, 3 either of them (length, characters and check character).
    ''' </summary>
    Public Function CheckCfpi(ByVal nTipo As Integer, ByVal strCod As String) As Boolean
        strCod = If(strCod, "").Trim.ToUpperInvariant
        If strCod.Length = 11 AndAlso nTipo <> 2 Then Return CheckPartitaIva(strCod)
        If strCod.Length = 16 AndAlso nTipo <> 1 Then Return CheckCodiceFiscale(strCod)
        Return False
    End Function

    Private Shared Function CheckPartitaIva(ByVal s As String) As Boolean
        If Not s.All(Function(ch) Char.IsDigit(ch)) Then Return False
        Dim nSum As Integer = 0
        For i As Integer = 0 To 9
            Dim d As Integer = AscW(s(i)) - 48
            If i Mod 2 = 1 Then
                d *= 2
                If d > 9 Then d -= 9
            End If
            nSum += d
        Next
        Return (10 - nSum Mod 10) Mod 10 = AscW(s(10)) - 48
    End Function

    Private Shared ReadOnly nDispari As Integer() = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}

    Private Shared Function CheckCodiceFiscale(ByVal s As String) As Boolean
        If Not s.All(Function(ch) Char.IsLetterOrDigit(ch) AndAlso AscW(ch) < 128) Then Return False
        Dim nSum As Integer = 0
        For i As Integer = 0 To 14
            Dim ch As Char = s(i)
            Dim n As Integer = If(Char.IsDigit(ch), AscW(ch) - 48, AscW(ch) - 65)
            nSum += If(i Mod 2 = 0, nDispari(n), n)
        Next
        Return ChrW(65 + nSum Mod 26) = s(15)
    End Function
End Class

''' <summary>The host's menu: it owns the application object, the settings and the start of other programs.</summary>
Public Class CLE__MENU
    Public Property App As CLE__APP
    Public Property oCleComm As Object
    ''' <summary>When set, it takes the programs started through RunChild in place of their stand-in window (tests).</summary>
    Public Property ChildHandler As Action(Of String, String)

    Public Sub New(ByVal oApp As CLE__APP)
        App = oApp
    End Sub

    Private ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(App.NetDir, "settings.ini")
        End Get
    End Property

    ''' <summary>A setting of a program, from the module's settings file, else the host's settings (key prog\sez\subsez\key), else the default.</summary>
    Public Function GetSettingBus(ByVal strProg As String, ByVal strSez As String, ByVal strSubSez As String, ByVal strKey As String, ByVal strDefault As String, ByVal strUser As String, ByVal strDefault2 As String) As String
        Dim strName As String = strProg & "\" & strSez & "\" & strSubSez & "\" & strKey & "="
        If File.Exists(SettingsFile) Then
            For Each l In File.ReadAllLines(SettingsFile)
                If l.StartsWith(strName, StringComparison.OrdinalIgnoreCase) Then Return l.Substring(strName.Length)
            Next
        End If
        Return App.Setting(strName.TrimEnd("="c), strDefault)
    End Function

    Public Function SaveSettingBus(ByVal strProg As String, ByVal strSez As String, ByVal strSubSez As String, ByVal strKey As String, ByVal strValue As String, ByVal strUser As String, ByVal strTipo As String, ByVal strDefault As String, ByVal strPar1 As String) As Boolean
        Dim strName As String = strProg & "\" & strSez & "\" & strSubSez & "\" & strKey & "="
        Dim lines As New List(Of String)
        If File.Exists(SettingsFile) Then lines.AddRange(File.ReadAllLines(SettingsFile))
        lines.RemoveAll(Function(l) l.StartsWith(strName, StringComparison.OrdinalIgnoreCase))
        lines.Add(strName & If(strValue, ""))
        File.WriteAllLines(SettingsFile, lines)
        Return True
    End Function

    ''' <summary>A record of a host table by its code, through the data layer.</summary>
    Public Function ValCodiceDb(ByVal strCod As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String, ByRef strDescr As String, ByRef dttOut As DataTable, Optional ByVal strPar1 As String = "", Optional ByVal strPar2 As String = "", Optional ByVal strPar3 As String = "") As Boolean
        Dim o As New CLD__BASE
        o.Init(App)
        Return o.ValCodiceDb(strCod, strDitta, strTabella, strTipo, strDescr, dttOut, strPar1, strPar2, strPar3)
    End Function

    ''' <summary>Starts another program of the host with its parameters; here its stand-in window shows them.</summary>
    Public Function RunChild(ByVal strNomProg As String, ByVal strClass As String, ByVal strTitolo As String, ByVal strDitta As String, ByVal strPar1 As String, ByVal strPar2 As String, ByVal oPar As Object, ByVal strParam As String, ByVal bModal As Boolean, ByVal bRicarica As Boolean) As Boolean
        If ChildHandler IsNot Nothing Then
            ChildHandler.Invoke(strNomProg, strParam)
            Return True
        End If
        Dim f As New FRMCHILD(App, strNomProg, strTitolo, strDitta, strParam)
        If bModal Then
            f.ShowDialog()
            f.Dispose()
        Else
            f.Show()
        End If
        Return True
    End Function
End Class

''' <summary>
''' Stands in for the host's other programs started through RunChild: a plain window with the
''' program asked for and its parameters; "APRI;date;number" (the journal program) also lists
''' that entry's VAT rows from MOVIVA.
''' </summary>
Public Class FRMCHILD
    Inherits Form

    Public ReadOnly grMovimenti As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

    Public Sub New(ByVal oApp As CLE__APP, ByVal strNomProg As String, ByVal strTitolo As String, ByVal strDitta As String, ByVal strParam As String)
        Text = strTitolo & " (" & strNomProg & ")"
        Size = New Size(900, 300)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(grMovimenti)
        Controls.Add(New Label With {.Dock = DockStyle.Top, .Height = 24, .Text = "Programma " & strNomProg & ", ditta " & strDitta & ", parametri: " & strParam})
        Dim v As String() = strParam.Split(";"c)
        If v.Length < 3 OrElse v(0) <> "APRI" Then Exit Sub
        Dim dt As New DataTable
        Using cn As New MySqlConnector.MySqlConnection(oApp.Db.ConnectionString)
            Using cmd As New MySqlConnector.MySqlCommand("SELECT * FROM moviva WHERE codditt = @ditta AND mi_datreg = @datreg AND mi_numreg = @numreg ORDER BY mi_codiva", cn)
                cmd.Parameters.AddWithValue("@ditta", strDitta)
                cmd.Parameters.AddWithValue("@datreg", Date.Parse(v(1)))
                cmd.Parameters.AddWithValue("@numreg", Integer.Parse(v(2)))
                Call New MySqlConnector.MySqlDataAdapter(cmd).Fill(dt)
            End Using
        End Using
        grMovimenti.DataSource = dt
    End Sub
End Class

''' <summary>The parameters one program hands another.</summary>
Public Class CLE__CLDP
    Public strPar1 As String = ""
    Public strPar2 As String = ""
    Public strPar3 As String = ""
    Public strParam As String = ""
    Public ctlPar1 As Object
End Class

''' <summary>Controls shared between a program and the ones it opens.</summary>
Public Class CLE__EVNT
End Class
