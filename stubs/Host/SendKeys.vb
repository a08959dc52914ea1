' Stand-in for Windows Forms' SendKeys.Send as the module calls it (Guida sends {F1} for the help):
' Mono under X11 sends the named keys as letters ({F1} arrives as P), so a key named in braces is
' pressed here on the program's active form, else its last one shown (its KeyDown, as the key
' preview gets it); other keys go on to Mono's SendKeys.
Public NotInheritable Class SendKeys
    Public Shared Sub Send(ByVal strKeys As String)
        Dim k As Keys
        Dim f As FRM__CHIL = If(TryCast(Form.ActiveForm, FRM__CHIL), Application.OpenForms.OfType(Of FRM__CHIL)().LastOrDefault(Function(x) x.Visible))
        If f IsNot Nothing AndAlso strKeys.StartsWith("{") AndAlso strKeys.EndsWith("}") AndAlso [Enum].TryParse(strKeys.Trim("{"c, "}"c), True, k) Then
            f.PremiTasto(k)
        Else
            Global.System.Windows.Forms.SendKeys.Send(strKeys)
        End If
    End Sub
End Class
