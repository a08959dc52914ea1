''' <summary>The start, as the launcher opens the main window.</summary>
Public Class StartTests
    <Fact>
    Public Sub FirstStartCreatesTablesSecondFindsThem()
        ' Dropping ctrighe and cttestate and deleting their ordertbl entries puts the database
        ' back in the never-started state. This way the first pass of the loop has to create both
        ' tables.
        Dim amb As New Ambiente
        amb.Esegui("DROP TABLE IF EXISTS ctrighe")
        amb.Esegui("DROP TABLE IF EXISTS cttestate")
        amb.Esegui("DELETE FROM ordertbl WHERE ot_nometab IN ('CTTESTATE', 'CTRIGHE')")

        ' The loop makes two starts, the first with the tables missing and the second with them
        ' present. After each start, ordertbl must hold exactly one row per table, so the second
        ' start must not register the tables again.
        For nAvvio As Integer = 1 To 2
            Using f As New FRMCTGEST
                Assert.True(f.Init(amb.oMenu, Nothing, "DEMO"))
                f.Show()
                Application.DoEvents()
                Assert.True(f.Visible)
                ' Right after opening, with nothing loaded or edited, the save button stays
                ' disabled.
                Assert.False(f.tlbSalva.Enabled)
                f.Close()
            End Using
            Assert.Equal(1, CInt(amb.Valore("SELECT COUNT(*) FROM ordertbl WHERE ot_nometab = 'CTTESTATE'")))
            Assert.Equal(1, CInt(amb.Valore("SELECT COUNT(*) FROM ordertbl WHERE ot_nometab = 'CTRIGHE'")))
            ' COUNT(ctr_metodo) only succeeds if the column exists, so a non-null result shows
            ' that ctrighe carries ctr_metodo after each start.
            Assert.NotNull(amb.Valore("SELECT COUNT(ctr_metodo) FROM ctrighe"))
        Next
        ' Messages beginning with "Versione" are tolerated. Any other message raised during either
        ' start fails the test.
        Assert.Empty(amb.Messaggi.Where(Function(m) Not m.StartsWith("Versione")))
    End Sub

    <Fact>
    Public Sub MenuEntryIsAddedOnceWhenExtendedModuleBitIsSet()
        Dim amb As New Ambiente
        Dim ent As CLECTGEST = amb.Entita()
        ' Precondition: bit 256 of the company's extended modules must be clear before the test
        ' sets it.
        Assert.Equal(0, ent.ModuliExtDittaDitt("DEMO") And 256)
        amb.Esegui("UPDATE tabanaz SET tb_azmoduliext = 256 WHERE codditt = 'DEMO'")
        ' Both menu rows are removed from the DBPRC database so that the check has to add them
        ' again.
        amb.Esegui("DELETE FROM menupop WHERE MnProgr = 'BNCTGEST'", CLE__APP.DBTIPO.DBPRC)
        amb.Esegui("DELETE FROM accmoduli WHERE mnmd_nomprog = 'BNCTGEST'", CLE__APP.DBTIPO.DBPRC)
        Try
            Assert.NotEqual(0, ent.ModuliExtDittaDitt("DEMO") And 256)
            Dim strErr As String = ""
            Assert.True(ent.ControllaEsistenzaVoceMenu(strErr))
            Assert.Contains("voce di menu", strErr)
            strErr = ""
            Assert.True(ent.ControllaEsistenzaVoceMenu(strErr))
            Assert.Equal("", strErr)
            Dim o As New CLD__BASE
            o.Init(amb.oApp)
            Assert.Equal(1, CType(o.OpenRecordset("SELECT * FROM accmoduli WHERE mnmd_nomprog = 'BNCTGEST'", CLE__APP.DBTIPO.DBPRC), DataTable).Rows.Count)
        Finally
            amb.Esegui("UPDATE tabanaz SET tb_azmoduliext = 0 WHERE codditt = 'DEMO'")
        End Try
    End Sub
End Class
