' Stand-in for the ERP host framework's data layer base (CLD__BASE). SQL Server can't be had
' here: the module's T-SQL runs on MariaDB through MySqlConnector, rewritten by SqlTranslate
' where MariaDB can't parse it. DBTIPO.DBAZI is the company database, DBPRC the system one.
Imports System.Data.Common
Imports System.Globalization
Imports MySqlConnector

Public Class CLD__BASE
    Public oApp As CLE__APP
    Public CustomClass As Object
    Private oTransCn As MySqlConnection
    Private oTrans As MySqlTransaction

    Public Overridable Sub Init(ByRef App As CLE__APP)
        oApp = App
    End Sub

    Private Function Apri(ByVal tipo As CLE__APP.DBTIPO) As MySqlConnection
        Dim cn As New MySqlConnection(If(tipo = CLE__APP.DBTIPO.DBPRC, oApp.DbPrc, oApp.Db).ConnectionString & ";TreatTinyAsBoolean=false")
        cn.Open()
        Return cn
    End Function

    ''' <summary>A query's rows: a DataTable, or, with a table name, a DataSet holding them under that name (added to ds when given).</summary>
    Public Overridable Function OpenRecordset(ByVal strSQL As String, Optional ByVal tipo As CLE__APP.DBTIPO = CLE__APP.DBTIPO.DBAZI, Optional ByVal strTabella As String = "", Optional ByVal ds As DataSet = Nothing) As Object
        Dim dt As New DataTable(If(strTabella = "", "Table", strTabella))
        ' The keys read with the schema (for the column lengths) are not enforced: a join repeats them.
        Dim dsCarica As New DataSet With {.EnforceConstraints = False}
        dsCarica.Tables.Add(dt)
        Dim cn As MySqlConnection = If(oTrans IsNot Nothing AndAlso tipo = CLE__APP.DBTIPO.DBAZI, oTransCn, Apri(tipo))
        Try
            Using cmd As New MySqlCommand(SqlTranslate.ToMariaDb(strSQL), cn)
                If cn Is oTransCn Then cmd.Transaction = oTrans
                Using da As New MySqlDataAdapter(cmd)
                    da.MissingSchemaAction = MissingSchemaAction.AddWithKey
                    da.Fill(dt)
                End Using
            End Using
        Finally
            If cn IsNot oTransCn Then cn.Close()
        End Try
        ' The keys and NOT NULL rules stay in the database: the module edits the rows freely.
        dt.PrimaryKey = Nothing
        dt.Constraints.Clear()
        dsCarica.Tables.Remove(dt)
        For Each c As DataColumn In dt.Columns
            c.AllowDBNull = True
            c.ReadOnly = False
            c.AutoIncrement = False
        Next
        If strTabella = "" Then Return dt
        If ds Is Nothing Then ds = New DataSet
        If ds.Tables.Contains(strTabella) Then ds.Tables.Remove(strTabella)
        ds.Tables.Add(dt)
        Return ds
    End Function

    ''' <summary>Runs a statement and gives the rows it touched (on the given connection, within its transaction).</summary>
    Public Overridable Function Execute(ByVal strSQL As String, Optional ByVal tipo As CLE__APP.DBTIPO = CLE__APP.DBTIPO.DBAZI, Optional ByVal cn As DbConnection = Nothing) As Integer
        Dim c As MySqlConnection = If(cn IsNot Nothing, CType(cn, MySqlConnection), If(oTrans IsNot Nothing AndAlso tipo = CLE__APP.DBTIPO.DBAZI, oTransCn, Apri(tipo)))
        Try
            Using cmd As New MySqlCommand(SqlTranslate.ToMariaDb(strSQL), c)
                If c Is oTransCn Then cmd.Transaction = oTrans
                Dim n As Integer = cmd.ExecuteNonQuery()
                ' DDL touches no rows; it counts as done.
                If n = 0 AndAlso System.Text.RegularExpressions.Regex.IsMatch(strSQL, "^\s*(CREATE|ALTER|DROP)\s", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then n = -1
                Return n
            End Using
        Finally
            If cn Is Nothing AndAlso c IsNot oTransCn Then c.Close()
        End Try
    End Function

    Public Overridable Function ApriDB(Optional ByVal tipo As CLE__APP.DBTIPO = CLE__APP.DBTIPO.DBAZI) As DbConnection
        Return Apri(tipo)
    End Function

    Public Overridable Sub ApriTrans(ByVal cn As DbConnection)
        oTransCn = CType(cn, MySqlConnection)
        oTrans = oTransCn.BeginTransaction()
    End Sub

    Public Overridable Sub ChiudiTrans()
        oTrans.Commit()
        oTrans = Nothing
        oTransCn = Nothing
    End Sub

    Public Overridable Sub AnnullaTrans()
        oTrans.Rollback()
        oTrans = Nothing
        oTransCn = Nothing
    End Sub

    Public ReadOnly Property IsInTrans As Boolean
        Get
            Return oTrans IsNot Nothing
        End Get
    End Property

    Private Shared Function Scrivibile(ByVal c As DataColumn) As Boolean
        Return Not c.ColumnName.Equals("ts", StringComparison.OrdinalIgnoreCase) AndAlso c.DataType IsNot GetType(Byte())
    End Function

    ''' <summary>The column list of an INSERT for the table's columns.</summary>
    Public Overridable Function GetQueryInsertField(ByVal dtt As DataTable, ByVal strPrefisso As String, ByVal strEscludi As String) As String
        Return "(" & String.Join(", ", dtt.Columns.Cast(Of DataColumn).Where(AddressOf Scrivibile).Select(Function(c) c.ColumnName)) & ")"
    End Function

    ''' <summary>The VALUES list of an INSERT for one row, in the order of GetQueryInsertField.</summary>
    Public Overridable Function GetQueryInsertValue(ByVal dtt As DataTable, ByVal dtr As DataRow, ByVal strPrefisso As String, ByVal strEscludi As String) As String
        Return "(" & String.Join(", ", dtt.Columns.Cast(Of DataColumn).Where(AddressOf Scrivibile).Select(Function(c) Letterale(dtr(c)))) & ")"
    End Function

    Private Function Letterale(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return "NULL"
        If TypeOf v Is Date Then Return CDataSQL(CDate(v))
        If TypeOf v Is String Then Return CStrSQL(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The table's column defaults from the database become the DataTable's defaults.</summary>
    Public Overridable Sub SetTableDefaultValueFromDB(ByVal strTabella As String, ByRef ds As DataSet)
        Dim dt As DataTable = ds.Tables(strTabella)
        Using cn As MySqlConnection = Apri(CLE__APP.DBTIPO.DBAZI)
            Using cmd As New MySqlCommand("SELECT COLUMN_NAME, COLUMN_DEFAULT FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @t", cn)
                cmd.Parameters.AddWithValue("@t", strTabella.ToLowerInvariant)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        Dim c As DataColumn = dt.Columns(r.GetString(0))
                        If c Is Nothing OrElse r.IsDBNull(1) Then Continue While
                        Dim s As String = r.GetString(1)
                        If s.ToUpperInvariant = "NULL" OrElse Not Scrivibile(c) Then Continue While
                        If s.StartsWith("'") AndAlso s.EndsWith("'") Then s = s.Substring(1, s.Length - 2).Replace("''", "'")
                        Try
                            c.DefaultValue = Convert.ChangeType(s, c.DataType, CultureInfo.InvariantCulture)
                        Catch
                        End Try
                    End While
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>A host table's record by its code, as the host's table dictionary (dttDalconf) describes the table.</summary>
    Public Overridable Function ValCodiceDb(ByVal strCod As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String, ByRef strDescr As String, ByRef dttOut As DataTable, Optional ByVal strPar1 As String = "", Optional ByVal strPar2 As String = "", Optional ByVal strPar3 As String = "") As Boolean
        Dim conf As DataRow() = oApp.DbAp.dttDalconf.Select("dl_nome = " & CStrSQL(strTabella.ToUpperInvariant))
        If conf.Length = 0 Then Throw New NTSException("Tabella sconosciuta: " & strTabella)
        Dim strTab As String = NTSCStr(conf(0)("dl_tabella"))
        Dim strChiave As String = NTSCStr(conf(0)("dl_chiavi")).Split(";"c)(0)
        Dim tipo As CLE__APP.DBTIPO = If(EsisteTabella(strTab, CLE__APP.DBTIPO.DBAZI), CLE__APP.DBTIPO.DBAZI, CLE__APP.DBTIPO.DBPRC)
        Dim dt As New DataTable(strTab)
        Using cn As MySqlConnection = Apri(tipo)
            Dim strSQL As String = "SELECT * FROM `" & strTab & "` WHERE " & strChiave & " = @cod"
            If NTSCStr(conf(0)("dl_perditta")) = "S" Then strSQL &= " AND codditt = @ditta"
            Using cmd As New MySqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@cod", strCod)
                cmd.Parameters.AddWithValue("@ditta", strDitta)
                Using da As New MySqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
        End Using
        If dttOut Is Nothing Then dttOut = New DataTable
        dttOut.Clear()
        dttOut.Merge(dt, False, MissingSchemaAction.Add)
        If dt.Rows.Count = 0 Then Return False
        Dim strColDescr As String = NTSCStr(conf(0)("dl_descr"))
        If dt.Columns.Contains(strColDescr) Then strDescr = NTSCStr(dt.Rows(0)(strColDescr))
        Return True
    End Function

    Private Function EsisteTabella(ByVal strTab As String, ByVal tipo As CLE__APP.DBTIPO) As Boolean
        Using cn As MySqlConnection = Apri(tipo)
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @t", cn)
                cmd.Parameters.AddWithValue("@t", strTab.ToLowerInvariant)
                Return Convert.ToInt32(cmd.ExecuteScalar()) > 0
            End Using
        End Using
    End Function

    ''' <summary>The company's extended-module flags: licence data, read as the host stores them.</summary>
    Public Overridable Function LeggiModuliExtDitta(ByVal strDitta As String) As Integer
        Using cn As MySqlConnection = Apri(CLE__APP.DBTIPO.DBAZI)
            Using cmd As New MySqlCommand("SELECT tb_azmoduliext FROM tabanaz WHERE codditt = @d", cn)
                cmd.Parameters.AddWithValue("@d", strDitta)
                Return NTSCInt(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    Public Overridable Function GetSettingBus(ByVal strProg As String, ByVal strSez As String, ByVal strSubSez As String, ByVal strKey As String, ByVal strDefault As String, ByVal strUser As String, ByVal strDefault2 As String) As String
        Return New CLE__MENU(oApp).GetSettingBus(strProg, strSez, strSubSez, strKey, strDefault, strUser, strDefault2)
    End Function

    Public Overridable Function SaveSettingBus(ByVal strProg As String, ByVal strSez As String, ByVal strSubSez As String, ByVal strKey As String, ByVal strValue As String, ByVal strUser As String, ByVal strTipo As String, ByVal strDefault As String, ByVal strPar1 As String) As Boolean
        Return New CLE__MENU(oApp).SaveSettingBus(strProg, strSez, strSubSez, strKey, strValue, strUser, strTipo, strDefault, strPar1)
    End Function

    ''' <summary>The host's customisation hook: no custom class is installed here, so the standard code runs.</summary>
    Public Function CheckInvokeCustomFunction(ByVal oCustom As Object, ByVal oSender As Object, ByVal oMetodo As System.Reflection.MethodBase, ByVal args As Object, ByRef oRetVal As Object) As Boolean
        Return False
    End Function
End Class
