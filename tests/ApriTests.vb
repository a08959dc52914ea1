''' <summary>Open (by key and through the zoom), edit and save, row commands, delete, parameters.</summary>
Public Class ApriTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own Ambiente:
    ''' a new temporary folder, an empty message list and answer queue, and a cleared set of pending
    ''' dialog actions. The database is reset only once per run, so communications saved by earlier
    ''' tests are still there.
    ''' </summary>
    Private ReadOnly amb As New Ambiente
    Private ReadOnly nProgr As Integer
    ''' <summary>
    ''' An eight-character random suffix keeps this description unique among the communications that
    ''' other tests leave in the shared database. This is why the zoom, filtered by description, is
    ''' expected to list exactly one row.
    ''' </summary>
    Private ReadOnly strDescr As String = "Apri " & Guid.NewGuid.ToString("N").Substring(0, 8)

    Public Sub New()
        Dim ds As New DataSet
        ' Each test starts from its own saved communication: year 2024, monthly, first quarter. If
        ' it fails, the recorded messages become the assertion text, so the reason shows in the
        ' test output.
        Assert.True(amb.NuovaComunicazione(amb.Entita(), ds, 2024, "M", 1, True, strDescr), String.Join(vbLf, amb.Messaggi))
        nProgr = CInt(ds.Tables("CTTESTATE").Rows(0)("ctt_progr"))
    End Sub

    ''' <summary>Apri from the toolbar, the key typed in FRMCTAPRI.</summary>
    Friend Shared Sub Apri(ByVal f As FRMCTGEST, ByVal nNum As Integer)
        ' The action must be registered before the click. FRMCTAPRI is modal, so PerformClick does
        ' not return until the dialog closes, and the action runs from Application.Idle inside the
        ' dialog's own message loop.
        Ambiente.AlDialogo(Of FRMCTAPRI)(Sub(d)
                                              d.edProgr.Text = nNum.ToString
                                              d.edAnno.Text = "2024"
                                              d.cmdConferma.PerformClick()
                                              ' If Conferma refuses the key, for example a
                                              ' progressive that does not exist, the dialog stays
                                              ' open. Annulla closes it so that the toolbar click
                                              ' can return.
                                              If d.Visible Then d.cmdAnnulla.PerformClick()
                                          End Sub)
        f.tlbApri.PerformClick()
        ' A failed check inside the dialog is caught by AlDialogo and stored in ErroriDialogo.
        ' This assertion brings such failures back into the test.
        Assert.Empty(Ambiente.ErroriDialogo)
    End Sub

    Private Function Righe(ByVal f As FRMCTGEST) As DataTable
        Return f.dsGest.Tables("CTRIGHE")
    End Function

    <Fact>
    Public Sub OpenByKeyRefusesWrongKeyAndSetsQuarter()
        ' Using disposes the window even when an assertion throws, so no form is left open for the
        ' next test.
        Using f As FRMCTGEST = amb.Finestra()
            Dim strAnno As String = ""
            ' Each focus change validates the field the focus leaves. Reading the year only after
            ' moving to edProgr captures the corrected value, not the typed 2030.
            Ambiente.AlDialogo(Of FRMCTAPRI)(Sub(d)
                                                  d.edAnno.Focus()
                                                  d.edAnno.Text = "2030"
                                                  d.edProgr.Focus()
                                                  strAnno = d.edAnno.Text
                                                  d.cmdAnnulla.PerformClick()
                                              End Sub)
            f.tlbApri.PerformClick()
            Assert.Equal("2025", strAnno)
            Assert.Contains("E' possibile indicare solo un anno compreso tra 2017 e 2025.", amb.Messaggi)
            ' The test takes progressive 999 as a key that no communication has.
            Apri(f, 999)
            Assert.Contains("Elaborazione inesistente.", amb.Messaggi)
            Assert.False(f.tlbSalva.Enabled)
            ' Parameters without the VP2 and VP3 lines, as a communication may hold.
            amb.Esegui("UPDATE cttestate SET ctt_param = 'Estrazione' WHERE ctt_annoimp = 2024 AND ctt_progr = " & nProgr)
            Apri(f, nProgr)
            Assert.True(f.tlbSalva.Enabled, String.Join(vbLf, amb.Messaggi))
            ' A monthly communication of the first quarter holds one row per month, so three rows.
            Assert.Equal(3, Righe(f).Rows.Count)
            Assert.True(f.oCleGest.b1Trimestre)
            Assert.Equal("31/03/2024", f.oCleGest.strFinePeriodo)
            ' The rows scrolled to their last columns, then opened again: the grid shows its first column.
            Dim hsb As HScrollBar = f.grRighe.Grid.Controls.OfType(Of HScrollBar).First()
            ' Each click lands 30 pixels from the right end of the scroll bar and moves the grid
            ' toward its last columns. After three clicks column 0 is out of view, which shows as
            ' a display width of 0.
            For i As Integer = 1 To 3
                Ambiente.Clic(hsb, New Drawing.Point(hsb.Width - 30, hsb.Height \ 2))
            Next
            Assert.Equal(0, f.grRighe.Grid.GetCellDisplayRectangle(0, 0, False).Width)
            Apri(f, nProgr)
            ' Opening the same key again must scroll the grid back, so the first column has a
            ' visible width again.
            Assert.NotEqual(0, f.grRighe.Grid.GetCellDisplayRectangle(0, 0, False).Width)
        End Using
    End Sub

    ''' <summary>
    ''' The three cases reach the same choice in different ways: filtering by year, filtering by the
    ''' unique description, or taking the first listed row with Conferma instead of a double click.
    ''' </summary>
    <Theory>
    <InlineData("anno")>
    <InlineData("descr")>
    <InlineData("conferma")>
    Public Sub ZoomListsFiltersAndOpens(ByVal strModo As String)
        Using f As FRMCTGEST = amb.Finestra()
            Dim nElenco As Integer = -1
            Dim nScelto As Integer = -1
            Ambiente.AlDialogo(Of FRMCTAPRI)(Sub(d)
                                                  ' This is registered inside the FRMCTAPRI action
                                                  ' because the zoom opens modally from that dialog.
                                                  ' Its Idle handler then runs inside the zoom's
                                                  ' message loop while the outer action is still
                                                  ' waiting on the F5 key.
                                                  Ambiente.AlDialogo(Of FRMCTZOOM)(Sub(z)
                                                                                        Select Case strModo
                                                                                            Case "anno"
                                                                                                z.edAnno.Text = "2023"
                                                                                                ' The handler is called directly, so the list is
                                                                                                ' filtered again without a real focus change. The
                                                                                                ' test expects no communication of 2023, so the list
                                                                                                ' is empty.
                                                                                                z.edAnno_ValidatedAndChanged(z.edAnno, EventArgs.Empty)
                                                                                                Assert.Equal(0, z.dcZoom.Count)
                                                                                                z.edAnno.Text = "2024"
                                                                                                z.edAnno_ValidatedAndChanged(z.edAnno, EventArgs.Empty)
                                                                                            Case "descr"
                                                                                                z.edDescr.Text = strDescr
                                                                                                z.eddescr_ValidatedAndChanged(z.edDescr, EventArgs.Empty)
                                                                                        End Select
                                                                                        nElenco = z.dcZoom.Count
                                                                                        Assert.True(TestoVisibile(z.grZoom.Grid, 0, "ctt_descr"), "Descrizione not shown")
                                                                                        ' The communication highlighted in the zoom is
                                                                                        ' recorded and later compared with the one the main
                                                                                        ' window loaded.
                                                                                        nScelto = CInt(z.grvZoom.NTSGetCurrentDataRow()("ctt_progr"))
                                                                                        If strModo = "conferma" Then z.cmdConferma.PerformClick() Else z.grvZoom_DoubleClick(z.grvZoom, EventArgs.Empty)
                                                                                    End Sub)
                                                  d.edProgr.Focus()
                                                  ' F5 on the progressive field is what opens
                                                  ' FRMCTZOOM.
                                                  d.FRMCTAPRI_KeyDown(d.edProgr, New KeyEventArgs(Keys.F5))
                                                  ' If choosing in the zoom opened the communication
                                                  ' and closed FRMCTAPRI, nothing is left to cancel.
                                                  ' Otherwise Annulla lets the toolbar click return.
                                                  If d.Visible Then d.cmdAnnulla.PerformClick()
                                              End Sub)
            f.tlbApri.PerformClick()
            Assert.Empty(Ambiente.ErroriDialogo)
            ' The unique description must match exactly one row. The other modes only need this
            ' test's own 2024 communication, so at least one.
            Assert.True(If(strModo = "descr", nElenco = 1, nElenco >= 1))
            If strModo = "descr" Then Assert.Equal(nProgr, nScelto)
            Assert.Equal(nScelto, CInt(f.dsGest.Tables("CTTESTATE").Rows(0)("ctt_progr")))
        End Using
    End Sub

    ''' <summary>The cell shows some text: dark pixels where the grid draws it.</summary>
    Private Shared Function TestoVisibile(ByVal g As DataGridView, ByVal nRiga As Integer, ByVal strColonna As String) As Boolean
        ' If the cell is scrolled out of view, the rectangle is empty, the loops do not run and
        ' the result is False.
        Dim r As Drawing.Rectangle = g.GetCellDisplayRectangle(g.Columns(strColonna).Index, nRiga, False)
        Using bmp As New Drawing.Bitmap(g.Width, g.Height)
            g.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, g.Width, g.Height))
            ' The margins, 2 pixels on each side and 1 pixel above and below, skip the cell
            ' borders. For example, a 100×20 cell at (50, 10) is scanned over x 52 to 147 and y 11
            ' to 28. Any pixel with a brightness below 0.4 counts as drawn text.
            For x As Integer = r.Left + 2 To r.Right - 3
                For y As Integer = r.Top + 1 To r.Bottom - 2
                    If bmp.GetPixel(x, y).GetBrightness < 0.4 Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    ''' <summary>Typed in Descrizione and saved from the toolbar while the cursor is still in the field.</summary>
    <Fact>
    Public Sub HeaderEditInTheFocusedFieldIsSavedFromTheToolbar()
        Using f As FRMCTGEST = amb.Finestra()
            Apri(f, nProgr)
            ' Real clicks and keys through xdotool keep the text in the field's editor, not yet
            ' validated, when the toolbar button is pressed. This is the case the test covers.
            Ambiente.Clic(f.edCtt_descr)
            Ambiente.Tasti("End")
            Ambiente.Scrivi(" X")
            Ambiente.ClicBarra(f, "tlbSalva")
            ' The save asks for confirmation. With no answers queued, it is answered yes, so the
            ' edit reaches the database.
            Assert.Contains("Salvare le modifiche apportate alla comunicazione?", amb.Messaggi)
            Assert.Equal(strDescr & " X", amb.Valore("SELECT ctt_descr FROM cttestate WHERE ctt_annoimp = 2024 AND ctt_progr = " & nProgr))
        End Using
    End Sub

    ''' <summary>Enter on the last row and clicks on the new-row line add no row; a value typed there does.</summary>
    <Fact>
    Public Sub NewRowLineAddsARowOnlyWhenAValueIsTyped()
        Using f As FRMCTGEST = amb.Finestra()
            Apri(f, nProgr)
            Dim g As DataGridView = f.grRighe.Grid
            ' Row index 2 is the last row. Typing 7 and pressing Enter there, then clicking index
            ' 3 (the new-row line), must not add a row either in the table or in the binding.
            Ambiente.Clic(g, 2, "ctr_totoperatt")
            Ambiente.Scrivi("7")
            Ambiente.Tasti("Return")
            Ambiente.Clic(g, 3, "ctr_mese")
            Assert.Equal(3, Righe(f).Rows.Count)
            Assert.Equal(3, f.dcRighe.Count)
            ' The data stays on the last row: Ripristina restores it.
            amb.Messaggi.Clear()
            f.tlbRipristina.PerformClick()
            Assert.Equal({"Ripristinare i valori originali della riga?"}, amb.Messaggi)
            ' Ripristina acts on the current row. Getting the row's saved value back, with the
            ' typed 7 discarded, shows the current row is still index 2 after Enter and the click
            ' below it.
            Assert.Equal(17000D, CDec(Righe(f).Rows(2)("ctr_totoperatt")))

            Ambiente.Clic(g, 0, "ctr_mese")
            ' A click on a real row first, then on the new-row line with a value typed, adds month
            ' 4 after months 1 to 3.
            Ambiente.Clic(g, 3, "ctr_mese")
            Ambiente.Scrivi("4")
            Ambiente.Tasti("Return")
            Assert.Equal({1, 2, 3, 4}, Righe(f).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ctr_mese"))).ToArray)
        End Using
    End Sub

    ''' <summary>Ripristina after a header edit and a new row: the field shows the restored description, and Salva keeps it.</summary>
    <Fact>
    Public Sub RipristinaShowsTheRestoredHeaderField()
        Using f As FRMCTGEST = amb.Finestra()
            Apri(f, nProgr)
            Ambiente.Clic(f.edCtt_descr)
            Ambiente.Tasti("End")
            Ambiente.Scrivi(" Y")
            ' Index 3 is the new-row line. The 99 typed there and committed with Tab adds an
            ' unsaved fourth row, and Ripristina is expected to drop it.
            Ambiente.Clic(f.grRighe.Grid, 3, "ctr_totoperatt")
            Ambiente.Scrivi("99")
            Ambiente.Tasti("Tab")
            Ambiente.ClicBarra(f, "tlbRipristina")
            Assert.Equal(3, Righe(f).Rows.Count)
            ' The field must show the restored description, not the text typed into it. Otherwise
            ' clicking into the field and saving would write " Y" back to the database.
            Assert.Equal(strDescr, f.edCtt_descr.Text)
            Ambiente.Clic(f.edCtt_descr)
            Ambiente.ClicBarra(f, "tlbSalva")
            Assert.Equal(strDescr, amb.Valore("SELECT ctt_descr FROM cttestate WHERE ctt_annoimp = 2024 AND ctt_progr = " & nProgr))
        End Using
    End Sub

    <Fact>
    Public Sub EditingARowRecalculatesAndSaveKeepsIt()
        Using f As FRMCTGEST = amb.Finestra()
            Apri(f, nProgr)
            Dim g As DataGridView = f.grRighe.Grid
            ' This grid is edited through its API, without xdotool. Text goes into the editing
            ' control for the amount, while the check box takes its value through
            ' IDataGridViewEditingCell plus NotifyCurrentCellDirty, so that EndEdit commits it.
            g.Focus()
            g.CurrentCell = g.Rows(0).Cells("ctr_ivaesig")
            g.BeginEdit(True)
            g.EditingControl.Text = "5000"
            g.EndEdit()
            g.CurrentCell = g.Rows(0).Cells("ctr_subforn")
            g.BeginEdit(True)
            CType(g.CurrentCell, IDataGridViewEditingCell).EditingCellFormattedValue = True
            g.NotifyCurrentCellDirty(True)
            g.EndEdit()
            ' The handler runs directly, as if the focus had left the grid, so the row is
            ' recalculated before the assertions.
            f.grRighe_Leave(f.grRighe, EventArgs.Empty)
            Dim r As DataRow = Righe(f).Rows(0)
            ' The owed VAT is the chargeable VAT minus the deductible VAT. For example, 5000
            ' chargeable with 1200 deductible gives 3800 owed.
            Assert.Equal(5000D - CDec(r("ctr_ivadetr")), CDec(r("ctr_ivadovuta")))
            ' The net balance, the owed VAT adjusted by previous debits and credits, interest,
            ' advances and the other credits, must equal the amount to pay minus the credit. For
            ' example, a net of 3000 gives 3000 to pay and 0 credit, while a net of −500 gives 0
            ' to pay and 500 credit.
            Assert.Equal(CDec(r("ctr_ivadovuta")) - CDec(r("ctr_credprec")) + CDec(r("ctr_debprec")) + CDec(r("ctr_interdov")) - CDec(r("ctr_accdov")) - CDec(r("ctr_credimposta")) - CDec(r("ctr_credannoprec")) - CDec(r("ctr_versautoue")),
                         CDec(r("ctr_impvers")) - CDec(r("ctr_impcred")))
            f.tlbSalva.PerformClick()
            Assert.Equal(5000D, CDec(amb.Valore("SELECT ctr_ivaesig FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_mese = 1 AND ctr_progr = " & nProgr)))
            ' The ticked check box is saved as "S".
            Assert.Equal("S", amb.Valore("SELECT ctr_subforn FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_mese = 1 AND ctr_progr = " & nProgr))
        End Using
    End Sub

    ''' <summary>Row rules: interest needs a quarter; a group settlement takes neither interest nor extraordinary operations.</summary>
    <Fact>
    Public Sub RowRulesOnInterestAndGroupSettlements()
        ' This lambda shadows Ambiente.Scrivi. A string is typed into the cell editor, while any
        ' other value, here a Boolean for a check box, is set on the editing cell and marked dirty
        ' so EndEdit commits it.
        Dim Scrivi = Sub(g As DataGridView, strColonna As String, oValore As Object)
                         g.Focus()
                         g.CurrentCell = g.Rows(0).Cells(strColonna)
                         g.BeginEdit(True)
                         If TypeOf oValore Is String Then
                             g.EditingControl.Text = oValore
                         Else
                             CType(g.CurrentCell, IDataGridViewEditingCell).EditingCellFormattedValue = oValore
                             g.NotifyCurrentCellDirty(True)
                         End If
                         g.EndEdit()
                     End Sub
        Using f As FRMCTGEST = amb.Finestra()
            Apri(f, nProgr)
            Scrivi(f.grRighe.Grid, "ctr_interdov", "10")
            Ambiente.ClicBarra(f, "tlbSalva")
            ' The interest on a monthly row is refused at save time. The database keeps 0.
            Assert.Contains("E' possibile indicare gli interessi dovuti solamente se è indicato il trimestre e se esso non assume i valori 4 o 5.", amb.Messaggi)
            Assert.Equal(0D, CDec(amb.Valore("SELECT ctr_interdov FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_mese = 1 AND ctr_progr = " & nProgr)))
        End Using

        Dim ent As CLECTGEST = amb.Entita()
        ent.bIvaDiGruppo = True
        Dim ds As New DataSet
        ' The second communication is a group settlement for the fourth quarter, months 10 to 12.
        ' Its progressive comes from this new save, not from nProgr.
        Assert.True(amb.NuovaComunicazione(ent, ds, 2024, "M", 4, True, "Gruppo"), String.Join(vbLf, amb.Messaggi))
        Using f As FRMCTGEST = amb.Finestra()
            Apri(f, CInt(ds.Tables("CTTESTATE").Rows(0)("ctt_progr")))
            Scrivi(f.grRighe.Grid, "ctr_interdov", "10")
            ' Here the interest is refused while the cell is edited, before any save, and the
            ' row's value is set back to 0.
            Assert.Contains("Per le liquidazioni di gruppo, non è possibile indicare gli interessi dovuti.", amb.Messaggi)
            Assert.Equal(0D, CDec(Righe(f).Rows(0)("ctr_interdov")))
            Scrivi(f.grRighe.Grid, "ctr_opstraor", True)
            Ambiente.ClicBarra(f, "tlbSalva")
            Assert.Contains("Non è possibile indicare le operazioni straordinarie se la liquidazione è di tipo IVA di gruppo.", amb.Messaggi)
            ' The extraordinary-operations flag is refused at save time and set back to "N".
            Assert.Equal("N", Righe(f).Rows(0)("ctr_opstraor"))
        End Using
    End Sub

    <Fact>
    Public Sub HeaderChecksRefuseSaveWithTheirMessages()
        Using f As FRMCTGEST = amb.Finestra()
            Apri(f, nProgr)
            f.dsGest.Tables("CTTESTATE").Rows(0)("ctt_codfis") = ""
            ' The empty tax code makes the save fail, and the field is left holding ".".
            Assert.False(f.Salva(False))
            Assert.Contains(amb.Messaggi, Function(m) m.StartsWith("Il codice fiscale è un campo obbligatorio."))
            Assert.Equal(".", f.dsGest.Tables("CTTESTATE").Rows(0)("ctt_codfis"))
            f.dsGest.Tables("CTTESTATE").Rows(0)("ctt_codfis") = "01234567897"
            ' Setting month 7 on a first-quarter communication gives its message right away, with
            ' no save, and the value goes back to 0.
            f.dsGest.Tables("CTTESTATE").Rows(0)("ctt_ultmese") = 7
            Assert.Contains(amb.Messaggi, Function(m) m.StartsWith("Se la comunicazione si riferisce al primo trimestre, 'Ultimo mese'"))
            Assert.Equal(0, CInt(f.dsGest.Tables("CTTESTATE").Rows(0)("ctt_ultmese")))
            f.tlbRipristina.PerformClick()
            ' Ripristina discards every pending change to the header.
            Assert.False(f.dsGest.HasChanges())

            ' Esci asks to save pending changes and stays open when the save fails.
            f.dsGest.Tables("CTTESTATE").Rows(0)("ctt_pariva") = ""
            amb.Messaggi.Clear()
            f.tlbEsci.PerformClick()
            Assert.True(f.Visible)
            ' The save question comes first and is answered yes by default. The failing VAT-number
            ' check then keeps the window open.
            Assert.Equal({"Salvare le modifiche apportate alla comunicazione?", "La partita IVA è un campo obbligatorio." & vbCrLf & "Verrà indicato 'AAAAAAAAAAA' come valore di default provvisorio."}, amb.Messaggi)
            ' Answering no to the save question closes the window without saving.
            amb.Risposte.Enqueue(MsgBoxResult.No)
            f.tlbEsci.PerformClick()
            Assert.False(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RowCommandsAndDeleteOfTheCommunication()
        Using f As FRMCTGEST = amb.Finestra()
            Apri(f, nProgr)
            ' A click on the grid, then one on the toolbar, or a shortcut, as a user does.
            Ambiente.Clic(f.grRighe.Grid, 1, "ctr_mese")
            Ambiente.ClicBarra(f, "tlbRecordNuovo")
            Assert.Equal(4, f.dcRighe.Count)
            ' The new row takes the communication's progressive.
            Assert.Equal(nProgr, CInt(Righe(f).Rows(3)("ctr_progr")))
            ' Restoring the record removes the unsaved new row.
            Ambiente.ClicBarra(f, "tlbRecordRipristina")
            Assert.Equal(3, f.dcRighe.Count)

            Ambiente.Clic(f.grRighe.Grid, 1, "ctr_mese")
            ' The row at index 1, month 2, is deleted. The modules are renumbered 1, 2, while the
            ' months stay 1 and 3.
            Ambiente.Tasti("shift+F4")
            Assert.Equal(2, Righe(f).Rows.Count)
            Assert.Equal({1, 2}, Righe(f).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ctr_modulo"))).ToArray)
            Assert.Equal({1, 3}, Righe(f).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ctr_mese"))).ToArray)
            ' The database already holds two rows, so the delete is written at once, without
            ' Salva.
            Assert.Equal(2L, CLng(amb.Valore("SELECT COUNT(*) FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_progr = " & nProgr)))

            ' The renumbering of the modules is stored in the database as well.
            Assert.Equal("1,2", amb.Valore("SELECT GROUP_CONCAT(ctr_modulo ORDER BY ctr_modulo) FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_progr = " & nProgr))
            f.tlbVisParam.PerformClick()
            Assert.Contains(amb.Messaggi, Function(m) m.StartsWith("PARAMETRI ESTRAZIONE DATI"))

            ' Any confirmation is answered yes, since no answers are queued. The header and rows
            ' are deleted, the form is cleared and Salva is disabled.
            Ambiente.ClicBarra(f, "tlbCancella")
            Assert.Equal("", f.edCtt_descr.Text)
            Assert.Equal(0L, CLng(amb.Valore("SELECT COUNT(*) FROM cttestate WHERE ctt_annoimp = 2024 AND ctt_progr = " & nProgr)))
            Assert.Equal(0L, CLng(amb.Valore("SELECT COUNT(*) FROM ctrighe WHERE ctr_annoimp = 2024 AND ctr_progr = " & nProgr)))
            Assert.False(f.tlbSalva.Enabled)
        End Using
    End Sub
End Class
