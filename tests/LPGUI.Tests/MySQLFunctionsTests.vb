''' <summary>
''' The helper calls of MySQLFunctions on a table of the tests' own, made anew for each test.
''' </summary>
<Collection("LPGUI")>
Public Class MySQLFunctionsTests
    Private ReadOnly my As New MySQLFunctions

    ''' <summary>
    ''' xUnit runs this constructor before every fact, so TEST_ZAHLEN is rebuilt with the same three
    ''' rows (values 1.5, 2.25 and 3). Changes made by one test therefore never reach another.
    ''' </summary>
    Public Sub New(ByVal db As SampleDatabase)
        db.Execute("DROP TABLE IF EXISTS TEST_ZAHLEN;" &
                   "CREATE TABLE TEST_ZAHLEN (TZ_ObjectID INTEGER PRIMARY KEY, TZ_Name TEXT, TZ_Wert REAL);" &
                   "INSERT INTO TEST_ZAHLEN VALUES (1, 'eins', 1.5), (2, 'zwei', 2.25), (3, 'drei', 3);")
    End Sub

    <Fact>
    Public Sub FillCallsFillTheirControlsFromSql()
        Const sql As String = "SELECT TZ_ObjectID, TZ_Name FROM TEST_ZAHLEN ORDER BY TZ_ObjectID"
        Using form As New Form, grid As New DataGridView, combo As New ComboBox, list As New ListBox, checkedList As New CheckedListBox
            form.Controls.AddRange({grid, combo, list, checkedList})
            ' Showing the form gives the controls a binding context, without which a data-bound
            ' list may show no items.
            form.Show()

            ' First, on a fresh MySQLFunctions, whose field dt is still Nothing.
            my.FillCheckedListboxAllgemein(checkedList, sql, "TZ_ObjectID", "TZ_Name")
            Assert.Equal({"eins", "zwei", "drei"}, checkedList.Items.Cast(Of Object).Select(Function(i) checkedList.GetItemText(i)))
            my.FillGridView(sql, grid)
            Assert.Equal("zwei", grid.Rows(1).Cells("TZ_Name").Value)
            my.FillComboAllgemein(combo, sql)
            ' The fill call is given no display column, so the test names one before reading the
            ' item texts; otherwise GetItemText would give the text of the row object.
            combo.DisplayMember = "TZ_Name"
            Assert.Equal({"eins", "zwei", "drei"}, combo.Items.Cast(Of Object).Select(Function(i) combo.GetItemText(i)))
            my.FillListboxAllgemein(list, sql)
            list.DisplayMember = "TZ_Name"
            Assert.Equal({"eins", "zwei", "drei"}, list.Items.Cast(Of Object).Select(Function(i) list.GetItemText(i)))
        End Using
    End Sub

    <Fact>
    Public Sub InsertUpdateAndDeleteReturnTheRowsTheyChanged()
        Assert.Equal(1, my.InsertRow("INSERT INTO TEST_ZAHLEN VALUES (4, 'vier', 4)"))
        ' Only 3 and the new 4 exceed 2.5, so two rows change, and their IDs join to "3,4". The
        ' delete that follows removes 2.25, 3 and 4, which leaves only ID 1.
        Assert.Equal(2, my.UpdateData("UPDATE TEST_ZAHLEN SET TZ_Name = 'gross' WHERE TZ_Wert > 2.5"))
        Assert.Equal("3,4", my.HoleStringSelectIn("SELECT TZ_ObjectID FROM TEST_ZAHLEN WHERE TZ_Name = 'gross'", "TZ_ObjectID"))
        Assert.Equal(3, my.DeleteData("DELETE FROM TEST_ZAHLEN WHERE TZ_Wert > 2"))
        Assert.Equal("1", my.HoleStringSelectIn("SELECT TZ_ObjectID FROM TEST_ZAHLEN", "TZ_ObjectID"))
    End Sub

    <Fact>
    Public Sub SelectDataGetDataSetAndCheckDoppelterEintragReadRows()
        ' The second argument becomes the table's name. Values below 3 are 1.5 and 2.25, which
        ' gives two rows.
        Dim table = my.SelectData("SELECT * FROM TEST_ZAHLEN WHERE TZ_Wert < 3", "Zahlen")
        Assert.Equal("Zahlen", table.TableName)
        Assert.Equal(2, table.Rows.Count)
        Assert.Equal("drei", my.GetDataSet("SELECT * FROM TEST_ZAHLEN WHERE TZ_ObjectID = 3", "Zahlen").Tables("Zahlen").Rows(0)("TZ_Name"))

        Dim funktions As New MyFunktions
        ' CheckDoppelterEintrag gives 1 when the query finds a row and 0 when it finds none.
        Assert.Equal(1, funktions.CheckDoppelterEintrag("SELECT * FROM TEST_ZAHLEN WHERE TZ_Name = 'eins'"))
        Assert.Equal(0, funktions.CheckDoppelterEintrag("SELECT * FROM TEST_ZAHLEN WHERE TZ_Name = 'vier'"))
    End Sub

    <Fact>
    Public Sub HoleCallsReadOneValueOrFallBackWhenNoRowIsFound()
        Assert.Equal(2, my.HoleObjectID("SELECT TZ_ObjectID FROM TEST_ZAHLEN WHERE TZ_Name = 'zwei'", "TZ_ObjectID"))
        Assert.Equal("drei", my.HoleString("SELECT TZ_Name FROM TEST_ZAHLEN WHERE TZ_ObjectID = 3", "TZ_Name"))
        Assert.Equal(2.25, my.HoleDouble("SELECT TZ_Wert FROM TEST_ZAHLEN WHERE TZ_ObjectID = 2", "TZ_Wert"))
        ' 1.5 is exact as a Single, so the comparison needs no tolerance.
        Assert.Equal(1.5F, my.HoleSingle("SELECT TZ_Wert FROM TEST_ZAHLEN WHERE TZ_ObjectID = 1", "TZ_Wert"))
        ' HoleAnzahl takes no column name and reads the count through the alias Anzahl, which is
        ' why both of its queries use that alias.
        Assert.Equal(3, my.HoleAnzahl("SELECT COUNT(*) AS Anzahl FROM TEST_ZAHLEN"))
        Assert.Equal("1,2,3", my.HoleStringSelectIn("SELECT TZ_ObjectID FROM TEST_ZAHLEN ORDER BY TZ_ObjectID", "TZ_ObjectID"))

        ' No row has ID 9, so each call below must give its fallback: 0, an empty string or 0.0.
        Const none As String = " FROM TEST_ZAHLEN WHERE TZ_ObjectID = 9"
        Assert.Equal(0, my.HoleObjectID("SELECT TZ_ObjectID" & none, "TZ_ObjectID"))
        Assert.Equal("", my.HoleString("SELECT TZ_Name" & none, "TZ_Name"))
        Assert.Equal(0.0, my.HoleDouble("SELECT TZ_Wert" & none, "TZ_Wert"))
        Assert.Equal(0.0F, my.HoleSingle("SELECT TZ_Wert" & none, "TZ_Wert"))
        Assert.Equal(0, my.HoleAnzahl("SELECT TZ_ObjectID AS Anzahl" & none))
        Assert.Equal("", my.HoleStringSelectIn("SELECT TZ_ObjectID" & none, "TZ_ObjectID"))
    End Sub

    <Fact>
    Public Sub AFailedCallClosesTheConnectionForTheNextCall()
        Const fehlt As String = "SELECT * FROM TEST_FEHLT"
        ' The two fill calls are not wrapped in ThrowsAny, so they must handle a missing table
        ' without throwing; the other calls must throw.
        Dim failures As Action() = {
            Sub() my.FillComboAllgemein(New ComboBox, fehlt),
            Sub() my.FillListboxAllgemein(New ListBox, fehlt),
            Sub() Assert.ThrowsAny(Of Exception)(Function() my.InsertRow("INSERT INTO TEST_FEHLT VALUES (1)")),
            Sub() Assert.ThrowsAny(Of Exception)(Function() my.DeleteData("DELETE FROM TEST_FEHLT")),
            Sub() Assert.ThrowsAny(Of Exception)(Function() my.UpdateData("UPDATE TEST_FEHLT SET TZ_Name = 'x'")),
            Sub() Assert.ThrowsAny(Of Exception)(Function() my.SelectData(fehlt, "Fehlt")),
            Sub() Assert.ThrowsAny(Of Exception)(Function() my.GetDataSet(fehlt, "Fehlt"))}
        For Each failure In failures
            ' Whether the call threw or not, it must leave the shared connection usable, so that
            ' the next query still reads all three rows.
            failure()
            ' SelectData opens the connection without asking whether it is already open.
            Assert.Equal(3, my.SelectData("SELECT * FROM TEST_ZAHLEN", "Zahlen").Rows.Count)
        Next
    End Sub
End Class
