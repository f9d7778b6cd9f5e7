Imports System.Data.OleDb

''' <summary>
''' Holds one OleDb connection built from the LPConnectionString setting. Each public method takes
''' finished SQL text, opens the connection when needed, runs the statement and closes the
''' connection again. Callers never manage the connection themselves. Results come back as bound
''' controls, returned tables or datasets, single values, or text assembled from the rows.
''' </summary>
Public Class MySQLFunctions

    ''' <summary>
    ''' The one connection every method shares. InsertRow, DeleteData, SelectData and GetDataSet
    ''' call Open without checking its state, so calls on the same instance must not overlap and the
    ''' connection must be closed when they start.
    ''' </summary>
    Private conn As New OleDbConnection(My.Settings.LPConnectionString)
    Dim SQL As String = ""
    ''' <summary>
    ''' Scratch objects that the fill and select methods overwrite. After SelectData or GetDataSet
    ''' they still refer to the last result. Several methods declare locals with the same names,
    ''' which hide these fields inside them.
    ''' </summary>
    Private dt As DataTable
    Private dv As DataView
    Private dr As DataRow
    Private ds As DataSet
    Private da As OleDbDataAdapter
    ''' <summary>
    ''' Shared result of CheckVersion, 1 or 0, readable through the class from anywhere. It stays 0
    ''' until CheckVersion sets it.
    ''' </summary>
    Public Shared codePC As Integer
    ''' <summary>
    ''' Shared mode switch read only by HoleStringLP. That method compares it with "BISTA", "LP",
    ''' "LPV" and "ASO" to decide where page spans go and how the area and grouping lines are
    ''' dressed.
    ''' </summary>
    Public Shared suchArt As String

#Region "ConnectionClosing"
    ''' <summary>
    ''' Closes only an open connection, so repeated calls, or a call before anything was opened, do
    ''' nothing.
    ''' </summary>
    Public Sub CloseConnection()
        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If
    End Sub
#End Region

#Region "Füllen von DataGridViews"
    ' ********************************************************************************************
    '                                                       Füllen von DataGridViews
    ' ********************************************************************************************
    Public Sub FillGridView(ByVal sql As String, ByVal gv As DataGridView)
        ' Runs the query into a new DataTable and binds the grid to a BindingSource over the
        ' table's DefaultView. Sorting or filtering through the grid therefore acts on that view.
        ' The table stays in the dt field and the view in dv.
        Dim command As OleDbCommand = New OleDbCommand(sql, conn)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(command)
        dt = New DataTable("GV")
        ' Opened here only when closed. Fill would otherwise open and close the connection on its
        ' own.
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' Any failure while filling or binding is swallowed, and the grid keeps whatever
        ' DataSource it had before.
        Try
            adapter.Fill(dt)
            Dim bs As BindingSource = New BindingSource
            dv = dt.DefaultView
            bs.DataSource = dv
            gv.DataSource = bs

        Catch ex As Exception

        End Try
        ' Closed after the fill whether or not it succeeded. The grid reads from the filled table,
        ' not from the connection, so closing does not empty it.
        conn.Close()
        command.Dispose()
        dt.Dispose()
    End Sub

#End Region 'Abgeschlossen

#Region "Füllen von ComboBox"
    ' ********************************************************************************************
    '                                                       Füllen von Combos
    ' ********************************************************************************************
    Public Sub FillComboAllgemein(ByVal cob As ComboBox, ByVal sqlcommand As String)

        ' Same path as FillGridView, but for a ComboBox: fill, wrap the DefaultView in a
        ' BindingSource, assign it as DataSource. DisplayMember and ValueMember are left to the
        ' caller.
        Dim command As OleDbCommand = New OleDbCommand(sqlcommand, conn)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(command)

        ' Errors are swallowed. The Finally block still closes the connection and disposes the
        ' command when Fill throws.
        Try
            dt = New DataTable("Table1")
            If conn.State = ConnectionState.Closed Then conn.Open()
            adapter.Fill(dt)
            Dim bs As BindingSource = New BindingSource
            dv = dt.DefaultView
            bs.DataSource = dv
            cob.DataSource = bs

        Catch ex As Exception

        Finally
            conn.Close()
            command.Dispose()
            dt.Dispose()
        End Try

    End Sub

#End Region 'Abgeschlossen

#Region "Füllen einer Listbox"
    ' ********************************************************************************************
    '                                                       Füllen von Listboxen
    ' ********************************************************************************************
    Public Sub FillListboxAllgemein(ByVal lb As ListBox, ByVal sqlcommand As String)
        ' Same fill-and-bind path for a ListBox; DisplayMember and ValueMember are again left to
        ' the caller.
        Dim command As OleDbCommand = New OleDbCommand(sqlcommand, conn)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(command)

        ' Failures are swallowed and the list keeps its previous DataSource; Finally always closes
        ' the connection.
        Try
            dt = New DataTable("Table1")
            If conn.State = ConnectionState.Closed Then conn.Open()
            adapter.Fill(dt)
            Dim bs As BindingSource = New BindingSource
            dv = dt.DefaultView
            bs.DataSource = dv
            lb.DataSource = bs


        Catch ex As Exception

        Finally
            conn.Close()
            command.Dispose()
            dt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Binds a CheckedListBox directly to the first table of a filled DataSet and then sets which
    ''' columns are shown and stored. chklbvalue and chklbdisplay must name columns the query
    ''' returns.
    ''' </summary>
    Public Sub FillCheckedListboxAllgemein(ByVal lb As CheckedListBox, ByVal sqlcommand As String, ByVal chklbvalue As String, ByVal chklbdisplay As String)
        ' This command is only disposed in Finally. The query that actually runs is the separate
        ' command given to the adapter below, built from the same text.
        Dim command As OleDbCommand = New OleDbCommand(sqlcommand, conn)
        Dim ds As New DataSet

        Try
            Dim da As New OleDbDataAdapter()
            da.SelectCommand = New OleDbCommand(sqlcommand, conn)
            ' Fill opens the connection itself when it is closed and closes it again afterwards,
            ' so no explicit Open is needed here.
            da.Fill(ds)
            ' Renames the first result table to Table1, the name the other fill methods give their
            ' tables.
            ds.Tables(0).TableName = "Table1"
            lb.DataSource = ds.Tables(0)
            ' DisplayMember and ValueMember are set after DataSource, so both columns must exist
            ' in the table just bound.
            lb.DisplayMember = chklbdisplay
            lb.ValueMember = chklbvalue
            conn.Close()
        Catch ex As Exception
        Finally
            command.Dispose()
            ds.Dispose()
        End Try

    End Sub

