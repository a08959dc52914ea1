' Stand-in for the ERP host framework's child form (FRM__CHIL) and its NTS* controls, built on
' the DevExpress stand-ins: messages from the entity, creating forms by name, starting files and
' addresses, the big message box, F1 help, and the controls' parameters (caption, length, format,
' checked/unchecked values, combo lists).
Imports System.ComponentModel
Imports System.IO
Imports DevExpress.XtraGrid.Columns

Public Class FRM__CHIL
    Inherits Form

    Public oMenu As CLE__MENU
    Public oApp As CLE__APP
    Public DittaCorrente As String = ""
    Public NTSScript As INT__SCRIPT
    Public dttSmartArt As New DataTable
    Private bActivated As Boolean
    Private bChiuso As Boolean

    ''' <summary>Raised once, the first time the form is activated.</summary>
    Public Event ActivatedFirst As EventHandler

    Public Sub New()
        KeyPreview = True
    End Sub

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = Menu.App
        DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
        Return True
    End Function

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        bChiuso = True
        MyBase.OnFormClosed(e)
        RiattivaUltima(Me)
    End Sub

    ''' <summary>
    ''' The window left on top, but escluso, is the active one again, and its control gets the keys:
    ''' Mono leaves them to no window once a dialog or message box has closed.
    ''' </summary>
    Friend Shared Sub RiattivaUltima(Optional ByVal escluso As Form = Nothing)
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x IsNot escluso AndAlso x.Visible)
        If f Is Nothing Then Exit Sub
        NominaAttiva(f)
        Dim c As Control = f
        While TypeOf c Is ContainerControl AndAlso CType(c, ContainerControl).ActiveControl IsNot Nothing
            c = CType(c, ContainerControl).ActiveControl
        End While
        If c IsNot f AndAlso Not c.Focused Then c.Focus()
    End Sub

    ''' <summary>
    ''' Under X11 without a window manager (bare Xvfb) no window is ever made the active one, so Mono
    ''' raises no Activated (nor ActivatedFirst), Form.ActiveForm stays Nothing and keys reach no
    ''' window. A form being shown, or left on top when another closes, then does that part of a
    ''' window manager: it is named the active window (root property _NET_ACTIVE_WINDOW), which Mono
    ''' follows.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        NominaAttiva(Me)
    End Sub

    Private Shared Sub NominaAttiva(ByVal f As Form)
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Exit Sub
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        If d = IntPtr.Zero Then Exit Sub
        If XGetSelectionOwner(d, XInternAtom(d, "WM_S0", False)) = IntPtr.Zero Then
            XChangeProperty(d, XDefaultRootWindow(d), XInternAtom(d, "_NET_ACTIVE_WINDOW", False), New IntPtr(33), 32, 0, f.Handle, 1)
        End If
        XCloseDisplay(d)
    End Sub
    Private Declare Function XOpenDisplay Lib "libX11" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11" (ByVal d As IntPtr) As Integer
    Private Declare Function XDefaultRootWindow Lib "libX11" (ByVal d As IntPtr) As IntPtr
    Private Declare Ansi Function XInternAtom Lib "libX11" (ByVal d As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
    Private Declare Function XGetSelectionOwner Lib "libX11" (ByVal d As IntPtr, ByVal selection As IntPtr) As IntPtr
    Private Declare Function XChangeProperty Lib "libX11" (ByVal d As IntPtr, ByVal w As IntPtr, ByVal prop As IntPtr, ByVal type As IntPtr, ByVal format As Integer, ByVal mode As Integer, ByRef data As IntPtr, ByVal n As Integer) As Integer

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        MyBase.OnActivated(e)
        If bActivated Then Exit Sub
        bActivated = True
        RaiseEvent ActivatedFirst(Me, e)
    End Sub

    ''' <summary>F1 opens the program's help, named in the settings (HelpFile), through NTSProcessStart.</summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyData = Keys.F1 AndAlso oApp IsNot Nothing Then
            Dim strHelp As String = oApp.Setting("HelpFile", "")
            If strHelp <> "" Then NTSProcessStart(strHelp, "")
            e.Handled = True
        End If
        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>A key pressed on the form, for the SendKeys stand-in.</summary>
    Friend Sub PremiTasto(ByVal k As Keys)
        OnKeyDown(New KeyEventArgs(k))
    End Sub


    ''' <summary>
    ''' Shows what the entity says: a plain message, MSG_INFO, MSG_YESNO (answer in RetValue
    ''' "SI"/"NO"). A closed window shows nothing: a dialog stays subscribed to the entity it shared.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        If bChiuso OrElse IsDisposed Then Exit Sub
        Select Case e.TipoEvento.ToUpperInvariant
            Case ""
                oApp.MsgBoxErr(e.Message)
            Case "MSG_INFO"
                oApp.MsgBoxInfo(e.Message)
            Case "MSG_YESNO"
                e.RetValue = If(oApp.MsgBoxInfoYesNo_DefYes(e.Message) = DialogResult.Yes, "SI", "NO")
            Case "GRIAGG"
                ' The entity changed a value: the bound fields show it.
                AggiornaCampi(Me)
        End Select
    End Sub

    ''' <summary>The bound fields read their values again; the focused one too when bAncheAttivo.</summary>
    Friend Sub AggiornaCampi(ByVal ctl As Control, Optional ByVal bAncheAttivo As Boolean = False)
        For Each b As Binding In ctl.DataBindings
            If bAncheAttivo OrElse Not ctl.Focused Then b.ReadValue()
        Next
        For Each c As Control In ctl.Controls
            AggiornaCampi(c, bAncheAttivo)
        Next
    End Sub

    ''' <summary>True when the event being handled is for this window: it is not closed.</summary>
    Public Function IsMyThrowRemoteEvent() As Boolean
        Return Not bChiuso
    End Function

    Public Function IsBis() As Boolean
        Return False
    End Function

    ''' <summary>The remote-desktop variant's way to open an address; here it opens it on this machine.</summary>
    Public Sub IS_ExecOnSbc(ByVal strProg As String, ByVal strArgs As String)
        NTSProcessStart(strArgs, "")
    End Sub

    ''' <summary>Downloads a program update into NetDir and says where it is.</summary>
    Public Function UpdateChild(ByVal strURL As String, ByVal strNomeFile As String) As Boolean
        Dim strDest As String = Path.Combine(oApp.NetDir, Path.GetFileName(strNomeFile))
        Using wc As New System.Net.WebClient()
            wc.DownloadFile(If(strURL.EndsWith("/"), strURL, strURL & "/") & strNomeFile, strDest)
        End Using
        oApp.MsgBoxInfo("Aggiornamento scaricato in " & strDest)
        Return True
    End Function

    Public Sub GctlSetVisible(ByVal ctl As Object, Optional ByVal bVisible As Boolean = True)
        If TypeOf ctl Is Control Then CType(ctl, Control).Visible = bVisible
        If TypeOf ctl Is GridColumn Then CType(ctl, GridColumn).Visible = bVisible
    End Sub

    ''' <summary>Creates one of the program's forms by its name.</summary>
    Public Function NTSNewFormModal(ByVal strNome As String) As Form
        Dim t As Type = FindType(strNome)
        If t Is Nothing Then Throw New NTSException("Form non trovata: " & strNome)
        Return CType(Activator.CreateInstance(t), Form)
    End Function

    ''' <summary>Opens a file, folder or address with the program the system gives it.</summary>
    Public Sub NTSProcessStart(ByVal strFile As String, ByVal strArgs As String)
        Dim strOpener As String = If(oApp IsNot Nothing, oApp.Setting("Opener", ""), "")
        If strOpener = "" Then strOpener = If(Environment.OSVersion.Platform = PlatformID.Unix, "xdg-open", "")
        Dim psi As ProcessStartInfo = If(strOpener = "", New ProcessStartInfo(strFile, strArgs), New ProcessStartInfo(strOpener, """" & strFile & """ " & strArgs))
        psi.UseShellExecute = strOpener = ""
        Process.Start(psi)
    End Sub

    ''' <summary>The host's big message box: a long text in a read-only window.</summary>
    Public Function NTSBigBox(ByVal strText As String, ByVal strTitolo As String, ByVal nIcona As Integer, ByVal bModal As Boolean, ByVal bWrap As Boolean, ByVal bEdit As Boolean) As Boolean
        If oApp IsNot Nothing AndAlso oApp.MessageHandler IsNot Nothing Then
            oApp.MessageHandler.Invoke(strTitolo & vbCrLf & strText, MsgBoxStyle.Information)
            Return True
        End If
        Using f As New Form With {.Text = strTitolo, .Width = 640, .Height = 420, .StartPosition = FormStartPosition.CenterParent}
            f.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = Not bEdit, .WordWrap = bWrap, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Text = strText})
            f.ShowDialog(Me)
        End Using
        Return True
    End Function

    ''' <summary>Runs a script hook of the form; no scripts are installed here.</summary>
    Public Function NTSScriptExec(ByVal strFunction As String, ByVal oSender As Object, Optional ByVal oPar As Object = Nothing) As Object
        If NTSScript IsNot Nothing Then Return NTSScript.Exec(strFunction, New Object() {oSender, oPar})
        Return Nothing
    End Function

    Public Sub InitControlsBeginEndInit(ByVal ctl As Control, ByVal bEnd As Boolean)
        If bEnd Then ctl.ResumeLayout() Else ctl.SuspendLayout()
    End Sub

    Public Sub GctlSetVisEnab(ByVal ctl As Object, ByVal bVisEnab As Boolean)
        If TypeOf ctl Is Control Then CType(ctl, Control).Enabled = True
    End Sub

    ''' <summary>The host's per-user field rules: none are set here.</summary>
    Public Sub GctlSetRoules()
    End Sub

    Public Sub GctlApplicaDefaultValue(ByVal bNuovo As Boolean)
    End Sub

    ''' <summary>Ends the edit of the control that has the focus, so its value reaches the data.</summary>
    Public Sub ValidaLastControl()
        Dim c As Control = ActiveControl
        While TypeOf c Is ContainerControl AndAlso CType(c, ContainerControl).ActiveControl IsNot Nothing
            c = CType(c, ContainerControl).ActiveControl
        End While
        Dim g As DataGridView = TryCast(c, DataGridView)
        If g Is Nothing AndAlso c IsNot Nothing Then g = TryCast(c.Parent, DataGridView)
        If g Is Nothing AndAlso c IsNot Nothing AndAlso c.Parent IsNot Nothing Then g = TryCast(c.Parent.Parent, DataGridView)
        If g IsNot Nothing Then
            g.EndEdit()
            Dim bs As BindingSource = TryCast(g.DataSource, BindingSource)
            If bs IsNot Nothing Then bs.EndEdit()
        ElseIf c IsNot Nothing Then
            ' Mono's ContainerControl.Validate does nothing: the control's value is written to its bindings here.
            For Each b As Binding In c.DataBindings
                b.WriteValue()
            Next
        End If
    End Sub
End Class

#Region "Controls"
Public Class NTSPanel
    Inherits DevExpress.XtraEditors.PanelControl
    Public Property Manager As Object
    Public Property FreeLayout As Boolean
    Public Property NTSAutoScroll As Boolean
        Get
            Return AutoScroll
        End Get
        Set(value As Boolean)
            AutoScroll = value
        End Set
    End Property
End Class

Public Class NTSLabel
    Inherits DevExpress.XtraEditors.LabelControl
    Public Enum NTSBorderStyle
        None
        Etched
        MultiColorLowered
        RectangleStyleBorder
        Bordato
        MultiTech
    End Enum
    Private _borde As NTSBorderStyle
    Public Property NTSBordeStyle As NTSBorderStyle
        Get
            Return _borde
        End Get
        Set(value As NTSBorderStyle)
            _borde = value
            BorderStyle = If(value = NTSBorderStyle.None, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
        End Set
    End Property
    Public Property Tooltip As String
    Public Property ImageText As String
    Public Property FreeLayout As Boolean
    Public Property Enable As Boolean
        Get
            Return Enabled
        End Get
        Set(value As Boolean)
            Enabled = value
        End Set
    End Property
End Class

Public Class NTSButton
    Inherits DevExpress.XtraEditors.SimpleButton
    Public Property Tooltip As String
    Public Property ImageText As String
End Class

Public Class NTSGroupBox
    Inherits DevExpress.XtraEditors.GroupControl
    Public Property NTSAutoScroll As Boolean
    Public Property Tile As Boolean
    Public Property TileIndex As Integer
End Class

Public Class NTSSplitter
    Inherits DevExpress.XtraEditors.SplitterControl
End Class

Public Class NTSTabControl
    Inherits DevExpress.XtraTab.XtraTabControl
    Public Property SelectedTabPageIndex As Integer
        Get
            Return SelectedIndex
        End Get
        Set(value As Integer)
            SelectedIndex = value
        End Set
    End Property
End Class

Public Class NTSTabPage
    Inherits DevExpress.XtraTab.XtraTabPage
    Public Property NTSAutoScroll As Boolean
    Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
    Public Property Enable As Boolean
        Get
            Return Enabled
        End Get
        Set(value As Boolean)
            Enabled = value
        End Set
    End Property
End Class

''' <summary>The host's text boxes raise ValidatedAndChanged when a validated value differs from the last one.</summary>
Public Class NTSTextBoxBase
    Inherits DevExpress.XtraEditors.TextEdit
    Public Property oMenu As CLE__MENU
    Public Property NTSCaption As String = ""
    Public Property Tooltip As String
    Public Property Manager As Object
    Public Event ValidatedAndChanged As EventHandler
    Private strLast As String = ""

    ''' <summary>The value before the last validated change.</summary>
    Public Property OldEditValue As Object = ""

    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        MyBase.OnValidated(e)
        If Text <> strLast Then
            OldEditValue = strLast
            strLast = Text
            RaiseEvent ValidatedAndChanged(Me, e)
        End If
    End Sub

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = value
            If Not Focused Then strLast = value
        End Set
    End Property
End Class

Public Class NTSTextBoxStr
    Inherits NTSTextBoxBase
    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal nMaxLen As Integer, Optional ByVal bAllowEmpty As Boolean = True)
        oMenu = Menu
        NTSCaption = strCaption
        If nMaxLen > 0 Then MaxLength = nMaxLen
    End Sub
End Class

''' <summary>Numbers: the value is refused and put back when it isn't a number within the limits.</summary>
Public Class NTSTextBoxNum
    Inherits NTSTextBoxBase
    Public Property NTSForzaVisZoom As Boolean
    Public Property TextInt As Integer
        Get
            Return NTSCInt(Text)
        End Get
        Set(value As Integer)
            Text = value.ToString
        End Set
    End Property
    Private strFormat As String = "0"
    Private dMin As Decimal = Decimal.MinValue
    Private dMax As Decimal = Decimal.MaxValue
    Private strValido As String = "0"

    Public Sub New()
        TextAlign = HorizontalAlignment.Right
        MyBase.Text = "0"
    End Sub

    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strFormato As String, Optional ByVal nDigits As Integer = 0, Optional ByVal dMinimo As Decimal = Decimal.MinValue, Optional ByVal dMassimo As Decimal = Decimal.MaxValue)
        oMenu = Menu
        NTSCaption = strCaption
        strFormat = strFormato
        dMin = dMinimo
        dMax = dMassimo
        If nDigits > 0 Then MaxLength = nDigits + If(strFormato.Contains("."), 4, 0)
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        Dim d As Decimal
        If Not Decimal.TryParse(If(Text.Trim = "", "0", Text), Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) OrElse d < dMin OrElse d > dMax Then
            MyBase.Text = strValido
        Else
            MyBase.Text = d.ToString(strFormat)
            strValido = MyBase.Text
        End If
        MyBase.OnValidating(e)
    End Sub
