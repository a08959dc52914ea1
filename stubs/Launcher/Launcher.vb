' The host's part, standing in for the ERP that loads this module: reads the settings file,
' creates the application and menu objects, then creates the main window FRMCTGEST for the
' company as the menu would (Init, then show) and runs it.
Imports System.Globalization
Imports System.IO
Imports System.Threading

Public Module Launcher
    <STAThread>
    Public Sub Main(ByVal args As String())
        ' The host runs in Italian: dates dd/MM/yyyy, amounts with the decimal comma.
        Thread.CurrentThread.CurrentCulture = CultureInfo.GetCultureInfo("it-IT")
        Application.EnableVisualStyles()

        Dim oApp As New CLE__APP
        oApp.LeggiImpostazioni(If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sytavan.ini")))
        Dim oMenu As New CLE__MENU(oApp)

        Dim frm As New FRMCTGEST
        If Not frm.Init(oMenu, Nothing, oApp.Ditta) Then Exit Sub
        Application.Run(frm)
    End Sub
End Module