#End Region 'Abgeschlossen

#Region "Eintragen von Daten in eine Tabelle"

    ' ********************************************************************************************
    '                                                       Eintragen von Daten in eine Tabelle
    ' ********************************************************************************************
    Public Function InsertRow(ByVal Sql As String) As Long  ' Einfügen von Daten
        ' Runs one non-query statement and returns the affected-row count reported by
        ' ExecuteNonQuery, widened to Long. Open runs without a state check, so an already open
        ' connection makes it throw before the statement runs.
        Dim comm As New OleDbCommand

        conn.Open()
        comm = New OleDbCommand(Sql, conn)

        ' Finally closes the connection even when the statement fails, and the exception still
        ' reaches the caller.
        Try
            InsertRow = comm.ExecuteNonQuery
        Finally
            conn.Close()
        End Try
    End Function

#End Region

#Region "Löschen von Daten in einer Tabelle"
    ''' <summary>
    ''' Same contract as InsertRow: the connection must be closed on entry, and the affected-row
    ''' count is returned.
    ''' </summary>
    Public Function DeleteData(ByVal SQL As String) As Long  'Löschen von Daten
        Dim comm As New OleDbCommand

        conn.Open()
        comm = New OleDbCommand(SQL, conn)

        ' Finally closes the connection on success and on failure; errors propagate to the caller.
        Try
            DeleteData = comm.ExecuteNonQuery
        Finally
            conn.Close()
        End Try
    End Function

#End Region

#Region "Updaten von Daten in einer Tabelle"
    ''' <summary>
    ''' Unlike InsertRow and DeleteData, this opens the connection only when it is closed, so it
    ''' also works on an already open one. It returns the affected-row count.
    ''' </summary>
    Public Function UpdateData(ByVal SQL As String) As Long  ' Aktualisieren von Daten
        Dim comm As New OleDbCommand
        Dim aktualisiert As Long

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        comm = New OleDbCommand(SQL, conn)

        Try
            aktualisiert = comm.ExecuteNonQuery
        Catch ex As Exception
            ' On failure the connection is closed first. The plain Throw then rethrows the
            ' original exception with its stack trace intact.
            conn.Close()
            Throw
        End Try

        ' Closes only if still open, so a statement that succeeded always leaves the connection
        ' closed.
        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If
        Return aktualisiert

    End Function

#End Region

#Region "Holen von Daten"

    ' ********************************************************************************************
    '                                                       Holen von Daten
    ' ********************************************************************************************
    Public Function SelectData(ByVal SQL As String, ByVal TableName As String) As DataTable ' Das Datatable das mit dem Funktionsaufruf SelectData mitgegeben wird,  mit Datensätzen die mithilfe der mit dem Funktionsaufruf  ' mitgegebenen SQL - Anweisung gesucht werden, füllen.
        ' Fills a new DataSet, kept in the ds field, under TableName and returns that table. The
        ' table stays part of that dataset until the next SelectData or GetDataSet call replaces
        ' ds. The connection must be closed on entry because Open is not guarded.
        Dim comm As New OleDbCommand

        conn.Open()
        comm = New OleDbCommand(SQL, conn)

        da = New OleDbDataAdapter(comm)
        ds = New DataSet

        Try
            ' If Fill throws, Finally closes the connection and the exception propagates, so the
            ' lookup below never runs.
            da.Fill(ds, TableName)
        Finally
            conn.Close()
        End Try

        ' Fetched by the name passed to Fill, so the result is the table Fill just created
        ' whatever the query's source table is called.
        dt = ds.Tables(TableName)

        Return dt
    End Function

#End Region

#Region "Holen von Daten Ausgabe Dataview"

    ''' <summary>
    ''' Same as SelectData but returns the whole DataSet; the named table is also left in the dt
    ''' field.
    ''' </summary>
    Public Function GetDataSet(ByVal SQL As String, ByVal TableName As String) As DataSet
        Dim comm As New OleDbCommand

        conn.Open()
        comm = New OleDbCommand(SQL, conn)

        da = New OleDbDataAdapter(comm)
        ds = New DataSet

        Try
            da.Fill(ds, TableName)
        Finally
            conn.Close()
        End Try

        dt = ds.Tables(TableName)
        Return ds
    End Function

#End Region