End Class

Public Class NTSTextBoxData
    Inherits NTSTextBoxBase
    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, Optional ByVal bAllowEmpty As Boolean = True)
        oMenu = Menu
        NTSCaption = strCaption
    End Sub
End Class

Public Class NTSCheckBox
    Inherits DevExpress.XtraEditors.CheckEdit
    Public Enum NTSBorderStyle
        NoBorder
        Simple
        Bordato
    End Enum
    Public Property NTSBordeStyle As NTSBorderStyle
    Public Property NTSPictureChecked As Object
    Public Property NTSPictureUnchecked As Object
    Public Property oMenu As CLE__MENU
    Public Property NTSCheckedValue As String = "S"
    Public Property NTSUnCheckedValue As String = "N"
    Public Property Tooltip As String

    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strChecked As String, ByVal strUnchecked As String)
        oMenu = Menu
        Text = strCaption
        NTSCheckedValue = strChecked
        NTSUnCheckedValue = strUnchecked
    End Sub

    ''' <summary>The value the check stands for in the data ("S"/"N").</summary>
    <Bindable(True)>
    Public Property NTSValue As String
        Get
            Return If(Checked, NTSCheckedValue, NTSUnCheckedValue)
        End Get
        Set(value As String)
            Checked = (value = NTSCheckedValue)
        End Set
    End Property
End Class

Public Class NTSComboBox
    Inherits DevExpress.XtraEditors.ComboBoxEdit
    Public Property oMenu As CLE__MENU
    Public Property Tooltip As String
    Public Sub NTSSetParam(ByVal strCaption As String)
    End Sub
    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal dt As DataTable, ByVal strDisplay As String, ByVal strValue As String)
        oMenu = Menu
        DropDownStyle = ComboBoxStyle.DropDownList
        DisplayMember = strDisplay
        ValueMember = strValue
        DataSource = dt
    End Sub

    ''' <summary>A list bound without its value column yet has no value: no change is told until it has.</summary>
    Protected Overrides Sub OnSelectedValueChanged(ByVal e As EventArgs)
        If DataSource IsNot Nothing AndAlso ValueMember = "" Then Exit Sub
        MyBase.OnSelectedValueChanged(e)
    End Sub
