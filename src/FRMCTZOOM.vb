' Shows a read-only grid of elaborations that the user can filter by year or description and pick
' one from. Init sets up the menu, company and form, InitEntity attaches the CLECTGEST entity, and
' the Load handler asks that entity to fill dsZoom and binds its ZOOM table through dcZoom to the
' grid. InitEntity must run before the form loads, because the Load handler calls
' oCleGest.ApriZoom. On confirm, the selected row's code and year go into oParam and bAnnullato
' becomes False, so the caller can tell a pick from a cancel.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Windows.Forms

Partial Public Class FRMCTZOOM
    Inherits SytaVan.FRM__CHIL
    Public oParam As CLE__CLDP
    Public oCleGest As CLECTGEST
    ''' <summary>
    ''' Starts True, so any way of closing the form other than confirming reports a cancel; only
    ''' cmdConferma_Click sets it to False.
    ''' </summary>
    Public bAnnullato As Boolean = True
    Public dsZoom As DataSet
    ''' <summary>
    ''' Sits between the ZOOM table and the grid, so the two filter handlers can narrow the rows
    ''' without reloading data.
    ''' </summary>
    Public dcZoom As BindingSource = New BindingSource

    Public Overloads Function Init(ByRef Menu As CLE__MENU, _
                        ByRef Param As CLE__CLDP, _
                        Optional ByVal Ditta As String = "", _
                        Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Init = False
        Try

            oMenu = Menu
            oApp = oMenu.App
            ' An empty Ditta falls back to the application's current company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            Call InitializeComponent()

            ' The designed size is known only after InitializeComponent, so it becomes the
            ' smallest size the user can shrink the form to.
            Me.MinimumSize = Me.Size

            oParam = Param

            Init = True
            Exit Function
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function
    Public Overridable Function InitEntity(ByRef cleGest As CLECTGEST) As Boolean
        InitEntity = False
        Try
            Me.oCleGest = cleGest
            AddHandler oCleGest.RemoteEvent, AddressOf GestisciEventiEntity
            Return True
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function
    Public Overridable Sub InitControls()


        ' The closing call sits outside the Try, so it still runs if a setup call fails.
        Call InitControlsBeginEndInit(Me, False)

        Try
            grvZoom.NTSSetParam(oMenu, oApp.Tr(Me, 131360231428482670, "Griglia zoom elaborazioni comunicazioni"))

            edDescr.NTSSetParam(oMenu, oApp.Tr(Me, 131360238679086621, "Filtro descrizione elaborazione"), 255)
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 131360234717428127, "Filtro anno elaborazione"), "0")
            ctt_progr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131360226812691421, "Codice elaborazione"), "0", 9)
            ctt_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131360227150373453, "Descrizione elaborazione"), 255)
            ctt_annoimp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131360227466305153, "Anno"), "0", 4)
            xx_periodicita.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131387922345026247, "Periodo elaborato"), 255)

            grvZoom.NTSAllowDelete = False
            grvZoom.NTSAllowInsert = False
            grvZoom.NTSAllowUpdate = False
            grvZoom.Enabled = False

            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try

        Call InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMCTZOOM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Call InitControls()

            ' If loading fails, the grid stays unbound and the filters have nothing to act on.
            If oCleGest.ApriZoom(dsZoom) = False Then
                Exit Sub
            End If

            dcZoom.DataSource = dsZoom.Tables("ZOOM")
            grZoom.DataSource = dcZoom

            edDescr.Text = ""
            ' "0" is the value edAnno_ValidatedAndChanged treats as "no year filter".
            edAnno.Text = "0"

            GctlSetRoules()

            Call GctlApplicaDefaultValue(False)

        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            bAnnullato = True
            Me.Close()
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click

        ' restituisco il record selezionato


        Try

            ' With no selected row the form stays open and bAnnullato keeps its value.
            If grvZoom.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' Code and year are stored as strings in strPar1 and strPar2 for the caller to read.
            oParam.strPar1 = NTSCStr(grvZoom.NTSGetCurrentDataRow().Item("ctt_progr"))
            oParam.strPar2 = NTSCStr(grvZoom.NTSGetCurrentDataRow().Item("ctt_annoimp"))

            bAnnullato = False

            Me.Close()

        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub edAnno_ValidatedAndChanged(ByVal sender As Object, e As EventArgs) Handles edAnno.ValidatedAndChanged
        Try
            ' Each filter handler replaces the whole Filter, so year and description never
            ' combine: the last one changed applies, and clearing either shows all rows. For
            ' example, typing 2020 gives "ctt_annoimp = 2020".
            If edAnno.Text = "0" Then
                dcZoom.Filter = ""
            Else
                dcZoom.Filter = "ctt_annoimp = " & NTSCInt(edAnno.Text)
            End If
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub edDescr_ValidatedAndChanged(ByVal sender As Object, e As EventArgs) Handles edDescr.ValidatedAndChanged
        Try
            If edDescr.Text.Trim = "" Then
                dcZoom.Filter = ""
            Else
                ' The text is wrapped in * wildcards before CStrSQL, so "iva" matches any
                ' description containing it.
                dcZoom.Filter = "ctt_descr like " & CStrSQL("*" & edDescr.Text & "*")
            End If
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub grvZoom_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grvZoom.DoubleClick
        Try
            If grvZoom.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' A double-click reuses the confirm logic, so both routes fill oParam the same way.
            Call Me.cmdConferma_Click(Nothing, Nothing)
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub

End Class