#Region "Absatzliste"
    ''' <summary>
    ''' Builds one text from the query rows. Each row with non-empty LPD_Text adds its text. Before
    ''' it come the LPB_Bezeichnung line, the LPSB_Bezeichnung line with LPST_Bezeichnung in
    ''' brackets, and the LPG_Bezeichnung header, each only when it changes from the row before. The
    ''' flags remove pieces or add page references: chkseitenverweis appends each row's page, and
    ''' chkseitenverweisue adds a page span to each header. Any exception gives an empty string.
    ''' </summary>
    Public Function HoleStringLPDG(ByVal SQL As String, ByVal chkgegenstand As Boolean, ByVal chkschulstufe As Boolean, ByVal chkbereich As Boolean, ByVal chkgliederungstext As Boolean, ByVal chkseitenverweis As Boolean, ByVal chkseitenverweisue As Boolean, ByVal chkgliederungsheader As Boolean) As String
        Dim comm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim dt As New DataTable
        Dim gegenstandStringOld As String
        Dim gliederungsheaderStringOld As String
        Dim gegenstandString As String
        Dim bereichString As String
        Dim textString As String
        Dim gliederungsheaderString As String
        Dim gliederungsstring As String
        Dim seitenstring As String
        Dim seitenzusatz As String
        ' The function name serves as the accumulator. It starts empty, so a query with no usable
        ' rows returns an empty string.
        HoleStringLPDG = ""
        gegenstandStringOld = ""
        gliederungsheaderStringOld = ""
        gegenstandString = ""
        bereichString = ""
        textString = ""
        gliederungsheaderString = ""
        gliederungsstring = ""
        seitenstring = ""
        seitenzusatz = ""

        Dim j As Integer
        Try
            comm.CommandText = SQL
            comm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The reader is loaded fully into a DataTable so rows can be compared by index.
            ' Comparisons go backwards to row i - 1 and forwards in the page-span scan.
            dr = comm.ExecuteReader
            dt.Load(dr)

            For i As Integer = 0 To dt.Rows.Count - 1
                ' Rows with empty LPD_Text are skipped and do not update the Old values. The
                ' LPSB/LPST comparison below still looks at row i - 1, whether or not that row was
                ' skipped.
                If Len(dt.Rows(i)("LPD_Text").ToString) > 0 Then
                    ' The first row always shows all three headings. Later rows show a heading
                    ' only when it differs from the previous one.
                    If i > 0 Then
                        gegenstandString = dt.Rows(i)("LPB_Bezeichnung").ToString
                        bereichString = dt.Rows(i)("LPSB_Bezeichnung").ToString & " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") " & vbCrLf
                        ' A header is identified by LPG_Bezeichnung plus LPST_Bezeichnung, so the
                        ' same header text under another LPST value counts as a new header.
                        gliederungsheaderString = dt.Rows(i)("LPG_Bezeichnung").ToString & dt.Rows(i)("LPST_Bezeichnung").ToString
                        If gegenstandString = gegenstandStringOld Then
                            gegenstandString = ""
                        Else
                            ' A changed LPB_Bezeichnung has the row's LPST_Bezeichnung cut out of
                            ' it and gets one line break before and two after. The first row, set
                            ' in the Else branch, keeps the name unchanged.
                            gegenstandString = vbCrLf & Replace(gegenstandString, dt.Rows(i)("LPST_Bezeichnung").ToString, "") & vbCrLf & vbCrLf
                        End If
                        If dt.Rows(i)("LPSB_Bezeichnung").ToString & dt.Rows(i)("LPST_Bezeichnung").ToString = dt.Rows(i - 1)("LPSB_Bezeichnung").ToString & dt.Rows(i - 1)("LPST_Bezeichnung").ToString Then
                            bereichString = ""
                        Else
                            bereichString = dt.Rows(i)("LPSB_Bezeichnung").ToString & " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") " & vbCrLf
                        End If
                        If gliederungsheaderString = gliederungsheaderStringOld Then
                            gliederungsheaderString = ""
                        Else
                            gliederungsheaderString = dt.Rows(i)("LPG_Bezeichnung").ToString
                            ' seitenstring gathers the LPD_Seite of each newly started header,
                            ' comma-separated. It is cleared only when the span code below writes
                            ' it out, so with chkseitenverweisue off it keeps growing.
                            If Len(seitenstring) > 0 Then seitenstring = seitenstring & ", "
                            seitenstring = seitenstring & dt.Rows(i)("LPD_Seite").ToString
                        End If
                    Else
                        gegenstandString = vbCrLf & dt.Rows(i)("LPB_Bezeichnung").ToString & vbCrLf & vbCrLf
                        bereichString = dt.Rows(i)("LPSB_Bezeichnung").ToString & " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") " & vbCrLf
                        gliederungsheaderString = dt.Rows(i)("LPG_Bezeichnung").ToString
                        seitenstring = seitenstring & dt.Rows(i)("LPD_Seite").ToString
                    End If

                    ' The Old values come from the raw columns, before the flags blank the
                    ' strings. Switching a heading off therefore does not change when the next one
                    ' appears.
                    gegenstandStringOld = dt.Rows(i)("LPB_Bezeichnung").ToString
                    gliederungsheaderStringOld = dt.Rows(i)("LPG_Bezeichnung").ToString & dt.Rows(i)("LPST_Bezeichnung").ToString
                    If chkgegenstand = False Then
                        gegenstandString = ""
                    End If
                    If chkschulstufe = False Then
                        ' Example: "Lesen (5) " & vbCrLf with LPST_Bezeichnung "5" becomes "Lesen"
                        ' & vbCrLf, and the line break is kept.
                        bereichString = Replace(bereichString, " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") ", "")
                    End If
                    If chkbereich = False Then
                        bereichString = ""
                    End If
                    ' Always empty in this method, so it adds nothing to the concatenation below.
                    gliederungsstring = ""
                    ' Cleaned before any line break is appended, because AbsatzBindestrichErsetzen
                    ' turns line breaks into spaces.
                    gliederungsheaderString = AbsatzBindestrichErsetzen(gliederungsheaderString)
                    If Len(gliederungsheaderString) > 0 Then
                        If chkseitenverweisue And Len(seitenstring) > 0 And Len(gliederungsheaderString) > 0 Then
                            seitenzusatz = ""
                            ' Scans forward from the current row while LPG_ObjectID stays the
                            ' same, keeping the last page that differs from its predecessor as the
                            ' span end. Example: pages 12, 12, 13 under one ID, then another ID,
                            ' give seitenzusatz "13" and the header "Name (S.12-13):". On the last
                            ' row the inner check is false and the loop simply ends.
                            For j = i To dt.Rows.Count - 1
                                If j < dt.Rows.Count - 1 Then
                                    If dt.Rows(j)("LPG_ObjectID").ToString = dt.Rows(j + 1)("LPG_ObjectID").ToString Then
                                        If dt.Rows(j)("LPD_Seite").ToString <> dt.Rows(j + 1)("LPD_Seite").ToString Then
                                            seitenzusatz = dt.Rows(j + 1)("LPD_Seite").ToString
                                        End If
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next

                            If Len(seitenzusatz) > 0 Then
                                seitenzusatz = "-" & seitenzusatz
                            End If
                            ' Colons already in the header are removed, so the only colon is the
                            ' one after the page span.
                            gliederungsheaderString = Replace(gliederungsheaderString, ":", "") & " (S." & seitenstring & seitenzusatz & "):" & vbCrLf
                            seitenstring = ""
                        Else
                            ' Without a span the header just gets its own line.
                            gliederungsheaderString = gliederungsheaderString & vbCrLf
                        End If
                    End If
                    textString = dt.Rows(i)("LPD_Text").ToString
                    textString = AbsatzBindestrichErsetzen(textString)
                    If Not chkgliederungsheader Then
                        gliederungsheaderString = ""
                    End If

                    ' The pieces go out in a fixed order: LPB line, area line, header, grouping
                    ' text, row text. Each piece carries its own line breaks.
                    HoleStringLPDG = HoleStringLPDG & gegenstandString & bereichString & gliederungsheaderString & gliederungsstring & textString
                    If chkseitenverweis = True Then
                        HoleStringLPDG = HoleStringLPDG & " (S. " & dt.Rows(i)("LPD_Seite").ToString() & ")"
                    End If
                    HoleStringLPDG = HoleStringLPDG & vbCrLf
                End If

            Next

            If Len(HoleStringLPDG) > 0 Then
                ' Drops the vbCrLf added after the last kept row; vbCrLf is two characters, hence
                ' the - 2.
                HoleStringLPDG = Mid(HoleStringLPDG, 1, Len(HoleStringLPDG) - 2)
            End If

        Catch ex As Exception
            ' Any failure, including a column name the query does not return, yields an empty
            ' string instead of an exception.
            HoleStringLPDG = ""

        Finally
            ' Runs on success and failure, so the connection is always closed before returning.
            comm.Dispose()
            dt.Dispose()
            conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Same algorithm as HoleStringLPDG, reading LPBA_Text and LPBA_Seite instead of the LPD
    ''' columns. The heading, flag and page-span rules are identical, so a change to one usually
    ''' belongs in both.
    ''' </summary>
    Public Function HoleStringLPBL(ByVal SQL As String, ByVal chkgegenstand As Boolean, ByVal chkschulstufe As Boolean, ByVal chkbereich As Boolean, ByVal chkgliederungstext As Boolean, ByVal chkseitenverweis As Boolean, ByVal chkseitenverweisue As Boolean, ByVal chkgliederungsheader As Boolean) As String
        Dim comm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim dt As New DataTable
        Dim gegenstandStringOld As String
        Dim gliederungsheaderStringOld As String
        Dim gegenstandString As String
        Dim bereichString As String
        Dim textString As String
        Dim gliederungsheaderString As String
        Dim gliederungsstring As String
        HoleStringLPBL = ""
        gegenstandStringOld = ""
        gliederungsheaderStringOld = ""
        gegenstandString = ""
        bereichString = ""
        textString = ""
        gliederungsheaderString = ""
        gliederungsstring = ""

        Dim seitenstring As String
        Dim seitenzusatz As String
        seitenstring = ""
        seitenzusatz = ""
        Dim j As Integer
        Try
            comm.CommandText = SQL
            comm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            dr = comm.ExecuteReader
            dt.Load(dr)

            For i As Integer = 0 To dt.Rows.Count - 1
                ' Rows with empty LPBA_Text are skipped and leave the previous-row values
                ' untouched.
                If Len(dt.Rows(i)("LPBA_Text").ToString) > 0 Then
                    If i > 0 Then
                        gegenstandString = dt.Rows(i)("LPB_Bezeichnung").ToString
                        bereichString = dt.Rows(i)("LPSB_Bezeichnung").ToString & " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") " & vbCrLf
                        gliederungsheaderString = dt.Rows(i)("LPG_Bezeichnung").ToString & dt.Rows(i)("LPST_Bezeichnung").ToString
                        If gegenstandString = gegenstandStringOld Then
                            gegenstandString = ""
                        Else
                            gegenstandString = vbCrLf & Replace(gegenstandString, dt.Rows(i)("LPST_Bezeichnung").ToString, "") & vbCrLf & vbCrLf
                        End If
                        If dt.Rows(i)("LPSB_Bezeichnung").ToString & dt.Rows(i)("LPST_Bezeichnung").ToString = dt.Rows(i - 1)("LPSB_Bezeichnung").ToString & dt.Rows(i - 1)("LPST_Bezeichnung").ToString Then
                            bereichString = ""
                        Else
                            bereichString = dt.Rows(i)("LPSB_Bezeichnung").ToString & " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") " & vbCrLf
                        End If
                        If gliederungsheaderString = gliederungsheaderStringOld Then
                            gliederungsheaderString = ""
                        Else
                            ' A new header records its LPBA_Seite in seitenstring for the span
                            ' written below.
                            gliederungsheaderString = dt.Rows(i)("LPG_Bezeichnung").ToString
                            If Len(seitenstring) > 0 Then seitenstring = seitenstring & ", "
                            seitenstring = seitenstring & dt.Rows(i)("LPBA_Seite").ToString
                        End If
                    Else
                        gegenstandString = vbCrLf & dt.Rows(i)("LPB_Bezeichnung").ToString & vbCrLf & vbCrLf
                        bereichString = dt.Rows(i)("LPSB_Bezeichnung").ToString & " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") " & vbCrLf
                        gliederungsheaderString = dt.Rows(i)("LPG_Bezeichnung").ToString
                        seitenstring = seitenstring & dt.Rows(i)("LPBA_Seite").ToString
                    End If
                    gegenstandStringOld = dt.Rows(i)("LPB_Bezeichnung").ToString
                    gliederungsheaderStringOld = dt.Rows(i)("LPG_Bezeichnung").ToString & dt.Rows(i)("LPST_Bezeichnung").ToString
                    If chkgegenstand = False Then
                        gegenstandString = ""
                    End If
                    If chkschulstufe = False Then
                        bereichString = Replace(bereichString, " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") ", "")
                    End If
                    If chkbereich = False Then
                        bereichString = ""
                    End If
                    gliederungsstring = ""
                    gliederungsheaderString = AbsatzBindestrichErsetzen(gliederungsheaderString)

                    If Len(gliederungsheaderString) > 0 Then
                        If chkseitenverweisue And Len(seitenstring) > 0 And Len(gliederungsheaderString) > 0 Then
                            seitenzusatz = ""
                            ' Page span from LPBA_Seite over consecutive rows sharing
                            ' LPG_ObjectID, as in HoleStringLPDG.
                            For j = i To dt.Rows.Count - 1
                                If j < dt.Rows.Count - 1 Then
                                    If dt.Rows(j)("LPG_ObjectID").ToString = dt.Rows(j + 1)("LPG_ObjectID").ToString Then
                                        If dt.Rows(j)("LPBA_Seite").ToString <> dt.Rows(j + 1)("LPBA_Seite").ToString Then
                                            seitenzusatz = dt.Rows(j + 1)("LPBA_Seite").ToString
                                        End If
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next

                            If Len(seitenzusatz) > 0 Then
                                seitenzusatz = "-" & seitenzusatz
                            End If
                            gliederungsheaderString = Replace(gliederungsheaderString, ":", "") & " (S." & seitenstring & seitenzusatz & "):" & vbCrLf
                            seitenstring = ""
                        Else
                            gliederungsheaderString = gliederungsheaderString & vbCrLf
                        End If
                    End If
                    textString = dt.Rows(i)("LPBA_Text").ToString
                    textString = AbsatzBindestrichErsetzen(textString)
                    If Not chkgliederungsheader Then
                        gliederungsheaderString = ""
                    End If

                    HoleStringLPBL = HoleStringLPBL & gegenstandString & bereichString & gliederungsheaderString & gliederungsstring & textString
                    If chkseitenverweis = True Then
                        HoleStringLPBL = HoleStringLPBL & " (S. " & dt.Rows(i)("LPBA_Seite").ToString() & ")"
                    End If
                    HoleStringLPBL = HoleStringLPBL & vbCrLf
                End If

            Next

            If Len(HoleStringLPBL) > 0 Then
                ' Removes the final two-character vbCrLf.
                HoleStringLPBL = Mid(HoleStringLPBL, 1, Len(HoleStringLPBL) - 2)
            End If

        Catch ex As Exception
            ' Errors give an empty string, not an exception.
            HoleStringLPBL = ""

        Finally
            comm.Dispose()
            dt.Dispose()
            conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Follows the HoleStringLPDG pattern on LPGT_Text and LPGT_Seite, but the shared suchArt field
    ''' changes the layout. Under "BISTA", pages gather when the LPSB/LPST area changes and the span
    ''' goes on a "Kompetenzbereich: " line. Row text gets a "- " prefix and LPGT_Textgruppe follows
    ''' the header. Under "LP", "LPV" and "ASO", pages gather per header and the span follows the
    ''' header. chkgliederungstext controls the LPGT_Textgruppe piece.
    ''' </summary>
    Public Function HoleStringLP(ByVal SQL As String, ByVal chkgegenstand As Boolean, ByVal chkschulstufe As Boolean, ByVal chkbereich As Boolean, ByVal chkgliederungstext As Boolean, ByVal chkseitenverweis As Boolean, ByVal chkseitenverweisue As Boolean, ByVal chkgliederungsheader As Boolean) As String
        Dim comm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim dt As New DataTable
        Dim gegenstandStringOld As String
        Dim gliederungsheaderStringOld As String
        Dim gegenstandString As String
        Dim bereichString As String
        Dim textString As String
        Dim gliederungsheaderString As String
        Dim gliederungsstring As String
        Dim seitenstring As String
        Dim seitenzusatz As String
        HoleStringLP = ""
        gegenstandStringOld = ""
        gliederungsheaderStringOld = ""
        gegenstandString = ""
        bereichString = ""
        textString = ""
        gliederungsheaderString = ""
        gliederungsstring = ""
        seitenstring = ""
        seitenzusatz = ""
        Dim j As Integer
        Try
            comm.CommandText = SQL
            comm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            dr = comm.ExecuteReader
            dt.Load(dr)


            For i As Integer = 0 To dt.Rows.Count - 1
                ' Rows with empty LPGT_Text are skipped and do not update the Old values.
                If Len(dt.Rows(i)("LPGT_Text").ToString) > 0 Then
                    If i > 0 Then
                        gegenstandString = dt.Rows(i)("LPB_Bezeichnung").ToString
                        bereichString = dt.Rows(i)("LPSB_Bezeichnung").ToString & " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") " & vbCrLf
                        gliederungsheaderString = dt.Rows(i)("LPG_Bezeichnung").ToString & dt.Rows(i)("LPST_Bezeichnung").ToString

                        If gegenstandString = gegenstandStringOld Then
                            gegenstandString = ""
                        Else
                            gegenstandString = vbCrLf & Replace(gegenstandString, dt.Rows(i)("LPST_Bezeichnung").ToString, "") & vbCrLf & vbCrLf
                        End If
                        If dt.Rows(i)("LPSB_Bezeichnung").ToString & dt.Rows(i)("LPST_Bezeichnung").ToString = dt.Rows(i - 1)("LPSB_Bezeichnung").ToString & dt.Rows(i - 1)("LPST_Bezeichnung").ToString Then
                            bereichString = ""
                        Else
                            bereichString = dt.Rows(i)("LPSB_Bezeichnung").ToString & " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") " & vbCrLf
                            ' Under BISTA a page is recorded for each new area, since BISTA puts
                            ' its span on the area line.
                            If Len(seitenstring) > 0 And suchArt = "BISTA" Then
                                seitenstring = seitenstring & ", "
                            End If
                            If suchArt = "BISTA" Then seitenstring = seitenstring & dt.Rows(i)("LPGT_Seite").ToString
                        End If
                        If gliederungsheaderString = gliederungsheaderStringOld Then
                            gliederungsheaderString = ""
                        Else
                            gliederungsheaderString = dt.Rows(i)("LPG_Bezeichnung").ToString
                            ' Under LP, LPV and ASO a page is recorded for each new header
                            ' instead. With any other suchArt only the first row's page is ever
                            ' collected.
                            If Len(seitenstring) > 0 And (suchArt = "LP" Or suchArt = "LPV" Or suchArt = "ASO") Then
                                seitenstring = seitenstring & ", "
                            End If
                            If (suchArt = "LP" Or suchArt = "LPV" Or suchArt = "ASO") Then seitenstring = seitenstring & dt.Rows(i)("LPGT_Seite").ToString
                        End If
                    Else
                        gegenstandString = vbCrLf & dt.Rows(i)("LPB_Bezeichnung").ToString & vbCrLf & vbCrLf
                        bereichString = dt.Rows(i)("LPSB_Bezeichnung").ToString & " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") " & vbCrLf
                        gliederungsheaderString = dt.Rows(i)("LPG_Bezeichnung").ToString
                        ' The first row's page is added whatever suchArt holds.
                        seitenstring = seitenstring & dt.Rows(i)("LPGT_Seite").ToString

                    End If
                    gegenstandStringOld = dt.Rows(i)("LPB_Bezeichnung").ToString
                    gliederungsheaderStringOld = dt.Rows(i)("LPG_Bezeichnung").ToString & dt.Rows(i)("LPST_Bezeichnung").ToString
                    If chkgegenstand = False Then
                        gegenstandString = ""
                    End If
                    ' The bracketed LPST_Bezeichnung is removed when the flag is off, always under
                    ' BISTA, and whenever the area text contains "§".
                    If (Not chkschulstufe) Or suchArt = "BISTA" Or InStr(bereichString, "§") > 0 Then
                        bereichString = Replace(bereichString, " (" & dt.Rows(i)("LPST_Bezeichnung").ToString() & ") ", "")
                    End If
                    ' Applies only when an area line is shown. For Mathematik, LPSB_Kuerzel is
                    ' placed between the prefix and the area name.
                    If suchArt = "BISTA" And Len(bereichString) > 0 Then
                        If dt.Rows(i)("LPB_Bezeichnung").ToString = "Mathematik" Then
                            bereichString = "Kompetenzbereich: " & dt.Rows(i)("LPSB_Kuerzel").ToString & " " & bereichString
                        Else
                            bereichString = "Kompetenzbereich: " & bereichString
                        End If
                    End If
                    If chkbereich = False Then
                        bereichString = ""
                    End If
                    ' LPGT_Textgruppe becomes a prefix: followed by ": " when longer than four
                    ' characters, otherwise by one space. Example: "1.2" gives "1.2 ", and "Lesen"
                    ' gives "Lesen: ".
                    If Not chkgliederungstext Then
                        gliederungsstring = ""
                    Else
                        gliederungsstring = dt.Rows(i)("LPGT_Textgruppe").ToString
                        If Len(gliederungsstring) > 4 Then
                            gliederungsstring = gliederungsstring & ": "
                        Else
                            gliederungsstring = gliederungsstring & " "
                        End If
                        gliederungsstring = AbsatzBindestrichErsetzen(gliederungsstring)
                    End If

                    ' Under BISTA the grouping text appears only with a new header, then gets a ".
                    ' " lead and its own line. At this point gliederungsheaderString is either the
                    ' raw LPG_Bezeichnung or empty.
                    If suchArt = "BISTA" And gliederungsheaderString = "" Then gliederungsstring = ""
                    If suchArt = "BISTA" And Len(gliederungsstring) > 0 Then gliederungsstring = ". " & gliederungsstring & vbCrLf

                    ' Cleaned before any line break is added, because AbsatzBindestrichErsetzen
                    ' turns line breaks into spaces.
                    gliederungsheaderString = AbsatzBindestrichErsetzen(gliederungsheaderString)

                    ' Only LP, LPV and ASO get a line break or span after the header here. Under
                    ' BISTA the header runs straight into the ". " grouping text.
                    If (suchArt = "LP" Or suchArt = "LPV" Or suchArt = "ASO") And Len(gliederungsheaderString) > 0 Then
                        If chkseitenverweisue And Len(seitenstring) > 0 And Len(gliederungsheaderString) > 0 Then
                            seitenzusatz = ""
                            For j = i To dt.Rows.Count - 1
                                If j < dt.Rows.Count - 1 Then
                                    If dt.Rows(j)("LPG_ObjectID").ToString = dt.Rows(j + 1)("LPG_ObjectID").ToString Then
                                        If dt.Rows(j)("LPGT_Seite").ToString <> dt.Rows(j + 1)("LPGT_Seite").ToString Then
                                            seitenzusatz = dt.Rows(j + 1)("LPGT_Seite").ToString
                                        End If
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next

                            If Len(seitenzusatz) > 0 Then
                                seitenzusatz = "-" & seitenzusatz
                            End If
                            gliederungsheaderString = Replace(gliederungsheaderString, ":", "") & " (S." & seitenstring & seitenzusatz & "):" & vbCrLf
                            seitenstring = ""
                        Else
                            gliederungsheaderString = gliederungsheaderString & vbCrLf
                        End If
                    End If

                    ' Seitenverweis bei Bildungsstandards ausgeben
                    If suchArt = "BISTA" And Len(bereichString) > 0 Then
                        ' The same forward scan on LPGT_Seite, but the span is attached to the
                        ' area line.
                        If chkseitenverweisue And Len(seitenstring) > 0 And Len(bereichString) > 0 Then
                            seitenzusatz = ""
                            For j = i To dt.Rows.Count - 1
                                If j < dt.Rows.Count - 1 Then
                                    If dt.Rows(j)("LPG_ObjectID").ToString = dt.Rows(j + 1)("LPG_ObjectID").ToString Then
                                        If dt.Rows(j)("LPGT_Seite").ToString <> dt.Rows(j + 1)("LPGT_Seite").ToString Then
                                            seitenzusatz = dt.Rows(j + 1)("LPGT_Seite").ToString
                                        End If
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next

                            If Len(seitenzusatz) > 0 Then
                                seitenzusatz = "-" & seitenzusatz
                            End If
                            ' Line breaks are stripped so the span lands on the area line, then
                            ' one vbCrLf is added back. Example: "Kompetenzbereich: Lesen" &
                            ' vbCrLf with seitenstring "4" and a later page "6" becomes
                            ' "Kompetenzbereich: Lesen (S.4-6)" & vbCrLf.
                            bereichString = Replace(Replace(bereichString, vbCr, ""), vbLf, "") & " (S." & seitenstring & seitenzusatz & ")" & vbCrLf
                            seitenstring = ""
                        End If
                    End If

                    textString = dt.Rows(i)("LPGT_Text").ToString
                    textString = AbsatzBindestrichErsetzen(textString)
                    ' BISTA rows are written as dash items.
                    If suchArt = "BISTA" Then textString = "- " & textString
                    If Not chkgliederungsheader Then
                        gliederungsheaderString = ""
                    End If

                    ' Headers containing "§" get one more line break. Under LP, LPV or ASO, where
                    ' one was already added, this leaves a blank line.
                    If InStr(gliederungsheaderString, "§") > 0 Then
                        gliederungsheaderString = gliederungsheaderString & vbCrLf
                    End If

                    HoleStringLP = HoleStringLP & gegenstandString & bereichString & gliederungsheaderString & gliederungsstring & textString
                    If chkseitenverweis = True Then
                        HoleStringLP = HoleStringLP & " (S. " & dt.Rows(i)("LPGT_Seite").ToString() & ")"
                    End If
                    HoleStringLP = HoleStringLP & vbCrLf
                End If

            Next

            If Len(HoleStringLP) > 0 Then
                ' Removes the final two-character vbCrLf.
                HoleStringLP = Mid(HoleStringLP, 1, Len(HoleStringLP) - 2)
            End If

        Catch ex As Exception
            ' Any failure yields an empty string.
            HoleStringLP = ""

        Finally
            comm.Dispose()
            dt.Dispose()
            conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Joins words split by a hyphen and flattens line breaks, keeping only breaks that start a
    ''' dash item. Each "-" with a lowercase a to z on both sides (codes 97 to 122) is deleted. It
    ''' is also deleted when either neighbour is code 233. Every other "-" is masked as "#" so the
    ''' loop can end, and is restored later. Example: "Lern-ziel" becomes "Lernziel", and "A-Z"
    ''' stays.
    ''' </summary>
    Private Function AbsatzBindestrichErsetzen(ByVal text As String) As String
        Dim a As Integer
        Dim ascif As Integer
        Dim ascii As Integer
        ascif = 0
        ascii = 0
        a = InStr(text, "-")
        ' Each pass removes or masks exactly one "-", so the loop ends once none are left.
        While a <> 0
            a = InStr(text, "-")
            ascif = 0
            ascii = 0
            ' A hyphen at the start or end has no neighbour on that side. The code stays 0 there
            ' and counts as not lowercase.
            If a > 1 Then
                ascif = AscW(Mid(text, a - 1, 1))
            End If
            If a < Len(text) Then
                ascii = AscW(Mid(text, a + 1, 1))
            End If

            ' And binds tighter than Or, so a code 233 on either side removes the hyphen even when
            ' the other neighbour is not lowercase.
            If (ascif > 96 And ascif < 123) And (ascii > 96 And ascii < 123) Or ascii = 233 Or ascif = 233 Then
                text = Mid(text, 1, a - 1) & Mid(text, a + 1)
            Else
                text = Mid(text, 1, a - 1) & "#" & Mid(text, a + 1)
            End If
            a = InStr(text, "-")
        End While

        ' "#" and "$" serve as markers from here on, so any such characters already in the input
        ' are converted along with them.
        text = Replace(text, "#", "-")
        ' CR is dropped and each LF becomes the break marker "#". Spaces on either side of a
        ' marker are trimmed next.
        text = Replace(Replace(text, vbCr, ""), vbLf, "#")
        text = Replace(text, " #", "#")
        text = Replace(text, "# ", "#")
        ' A break followed by "-" or an en dash becomes "$", which ends as vbCrLf & "-"; every
        ' other break becomes a space. Example: "Text" & vbCrLf & "- Punkt" stays on two lines,
        ' while "Zeile" & vbCrLf & "umbruch" becomes "Zeile umbruch".
        text = Replace(text, "#-", "$")
        text = Replace(text, "#–", "$")
        text = Replace(text, "#", " ")
        text = Replace(text, "$", vbCrLf & "-")
        ' Collapses double spaces left by the replacements in one pass, then pulls spaces before
        ' ":" and ";" onto the preceding word.
        text = Replace(text, "  ", " ")
        text = Replace(text, " :", ":")
        text = Replace(text, " ;", ";")
        Return text
    End Function