End Class

Public Class NTSOpenFileDialog
    Inherits Component
    Private ReadOnly ofd As New OpenFileDialog
    Public Property oMenu As CLE__MENU
    Public Property Filter As String
        Get
            Return ofd.Filter
        End Get
        Set(value As String)
            ofd.Filter = value
        End Set
    End Property
    Public Property InitialDirectory As String
        Get
            Return ofd.InitialDirectory
        End Get
        Set(value As String)
            ofd.InitialDirectory = value
        End Set
    End Property
    Public ReadOnly Property FileName As String
        Get
            Return ofd.FileName
        End Get
    End Property
    Public Function ShowDialog() As DialogResult
        Return ofd.ShowDialog()
    End Function
End Class
#End Region

#Region "Grid"
Public Class NTSGrid
    Inherits DevExpress.XtraGrid.GridControl
End Class

Public Class NTSGridView
    Inherits DevExpress.XtraGrid.Views.Grid.GridView
    Public Property oMenu As CLE__MENU
    Public Property NTSCaption As String = ""
    Public Property NTSAllowInsert As Boolean = True
    Public Property NTSAllowUpdate As Boolean = True
    Public Property NTSAllowDelete As Boolean = True
    Public Property NTSPictureChecked As Object
    Public Property NTSPictureUnchecked As Object

    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String)
        oMenu = Menu
        NTSCaption = strCaption
    End Sub

    Protected Overrides Function AllowUpdate() As Boolean
        Return NTSAllowUpdate
    End Function
    Protected Overrides Function AllowInsert() As Boolean
        Return NTSAllowInsert AndAlso MyBase.AllowInsert()
    End Function
    Protected Overrides Function AllowDelete() As Boolean
        Return NTSAllowDelete
    End Function

    Public Function NTSGetCurrentDataRow() As DataRow
        Return GetFocusedDataRow()
    End Function

    Private ReadOnly Property Sorgente As BindingSource
        Get
            Return TryCast(GridControl.DataSource, BindingSource)
        End Get
    End Property

    ''' <summary>Adds a new row at the end of the grid and puts the cursor on it.</summary>
    Public Function NTSNuovo(ByVal strPar As String) As Boolean
        If Not Enabled OrElse Not NTSAllowInsert OrElse Sorgente Is Nothing Then Return False
        CloseEditor()
        If Grid.AggiungiRiga() < 0 Then Return False
        Grid.Focus()
        Return True
    End Function

    ''' <summary>Deletes the current row of the binding source, asking first when bChiedi.</summary>
    Public Function NTSDeleteRigaCorrente(ByVal dc As BindingSource, ByVal bChiedi As Boolean, ByVal oPar As Object) As Boolean
        If dc Is Nothing OrElse dc.Count = 0 Then Return False
        ' After a removal Mono can leave the position past the last row: the current row is the last.
        If dc.Position >= dc.Count OrElse dc.Position < 0 Then dc.Position = dc.Count - 1
        If bChiedi AndAlso oMenu IsNot Nothing AndAlso oMenu.App.MsgBoxInfoYesNo_DefNo("Confermi la cancellazione della riga?") <> DialogResult.Yes Then Return False
        ' Mono's DataView can still list a row just deleted: the next row left is taken then.
        Dim v As DataRowView = CType(dc(dc.Position), DataRowView)
        If v.Row.RowState = DataRowState.Deleted OrElse v.Row.RowState = DataRowState.Detached Then
            v = dc.List.Cast(Of DataRowView).FirstOrDefault(Function(x) x.Row.RowState <> DataRowState.Deleted AndAlso x.Row.RowState <> DataRowState.Detached)
            If v Is Nothing Then Return False
        End If
        v.Delete()
        Return True
    End Function

    ''' <summary>Ends the edit in progress and asks, when bChiedi, before a row is restored.</summary>
    Public Function NTSRipristinaRigaCorrenteBefore(ByVal dc As BindingSource, ByVal bChiedi As Boolean) As Boolean
        CloseEditor()
        If bChiedi AndAlso oMenu IsNot Nothing AndAlso oMenu.App.MsgBoxInfoYesNo_DefNo("Ripristinare i valori originali della riga?") <> DialogResult.Yes Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Shows the restored values, in the grid and in the window's fields: Mono's binding manager
    ''' stops telling the bound fields of a row changed in place once an edit on it has ended.
    ''' </summary>
    Public Sub NTSRipristinaRigaCorrenteAfter()
        If GridControl Is Nothing Then Exit Sub
        GridControl.Grid.Refresh()
        Dim f As FRM__CHIL = TryCast(GridControl.FindForm(), FRM__CHIL)
        If f IsNot Nothing Then f.AggiornaCampi(f, True)
    End Sub
End Class

Public Class NTSGridColumn
    Inherits GridColumn
    Public Property oMenu As CLE__MENU
    Public Property NTSIsCheckBox As Boolean

    Public Sub NTSSetParamSTR(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal nMaxLen As Integer, Optional ByVal bAllowEmpty As Boolean = True, Optional ByVal bMultiline As Boolean = False)
        oMenu = Menu
        Kind = ColumnKind.Text
        MaxLength = nMaxLen
        Rebuild()
    End Sub
    Public Sub NTSSetParamNUM(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strFormato As String, Optional ByVal nDigits As Integer = 0, Optional ByVal dMin As Decimal = Decimal.MinValue, Optional ByVal dMax As Decimal = Decimal.MaxValue)
        oMenu = Menu
        Kind = ColumnKind.Number
        Format = strFormato
        Rebuild()
    End Sub
    Public Sub NTSSetParamDATA(ByVal Menu As CLE__MENU, ByVal strCaption As String, Optional ByVal bAllowEmpty As Boolean = True)
        oMenu = Menu
        Kind = ColumnKind.Date
        Rebuild()
    End Sub
    Public Sub NTSSetParamCHK(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strChecked As String, ByVal strUnchecked As String)
        oMenu = Menu
        Kind = ColumnKind.Check
        CheckedValue = strChecked
        UncheckedValue = strUnchecked
        Rebuild()
    End Sub
    Public Sub NTSSetParamCMB(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal dt As DataTable, ByVal strDisplay As String, ByVal strValue As String)
        oMenu = Menu
        Kind = ColumnKind.Combo
        ComboSource = dt
        ComboDisplay = strDisplay
        ComboValue = strValue
        Rebuild()
    End Sub

    Private Sub Rebuild()
        If View IsNot Nothing Then View.BuildColumns()
    End Sub
End Class
#End Region

#Region "Bars"
Public Class NTSBarManager
    Inherits DevExpress.XtraBars.BarManager
End Class

Public Class NTSBar
    Inherits DevExpress.XtraBars.Bar
    ''' <summary>The items' tooltips: their captions and shortcuts.</summary>
    Public Sub NTSSetToolTip()
        If ToolStrip Is Nothing Then Exit Sub
        For Each l In LinksPersistInfo
            If l.Item.ToolItem IsNot Nothing Then l.Item.ToolItem.ToolTipText = l.Item.Caption & If(l.Item.ItemShortcut IsNot Nothing, " (" & l.Item.ItemShortcut.Key.ToString & ")", "")
        Next
    End Sub
End Class

Public Class NTSBarButtonItem
    Inherits DevExpress.XtraBars.BarButtonItem
    ''' <summary>The item's image from a file; a missing file leaves the image as it is.</summary>
    Public Property GlyphPath As String
        Get
            Return _path
        End Get
        Set(value As String)
            _path = value
            If File.Exists(value) Then
                Using s As New FileStream(value, FileMode.Open, FileAccess.Read)
                    Glyph = Image.FromStream(s)
                End Using
                If ToolItem IsNot Nothing Then ToolItem.Image = Glyph
            End If
        End Set
    End Property
    Private _path As String
End Class

Public Class NTSBarMenuItem
    Inherits DevExpress.XtraBars.BarButtonItem
    Public Property NTSIsCheckBox As Boolean
End Class

Public Class NTSBarSubItem
    Inherits DevExpress.XtraBars.BarSubItem
End Class
#End Region
