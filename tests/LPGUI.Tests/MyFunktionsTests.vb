''' <summary>
''' The input checks and the date helpers of MyFunktions.
''' </summary>
<Collection("LPGUI")>
Public Class MyFunktionsTests
    Private ReadOnly funktions As New MyFunktions

    <Fact>
    Public Sub CheckPflichtChecksAcceptGoodInput()
        ' The combo box and the list box get a selected item, which the selection checks below
        ' need in order to pass.
        Dim combo As New ComboBox
        combo.Items.Add("1. Schulstufe")
        combo.SelectedIndex = 0
        Dim list As New ListBox
        list.Items.AddRange({"Deutsch", "Mathematik"})
        list.SelectedIndex = 1

        Assert.True(funktions.CheckPflichtTextBox(New TextBox With {.Text = "Wien"}, "Ort"))
        ' "Wien" has four characters. It passes with 4 here and fails with 3 in the next test, so
        ' the number limits the text from above or fixes its length, rather than setting a
        ' minimum.
        Assert.True(funktions.CheckPflichtTextBox(New TextBox With {.Text = "Wien"}, "Ort", 4))
        Assert.True(funktions.CheckPflichtTextBoxZahl(New TextBox With {.Text = "12"}, "Alter"))
        ' The range includes its upper end: "10" passes with 1 to 10, and "11" fails in the next
        ' test.
        Assert.True(funktions.CheckPflichtTextBoxZahlenbereich(New TextBox With {.Text = "10"}, "Note", 1, 10))
        Assert.True(funktions.CheckPflichtComboBox(combo, "Schulstufe"))
        Assert.True(funktions.CheckPflichtComboBoxText(combo, "Schulstufe"))
        Assert.True(funktions.CheckPflichtListBoxSingleSelect(list, "Gegenstand"))
    End Sub

    <Fact>
    Public Sub CheckPflichtChecksShowAHintOnAMistake()
        ' Each check must return False and leave exactly one entry in the captions that
        ' CloseMessageBox gives back. That entry is the caption of the hint, and it is compared
        ' below.
        Dim hint = Function(check As Func(Of Boolean)) As String
                       Dim captions = CloseMessageBox()
                       Assert.False(check())
                       Return Assert.Single(captions)
                   End Function
        Dim list As New ListBox
        list.Items.AddRange({"Deutsch", "Mathematik"})

        Assert.Equal("Fehlende Eingabe", hint(Function() funktions.CheckPflichtTextBox(New TextBox, "Ort")))
        Assert.Equal("Fehlende Eingabe", hint(Function() funktions.CheckPflichtTextBox(New TextBox With {.Text = "Wien"}, "Ort", 3)))
        Assert.Equal("Falsche Eingabe", hint(Function() funktions.CheckPflichtTextBoxZahl(New TextBox With {.Text = "zwölf"}, "Alter")))
        Assert.Equal("Falsche Eingabe", hint(Function() funktions.CheckPflichtTextBoxZahlenbereich(New TextBox With {.Text = "11"}, "Note", 1, 10)))
        ' A combo box with text but no selected item still counts as missing for
        ' CheckPflichtComboBox, so that check needs a selection and not only text.
        Assert.Equal("Fehlende Eingabe", hint(Function() funktions.CheckPflichtComboBox(New ComboBox With {.Text = "1. Schulstufe"}, "Schulstufe")))
        Assert.Equal("Fehlende Eingabe", hint(Function() funktions.CheckPflichtComboBoxText(New ComboBox, "Schulstufe")))
        ' The list has items but none is selected, which counts as missing input.
        Assert.Equal("Fehlende Eingabe", hint(Function() funktions.CheckPflichtListBoxSingleSelect(list, "Gegenstand")))
    End Sub

    <Fact>
    Public Sub ReplaceZahlTextTurnsDotsIntoCommas()
        Dim tb As New TextBox With {.Text = "3.5"}
        funktions.ReplaceZahlText(tb)
        Assert.Equal("3,5", tb.Text)
    End Sub

    ''' <summary>
    ''' Weeks run Monday to Sunday: 2024-02-29 is a Thursday, so its week is 26 February to 3 March.
    ''' Previous week, month and quarter cross year and leap-day ends, as in the Vorwoche and
    ''' Vormonat rows. An unknown unit returns the given date for both ends.
    ''' </summary>
    <Theory>
    <InlineData("aktuelle Woche", "2024-02-29", "2024-02-26", "2024-03-03")>
    <InlineData("Vorwoche", "2025-01-08", "2024-12-30", "2025-01-05")>
    <InlineData("aktuelles Monat", "2024-02-15", "2024-02-01", "2024-02-29")>
    <InlineData("Vormonat", "2024-03-31", "2024-02-01", "2024-02-29")>
    <InlineData("aktuelles Quartal", "2024-08-20", "2024-07-01", "2024-09-30")>
    <InlineData("Vorquartal", "2024-05-31", "2024-01-01", "2024-03-31")>
    <InlineData("aktuelles Jahr", "2024-06-15", "2024-01-01", "2024-12-31")>
    <InlineData("Vorjahr", "2025-01-01", "2024-01-01", "2024-12-31")>
    <InlineData("unbekannt", "2024-06-15", "2024-06-15", "2024-06-15")>
    Public Sub FirstDayOfAndLastDayOfBoundThePeriod(ByVal einheit As String, ByVal datum As String, ByVal first As String, ByVal last As String)
        Assert.Equal(CDate(first), funktions.FirstDayOf(einheit, CDate(datum)))
        Assert.Equal(CDate(last), funktions.LastDayOf(einheit, CDate(datum)))
    End Sub

    <Fact>
    Public Sub DatumSQLWritesMonthFirstOrTodayForTextThatIsNoDate()
        ' 7 March 2024 comes out as #03/07/2024#, month before day. The second assert builds
        ' today's date in the same pattern, so it holds on any day.
        Assert.Equal("#03/07/2024#", funktions.DatumSQL(New Date(2024, 3, 7)))
        Assert.Equal(String.Format("#{0:MM}/{0:dd}/{0:yyyy}#", Today), funktions.DatumSQL("kein Datum"))
    End Sub
End Class