#End Region

#Region "Holen von Daten aus einer Datenbank (single field)"

    ' ********************************************************************************************
    '                                                       Holen von Daten aus einer Datenbank (single field)
    ' ********************************************************************************************


    Public Function HoleObjectID(ByVal SQL As String, ByVal vitem As String) As Integer 'Aufruf z.B.  vwert = HoleObjectID("SELECT CH_Licences FROM CUSTOMERHEADER WHERE CH_ID = " & vcustomerid ,  "CH_Licences")
        ' Returns the named column of the first row as an Integer, using Visual Basic's implicit
        ' conversion of its text. A value not above zero, a query with no rows (Rows(0) throws) or
        ' any other error all give 0.
        Dim comm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim dt As New DataTable

        HoleObjectID = 0
        Try
            comm.CommandText = SQL
            comm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            dr = comm.ExecuteReader
            dt.Load(dr)

            ' The column text is compared with 0 and converted through late-bound conversion, so
            ' the column must hold a number. Text that cannot convert throws and ends as 0.
            If dt.Rows(0)(vitem).ToString > 0 Then
                HoleObjectID = dt.Rows(0)(vitem).ToString
            End If
        Catch ex As Exception
            HoleObjectID = 0

        Finally
            comm.Dispose()
            dt.Dispose()
            conn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Returns the first row's column as text. No rows, a missing column, a DBNull value (whose
    ''' ToString is empty) or a failure all give an empty string.
    ''' </summary>
    Public Function HoleString(ByVal SQL As String, ByVal vitem As String) As String 'Aufruf z.B.  vwert = HoleString("SELECT CH_Licences FROM CUSTOMERHEADER WHERE CH_ID = " & vcustomerid ,  "CH_Licences")
        Dim comm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim dt As New DataTable

        HoleString = ""
        Try
            comm.CommandText = SQL
            comm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            dr = comm.ExecuteReader
            dt.Load(dr)

            If Len(dt.Rows(0)(vitem).ToString) > 0 Then
                HoleString = dt.Rows(0)(vitem).ToString
            End If
        Catch ex As Exception
            HoleString = ""

        Finally
            comm.Dispose()
            dt.Dispose()
            conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Same lookup as HoleString, but the text is converted to Double by Visual Basic's string
    ''' conversion, which reads it with the current culture's number format. Empty values and
    ''' failures give 0.
    ''' </summary>
    Public Function HoleDouble(ByVal SQL As String, ByVal vitem As String) As Double    'z.B.  vwert = HoleDouble("SELECT CH_KOSTEN FROM CUSTOMERHEADER WHERE CH_ID = " & VKUNID ,  "CH_Kosten")

        Dim comm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim dt As New DataTable
        HoleDouble = 0.0
        Try
            comm.CommandText = SQL
            comm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            dr = comm.ExecuteReader
            dt.Load(dr)

            If Len(dt.Rows(0)(vitem).ToString) > 0 Then
                HoleDouble = dt.Rows(0)(vitem).ToString
            End If
        Catch ex As Exception
            HoleDouble = 0.0

        Finally
            comm.Dispose()
            dt.Dispose()
            conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Same as HoleDouble but returns a Single, with the same culture-dependent conversion and the
    ''' same 0 fallback.
    ''' </summary>
    Public Function HoleSingle(ByVal SQL As String, ByVal vitem As String) As Single    'z.B.  vwert = HoleSingle("SELECT CH_KOSTEN FROM CUSTOMERHEADER WHERE CH_ID = " & VKUNID ,  "CH_Kosten")
        Dim comm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim dt As New DataTable
        HoleSingle = 0.0
        Try
            comm.CommandText = SQL
            comm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            dr = comm.ExecuteReader
            dt.Load(dr)

            If Len(dt.Rows(0)(vitem).ToString) > 0 Then
                HoleSingle = dt.Rows(0)(vitem).ToString
            End If
        Catch ex As Exception
            HoleSingle = 0.0

        Finally
            comm.Dispose()
            dt.Dispose()
            conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' The query must return a column named Anzahl. The value passes through a Single and CInt,
    ''' which rounds halves to the nearest even number, so 2.5 gives 2. Values not above zero, no
    ''' rows or errors give 0.
    ''' </summary>
    Public Function HoleAnzahl(ByVal SQL As String) As Integer    'Anzahl als Integer

        Dim comm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim dt As New DataTable
        Dim anzahl As Single = 0.0
        Try
            comm.CommandText = SQL
            comm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            dr = comm.ExecuteReader
            dt.Load(dr)

            If dt.Rows(0)("Anzahl").ToString > 0 Then
                anzahl = dt.Rows(0)("Anzahl").ToString
            End If
        Catch ex As Exception
            anzahl = 0.0

        Finally
            comm.Dispose()
            dt.Dispose()
            conn.Close()
        End Try
        Return CInt(anzahl)

    End Function

