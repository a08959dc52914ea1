''' <summary>The build's joining: the main window's designer builds its controls and toolbar on the stand-ins.</summary>
Public Class BuildTests
    <Fact>
    Public Sub MainWindowBuildsItsControlsAndToolbar()
        Using f As New FRMCTGEST
            f.GetType.GetMethod("InitializeComponent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
            Assert.Equal(22, f.grvRighe.Columns.Count)
            Dim barra As ToolStrip = f.barDockControlTop.Controls.OfType(Of ToolStrip)().Single()
            Assert.Contains(barra.Items.Cast(Of ToolStripItem)(), Function(i) i.Text = "Nuovo")
            Assert.NotNull(f.tlbNuovo.Glyph)
        End Using
    End Sub
End Class
