' Stand-in for the ERP host framework's standard helpers (CLN__STD and the modules the module
' imports): value conversions, error display, creating the module's classes by name, the
' entity's cell checks. Each helper does its work in its plainest form.
Imports System.Globalization
Imports System.Reflection

Public Module CLN__STD
    Public Function NTSCStr(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        If TypeOf v Is Date Then Return CDate(v).ToString("dd/MM/yyyy")
        If TypeOf v Is Boolean Then Return If(CBool(v), "-1", "0")
        Return CStr(v)
    End Function

    Public Function NTSCDec(ByVal v As Object) As Decimal
        If v Is Nothing OrElse IsDBNull(v) Then Return 0D
        If TypeOf v Is String Then
            Dim s As String = CStr(v).Trim
            If s = "" Then Return 0D
            Dim d As Decimal
            If Decimal.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return d
            If Decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return d
            Return 0D
        End If
        If TypeOf v Is Boolean Then Return If(CBool(v), -1D, 0D)
        Try
            Return Convert.ToDecimal(v, CultureInfo.InvariantCulture)
        Catch
            Return 0D
        End Try
    End Function

    Public Function NTSCInt(ByVal v As Object) As Integer
        Return CInt(Math.Truncate(NTSCDec(v)))
    End Function

    ''' <summary>A date from a date or from text in the Italian form dd/MM/yyyy; an empty value gives 01/01/1900.</summary>
    Public Function NTSCDate(ByVal v As Object) As Date
        If v Is Nothing OrElse IsDBNull(v) Then Return New Date(1900, 1, 1)
        If TypeOf v Is Date Then Return CDate(v)
        Dim s As String = CStr(v).Trim
        Dim d As Date
        If Date.TryParseExact(s, New String() {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "yyyyMMdd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        If Date.TryParse(s, CultureInfo.GetCultureInfo("it-IT"), DateTimeStyles.None, d) Then Return d
        If Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
        Return New Date(1900, 1, 1)
    End Function

    Public Function CStrSQL(ByVal v As Object) As String
        Return "'" & NTSCStr(v).Replace("'", "''") & "'"
    End Function

    Public Function CDataSQL(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) OrElse (TypeOf v Is String AndAlso CStr(v).Trim = "") Then Return "NULL"
        Return "'" & NTSCDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
    End Function

    Public Function CDblSQL(ByVal v As Object) As String
        Return NTSCDec(v).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Shows an error: the message and where it came from.</summary>
    Public Sub GestErr(ByVal ex As Exception, Optional ByVal oSender As Object = Nothing, Optional ByVal strInfo As String = "", Optional ByVal bShow As Boolean = True)
        If TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing Then ex = ex.InnerException
        Dim strMsg As String = ex.Message
        If Not TypeOf ex Is NTSException Then strMsg &= vbCrLf & vbCrLf & If(oSender Is Nothing, "", oSender.GetType.Name & ":" & vbCrLf) & String.Join(vbCrLf, If(ex.StackTrace, "").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.Contains("SytaVan")).Take(4))
        If strInfo <> "" Then strMsg = strInfo & vbCrLf & strMsg
        CLE__APP.Current.MsgBoxErr(strMsg)
    End Sub

    ''' <summary>
    ''' Creates the class that a program name stands for: the host maps the module's names
    ''' (BNCTGEST/BECTGEST entity, BDCTGEST data layer, BE__SEND send entity) to classes.
    ''' </summary>
    Public Function NTSIstanziaDll(ByVal strServerDir As String, ByVal strNetDir As String, ByVal strChiamante As String, ByVal strNomeDll As String, ByRef oOut As Object, ByRef strErr As String, Optional ByVal bRemoting As Boolean = False, Optional ByVal strRemoteServer As String = "", Optional ByVal strRemotePort As String = "") As Boolean
        Try
            Dim strClass As String = ClassName(strNomeDll)
            Dim t As Type = FindType(strClass)
            If t Is Nothing Then
                strErr = "Classe non trovata: " & strNomeDll
                Return False
            End If
            oOut = Activator.CreateInstance(t)
            Return True
        Catch ex As Exception
            strErr = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>BE/BN/BD program names give the CLE/CLE/CLD classes of the same suffix.</summary>
    Friend Function ClassName(ByVal strNome As String) As String
        Dim n As String = strNome.ToUpperInvariant
        If n.StartsWith("BE") OrElse n.StartsWith("BN") Then Return "CLE" & n.Substring(2)
        If n.StartsWith("BD") Then Return "CLD" & n.Substring(2)
        If n.StartsWith("BS") Then Return "FRM" & n.Substring(2)
        Return n
    End Function

    Friend Function FindType(ByVal strClass As String) As Type
        For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
            Dim t As Type = Nothing
            Try
                t = a.GetTypes().FirstOrDefault(Function(x) String.Equals(x.Name, strClass, StringComparison.OrdinalIgnoreCase) AndAlso Not x.IsAbstract)
            Catch
            End Try
            If t IsNot Nothing Then Return t
        Next
        Dim dll As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BNCTGEST.dll")
        If IO.File.Exists(dll) Then
            Return Assembly.LoadFrom(dll).GetTypes().FirstOrDefault(Function(x) String.Equals(x.Name, strClass, StringComparison.OrdinalIgnoreCase))
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Protects a saved PDF: it can still be read and printed, but not changed or annotated
    ''' (an owner password nobody knows guards the permissions).
    ''' </summary>
    Public Sub PdfIncludeAnnotation(ByVal strFile As String)
        Dim doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(strFile, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Modify)
        With doc.SecuritySettings
            .OwnerPassword = Guid.NewGuid.ToString("N")
            .PermitModifyDocument = False
            .PermitAnnotations = False
            .PermitFormsFill = False
            .PermitAssembleDocument = False
        End With
        doc.Save(strFile)
        doc.Close()
    End Sub

    ''' <summary>Two cell values are the same when their text is the same.</summary>
    Public Function ValoriUguali(ByVal strNew As String, ByVal strOld As String) As Boolean
        Return String.Equals(If(strNew, ""), If(strOld, ""), StringComparison.Ordinal)
    End Function

    ''' <summary>The standard check of a proposed cell value against its column: type, length and range.</summary>
    Public Function CheckCellaShort(ByVal e As DataColumnChangeEventArgs, ByRef strErr As String) As Boolean
        Dim c As DataColumn = e.Column
        Dim v As Object = e.ProposedValue
        strErr = ""
        If v Is Nothing OrElse IsDBNull(v) Then
            If Not c.AllowDBNull Then
                strErr = "Il campo '" & c.ColumnName & "' non può essere vuoto."
                Return False
            End If
            Return True
        End If
        If c.DataType Is GetType(String) Then
            If c.MaxLength > 0 AndAlso CStr(v).Length > c.MaxLength Then
                strErr = "Il campo '" & c.ColumnName & "' può contenere al massimo " & c.MaxLength & " caratteri."
                Return False
            End If
            Return True
        End If
        If c.DataType Is GetType(Date) Then
            If TypeOf v Is Date Then Return True
            Dim d As Date
            If Date.TryParse(CStr(v), d) Then Return True
            strErr = "Il valore '" & CStr(v) & "' non è una data valida."
            Return False
        End If
        If IsNumeric(c.DataType) Then
            Dim s As String = CStr(v)
            Dim d As Decimal
            If Not Decimal.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, d) AndAlso Not Decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d) Then
                strErr = "Il valore '" & s & "' non è un numero valido."
                Return False
            End If
            Try
                Convert.ChangeType(d, c.DataType)
            Catch
                strErr = "Il valore '" & s & "' è fuori dai limiti del campo '" & c.ColumnName & "'."
                Return False
            End Try
        End If
        Return True
    End Function

    Private Function IsNumeric(ByVal t As Type) As Boolean
        Return t Is GetType(Short) OrElse t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Decimal) OrElse t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Byte)
    End Function
End Module

' The module imports these host modules; the members that it uses stand in CLN__STD.
Public Module CLS__STD
End Module
Public Module CLN__CL
End Module
Public Module CLE__STD
End Module
Public Module CLN_CFG
End Module
Public Module CLSUTIDATE
    ''' <summary>A date typed as text, checked and given back as dd/MM/yyyy.</summary>
    Public Function IntSetDate(ByVal strData As String) As String
        Return NTSCDate(strData).ToString("dd/MM/yyyy")
    End Function

    ''' <summary>The last day of the month of a date, as dd/MM/yyyy.</summary>
    Public Function FineMese(ByVal strData As String) As String
        Dim d As Date = NTSCDate(strData)
        Return New Date(d.Year, d.Month, Date.DaysInMonth(d.Year, d.Month)).ToString("dd/MM/yyyy")
    End Function
End Module
Public Module CLE__CLIFOR
End Module
Public Module CLE__PDF
End Module

''' <summary>An error the host shows as a plain message.</summary>
Public Class NTSException
    Inherits Exception
    Public Sub New(ByVal strMsg As String)
        MyBase.New(strMsg)
    End Sub
End Class

''' <summary>A message from an entity to its form: TipoEvento says how it is shown, RetValue carries the answer.</summary>
Public Class NTSEventArgs
    Inherits EventArgs
    Public Property TipoEvento As String = ""
    Public Property Message As String = ""
    Public Property RetValue As String = ""
    Public Sub New()
    End Sub
    Public Sub New(ByVal strTipo As String, ByVal strMsg As String)
        TipoEvento = strTipo
        Message = strMsg
    End Sub
End Class

Public Delegate Sub NTSEventHandler(ByVal sender As Object, ByRef e As NTSEventArgs)

''' <summary>The host's script engine: the module runs its hooks through it; no scripts are installed here.</summary>
Public Interface INT__SCRIPT
    Function Exec(ByVal strFunction As String, ByVal oParams As Object()) As Object
End Interface

''' <summary>The host's zip helper, handing on to System.IO.Compression.</summary>
Public Class CLE__ZIP
    ''' <summary>Zips every file of a folder into strZip (replaced when it exists).</summary>
    Public Function Zip(ByVal strZip As String, ByVal strCartella As String) As Boolean
        If IO.File.Exists(strZip) Then IO.File.Delete(strZip)
        IO.Compression.ZipFile.CreateFromDirectory(strCartella.TrimEnd("\"c, "/"c), strZip)
        Return True
    End Function
End Class

''' <summary>The host's grouping helper: one row per distinct value of the grouping columns.</summary>
Public Class CLEGROUPBY
    ''' <summary>
    ''' Fills dttOut with the columns of strCampi, one row per distinct strGroupBy key of dttIn (in
    ''' the order of first appearance, rows filtered by strFiltro); other columns keep the first
    ''' row's value.
    ''' </summary>
    Public Function NTSGroupBy(ByVal dttIn As DataTable, ByRef dttOut As DataTable, ByVal strCampi As String, ByVal strFiltro As String, ByVal strGroupBy As String) As Boolean
        Dim campi As String() = strCampi.Split(","c).Select(Function(c) c.Trim).ToArray
        Dim chiavi As String() = strGroupBy.Split(","c).Select(Function(c) c.Trim).ToArray
        dttOut = New DataTable
        For Each c In campi
            dttOut.Columns.Add(c, dttIn.Columns(c).DataType)
        Next
        Dim visti As New HashSet(Of String)
        For Each r As DataRow In dttIn.Select(strFiltro)
            If visti.Add(String.Join(ChrW(1), chiavi.Select(Function(k) NTSCStr(r(k))))) Then
                dttOut.Rows.Add(campi.Select(Function(c) r(c)).ToArray)
            End If
        Next
        dttOut.AcceptChanges()
        Return True
    End Function
End Class