#End Region

#Region "Holen (N) von Daten in einem String separiert durch Komma"
    ' ********************************************************************************************
    '                                                       Holen von Daten in einem String separiert durch Komma
    ' ********************************************************************************************

    Public Function HoleStringSelectIn(ByVal SQL As String, ByVal spalte As String) As String
        ' Joins the non-empty values of column spalte from all rows with commas. Example: rows 3,
        ' empty and 7 give "3,7". No rows or an error give an empty string.
        Dim comm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim dt As New DataTable

        HoleStringSelectIn = ""
        Try
            comm.CommandText = SQL
            comm.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            dr = comm.ExecuteReader
            dt.Load(dr)
            For i As Integer = 0 To dt.Rows.Count - 1

                If Len(dt.Rows(i)(spalte).ToString) > 0 Then
                    HoleStringSelectIn = HoleStringSelectIn & dt.Rows(i)(spalte).ToString & ","
                End If
            Next
            ' Drops the comma left after the last value.
            If Len(HoleStringSelectIn) > 0 Then HoleStringSelectIn = Mid(HoleStringSelectIn, 1, Len(HoleStringSelectIn) - 1)
        Catch ex As Exception
            HoleStringSelectIn = ""

        Finally
            comm.Dispose()
            dt.Dispose()

            conn.Close()
        End Try

    End Function

