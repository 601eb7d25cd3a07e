Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' Every command sent through ExecuteCommand or ExecuteTransaction is collected here in send order,
''' together with error messages; OutputLog shows it, and nothing in the class clears it, so it
''' grows for the object's lifetime.
''' </summary>
Public Class SqlHelper
    ''' <summary>
    ''' Every command sent through ExecuteCommand or ExecuteTransaction is collected here in send
    ''' order, together with error messages; OutputLog shows it, and nothing in the class clears it,
    ''' so it grows for the object's lifetime.
    ''' </summary>
    Private SqlLog As New ArrayList
    ''' <summary>
    ''' All methods share this one connection. Each operation opens it through OeffneVerbindung and
    ''' closes it when done, so only one operation can hold it at a time, and an Open while it is
    ''' already open fails.
    ''' </summary>
    Private Conn As SqlConnection
    ''' <summary>
    ''' These lookup lists serve FillDGV and FillDGVMultiBeding. A stored ID is used as a zero-based
    ''' index, e.g. ARTIKELTYP_ID 0 is shown as "Ware" and 2 as "Fremdleistung".
    ''' </summary>
    Private Artikeltypen As New List(Of String)(New String() {"Ware", "Dienstleistung", "Fremdleistung", "Pfand", "Transportkosten", "Text/Kommentar"})
    ''' <summary>
    ''' MWST_ID is shown as the factor at that index, e.g. 2 shows 1.19.
    ''' </summary>
    Private Mehrwertsteuer As New List(Of Decimal)(New Decimal() {1, 1.07, 1.19})
    ''' <summary>
    ''' MENGENEINHEIT_ID is shown as the unit at that index, e.g. 0 shows "Stück".
    ''' </summary>
    Private Mengeneinheiten As New List(Of String)(New String() {"Stück", "m", "Liter", "cm", "mm", "m", "m²", "m³", "kg", "kwh", "kpt"})
    Private Lagerstati As New List(Of String)(New String() {"lagernd", "nicht lagernd"})

    ''' <summary>
    ''' Each element of the list is passed by index on to the other DatenBereinigung overloads.
    ''' </summary>
    Private Sub DatenBereinigung(ByRef Daten As ArrayList)
        For i As Integer = 0 To Daten.Count - 1
            DatenBereinigung(Daten(i))
        Next
    End Sub

    ''' <summary>
    ''' The dictionary is rebuilt: entries whose value is a String are added under a key with single
    ''' and double quotes doubled, and all other entries keep their key. Because Datensatz is ByRef,
    ''' the caller's variable ends up pointing at the new dictionary, while the old dictionary
    ''' object is left as it was; e.g. UpdateRow's caller sees its Daten variable replaced.
    ''' </summary>
    Private Sub DatenBereinigung(ByRef Datensatz As Dictionary(Of String, Object))
        If Not IsNothing(Datensatz) Then
            Dim BereinigterDatensatz As New Dictionary(Of String, Object)
            Dim BereinigterKey As String
            For Each paar As KeyValuePair(Of String, Object) In Datensatz
                If TypeName(paar.Value) = "String" Then
                    BereinigterKey = paar.Key.Replace("'", "''")
                    BereinigterKey = BereinigterKey.Replace("""", """""")
                    DatenBereinigung(paar.Value)
                    BereinigterDatensatz.Add(BereinigterKey, paar.Value)
                Else
                    BereinigterDatensatz.Add(paar.Key, paar.Value)
                End If
            Next
            Datensatz = BereinigterDatensatz
        End If
    End Sub

    ''' <summary>
    ''' This is the same rebuild for string-to-string maps, such as DelRow's conditions and the
    ''' inner maps of FindJoinedBy, except that every key is escaped whatever its value.
    ''' </summary>
    Private Sub DatenBereinigung(ByRef Datensatz As Dictionary(Of String, String))
        If Not IsNothing(Datensatz) Then
            Dim BereinigterDatensatz As New Dictionary(Of String, String)
            Dim BereinigterKey As String
            For Each paar As KeyValuePair(Of String, String) In Datensatz
                BereinigterKey = paar.Key.Replace("'", "''")
                BereinigterKey = BereinigterKey.Replace("""", """""")
                DatenBereinigung(paar.Value)
                BereinigterDatensatz.Add(BereinigterKey, paar.Value)
            Next
            Datensatz = BereinigterDatensatz
        End If
    End Sub

    ''' <summary>
    ''' Every single quote and double quote is doubled in place, e.g. O'Neil becomes O''Neil, so the
    ''' text can sit inside a '...' literal; Nothing stays Nothing. Since the parameter is ByRef,
    ''' the caller's variable holds the doubled text afterwards, and a second call doubles it again,
    ''' e.g. '' becomes ''''.
    ''' </summary>
    Private Sub DatenBereinigung(ByRef Datenfeld As String)
        If Not IsNothing(Datenfeld) Then
            Datenfeld = Datenfeld.Replace("'", "''")
            Datenfeld = Datenfeld.Replace("""", """""")
        End If
    End Sub

    ''' <summary>
    ''' This does the same doubling through late binding, which works when the object is a String at
    ''' run time.
    ''' </summary>
    Private Sub DatenBereinigung(ByRef Datenfeld As Object)
        If Not IsNothing(Datenfeld) Then
            Datenfeld = Datenfeld.Replace("'", "''")
            Datenfeld = Datenfeld.Replace("""", """""")
        End If
    End Sub

    ''' <summary>
    ''' The box's text is replaced by the log, one entry per line, oldest first.
    ''' </summary>
    Public Sub OutputLog(ByRef TextBox As TextBox)
        TextBox.Clear()
        For Each query As String In SqlLog
            TextBox.Text &= query & vbCrLf
        Next
    End Sub

    ''' <summary>
    ''' conData is read by position: 0 and 1 are joined with a comma into the host,port form of Data
    ''' Source, then 2 is the user, 3 the password and 4 the database.
    ''' </summary>
    Public Sub New(ByRef conData As ArrayList)
        Conn = New SqlConnection("Data Source=" + conData(0) + "," + conData(1) + ";" + "User ID=" + conData(2) + ";" + "Password=" + conData(3) + ";" + "Initial Catalog=" + conData(4) + ";")
        ' Opening and closing once right away makes a wrong address or login fail here in the
        ' constructor, with the exception passed on to the caller, rather than on the first query.
        Try
            Conn.Open()
            Conn.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The result is True for any state other than Closed, e.g. Open or Connecting, so it tells
    ''' whether some operation still holds the shared connection.
    ''' </summary>
    Public Function ArbeitetNoch() As Boolean
        If Not Conn.State = ConnectionState.Closed Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The first matching row is returned as a map from column name to value, with SQL NULL kept as
    ''' DBNull. Nothing is returned when the connection cannot be opened, the query fails or no row
    ''' matches, so callers cannot tell these cases apart by the result.
    ''' </summary>
    Public Function FindBy(ByRef TabellenName As String, ByRef SchluesselSpalte As String, ByRef SchluesselWert As String, Optional ByRef RueckgabeSpalten As String = "*") As Dictionary(Of String, Object)
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        ' Table, key column and column list are escaped through ByRef, so the caller's variables
        ' change too. The key value is left as given; only its single quotes are doubled inside
        ' the literal below.
        DatenBereinigung(TabellenName)
        DatenBereinigung(SchluesselSpalte)
        DatenBereinigung(RueckgabeSpalten)
        ' Example: FindBy("NUMMERNKREISE", "KREIS", "RE", "SUFFIX") sends select SUFFIX from
        ' [NUMMERNKREISE] where KREIS = 'RE'.
        Dim query As String = "select " & RueckgabeSpalten & " from [" & TabellenName & "] where " & SchluesselSpalte & " = '" & Replace(SchluesselWert, "'", "''") & "'"
        Dim rueckgabe As New Dictionary(Of String, Object)
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return Nothing
        End If
        ' When no row matches, the reader and the connection are closed here, because the early
        ' return skips the normal close below.
        If Not dr.Read() Then
            dr.Close()
            Conn.Close()
            Return Nothing
        End If
        ' Columns are copied by ordinal, with the server's column names as keys.
        For i As Integer = 0 To dr.FieldCount - 1
            rueckgabe.Add(dr.GetName(i), dr(i))
        Next
        dr.Close()
        Conn.Close()
        Return rueckgabe
    End Function
    ''' <summary>
    ''' Every row of the table is loaded as a list of column-name maps. An empty table gives an
    ''' empty list, while Nothing means the connection or the query failed.
    ''' </summary>
    Public Function GetAll(ByRef TabellenName As String, Optional ByRef RueckgabeSpalten As String = "*", Optional ByVal SortierSpalte As String = Nothing) As ArrayList
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        DatenBereinigung(TabellenName)
        DatenBereinigung(RueckgabeSpalten)
        DatenBereinigung(SortierSpalte)
        Dim query As String = "select " & RueckgabeSpalten & " from [" & TabellenName & "]"
        ' A sort is added only for a non-blank column; otherwise the server's row order is kept.
        If Not String.IsNullOrWhiteSpace(SortierSpalte) Then
            query &= " order by " & SortierSpalte
        End If
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return Nothing
        End If
        Dim rueckgabe As New ArrayList
        Dim rd As Dictionary(Of String, Object)
        While dr.Read
            rd = New Dictionary(Of String, Object)
            For i As Integer = 0 To dr.FieldCount - 1
                rd.Add(dr.GetName(i), dr(i))
            Next
            rueckgabe.Add(rd)
        End While
        dr.Close()
        Conn.Close()
        Return rueckgabe
    End Function

    ''' <summary>
    ''' Rows are selected where SchluesselSpalte matches SchluesselWert, narrowed by the optional
    ''' Bedingungen with AND, and returned like GetAll. Escaping works on ByVal copies here, except
    ''' for RueckgabeSpalten, which is ByRef and so also changes in the caller.
    ''' </summary>
    Public Function GetAllBy(TabellenName As String, SchluesselSpalte As String, SchluesselWert As String, Optional ByVal Exakt As Boolean = True, Optional ByRef RueckgabeSpalten As String = "*", Optional SortierSpalte As String = Nothing, Optional ByVal Bedingungen As Dictionary(Of String, Object) = Nothing) As ArrayList
        DatenBereinigung(TabellenName)
        DatenBereinigung(SchluesselSpalte)
        DatenBereinigung(SchluesselWert)
        DatenBereinigung(RueckgabeSpalten)
        DatenBereinigung(SortierSpalte)
        DatenBereinigung(Bedingungen)
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        ' Exakt picks the comparison: the value Mai gives " = 'Mai'", while non-exact gives " LIKE
        ' '%Mai%'", which matches Mai anywhere in the column.
        If Exakt Then
            SchluesselWert = " = " + "'" + SchluesselWert + "'"
        Else
            SchluesselWert = " LIKE '%" + SchluesselWert + "%'"
        End If
        ' Unlike in GetAll, the table name here is not put in brackets.
        Dim query As String = "select " & RueckgabeSpalten & " from " & TabellenName & " where " & SchluesselSpalte & SchluesselWert

        ' Each condition is appended with AND. DBNull becomes "KEY IS NULL"; any other value is
        ' turned into text with its single quotes doubled and compared as a quoted literal.
        If Not IsNothing(Bedingungen) Then
            For Each paar As KeyValuePair(Of String, Object) In Bedingungen
                If IsDBNull(paar.Value) Then
                    query &= " AND " & paar.Key & " IS NULL"
                Else
                    query &= (" AND " & paar.Key & " = '") & Replace(paar.Value, "'", "''") & "'"
                End If
            Next

        End If


        ' Without a sort column, rows come newest first by the <table>_Id column, e.g. table
        ' ARTIKEL is ordered by ARTIKEL_Id DESC. Every table queried this way without a sort
        ' column therefore needs such a column.
        If Not IsNothing(SortierSpalte) Then
            query &= " order by " & SortierSpalte
        Else
            query &= " order by " + TabellenName & "_Id DESC"
        End If

        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return Nothing
        End If
        Dim rueckgabe As New ArrayList
        Dim rd As Dictionary(Of String, Object)
        While dr.Read
            rd = New Dictionary(Of String, Object)
            For i As Integer = 0 To dr.FieldCount - 1
                rd.Add(dr.GetName(i), dr(i))
            Next
            rueckgabe.Add(rd)
        End While
        dr.Close()
        Conn.Close()
        Return rueckgabe
    End Function

    ''' <summary>
    ''' The rows whose key column equals SchluesselWert are loaded, with lookup tables left-joined.
    ''' Each key of FremdschluesselZuweisung is a foreign-key column of the main table. Its inner
    ''' map must have, as its first entry, the wanted column as key and the lookup table as value,
    ''' plus an entry "KEY" naming the lookup table's own key column. The result is Nothing on
    ''' failure, otherwise a list of column-name maps.
    ''' </summary>
    Public Function FindJoinedBy(ByRef TabellenName As String, ByRef SchluesselSpalte As String, ByRef SchluesselWert As String, ByRef FremdschluesselZuweisung As Dictionary(Of String, Dictionary(Of String, String)), Optional ByRef RueckgabeSpalten As String = "*") As ArrayList
        DatenBereinigung(TabellenName)
        DatenBereinigung(SchluesselSpalte)
        Dim i As Integer
        Dim key As String
        Dim value As Dictionary(Of String, String)
        ' Each mapping entry is taken out and added back after its key and inner map have passed
        ' through DatenBereinigung, so the caller's dictionary object itself is changed.
        For i = 0 To FremdschluesselZuweisung.Count - 1
            key = FremdschluesselZuweisung.Keys(i)
            DatenBereinigung(key)
            value = FremdschluesselZuweisung.Values(i)
            FremdschluesselZuweisung.Remove(FremdschluesselZuweisung.Keys(i))
            DatenBereinigung(value)
            FremdschluesselZuweisung.Add(key, value)
        Next
        DatenBereinigung(RueckgabeSpalten)

        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        Dim join As String = ""
        ' The table prefix goes in front of the whole column text, e.g. "*" becomes "ARTIKEL.*".
        RueckgabeSpalten = TabellenName + "." + RueckgabeSpalten
        For Each paar As String In FremdschluesselZuweisung.Keys
            ' Example: table ARTIKEL with key LIEFERANT_ID mapped to {NAME: LIEFERANTEN, KEY:
            ' REC_ID} adds ", LIEFERANTEN.NAME AS LIEFERANTENNAME" here and " left join
            ' LIEFERANTEN on ARTIKEL.LIEFERANT_ID = LIEFERANTEN.REC_ID" below. The left join keeps
            ' main rows without a match, and their joined column comes back as DBNull.
            RueckgabeSpalten = RueckgabeSpalten & ", " & FremdschluesselZuweisung(paar).Values(0) & "." & FremdschluesselZuweisung(paar).Keys(0) & " AS " & FremdschluesselZuweisung(paar).Values(0) & FremdschluesselZuweisung(paar).Keys(0)
            join = join & " left join " & FremdschluesselZuweisung(paar).Values(0) & " on " & TabellenName & "." & paar & " = " & FremdschluesselZuweisung(paar).Values(0) & "." & FremdschluesselZuweisung(paar).Item("KEY")
        Next
        ' Here the key value goes in as a parameter, so it needs no quote doubling.
        Dim query As String = "select " & RueckgabeSpalten & " from " & TabellenName & join & " where " & TabellenName & "." & SchluesselSpalte & " = @SchluesselWert"
        Dim cmd As SqlCommand = New SqlCommand(query, Conn)
        cmd.Parameters.AddWithValue("@SchluesselWert", SchluesselWert)
        Dim dr As SqlDataReader = ExecuteCommand(cmd)
        If IsNothing(dr) Then
            Return Nothing
        End If
        Dim rueckgabe As New ArrayList
        Dim rd As Dictionary(Of String, Object)
        While dr.Read
            rd = New Dictionary(Of String, Object)
            For i2 As Integer = 0 To dr.FieldCount - 1
                rd.Add(dr.GetName(i2), dr(i2))
            Next
            rueckgabe.Add(rd)
        End While
        dr.Close()
        Conn.Close()
        Return rueckgabe
    End Function

    ''' <summary>
    ''' The grid's rows are cleared and refilled from the whole table, or from GetAllBy when
    ''' SchluesselSpalte is given. With ErhalteSpalten False, the columns are rebuilt from the first
    ''' row's names; names not in AnzeigeSpalten are hidden, and the rest get its header texts. With
    ''' True the existing columns are kept, and since cells are found by column name, the grid must
    ''' already have a column for every returned name.
    ''' </summary>
    Public Sub FillDGV(ByRef DGV As DataGridView, TabellenName As String, Optional ZeilenWahl As KeyValuePair(Of String, Object) = Nothing, Optional ByRef AnzeigeSpalten As Dictionary(Of String, String) = Nothing, Optional SchluesselSpalte As String = "", Optional SchluesselWert As String = "", Optional Exakt As Boolean = True, Optional ErhalteSpalten As Boolean = True)
        DatenBereinigung(TabellenName)
        DatenBereinigung(AnzeigeSpalten)
        DatenBereinigung(SchluesselSpalte)
        DatenBereinigung(SchluesselWert)
        ' Rows are cleared first, so an empty or failed load leaves an empty grid that keeps its
        ' old columns.
        DGV.Rows.Clear()
        Dim daten As ArrayList
        Dim nr As Integer
        Dim ci As Integer
        Dim rueckgabe As DataGridViewCell = Nothing
        If SchluesselSpalte = "" Then
            daten = GetAll(TabellenName)
        Else
            daten = GetAllBy(TabellenName, SchluesselSpalte, SchluesselWert, Exakt)
        End If
        ' Nothing means the load failed, and the grid stays empty.
        If Not IsNothing(daten) Then
            If daten.Count = 0 Then
                Return
            End If
            If Not ErhalteSpalten Then
                DGV.Columns.Clear()
                If (AnzeigeSpalten Is Nothing) Then
                    ' Without AnzeigeSpalten, every column is added and shown under its own name.
                    For Each rs As String In daten(0).Keys()
                        ci = DGV.Columns.Add(rs, rs)
                    Next
                Else
                    For Each rs As String In daten(0).Keys()
                        ci = DGV.Columns.Add(rs, rs)
                        If AnzeigeSpalten.Keys.Contains(rs) Then
                            DGV.Columns(ci).HeaderText = AnzeigeSpalten(rs)
                        Else
                            DGV.Columns(ci).Visible = False
                        End If

                    Next
                End If
            End If
            ' Each row map becomes one grid row, with its values written cell by cell by column
            ' name.
            For Each zeile As Dictionary(Of String, Object) In daten
                nr = DGV.Rows.Add()
                For Each Schlussel As String In zeile.Keys
                    Dim rw As New Object
                    ' SQL NULL is shown as an empty cell.
                    If IsDBNull(zeile(Schlussel)) Then
                        rw = ""
                    Else
                        rw = zeile(Schlussel)
                        ' ID columns are replaced by their text from the lookup lists, using the
                        ' stored number as a zero-based index, e.g. LAGERSTATUS_ID 1 shows "nicht
                        ' lagernd".
                        Select Case DGV.Columns(Schlussel).Name
                            Case "ARTIKELTYP_ID"
                                rw = Artikeltypen(zeile(Schlussel))
                            Case "LAGERSTATUS_ID"
                                rw = Lagerstati(zeile(Schlussel))
                            Case "MENGENEINHEIT_ID"
                                rw = Mengeneinheiten(zeile(Schlussel))
                            Case "MWST_ID"
                                rw = Mehrwertsteuer(zeile(Schlussel))
                        End Select
                    End If
                    DGV.Rows(nr).Cells(Schlussel).Value = rw
                    ' A cell in column ZeilenWahl.Key whose shown value equals ZeilenWahl.Value
                    ' marks its row, and the row's first visible cell is kept. Each later match
                    ' overwrites it, so the last matching row wins. The compare uses the value
                    ' after the lookup replacement, so for an ID column the shown text must be
                    ' given.
                    If Not IsNothing(ZeilenWahl) Then
                        If DGV.Columns(Schlussel).Name = ZeilenWahl.Key AndAlso rw = ZeilenWahl.Value Then
                            For i As Integer = 0 To DGV.ColumnCount - 1
                                If DGV.Columns(i).Visible Then
                                    rueckgabe = DGV.Rows(nr).Cells(i)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next

            Next
            ' The marked row's cell becomes the grid's current cell; without a match the current
            ' cell is left as the grid set it.
            If Not IsNothing(rueckgabe) Then
                DGV.CurrentCell = rueckgabe
            End If
        End If
    End Sub


    ''' <summary>
    ''' The row whose &lt;table&gt;_Id equals Id is updated with every key of Daten: DBNull gives
    ''' NULL, an empty string gives '', and other values are written as literals. The result is
    ''' False when the connection or the statement fails, and True otherwise, also when no row
    ''' matched.
    ''' </summary>
    Public Function UpdateRow(TabellenName As String, Id As Integer, ByRef Daten As Dictionary(Of String, Object)) As Boolean
        DatenBereinigung(TabellenName)
        DatenBereinigung(Daten)
        If Not OeffneVerbindung() Then
            Return False
        End If
        ' Columns follow Daten's key order, each as "name = value,", and the last comma is cut off
        ' after the loop.
        Dim query As String = "update " & "[" & TabellenName & "]" & " set "
        For Each Schlussel As String In Daten.Keys
            Dim udb As Object = Nothing
            Dim str As String = TypeName(Daten.Item(Schlussel))
            Select Case str
                ' For floating types the text form is taken, with a decimal comma turned into a
                ' point, e.g. Decimal 2,5 under a German culture gives "2.5".
                Case "Double", "Float", "Single", "Decimal"    ' Problemfallvariante Gleitkommazahl mit Punkt abgetrennt
                    udb = Daten.Item(Schlussel).ToString().Replace(",", ".") ' Replace überflüssig
                Case "String"
                    ' An empty string stays empty and is written as ''.
                    If Not Daten.Item(Schlussel) <> "" Then ' Überflüssig
                        udb = ""
                    Else
                        udb = Daten.Item(Schlussel)
                    End If
                ' DBNull leaves udb Nothing, which the Else branch below writes as NULL.
                Case "DBNull"
                    udb = Nothing
                Case Else
                    udb = Daten.Item(Schlussel)
            End Select


            ' Gemeinsamer Codeblock für "double" und "normale" Rückgabevariante
            If Not IsNothing(udb) Then
                ' From here on the value is text, e.g. Integer 7 becomes "7".
                Dim temp2 As String = udb
                ' Only a number's decimal comma becomes a point; text is stored as it is.
                If TypeName(Daten.Item(Schlussel)) <> "String" AndAlso Regex.IsMatch(temp2, "[0-9]+,[0-9]*") Then
                    temp2 = temp2.Replace(",", ".")
                End If

                udb = temp2

                query = query & Schlussel & " = "
                If "Integer,Double,Float,Single,Decimal,Short,UShort,Long,ULong".Contains(TypeName(udb)) Then
                    query = query & udb
                Else
                    ' The value is written as a quoted literal with single quotes doubled, e.g.
                    ' O'Neil becomes 'O''Neil'. SQL Server converts such text to the column's
                    ' type, e.g. '2.5' into a decimal column.
                    query = query & "'" & Replace(udb, "'", "''") & "'"
                End If

                query &= ","

            Else
                query = query & Schlussel & " = "
                query &= "NULL"
                query &= ","
            End If
        Next
        ' The trailing comma is removed, e.g. "set A = '1',B = NULL," becomes "set A = '1',B =
        ' NULL".
        query = query.Substring(0, query.Length - 1)
        ' Id is an Integer, so the WHERE part needs no quoting.
        query = query & " where " & TabellenName & "_Id = " & Id.ToString()
        ' Updates also run through ExecuteReader; the reader holds no rows and is only closed.
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return False
        End If
        dr.Close()
        Conn.Close()
        Return True
    End Function
    ''' <summary>
    ''' This works like UpdateRow, but entries that are Nothing, DBNull or blank text are left out,
    ''' so those columns keep their stored values instead of being cleared. The row is found by its
    ''' REC_ID column, and the table name is not bracketed.
    ''' </summary>
    Public Function UpdateRowOhneNulls(TabellenName As String, Id As Integer, ByRef Daten As Dictionary(Of String, Object)) As Boolean
        DatenBereinigung(TabellenName)
        DatenBereinigung(Daten)
        If Not OeffneVerbindung() Then
            Return False
        End If
        Dim query As String = "update " & TabellenName & " set "
        For Each Schlussel As String In Daten.Keys
            If Not IsNothing(Daten(Schlussel)) AndAlso Not IsDBNull(Daten(Schlussel)) Then
                ' IsNumeric lets numbers through first, so the blank test only decides for text,
                ' e.g. "  " is skipped while 0 is written.
                If IsNumeric(Daten(Schlussel)) OrElse Not String.IsNullOrWhiteSpace(Daten(Schlussel)) Then
                    Dim udb As Object = Nothing
                    Dim str As String = TypeName(Daten.Item(Schlussel))
                    Select Case str
                        Case "Double", "Float", "Single", "Decimal"    ' Problemfallvariante Gleitkommazahl mit Punkt abgetrennt
                            udb = Daten.Item(Schlussel).ToString().Replace(",", ".") ' Replace überflüssig
                        Case "String"
                            If Schlussel <> "" Then ' Überflüssig
                                udb = Daten.Item(Schlussel)
                            End If
                        Case "DBNull"
                            udb = Nothing
                        Case Else
                            udb = Daten.Item(Schlussel)
                    End Select


                    ' Gemeinsamer Codeblock für "double" und "normale" Rückgabevariante
                    If Not IsNothing(udb) Then
                        Dim temp2 As String = udb
                        ' Only a number's decimal comma becomes a point; text is stored as it is.
                        If TypeName(Daten.Item(Schlussel)) <> "String" AndAlso Regex.IsMatch(temp2, "[0-9]+,[0-9]*") Then
                            temp2 = temp2.Replace(",", ".")
                        End If
                        udb = temp2
                        query = query & Schlussel & " = "
                        If "Integer,Double,Float,Single,Decimal,Short,UShort,Long,ULong".Contains(TypeName(udb)) Then
                            query = query & udb
                        Else
                            query = query & "'" & Replace(udb, "'", "''") & "'"
                        End If
                        query &= ","
                    Else
                        query = query & Schlussel & " = "
                        query &= "NULL"
                        query &= ","
                    End If
                End If
            End If

        Next
        query = query.Substring(0, query.Length - 1)
        ' The row is matched by REC_ID, not by <table>_Id as in UpdateRow.
        query = query & " where " & "REC_ID = " & Id.ToString()
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return False
        End If
        dr.Close()
        Conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' One row is inserted from Daten, and its new identity value is returned; on a failed
    ''' connection or insert, Nothing as Int64 gives 0. Entries that are Nothing, DBNull or "" are
    ''' left out of both lists, so the table's defaults or NULL apply to those columns.
    ''' </summary>
    Public Function InsertRow(TabellenName As String, ByRef Daten As Dictionary(Of String, Object)) As Int64
        DatenBereinigung(TabellenName)
        DatenBereinigung(Daten)
        If Not OeffneVerbindung() Then
            Return Nothing
        End If

        Dim query As String = "insert into [" & TabellenName & "] ( "
        ' This filter matches what the value loop below skips: Nothing and DBNull leave udb
        ' Nothing, and "" never sets it, so columns and values stay in the same order and count.
        ' Example: {NAME: "A", NOTIZ: "", PREIS: 2.5} gives ( [NAME], [PREIS]) values ('A','2.5').
        For Each Schlussel As String In Daten.Keys
            If Not IsNothing(Daten(Schlussel)) AndAlso Not IsDBNull(Daten(Schlussel)) AndAlso Not Daten(Schlussel).Equals("") Then
                query = query & "[" & Schlussel & "], "
            End If

        Next
        ' The trailing ", " is cut off.
        query = query.Substring(0, query.Length - 2)
        query = query & ") values ("
        For Each paar As KeyValuePair(Of String, Object) In Daten
            Dim udb As Object = Nothing
            Dim str As String = TypeName(paar.Value)
            Select Case str
                Case "Double", "Float", "Single", "Decimal"    ' Problemfallvariante Gleitkommazahl mit Punkt abgetrennt
                    udb = paar.Value.ToString().Replace(",", ".") ' Replace überflüssig
                Case "String"
                    If paar.Value <> "" Then ' Überflüssig
                        udb = paar.Value
                    End If
                Case "DBNull"
                    udb = Nothing
                Case Else
                    udb = paar.Value
            End Select

            ' Gemeinsamer Codeblock für "double" und "normale" Rückgabevariante
            If Not IsNothing(udb) Then
                Dim temp2 As String = udb
                ' Only a number's decimal comma becomes a point; text is stored as it is.
                If TypeName(paar.Value) <> "String" AndAlso Regex.IsMatch(temp2, "[0-9]+,[0-9]*") Then
                    temp2 = temp2.Replace(",", ".")
                End If
                udb = temp2

                If "Integer,Double,Float,Single,Decimal,Short,UShort,Long,ULong".Contains(TypeName(udb)) Then
                    query = query & udb
                Else
                    query = query & "'" & Replace(udb, "'", "''") & "'"
                End If
                query &= ","

            End If
        Next
        query = query.Substring(0, query.Length - 1)
        query &= ")"

        Dim dr As SqlDataReader = ExecuteCommand(query)


        If IsNothing(dr) Then
            Return Nothing
        End If
        ' The connection stays open after the insert, so @@IDENTITY below runs in the same session
        ' and returns the identity value this insert just created.
        dr.Close()

        Dim sqlCmd As SqlCommand = New SqlCommand("Select @@IDENTITY AS ID ", Conn)
        Dim sdr As SqlDataReader = sqlCmd.ExecuteReader()
        sdr.Read()
        ' @@IDENTITY comes back as a decimal, hence GetDecimal and the conversion to Int64.
        Dim Id As Decimal = sdr.GetDecimal(0)
        Conn.Close()
        Return Convert.ToInt64(Id)
    End Function

    ''' <summary>
    ''' The address's ADRESSENLIEFERAN rows are deleted first, then the ADRESSEN row with that
    ''' REC_ID. Both run as separate statements on one open connection, so if the second fails the
    ''' first stays done. Return Nothing in a Boolean function gives False.
    ''' </summary>
    Public Function DelAdress(recId As Integer) As Boolean
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        Dim query As String = "delete ADRESSENLIEFERAN from ADRESSENLIEFERAN where ADRESSENLIEFERAN.ADDRESS_ID = " + recId.ToString()

        Dim dr As SqlDataReader = ExecuteCommand(query)


        If IsNothing(dr) Then
            Return Nothing
        End If
        dr.Close()
        query = "delete ADRESSEN from ADRESSEN where ADRESSEN.REC_ID = " + recId.ToString()

        dr = ExecuteCommand(query)


        If IsNothing(dr) Then
            Return Nothing
        End If
        dr.Close()
        Conn.Close()
        Return True

    End Function

    ''' <summary>
    ''' The LIEFERANTEN row with this REC_ID is deleted; the result is False when the connection or
    ''' the statement fails.
    ''' </summary>
    Public Function DelLIEFERANT(recId As Integer) As Boolean
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        Dim query As String = "delete LIEFERANTEN from LIEFERANTEN where LIEFERANTEN.REC_ID = " + recId.ToString()

        Dim dr As SqlDataReader = ExecuteCommand(query)


        If IsNothing(dr) Then
            Return Nothing
        End If
        dr.Close()
        Conn.Close()
        Return True

    End Function

    ''' <summary>
    ''' The ARTIKEL row with this REC_ID is deleted; the result is False when the connection or the
    ''' statement fails.
    ''' </summary>
    Public Function DelArtikel(recId As Integer) As Boolean
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        Dim query As String = "delete ARTIKEL from ARTIKEL where ARTIKEL.REC_ID = " + recId.ToString()

        Dim dr As SqlDataReader = ExecuteCommand(query)


        If IsNothing(dr) Then
            Return Nothing
        End If
        dr.Close()
        Conn.Close()
        Return True

    End Function

    ''' <summary>
    ''' Rows of Tabelle whose BedinungsSpalte equals RecId are deleted after each dependent table is
    ''' cleared first. Abhaengigkeiten maps a table name to the column there that holds the same id.
    ''' Example: ("ARTIKEL", "REC_ID", 5, {BESTAENDE: ARTIKEL_ID}) runs delete from [BESTAENDE]
    ''' where [ARTIKEL_ID] = '5', then delete from [ARTIKEL] where [REC_ID] = '5'.
    ''' </summary>
    Public Function DeleteRow(Tabelle As String, BedinungsSpalte As String, RecId As Integer, Optional ByRef Abhaengigkeiten As Dictionary(Of String, String) = Nothing) As Boolean
        DatenBereinigung(Tabelle)
        DatenBereinigung(BedinungsSpalte)
        DatenBereinigung(Abhaengigkeiten)
        ' The dependent deletes run before this call opens the connection, because each recursive
        ' call opens and closes the shared connection itself, and Open on an already open
        ' connection fails. Their results are not checked.
        If Not IsNothing(Abhaengigkeiten) Then
            For Each paar As String In Abhaengigkeiten.Keys

                DeleteRow(paar, Abhaengigkeiten(paar), RecId)
            Next
        End If

        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        Dim query As String = "delete from [" & Tabelle & "] where [" & BedinungsSpalte & "] = '" & RecId.ToString() & "'"
        Dim dr As SqlDataReader = ExecuteCommand(query)

        If IsNothing(dr) Then
            Return Nothing
        End If
        dr.Close()
        Conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Rows of the table that match every column-to-value pair in LoeschBedingungen are deleted. No
    ''' return type is declared, so the result is an Object: True, False, or Nothing when the
    ''' connection cannot be opened.
    ''' </summary>
    Public Function DelRow(TabellenName As String, ByRef LoeschBedingungen As Dictionary(Of String, String))
        DatenBereinigung(TabellenName)
        DatenBereinigung(LoeschBedingungen)
        If Not OeffneVerbindung() Then
            Return Nothing
        End If

        Dim query As String = "delete from " & "[" & TabellenName & "]" & " where "
        ' i counts the conditions written so far, and " AND " goes after each one except the last,
        ' e.g. two pairs give [T].[A] = 'x' AND [T].[B] = 'y'.
        Dim i As Integer = 1
        For Each paar As KeyValuePair(Of String, String) In LoeschBedingungen
            query = query & "[" & TabellenName & "]" & ".[" & paar.Key & "]" & " = " & "'" & Replace(paar.Value, "'", "''") & "'"
            If i <> LoeschBedingungen.Values.Count Then
                query = query & " AND "
                i = i + 1
            End If
        Next

        Dim dr As SqlDataReader = ExecuteCommand(query)


        If IsNothing(dr) Then
            Return False
        End If
        dr.Close()
        Conn.Close()

        Return True
    End Function

    ''' <summary>
    ''' The row whose &lt;table&gt;_Id equals RecId is loaded, and the container's controls are
    ''' filled from it, each control matched through its Tag, which names the column.
    ''' </summary>
    Public Sub FillForm(ByRef Container As Object, Tabelle As String, RecId As Integer)
        DatenBereinigung(Tabelle)
        ' RecId is turned into text for FindBy's String parameter.
        Dim daten As Dictionary(Of String, Object) = FindBy(Tabelle, Tabelle & "_Id", RecId)
        ' FindBy has already closed the connection on every path that returns Nothing; Close on a
        ' closed connection has no effect.
        If IsNothing(daten) Then
            Conn.Close()
            Return
        End If
        Dim ctrl As Object

        For Each ctrl In Container.Controls

            FillFormHelper(daten, ctrl)

        Next

    End Sub

    ''' <summary>
    ''' The control tree is walked: a control with a non-empty Tag gets the value of the column its
    ''' Tag names, and any other control is searched through its child controls. Every Tag must name
    ''' a returned column, since the map lookup fails on a missing key.
    ''' </summary>
    Private Sub FillFormHelper(ByRef Daten As Dictionary(Of String, Object), ByRef Container As Object)
        If Not IsNothing(Container.Tag) AndAlso Container.Tag <> "" Then ' sicher ob Objekt initialisiert ist
            Dim [ctype] As String = TypeName(Container)
            If [ctype] = "TextBox" Then
                ' A TextBox shows the value's text, and DBNull gives "".
                Container.Text = Daten(Container.Tag).ToString()
            ElseIf [ctype] = "CheckBox" Then
                ' A CheckBox is checked only for a non-NULL value equal to 1.
                If Not (IsDBNull(Daten.Item(Container.Tag))) AndAlso Daten.Item(Container.Tag) = 1 Then
                    Container.Checked = True
                Else
                    Container.Checked = False
                End If
            ElseIf [ctype] = "UnboundComboBox" OrElse [ctype] = "ComboBox" Then
                ' A ComboBox gets the stored value as its SelectedIndex, so the list order must
                ' match the stored numbers; NULL gives -1, which clears the selection.
                Dim index As Integer = -1
                If Not IsDBNull(Daten.Item(Container.Tag)) Then
                    index = Daten(Container.Tag)
                End If
                Container.SelectedIndex = index
            End If
        Else
            If Not IsNothing(Container.Controls) Then
                Dim obj As Object
                For Each obj In Container.Controls
                    FillFormHelper(Daten, obj)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each listed combo box is filled from the table named in its DisplayMember. For an
    ''' UnboundComboBox every row is added with REC_ID as value and, as text, the AnzeigeSpalte
    ''' column, or BEZEICHNUNG when that is blank. Other combo types are passed over, and an error
    ''' on one entry is written to SqlLog, so the rest are still filled.
    ''' </summary>
    Public Sub FillComboBoxen(ByRef ComboDefinitionen As ArrayList)
        For Each Combo As Object In ComboDefinitionen
            Dim daten As ArrayList
            Try
                If Not Combo.DisplayMember = "" Then
                    daten = GetAll(Combo.DisplayMember)
                    If Not IsNothing(daten) Then
                        Select Case TypeName(Combo)
                            Case "UnboundComboBox"
                                For Each zeile As Dictionary(Of String, Object) In daten
                                    If Not String.IsNullOrWhiteSpace(Combo.AnzeigeSpalte) Then
                                        Combo.AddItem(zeile("REC_ID"), zeile(Combo.AnzeigeSpalte))
                                    Else
                                        Combo.AddItem(zeile("REC_ID"), zeile("BEZEICHNUNG"))
                                    End If
                                Next
                        End Select
                    End If
                End If
            Catch ex As Exception
                SqlLog.Add("Fehler: " & ex.Message)
            Finally
                ' Closing in Finally frees the shared connection even after an error, so GetAll
                ' can open it again for the next combo.
                Conn.Close()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The REC_ID of the NUMMERNKREISE row whose KREIS equals the given name is returned. That row
    ''' must exist, because FindBy gives Nothing otherwise and the lookup then fails.
    ''' </summary>
    Public Function NK_Index(Nummernkreis As String) As Integer
        Dim NummernkreisZeile As Dictionary(Of String, Object) = FindBy("NUMMERNKREISE", "KREIS", Nummernkreis)
        Return NummernkreisZeile("REC_ID")

    End Function

    ''' <summary>
    ''' The stored next number is raised by one: it is read, 1 is added, and the result is written
    ''' back through UpdateRow, which matches NUMMERNKREISE_Id against the REC_ID found by NK_Index.
    ''' Read and write are separate round trips, each opening and closing the connection.
    ''' </summary>
    Public Sub NK_Inkrement(Nummernkreis As String)
        Dim index As Integer = NK_Index(Nummernkreis)
        Dim aktualisierung As New Dictionary(Of String, Object)
        aktualisierung.Add("NAECHSTENUMMER", NK_NaechsteNummer(Nummernkreis) + 1)
        UpdateRow("NUMMERNKREISE", index, aktualisierung)

    End Sub

    ''' <summary>
    ''' The number is built without being reserved: prefix, next number padded to seven digits, then
    ''' suffix. E.g. PREFIX "RE", NAECHSTENUMMER 42 and a NULL SUFFIX give "RE0000042". Two calls
    ''' without NK_Inkrement in between give the same number.
    ''' </summary>
    Public Function NK_Zusammengesetzt(Nummernkreis As String) As String
        Dim NK As String = NK_Praefix(Nummernkreis) + Format(NK_NaechsteNummer(Nummernkreis), "0000000") + NK_Suffix(Nummernkreis)
        Return NK
    End Function

    ''' <summary>
    ''' Only the SUFFIX column is read, and NULL gives "".
    ''' </summary>
    Public Function NK_Suffix(Nummernkreis As String) As String
        Dim NummernkreisZeile As Dictionary(Of String, Object) = FindBy("NUMMERNKREISE", "KREIS", Nummernkreis, "SUFFIX")
        If IsDBNull(NummernkreisZeile("SUFFIX")) Then
            Return ""
        Else
            Return NummernkreisZeile("SUFFIX").ToString()
        End If

    End Function

    ''' <summary>
    ''' Only the PREFIX column is read, and NULL gives "".
    ''' </summary>
    Public Function NK_Praefix(Nummernkreis As String) As String
        Dim NummernkreisZeile As Dictionary(Of String, Object) = FindBy("NUMMERNKREISE", "KREIS", Nummernkreis, "PREFIX")
        If IsDBNull(NummernkreisZeile("PREFIX")) Then
            Return ""
        Else
            Return NummernkreisZeile("PREFIX").ToString()
        End If

    End Function

    ''' <summary>
    ''' CLng takes whatever numeric type the NAECHSTENUMMER column comes back as.
    ''' </summary>
    Public Function NK_NaechsteNummer(Nummernkreis As String) As Int64
        Dim NummernkreisZeile As Dictionary(Of String, Object) = FindBy("NUMMERNKREISE", "KREIS", Nummernkreis, "NAECHSTENUMMER")
        Return CLng(NummernkreisZeile("NAECHSTENUMMER"))
    End Function
    ''' <summary>
    ''' The &lt;table&gt;_Id of the first row matching all conditions is returned. The result is 0
    ''' both when no row matches and when the connection or the query fails.
    ''' </summary>
    Public Function GetRecId(ByRef TabellenName As String, ByRef Bedingungen As Dictionary(Of String, Object)) As Integer
        DatenBereinigung(TabellenName)
        DatenBereinigung(Bedingungen)
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        Dim query As String = "select " & TabellenName & "_Id" & " from " & TabellenName & " where "
        Dim value As Object
        For Each paar As KeyValuePair(Of String, Object) In Bedingungen
            value = paar.Value
            ' Decimal values are written with a point, e.g. 1,5 under a German culture gives
            ' '1.5'.
            If TypeName(paar.Value) = "Decimal" Then
                value = paar.Value.ToString().Replace(",", ".")
            End If
            ' Blank text counts as NULL, e.g. {NAME: ""} gives [NAME] IS NULL; every other value
            ' is compared as a quoted literal with single quotes doubled.
            If TypeName(value) = "String" AndAlso String.IsNullOrWhiteSpace(value) Then
                query &= "[" & paar.Key & "] IS NULL and "
            Else
                query &= ("[" & paar.Key & "]") & " = '" & Replace(value, "'", "''") & "' and "
            End If
        Next
        ' The last " and " is cut off, five characters.
        query = query.Substring(0, query.Length - 5)
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return Nothing
        End If
        Dim rueckgabe As Integer = 0
        If dr.Read Then
            rueckgabe = CInt(dr.GetValue(0))
        End If
        dr.Close()
        Conn.Close()
        Return rueckgabe
    End Function

    ''' <summary>
    ''' Every row matching all Bedingungen, joined with AND, is updated with the values in Daten,
    ''' converted as in UpdateRow. On a failed connection or statement, Nothing gives False.
    ''' </summary>
    Public Function UpdateTabelle(ByVal TabellenName As String, ByVal Bedingungen As Dictionary(Of String, Object), ByRef Daten As Dictionary(Of String, Object)) As Boolean
        DatenBereinigung(TabellenName)
        DatenBereinigung(Bedingungen)
        DatenBereinigung(Daten)
        If Not OeffneVerbindung() Then
            Return Nothing
        End If

        Dim query As String = "update " & TabellenName & " set "
        For Each Schlussel As String In Daten.Keys
            Dim udb As Object = Nothing
            Dim str As String = TypeName(Daten.Item(Schlussel))
            Select Case str
                Case "Double", "Float", "Single", "Decimal"    ' Problemfallvariante Gleitkommazahl mit Punkt abgetrennt
                    udb = Daten.Item(Schlussel).ToString().Replace(",", ".") ' Replace überflüssig
                Case "String"
                    If Schlussel <> "" Then ' Überflüssig
                        udb = Daten.Item(Schlussel)
                    End If
                Case "DBNull"
                    udb = Nothing
                Case Else
                    udb = Daten.Item(Schlussel)
            End Select


            ' Gemeinsamer Codeblock für "double" und "normale" Variante
            If Not IsNothing(udb) Then
                Dim temp2 As String = udb
                ' Only a number's decimal comma becomes a point; text is stored as it is.
                If TypeName(Daten.Item(Schlussel)) <> "String" AndAlso Regex.IsMatch(temp2, "[0-9]+,[0-9]*") Then
                    temp2 = temp2.Replace(",", ".")
                End If
                udb = temp2

                query = query & Schlussel & " = "
                If "Integer,Double,Float,Single,Decimal,Short,UShort,Long,ULong".Contains(TypeName(udb)) Then
                    query = query & udb
                Else
                    query = query & "'" & Replace(udb, "'", "''") & "'"
                End If
                query &= ","

            Else

                query = query & Schlussel & " = "
                query &= "NULL"
                query &= ","
            End If
        Next
        query = query.Substring(0, query.Length - 1)
        query = query & " where "
        Dim i As Integer = 1
        ' Conditions are joined as in DelRow: DBNull gives "KEY IS NULL", other values give a
        ' quoted literal, and " AND " goes between them.
        For Each paar As KeyValuePair(Of String, Object) In Bedingungen
            If IsDBNull(paar.Value) Then
                query = query & paar.Key & " IS NULL"
            Else
                query = query + ((paar.Key & " = '") & Replace(paar.Value, "'", "''") & "'")
            End If
            If i <> Bedingungen.Values.Count Then
                query = query & " AND "
                i = i + 1
            End If
        Next
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return Nothing
        End If
        dr.Close()
        Conn.Close()
        Return True

    End Function

    ''' <summary>
    ''' Bestandsaenderung is added to BESTAND of the BESTAENDE rows with this barcode; a negative
    ''' number lowers it.
    ''' </summary>
    Public Function UpdateBestand(Barcode As String, Bestandsaenderung As Integer) As Boolean
        Return UpdateZahl("BESTAENDE", "BARCODE", Barcode, "BESTAND", Bestandsaenderung)
    End Function

    ''' <summary>
    ''' Bestandsaenderung is added to BESTELLT of the BESTAENDE rows with this barcode.
    ''' </summary>
    Public Function UpdateBestellt(Barcode As String, Bestandsaenderung As Integer) As Boolean
        Return UpdateZahl("BESTAENDE", "BARCODE", Barcode, "BESTELLT", Bestandsaenderung)
    End Function

    ''' <summary>
    ''' The server computes the change as column = column + n, e.g. UpdateBestand("4001", -3) sends
    ''' update BESTAENDE set BESTAND = BESTAND + -3 where BARCODE = '4001'. It thus adds to the
    ''' current value rather than writing back a value read earlier, and it changes all rows with
    ''' that key.
    ''' </summary>
    Public Function UpdateZahl(Tabelle As String, SchluesselSpalte As String, SchluesselWert As String, AktualisierendeSpalte As String, Aenderung As Integer) As Boolean
        DatenBereinigung(Tabelle)
        DatenBereinigung(SchluesselSpalte)
        DatenBereinigung(AktualisierendeSpalte)
        If (Not OeffneVerbindung()) Then
            Return False
        End If
        Dim query As String = "update " & Tabelle & " set " & AktualisierendeSpalte & " = " & AktualisierendeSpalte & " + " & Aenderung
        query = query & " where " & SchluesselSpalte
        query = query & " = '" & Replace(SchluesselWert, "'", "''") & "'"
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return False
        End If
        dr.Close()
        Conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Sales per seller are computed for one month. datum is month and year as "MM.yyyy", e.g.
    ''' month 3 gives "03." and the four-digit year. LIKE '%' plus datum matches VKDATUM texts
    ''' ending in it, so VKDATUM is expected as text ending in month.year.
    ''' </summary>
    Public Function GenVKStat(monat As Integer, jahr As Integer) As ArrayList
        Dim datum As String = Format(monat, "00") + "." + Format(jahr, "0000")
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        ' Per seller the query gives: the sum of quantities, the sum of gross totals, the sum of
        ' reduced price times quantity, the number of positions with a reduced price, and the sum
        ' of (gross minus reduced price) times quantity over those positions. Each subquery is
        ' filtered by the same month.
        Dim query As String = "SELECT jkpos.VERKAEUFER as VERKAEUFER , SUM(MENGE) Menge, SUM(GESAMTBRUTTO) Umsatz, SUM(REDPREIS * MENGE) ReduzierterUmsatz, " & _
                "(SELECT COUNT(*) FROM JKASSE_POS jk1 WHERE jk1.VERKAEUFER = jkpos.VERKAEUFER AND REDPREIS IS NOT NULL AND VKDATUM LIKE '%" + datum + "') ReduzierteMenge, " & _
                "(SELECT SUM((BRUTTO - REDPREIS) * MENGE) FROM JKASSE_POS jk2 WHERE jk2.VERKAEUFER = jkpos.VERKAEUFER AND REDPREIS IS NOT NULL AND VKDATUM LIKE '%" + datum + "') Nachlass " & _
                "FROM JKASSE_POS jkpos WHERE VKDATUM LIKE '%" + datum + "' GROUP BY  jkpos.VERKAEUFER"
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return Nothing
        End If
        Dim rd As Dictionary(Of String, Object)
        Dim tmp As String
        Dim rueckgabe As New ArrayList
        While dr.Read
            rd = New Dictionary(Of String, Object)
            For i As Integer = 0 To dr.FieldCount - 1
                rd.Add(dr.GetName(i), dr(i))
                tmp = TypeName(rd(dr.GetName(i)))
                If Not IsDBNull(rd(dr.GetName(i))) And tmp = "Decimal" Then
                    ' Ordinals follow the select list: 2 Umsatz, 3 ReduzierterUmsatz and 5
                    ' Nachlass become currency text in the current culture, while 1 Menge and 4
                    ' ReduzierteMenge stay numbers.
                    Select Case i
                        Case 2, 3, 5
                            rd(dr.GetName(i)) = FormatCurrency(rd(dr.GetName(i)), 2)
                        Case Else
                    End Select
                End If
            Next
            rueckgabe.Add(rd)
        End While
        dr.Close()
        Conn.Close()
        Return rueckgabe

    End Function

    ''' <summary>
    ''' A table of hours is built, each with the average receipt total per weekday in the month,
    ''' followed by a totals row. WOCHENTAG 1 to 7 is returned under the names Montag to Sonntag,
    ''' and the hour is the first two characters of UHRZEIT.
    ''' </summary>
    Public Function GenTagStundenStat(Monat As Integer, Jahr As Integer) As ArrayList
        Dim datum As String = Format(Monat, "00") + "." + Format(Jahr, "0000")
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        ' The outer query groups all receipts by hour, so an hour is listed when any receipt has
        ' it. Its weekday averages count only receipts of the month and come back NULL when there
        ' are none.
        Dim query As String = "SELECT SUBSTRING(UHRZEIT,1,2) As Stunde, " &
                            "(SELECT AVG(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 1 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Montag, " +
                            " (SELECT AVG(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 2 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Dienstag, " +
                            " (SELECT AVG(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 3 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Mittwoch, " +
                            " (SELECT AVG(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 4 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Donnerstag, " +
                            " (SELECT AVG(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 5 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Freitag, " +
                            " (SELECT AVG(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 6 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Samstag, " +
                            " (SELECT AVG(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 7 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Sonntag " +
                            "FROM  " &
                            " KASSENBON AS kb " &
                            "GROUP BY  " &
                            "SUBSTRING(UHRZEIT,1,2)"
        Dim rueckgabe As New ArrayList
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return Nothing
        End If
        ' n is the next hour to emit; rows are added in hour order, and missing hours are filled
        ' with zeros.
        Dim n As UInt16 = 0
        Dim summe As New Dictionary(Of String, Object)
        summe.Add("Uhrzeit", "0:00-24:00")
        summe.Add("Montag", 0.0)
        summe.Add("Dienstag", 0.0)
        summe.Add("Mittwoch", 0.0)
        summe.Add("Donnerstag", 0.0)
        summe.Add("Freitag", 0.0)
        summe.Add("Samstag", 0.0)
        summe.Add("Sonntag", 0.0)
        Dim paar As Dictionary(Of String, Object)
        Dim temp As String
        While dr.Read
            ' Hours before the one just read are padded, e.g. when the first hour read is "08",
            ' rows 00:00 to 07:00 are added with a zero amount for every weekday. This expects the
            ' reader to give hours in rising order.
            While dr(0) <> Format(n, "00") And n < 24
                rueckgabe.Add(New Dictionary(Of String, Object))
                rueckgabe(rueckgabe.Count - 1).Add("Uhrzeit", Format(n, "00") + ":00")
                rueckgabe(rueckgabe.Count - 1).Add("Montag", FormatCurrency(0.0, 2))
                rueckgabe(rueckgabe.Count - 1).Add("Dienstag", FormatCurrency(0.0, 2))
                rueckgabe(rueckgabe.Count - 1).Add("Mittwoch", FormatCurrency(0.0, 2))
                rueckgabe(rueckgabe.Count - 1).Add("Donnerstag", FormatCurrency(0.0, 2))
                rueckgabe(rueckgabe.Count - 1).Add("Freitag", FormatCurrency(0.0, 2))
                rueckgabe(rueckgabe.Count - 1).Add("Samstag", FormatCurrency(0.0, 2))
                rueckgabe(rueckgabe.Count - 1).Add("Sonntag", FormatCurrency(0.0, 2))
                n += 1
            End While
            paar = New Dictionary(Of String, Object)
            For i As Integer = 0 To dr.FieldCount - 1
                paar.Add(dr.GetName(i), dr(i))
                temp = TypeName(paar(dr.GetName(i)))
                ' NULL or non-Decimal averages are shown as a zero amount; Decimal ones are added
                ' to the weekday's total and shown as currency.
                If (i > 0 And IsDBNull(paar(dr.GetName(i)))) OrElse (i > 0 And Not (temp = "Decimal")) Then
                    paar(dr.GetName(i)) = FormatCurrency(0.0, 2)

                ElseIf i > 0 Then
                    ' summe starts as Double 0.0, and the late-bound += adds the Decimal read
                    ' here.
                    summe(dr.GetName(i)) += dr(i)
                    paar(dr.GetName(i)) = FormatCurrency(paar(dr.GetName(i)), 2)
                End If
            Next
            ' "Stunde" is renamed to "Uhrzeit", e.g. "08" becomes "08:00".
            paar.Add("Uhrzeit", paar("Stunde") & ":00")
            paar.Remove("Stunde")
            rueckgabe.Add(paar)
            n += 1
        End While
        ' The hours after the last one read are filled in, up to 23:00.
        While n < 24
            rueckgabe.Add(New Dictionary(Of String, Object))
            rueckgabe(rueckgabe.Count - 1).Add("Uhrzeit", Format(n, "00") + ":00")
            rueckgabe(rueckgabe.Count - 1).Add("Montag", FormatCurrency(0.0, 2))
            rueckgabe(rueckgabe.Count - 1).Add("Dienstag", FormatCurrency(0.0, 2))
            rueckgabe(rueckgabe.Count - 1).Add("Mittwoch", FormatCurrency(0.0, 2))
            rueckgabe(rueckgabe.Count - 1).Add("Donnerstag", FormatCurrency(0.0, 2))
            rueckgabe(rueckgabe.Count - 1).Add("Freitag", FormatCurrency(0.0, 2))
            rueckgabe(rueckgabe.Count - 1).Add("Samstag", FormatCurrency(0.0, 2))
            rueckgabe(rueckgabe.Count - 1).Add("Sonntag", FormatCurrency(0.0, 2))
            n += 1
        End While
        ' The closing row "0:00-24:00" holds, for each weekday, the sum of the hourly averages as
        ' currency text.
        summe("Montag") = FormatCurrency(summe("Montag"), 2)
        summe("Dienstag") = FormatCurrency(summe("Dienstag"), 2)
        summe("Mittwoch") = FormatCurrency(summe("Mittwoch"), 2)
        summe("Donnerstag") = FormatCurrency(summe("Donnerstag"), 2)
        summe("Freitag") = FormatCurrency(summe("Freitag"), 2)
        summe("Samstag") = FormatCurrency(summe("Samstag"), 2)
        summe("Sonntag") = FormatCurrency(summe("Sonntag"), 2)
        rueckgabe.Add(summe)
        dr.Close()
        Conn.Close()
        Return rueckgabe
    End Function

    ''' <summary>
    ''' The layout is the same as GenTagStundenStat, but each cell holds the number of receipts in
    ''' that hour and weekday for the month, and the closing row holds plain numbers rather than
    ''' currency text.
    ''' </summary>
    Public Function GenTagStundenStatCount(Monat As Integer, Jahr As Integer) As ArrayList
        Dim datum As String = Format(Monat, "00") + "." + Format(Jahr, "0000")
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        Dim query As String = "SELECT SUBSTRING(kb.UHRZEIT,1,2) As Stunde, " &
                            "(SELECT COUNT(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 1 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Montag, " +
                            " (SELECT COUNT(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 2 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Dienstag, " +
                            " (SELECT COUNT(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 3 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Mittwoch, " +
                            " (SELECT COUNT(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 4 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Donnerstag, " +
                            " (SELECT COUNT(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 5 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Freitag, " +
                            " (SELECT COUNT(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 6 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Samstag, " +
                            " (SELECT COUNT(BONSUMME) FROM KASSENBON WHERE DATUM LIKE '%" + datum + "' AND WOCHENTAG = 7 AND UHRZEIT LIKE (SUBSTRING(kb.UHRZEIT,1,2) + '%')) As Sonntag " +
                            "FROM  " &
                            " KASSENBON AS kb " &
                            "GROUP BY  " &
                            "SUBSTRING(kb.UHRZEIT,1,2)"
        Dim rueckgabe As New ArrayList
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return Nothing
        End If
        Dim n As UInt16 = 0
        Dim summe As New Dictionary(Of String, Object)
        summe.Add("Uhrzeit", "0:00-24:00")
        summe.Add("Montag", 0.0)
        summe.Add("Dienstag", 0.0)
        summe.Add("Mittwoch", 0.0)
        summe.Add("Donnerstag", 0.0)
        summe.Add("Freitag", 0.0)
        summe.Add("Samstag", 0.0)
        summe.Add("Sonntag", 0.0)
        Dim paar As Dictionary(Of String, Object)
        Dim temp As String
        While dr.Read
            While dr(0) <> Format(n, "00") And n < 24
                rueckgabe.Add(New Dictionary(Of String, Object))
                rueckgabe(rueckgabe.Count - 1).Add("Uhrzeit", Format(n, "00") + ":00")
                rueckgabe(rueckgabe.Count - 1).Add("Montag", 0)
                rueckgabe(rueckgabe.Count - 1).Add("Dienstag", 0)
                rueckgabe(rueckgabe.Count - 1).Add("Mittwoch", 0)
                rueckgabe(rueckgabe.Count - 1).Add("Donnerstag", 0)
                rueckgabe(rueckgabe.Count - 1).Add("Freitag", 0)
                rueckgabe(rueckgabe.Count - 1).Add("Samstag", 0)
                rueckgabe(rueckgabe.Count - 1).Add("Sonntag", 0)
                n += 1
            End While
            paar = New Dictionary(Of String, Object)
            For i As Integer = 0 To dr.FieldCount - 1
                paar.Add(dr.GetName(i), dr(i))
                temp = TypeName(paar(dr.GetName(i)))
                ' COUNT comes back as Integer; anything else, or NULL, is stored as 0 and left out
                ' of the total.
                If (i > 0 And IsDBNull(paar(dr.GetName(i)))) OrElse (i > 0 And Not (temp = "Integer")) Then
                    paar(dr.GetName(i)) = 0
                ElseIf i > 0 Then
                    summe(dr.GetName(i)) += dr(i)
                End If
            Next
            paar.Add("Uhrzeit", paar("Stunde") & ":00")
            paar.Remove("Stunde")
            rueckgabe.Add(paar)
            n += 1
        End While
        While n < 24
            rueckgabe.Add(New Dictionary(Of String, Object))
            rueckgabe(rueckgabe.Count - 1).Add("Uhrzeit", Format(n, "00") + ":00")
            rueckgabe(rueckgabe.Count - 1).Add("Montag", 0)
            rueckgabe(rueckgabe.Count - 1).Add("Dienstag", 0)
            rueckgabe(rueckgabe.Count - 1).Add("Mittwoch", 0)
            rueckgabe(rueckgabe.Count - 1).Add("Donnerstag", 0)
            rueckgabe(rueckgabe.Count - 1).Add("Freitag", 0)
            rueckgabe(rueckgabe.Count - 1).Add("Samstag", 0)
            rueckgabe(rueckgabe.Count - 1).Add("Sonntag", 0)
            n += 1
        End While
        ' The totals row is added unformatted; its sums started as Double 0.0, so they come out as
        ' Double.
        rueckgabe.Add(summe)
        dr.Close()
        Conn.Close()
        Return rueckgabe
    End Function

    ''' <summary>
    ''' Revenue is summed per DATUM value in the month, plus a last row "Gesamt" holding the sum of
    ''' all days; amounts are returned as currency text.
    ''' </summary>
    Public Function GenUMSStat(monat As Integer, jahr As Integer) As ArrayList
        Dim datum As String = Format(monat, "00") + "." + Format(jahr, "0000")
        If Not OeffneVerbindung() Then
            Return Nothing
        End If
        Dim query As String = "SELECT SUM(BONSUMME) as Umsatz, DATUM AS Datum " & _
                "FROM  " & _
                "KASSENBON " & _
                "WHERE DATUM LIKE '%" + datum + "' " & _
                "GROUP BY  " & _
                "DATUM"
        Dim dr As SqlDataReader = ExecuteCommand(query)
        If IsNothing(dr) Then
            Return Nothing
        End If
        Dim rueckgabe As New ArrayList
        Dim summe As New Dictionary(Of String, Object)
        summe.Add("Datum", "Gesamt")
        summe.Add("Umsatz", 0)

        Dim paar As Dictionary(Of String, Object)
        Dim temp As String
        While dr.Read
            paar = New Dictionary(Of String, Object)
            For i As Integer = 0 To dr.FieldCount - 1
                paar.Add(dr.GetName(i), dr(i))
                temp = TypeName(paar(dr.GetName(i)))
                ' Only Decimal values are summed and formatted; DATUM is text and passes through
                ' unchanged.
                If Not IsDBNull(paar(dr.GetName(i))) And temp = "Decimal" Then
                    summe("Umsatz") += paar(dr.GetName(i))
                    paar(dr.GetName(i)) = FormatCurrency(paar(dr.GetName(i)), 2)

                End If
            Next
            rueckgabe.Add(paar)
        End While
        summe("Umsatz") = FormatCurrency(summe("Umsatz"), 2)
        rueckgabe.Add(summe)
        dr.Close()
        Conn.Close()
        Return rueckgabe
    End Function

    ''' <summary>
    ''' The whole text of the file Datei runs as one command, so the server must accept it as one
    ''' batch; lines such as GO are tool separators and not T-SQL. The result is False on a failed
    ''' connection or statement.
    ''' </summary>
    Public Function Import(Datei As String) As Boolean
        Dim str As String = My.Computer.FileSystem.ReadAllText(Datei)
        If Not OeffneVerbindung() Then
            Return False
        End If
        Dim dr = ExecuteCommand(str)
        If IsNothing(dr) Then
            Return False
        End If
        dr.Close()
        Conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' This works like FillDGV, but the rows come from GetAllBy with a whole map of conditions,
    ''' column to value, where DBNull means IS NULL; without conditions the whole table is loaded.
    ''' </summary>
    Public Sub FillDGVMultiBeding(ByRef DGV As DataGridView, TabellenName As String, Optional ZeilenWahl As KeyValuePair(Of String, Object) = Nothing, Optional ByRef AnzeigeSpalten As Dictionary(Of String, String) = Nothing, Optional ByVal Bedingungen As Dictionary(Of String, Object) = Nothing, Optional Exakt As Boolean = True, Optional ErhalteSpalten As Boolean = True)
        DGV.Rows.Clear()
        Dim daten As ArrayList
        Dim nr As Integer
        Dim ci As Integer
        Dim rueckgabe As DataGridViewCell = Nothing
        If IsNothing(Bedingungen) Then
            daten = GetAll(TabellenName)
        Else
            ' Passing 1 as both key column and key value makes the key test "1 = '1'", which holds
            ' for every row, so only the Bedingungen entries filter. Rows come ordered by
            ' <table>_Id descending.
            daten = GetAllBy(TabellenName, 1, 1, True, "*", Nothing, Bedingungen)
        End If
        ' Unlike FillDGV, a failed or empty load returns before any column change.
        If IsNothing(daten) OrElse daten.Count = 0 Then
            Return
        End If
        If Not ErhalteSpalten Then
            DGV.Columns.Clear()
            If (AnzeigeSpalten Is Nothing) Then
                For Each rs As String In daten(0).Keys()
                    ci = DGV.Columns.Add(rs, rs)
                Next
            Else
                For Each rs As String In daten(0).Keys()
                    ci = DGV.Columns.Add(rs, rs)
                    If AnzeigeSpalten.Keys.Contains(rs) Then
                        DGV.Columns(ci).HeaderText = AnzeigeSpalten(rs)
                    Else
                        DGV.Columns(ci).Visible = False
                    End If
                Next
            End If
        End If
        For Each zeile As Dictionary(Of String, Object) In daten
            nr = DGV.Rows.Add()
            For Each Schlussel As String In zeile.Keys
                Dim rw As New Object
                If IsDBNull(zeile(Schlussel)) Then
                    rw = ""
                Else
                    rw = zeile(Schlussel)
                    Select Case DGV.Columns(Schlussel).Name
                        Case "ARTIKELTYP_ID"
                            rw = Artikeltypen(zeile(Schlussel))
                        Case "LAGERSTATUS_ID"
                            rw = Lagerstati(zeile(Schlussel))
                        Case "MENGENEINHEIT_ID"
                            rw = Mengeneinheiten(zeile(Schlussel))
                        Case "MWST_ID"
                            rw = Mehrwertsteuer(zeile(Schlussel))
                    End Select
                End If
                DGV.Rows(nr).Cells(Schlussel).Value = rw
                If Not IsNothing(ZeilenWahl) Then
                    If DGV.Columns(Schlussel).Name = ZeilenWahl.Key AndAlso rw = ZeilenWahl.Value Then
                        For i As Integer = 0 To DGV.ColumnCount - 1
                            If DGV.Columns(i).Visible Then
                                rueckgabe = DGV.Rows(nr).Cells(i)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next

        Next
        If Not IsNothing(rueckgabe) Then
            DGV.CurrentCell = rueckgabe
        End If
    End Sub

    ''' <summary>
    ''' The shared connection is freed, e.g. after reading from a reader obtained through
    ''' ExecCustomQuery.
    ''' </summary>
    Public Sub CloseCon()
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Any failure to open, including a call while the connection is already open, shows a message
    ''' and returns False, and callers then return without running their query.
    ''' </summary>
    Private Function OeffneVerbindung() As Boolean
        Try
            Conn.Open()
        Catch ex As Exception
            MsgBox("Konnte keine Datenverbindung aufbauen:" & vbCrLf & ex.Message)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Any SQL text is run, and the open reader is handed back. The connection stays open, so the
    ''' caller must close the reader and call CloseCon before any other method here can open it.
    ''' Nothing is returned when the query fails.
    ''' </summary>
    Public Function ExecCustomQuery(query As String) As SqlDataReader
        OeffneVerbindung()
        Return ExecuteCommand(query)
    End Function
    Private Function ExecuteCommand(query As String) As SqlDataReader
        Return ExecuteCommand(New SqlCommand(query, Conn))
    End Function
    Private Function ExecuteCommand(cmd As SqlCommand) As SqlDataReader
        ' The text is logged before it runs, so a failing command stays in the log, followed by
        ' its error message.
        SqlLog.Add(cmd.CommandText)
        Dim dr As SqlDataReader
        Try
            dr = cmd.ExecuteReader()
        Catch ex As Exception
            MsgBox("Fehler beim ausführen einer Datenbankabfrage:" & vbCrLf & ex.Message)
            SqlLog.Add(ex.Message)
            ' On failure the connection is closed here, which is why callers return at once on
            ' Nothing without closing it themselves. On success it stays open for the reader.
            Conn.Close()
            Return Nothing
        End Try
        Return dr
    End Function

    ''' <summary>
    ''' The source rows whose key column equals SchluesselWert are copied into the target table, all
    ''' columns under the same names, in one transaction through ExecuteTransaction. Each parameter
    ''' gets the source column's type, size, precision and scale from sp_columns.
    ''' </summary>
    Public Function KopiereDatensaetze(Ursprungstabelle As String, Zieltabelle As String, SchluesselSpalte As String, SchluesselWert As String) As Boolean
        Dim result As SqlDataReader = ExecCustomQuery("exec sp_columns " & Ursprungstabelle)
        Dim Felder As New Dictionary(Of String, Object)
        Dim tmp As String
        Dim tmp2 As Integer
        ' For each metadata row, ordinal 3 is read as the column name, 5 as the type name, 6 as
        ' precision, 7 as size and 8 as scale.
        While result.Read()
            tmp = result.GetString(5)
            ' Only the first word of the type name is kept and parsed case-insensitively into
            ' SqlDbType, e.g. "int identity" becomes SqlDbType.Int.
            If tmp.Contains(" ") Then
                tmp = tmp.Substring(0, tmp.IndexOf(" "))
            End If
            tmp2 = [Enum].Parse(GetType(SqlDbType), tmp, True)
            ' Keys are the lowercased names used for the @parameters. ExecuteTransaction reads
            ' each row's value under the uppercased name, so the rows from GetAllBy must carry
            ' their column names in upper case.
            Felder.Add(result.GetString(3).ToLower, New Dictionary(Of String, Object) From {{"datentype", CType(tmp2, SqlDbType)}, {"scale", result.GetValue(8)}, {"precision", result.GetValue(6)}, {"size", result.GetValue(7)}})
        End While
        ' The metadata reader and the connection are closed before GetAllBy, which opens the
        ' shared connection itself.
        result.Close()
        Conn.Close()
        Dim Daten As ArrayList = GetAllBy(Ursprungstabelle, SchluesselSpalte, SchluesselWert)
        Dim DatenListe As New List(Of Dictionary(Of String, Object))
        For Each Zeile As Dictionary(Of String, Object) In Daten
            DatenListe.Add(Zeile)
        Next
        ' Column names are written in upper case and values as @name placeholders in the same
        ' order, e.g. columns a and b give (A, B) values(@a, @b).
        Dim query As String = "insert into " & Zieltabelle & "("
        For Each par As KeyValuePair(Of String, Object) In Felder
            query &= par.Key.ToUpper() & ", "
        Next
        query = query.Substring(0, query.Length - 2)
        query &= ") values(@" & String.Join(", @", Felder.Keys) & ")"
        Return ExecuteTransaction(query, Felder, DatenListe)
    End Function

    ''' <summary>
    ''' The given rows are inserted into the target table in one transaction, using every source
    ''' column except rec_id, which is not written.
    ''' </summary>
    Public Function KopiereDatensaetze(Ursprungstabelle As String, Zieltabelle As String, Datensaetze As List(Of Dictionary(Of String, Object))) As Boolean
        Dim result As SqlDataReader = ExecCustomQuery("exec sp_columns " & Ursprungstabelle)
        Dim Felder As New Dictionary(Of String, Object)
        Dim tmp As String
        Dim tmp2 As Integer
        While result.Read()
            If Not result.GetString(3).ToLower.Equals("rec_id") Then
                tmp = result.GetString(5)
                If tmp.Contains(" ") Then
                    tmp = tmp.Substring(0, tmp.IndexOf(" "))
                End If
                tmp2 = [Enum].Parse(GetType(SqlDbType), tmp, True)
                Felder.Add(result.GetString(3).ToLower, New Dictionary(Of String, Object) From {{"datentype", CType(tmp2, SqlDbType)}, {"scale", result.GetValue(8)}, {"precision", result.GetValue(6)}, {"size", result.GetValue(7)}})
            End If
        End While
        result.Close()
        Conn.Close()

        Dim query As String = "insert into " & Zieltabelle & "( "
        For Each par As KeyValuePair(Of String, Object) In Felder
            ' When the source table name starts with V, the target name with J, and the column
            ' starts with V and ends in _ID, the leading V is swapped for J, e.g. VX_ID is
            ' inserted into JX_ID. The parameter keeps the source name, so values are still read
            ' from each row under the uppercased source name.
            If Ursprungstabelle.First() = "V" AndAlso Zieltabelle.First() = "J" AndAlso par.Key.ToUpper().StartsWith("V") AndAlso par.Key.ToUpper().EndsWith("_ID") Then
                query &= "J" & par.Key.ToUpper().Substring(1) & ", "
            Else
                query &= par.Key.ToUpper() & ", "
            End If
        Next
        query = query.Substring(0, query.Length - 2)
        query &= ") values("
        For Each par As KeyValuePair(Of String, Object) In Felder
            query &= "@" & par.Key & ", "
        Next
        query = query.Substring(0, query.Length - 2)
        query &= ")"

        Return ExecuteTransaction(query, Felder, Datensaetze)
    End Function

    ''' <summary>
    ''' Incoming stock is booked for each position: BESTAND and SUMBESTAND grow by the quantity, EK
    ''' is set to the new purchase price, and EKAVG becomes the quantity-weighted average price. All
    ''' of this runs in one transaction, rolled back unless every position changes exactly one
    ''' BESTAENDE row.
    ''' </summary>
    Public Function Bestandsaenderung(ByRef PositionsDaten As List(Of Dictionary(Of String, Object))) As Boolean
        ' SQL Server evaluates every right side of SET with the row's old values, so the EKAVG
        ' formula sees SUMBESTAND before the increase. Old 10 at 2 plus 5 at 4 gives (10*2 + 5*4)
        ' / (10 + 5) = 40/15, about 2.6667. A row matches when its GROESSE equals the given size
        ' or is NULL.
        Dim query As String = "update BESTAENDE set BESTAND = BESTAND + @Menge, EK = @Ek, SUMBESTAND = SUMBESTAND + @Menge, EKAVG = ((SUMBESTAND * EKAVG) + (@Menge * @Ek)) / (SUMBESTAND + @Menge) where (GROESSE = @BedGroesse or GROESSE IS NULL) and ARTIKEL_ID = @BedArtikelId"
        ' The parameter definitions have the shape ExecuteTransaction reads: a type plus optional
        ' scale, precision and size. Ek is a decimal with 9 digits, 4 of them after the point, and
        ' BedGroesse is a varchar of 8.
        Dim Vorlage As Dictionary(Of String, Object) = New Dictionary(Of String, Object) From
    {
        {"Menge", New Dictionary(Of String, Object) From {{"datentype", SqlDbType.Int}, {"scale", Nothing}, {"precision", Nothing}, {"size", Nothing}}},
         {"Ek", New Dictionary(Of String, Object) From {{"datentype", SqlDbType.Decimal}, {"scale", 4}, {"precision", 9}, {"size", Nothing}}},
         {"BedGroesse", New Dictionary(Of String, Object) From {{"datentype", SqlDbType.VarChar}, {"scale", Nothing}, {"precision", Nothing}, {"size", 8}}},
         {"BedArtikelId", New Dictionary(Of String, Object) From {{"datentype", SqlDbType.Int}, {"scale", Nothing}, {"precision", Nothing}, {"size", Nothing}}}
    }

        Dim Positionen As New List(Of Dictionary(Of String, Object))
        For Each Position As Dictionary(Of String, Object) In PositionsDaten
            ' Each position must hold Menge, Ek and a Bedingungen map with ARTIKEL_ID and GROESSE.
            ' Values are stored under the uppercased parameter names because ExecuteTransaction
            ' looks them up that way.
            If Position("Bedingungen").ContainsKey("ARTIKEL_ID") Then
                Positionen.Add(New Dictionary(Of String, Object) From {
                               {"MENGE", Position("Menge")},
                               {"EK", Position("Ek")},
                               {"BEDGROESSE", Position("Bedingungen")("GROESSE")},
                               {"BEDARTIKELID", Position("Bedingungen")("ARTIKEL_ID")}
                               })
            Else
                ' Positions without ARTIKEL_ID are not updated; instead the caller's position map
                ' gets an ARTIKL_ID entry of 0.
                Position.Add("ARTIKL_ID", 0)
            End If
        Next

        Return ExecuteTransaction(query, Vorlage, Positionen)
    End Function

    ''' <summary>
    ''' One prepared statement runs once per row of ParameterWerte inside a single transaction.
    ''' ParameterNamen gives each parameter's name with its datentype, scale, size and precision,
    ''' and each row supplies the values under the uppercased parameter names. Any statement that
    ''' does not affect exactly one row, or any error, rolls back all rows and returns False.
    ''' </summary>
    Private Function ExecuteTransaction(Abfrage As String, ParameterNamen As Dictionary(Of String, Object), ParameterWerte As List(Of Dictionary(Of String, Object))) As Boolean
        OeffneVerbindung()
        Dim txcount As Integer
        Dim Tx As SqlTransaction = Conn.BeginTransaction()
        Dim cmd As New SqlCommand(Abfrage, Conn)
        cmd.Transaction = Tx
        For Each par As KeyValuePair(Of String, Object) In ParameterNamen
            ' Each parameter is named "@" plus its key and typed from its "datentype" entry.
            Dim sqlparms As SqlParameter = cmd.Parameters.Add(New SqlParameter("@" & par.Key, CType(par.Value("datentype"), SqlDbType)))
            If Not IsNothing(par.Value("scale")) AndAlso Not IsDBNull(par.Value("scale")) Then
                sqlparms.Scale = par.Value("scale")
            End If
            ' Sizes above 65535 are cut to 65535, and the cut value is written back into the
            ' caller's definition map.
            If Not IsNothing(par.Value("size")) AndAlso Not IsDBNull(par.Value("size")) Then
                If par.Value("size") > 65535 Then
                    par.Value("size") = 65535
                End If
                sqlparms.Size = par.Value("size")
            End If
            If Not IsNothing(par.Value("precision")) AndAlso Not IsDBNull(par.Value("precision")) Then
                ' Precision is a byte, so anything above 255 is cut to 255 before assignment and
                ' is also written back into the map.
                If par.Value("precision") > 255 Then
                    par.Value("precision") = 255
                End If
                sqlparms.Precision = par.Value("precision")
            End If
        Next
        ' The statement is prepared once and reused for every row; preparing needs the types and
        ' sizes set above.
        cmd.Prepare()
        Try
            For Each Beispieldaten As Dictionary(Of String, Object) In ParameterWerte
                For Each Key As String In ParameterNamen.Keys
                    ' A row missing one of the uppercased keys makes the lookup fail, which rolls
                    ' back the whole transaction.
                    cmd.Parameters("@" & Key).Value = Beispieldaten.Item(Key.ToUpper())
                Next
                SqlLog.Add(cmd.CommandText)
                txcount = cmd.ExecuteNonQuery()
                ' Exactly one affected row per statement is required, e.g. a stock update that
                ' matches two BESTAENDE rows aborts the whole batch.
                If txcount <> 1 Then

                    Throw New Exception("Falsche Anzahl an Datensätzen aktualisiert")
                End If
            Next
            ' Commit comes only after every row has succeeded, so either all rows are written or
            ' none.
            Tx.Commit()
        Catch exc As Exception
            MsgBox(exc.Message)
            ' If the rollback itself fails, the connection is closed, the user is told, and an
            ' exception goes to the caller instead of a False result.
            Try
                Tx.Rollback()
            Catch ex As Exception
                Conn.Close()
                MsgBox("Es ist ein schwerwiegender Fehler aufgetreten! Bitte kontaktieren Sie den Support")
                MsgBox(ex.Message)
                Throw New Exception("Unbekannter Schwerwiegender Fehler beim Datenrollback")
            End Try


            Conn.Close()
            Return False
        End Try
        Conn.Close()
        Return True
    End Function

End Class
