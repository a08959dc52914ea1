''' <summary>
''' A dialog that gathers the options for a generated XML file: whether to email it, to a main and
''' an optional second address, whether to attach the PDF, and whether to compress it. Init stores
''' the menu, application, company and parameters, then builds the controls. InitEntity links the
''' form to the CLECTGEST object that receives the choices. Load starts with sending switched off,
''' and the Confirm and Cancel buttons set bAnnullato before closing. The choices reach oCleGest
''' only in FormClosing, so InitEntity must run before the form closes.
''' </summary>
Public Class FRMCTFILE
    Inherits FRM__CHIL

    Public oPar As CLE__CLDP
    Public oCleGest As CLECTGEST
    ''' <summary>
    ''' Starts as True, so any close other than through Confirm, such as the window's close box,
    ''' counts as cancelled and clears the options on oCleGest.
    ''' </summary>
    Public bAnnullato As Boolean = True

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            Me.oMenu = Menu
            Me.oApp = Me.oMenu.App

            ' An empty Ditta falls back to the application's current company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = Me.oApp.Ditta
            End If

            InitializeComponent()

            ' Read after InitializeComponent, so the form cannot be shrunk below its designed
            ' size.
            MinimumSize = Size

            Me.oPar = Param

            Init = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Function InitEntity(ByRef cleGest As CLECTGEST) As Boolean
        Try
            Me.oCleGest = cleGest
            ' Events that the entity raises through RemoteEvent are handled by
            ' GestisciEventiEntity for as long as the form is linked to it.
            AddHandler Me.oCleGest.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)

            InitEntity = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Sub InitControls()

        InitControlsBeginEndInit(Me, False)

        Try
            Me.ckInvia.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 131389850050248081, "Invia file xml"), "S", "N")
            Me.ckComprimi.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 131394181363569056, "Comprimi il file xml generato"), "S", "N")
            Me.ckInviaPdf.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 131393293904953577, "Allega anche il file pdf"), "S", "N")
            Me.edIndir.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 131389850050248082, "Indirizzo email principale"), 255)
            Me.edIndir2.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 131389850050248083, "Indirizzo email secondartio (facoltativo)"), 255)
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub
    Public Overridable Sub FRMCTFILE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            InitControls()

            ' Sending starts unticked, so the address fields and the PDF option start disabled
            ' until ckInvia_CheckedChanged runs.
            Me.ckInvia.Checked = False
            Me.lbIndir.Enabled = False
            Me.edIndir.Enabled = False
            Me.lbIndir2.Enabled = False
            Me.edIndir2.Enabled = False
            Me.ckInviaPdf.Enabled = False

            GctlSetRoules()

            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub FRMCTFILE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' The trimmed addresses and the PDF flag are copied only on a confirmed close with
            ' sending ticked. Otherwise they are blanked, so a cancelled dialog leaves no send
            ' request on the entity.
            If Not Me.bAnnullato And Me.ckInvia.Checked Then
                Me.oCleGest.strIndirEmail = Me.edIndir.Text.Trim()
                Me.oCleGest.strIndirEmail2 = Me.edIndir2.Text.Trim()
                Me.oCleGest.bAllegaPDF = Me.ckInviaPdf.Checked
            Else
                Me.oCleGest.strIndirEmail = ""
                Me.oCleGest.strIndirEmail2 = ""
                Me.oCleGest.bAllegaPDF = False
            End If

            ' Compression, likewise, is set only when the dialog was confirmed.
            If Not Me.bAnnullato And Me.ckComprimi.Checked Then
                Me.oCleGest.bComprimiXml = True
            Else
                Me.oCleGest.bComprimiXml = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub ckInvia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckInvia.CheckedChanged
        Try
            ' Unticking disables the address and PDF controls and clears their text and tick, so
            ' no addresses remain from an earlier entry when sending is ticked again.
            If Me.ckInvia.Checked Then
                GctlSetVisEnab(Me.lbIndir, False)
                GctlSetVisEnab(Me.edIndir, False)
                GctlSetVisEnab(Me.lbIndir2, False)
                GctlSetVisEnab(Me.edIndir2, False)
                GctlSetVisEnab(Me.ckInviaPdf, False)
            Else
                Me.lbIndir.Enabled = False
                Me.edIndir.Enabled = False
                Me.edIndir.Text = ""
                Me.lbIndir2.Enabled = False
                Me.edIndir2.Enabled = False
                Me.edIndir2.Text = ""
                Me.ckInviaPdf.Checked = False
                Me.ckInviaPdf.Enabled = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.bAnnullato = True
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click

        Try
            ' Only the main address is required when sending, and the second stays optional.
            ' Leaving before bAnnullato is set keeps the dialog open for correction.
            If Me.ckInvia.Checked And Me.edIndir.Text.Trim() = "" Then
                Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 131389852199536685, "Se è impostato di inviare il file xml, è necessario indicare l'indirizzo email."))
                Exit Sub
            End If
            Me.bAnnullato = False
            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