#End Region

#Region "Prüfen der Version"
    ''' <summary>
    ''' Derives a code from the computer name and compares it with the PCCode setting, storing the
    ''' outcome in the shared codePC. The result is 1 when the setting matches, 0 otherwise.
    ''' </summary>
    Public Sub CheckVersion()
        Dim zumrechnen As Single
        Dim strPC As String = ""
        Dim li As Integer = 0
        Dim codeNew As String
        ' Errors end in an empty Catch, leaving codePC at its previous value; a name too short for
        ' the character steps is one such case.
        Try

            ' Read before anything is computed, so a missing setting also lands in the empty
            ' Catch.
            Dim codePCvergleich As String = My.MySettings.Default.Item("PCCode")

            strPC = My.Computer.Name
            ' Sums each character code of the name multiplied by 0.259; zumrechnen starts at 0,
            ' the default for a Single.
            For li = 1 To Len(strPC)
                codeNew = Mid(strPC, li, 1)
                zumrechnen = zumrechnen + (Asc(codeNew) * 0.259)
            Next

            ' The square root of the sum times 12.658 is split in two: its rounded value in
            ' zumrechnen, and the distance to that value times 1325, rounded, in zumrechnezwei.
            Dim zumrechnezwei As Single = (zumrechnen ^ 0.5) * 12.658
            zumrechnen = Math.Round(zumrechnezwei, 0)
            zumrechnezwei = Math.Abs(zumrechnezwei - zumrechnen)
            zumrechnezwei = Math.Round(zumrechnezwei * 1325, 0)
            codeNew = ""

            ' Three characters come from the name's ends. After the prepend below, their order is
            ' last character code minus 4, first plus 7, last plus 2.
            codeNew = CStr(Chr(Asc(Mid(strPC, 1, 1)) + 7))
            codeNew = codeNew & CStr(Chr(Asc(Mid(strPC, Len(strPC), 1)) + 2))

            Dim hilfszeichen
            hilfszeichen = Chr(Asc(Mid(strPC, Len(strPC), 1)) - 4)
            codeNew = hilfszeichen & codeNew

            Dim str1 As String
            Dim str2 As String
            str1 = CStr(zumrechnen)
            str2 = CStr(zumrechnezwei)

            ' Both numbers are forced to short fixed forms. str1 gets two characters ("7" becomes
            ' "$7", "123" becomes "12"). str2 is cut to three, or gets one "!" when shorter, so
            ' "45" becomes "45!" but "5" only "5!".
            If Len(str1) < 2 Then
                str1 = "$" & str1
            End If
            If Len(str1) > 2 Then
                str1 = Mid(str1, 1, 2)
            End If
            If Len(str2) < 3 Then
                str2 = str2 & "!"
            End If
            If Len(str2) > 3 Then
                str2 = Mid(str2, 1, 3)
            End If

            ' The final code is str2, then str1, then the three name characters.
            codeNew = str2 & str1 & codeNew

            ' On the literal case, the derived code is written into PCCode and saved, so later
            ' runs match through the second case. A stored code equal to the derived one gives 1;
            ' anything else gives 0.
            Select Case codePCvergleich
                Case "Av37m_X1"
                    codePC = 1
                    ' Programmversion durch Eintragung in den Einstellungen freischalten
                    My.Settings.Item("PCCode") = codeNew
                    My.Settings.Save()
                Case codeNew
                    codePC = 1
                Case Else
                    codePC = 0
            End Select

        Catch ex As Exception

        Finally

        End Try
    End Sub
#End Region

End Class
