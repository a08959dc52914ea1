''' <summary>
''' A dialog that asks for a processing number and year, checks through the shared CLECTGEST object
''' that this processing exists, and on confirmation writes the pair onto that object as it closes.
''' Callers run Init and then InitEntity before showing the form, because confirming, closing and
''' the lookup all use oCleGest. bAnnullato starts true, and in this form only a successful confirm
''' clears it. Closing any other way therefore leaves the CLECTGEST values unchanged. Pressing F5 in
''' the progressive field opens a lookup form, and its choice is confirmed at once.
''' </summary>
Public Class FRMCTAPRI
    Inherits FRM__CHIL

    Public oPar As CLE__CLDP
    Public oCleGest As CLECTGEST
    Public nProgressivo As Integer = 0
    ''' <summary>
    ''' Defaults to True so that closing with Annulla or the window's close box counts as a cancel
    ''' when FormClosing reads it.
    ''' </summary>
    Public bAnnullato As Boolean = True

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            Call InitializeComponent()

            MinimumSize = Size
            oPar = Param

            Init = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function InitEntity(ByRef cleGest As CLECTGEST) As Boolean
        Try
            oCleGest = cleGest
            AddHandler oCleGest.RemoteEvent, AddressOf GestisciEventiEntity

            InitEntity = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            edProgr.NTSSetParam(oMenu, oApp.Tr(Me, 131351805967875149, "Progressivo elaborazione"), "0", 9, 0, 999999999)
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 131352541871257157, "Anno"), "0", 4, 0, 9999)
            edProgr.NTSForzaVisZoom = True

            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMCTAPRI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            InitControls()

            GctlSetRoules()
            GctlApplicaDefaultValue(False)

            edProgr.Text = "0"
            ' The default year equals the upper bound that edAnno_ValidatedAndChanged accepts.
            edAnno.Text = "2025"
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMCTAPRI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Values are copied back only after a successful confirm, so the caller reads nProgr
            ' and nAnno only when bAnnullato is False.
            If Not bAnnullato Then
                oCleGest.nProgr = NTSCInt(edProgr.Text)
                oCleGest.nAnno = NTSCInt(edAnno.Text)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMCTAPRI_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Only a bare F5 opens the lookup; with Shift, Ctrl or Alt held, the key is not marked
            ' handled here.
            If e.KeyCode = Keys.F5 And e.Shift = False And e.Control = False And e.Alt = False Then
                Zoom()
                e.Handled = True
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub Zoom()
        Dim frZoom As FRMCTZOOM = Nothing
        Dim oParam As New CLE__CLDP
        Try
            ' The lookup works only from the progressive box, so F5 pressed in the year box does
            ' nothing.
            If edProgr.Focused Then
                frZoom = NTSNewFormModal("FRMCTZOOM")
                frZoom.Init(oMenu, oParam, DittaCorrente, Nothing)

                ' The lookup form gets the same CLECTGEST instance, and afterwards oParam.strPar1
                ' and strPar2 are read back as progressive and year.
                frZoom.InitEntity(oCleGest)
                frZoom.ShowDialog()

                If frZoom.bAnnullato Then
                    Exit Sub
                End If

                If Not oParam Is Nothing Then
                    edProgr.Text = oParam.strPar1
                    edAnno.Text = oParam.strPar2
                    ' The chosen pair goes through the same existence check as the button, so a
                    ' valid pick closes this dialog immediately.
                    cmdConferma_Click(Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Finally disposes the modal form on every path, including the early Exit Sub after a
            ' cancelled lookup.
            If Not frZoom Is Nothing Then
                frZoom.Dispose()
            End If
            frZoom = Nothing
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        Try
            bAnnullato = True
            Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(sender As Object, e As EventArgs) Handles cmdConferma.Click
        Dim tbTemp As New DataTable
        Try
            ' If GetElaborazione returns False, the dialog stays open and shows no message of its
            ' own.
            If oCleGest.GetElaborazione(NTSCInt(edProgr.Text), NTSCInt(edAnno.Text), tbTemp) Then

                ' No rows means no matching processing: the error is shown, focus returns to the
                ' progressive, and bAnnullato keeps its previous value.
                If tbTemp.Rows.Count = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 131352501497165898, "Elaborazione inesistente."))
                    edProgr.Focus()
                    Exit Sub
                End If

                bAnnullato = False
                Close()
            End If


        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edAnno_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edAnno.ValidatedAndChanged
        Try
            ' The range is inclusive, so 2017 and 2025 pass, while 2016 or 2026 brings back the
            ' previous value from OldEditValue.
            If NTSCInt(edAnno.Text) < 2017 OrElse NTSCInt(edAnno.Text) > 2025 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 131660068559860664, "E' possibile indicare solo un anno compreso tra 2017 e 2025."))
                edAnno.Text = NTSCStr(edAnno.OldEditValue)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
