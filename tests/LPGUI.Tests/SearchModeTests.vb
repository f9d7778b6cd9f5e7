''' <summary>
''' Each mode of the search window's menu, from the switch to the result of a search.
''' </summary>
<Collection("LPGUI")>
Public Class SearchModeTests

    ''' <summary>
    ''' Each row gives a menu item, the window title and search label it sets, whether the
    ''' school-level option is shown, an area expected in cboBereich, text expected in the result
    ''' and the reference line that closes it.
    ''' </summary>
    <Theory>
    <InlineData("LehrplanVolksschuleToolStripMenuItem", "Lehrplansuche Volksschule", "LP-Suchtext:", True, "Lesen (2. Schulstufe)",
        "Hörverstehen:" & vbCrLf & "Lernziel: Aufmerksam zuhören und das Gehörte wiedergeben. (S. 12)",
        "LP-Bezug: Lehrplan der Volksschule in: Beispielausgabe, Wien 2024")>
    <InlineData("LehrplanVorschulstufeToolStripMenuItem", "Lehrplansuche Vorschule", "LPV-Suchtext:", True, "Wortschatz",
        "Erzählen" & vbCrLf & "Erzählen:" & vbCrLf & "Lernziel: Erlebnisse in einfachen Sätzen erzählen. (S. 10)",
        "LPV-Bezug: Lehrplan der Vorschulstufe in: Beispielausgabe, Wien 2024")>
    <InlineData("LehrplanAllgSonderschuleToolStripMenuItem", "Lehrplansuche Allgemeine Sonderschule", "LP-Suchtext:", False, "Schreiben (2. Schulstufe)",
        "Lesefertigkeit:" & vbCrLf & "Buchstaben und Silben erkennen und zu Wörtern verbinden. (S. 20)",
        "LP-Bezug: Lehrplan der Allgemeinen Sonderschule in: Beispielausgabe, Wien 2024")>
    <InlineData("BildungsstandardsToolStripMenuItem", "BISTA-Suche", "BISTA-Suchtext:", False, "M1-Modellieren",
        "Kompetenzbereich: M1 Modellieren" & vbCrLf & "M1.1. Sachsituationen in die Sprache der Mathematik übersetzen: " & vbCrLf &
        "- Die Schülerinnen und Schüler können aus Sachsituationen Rechenoperationen ableiten. (S. 7)" & vbCrLf &
        "- Die Schülerinnen und Schüler können Lösungen auf die Sachsituation beziehen. (S. 8)",
        "BISTA-Bezug: Bildungsstandards Mathematik, 4. Schulstufe in: Beispielausgabe, Wien 2024")>
    <InlineData("VolksschuleToolStripMenuItem1", "Didaktische Grundsätze Volksschule", "LP-Suchtext:", True, "Lesen",
        "Leseunterricht (S.40-41):" & vbCrLf & "Der Leseunterricht knüpft an die Erfahrungen der Kinder an." & vbCrLf & "Regelmäßiges Vorlesen",
        "LPDG-Bezug: Lehrplan der Volksschule in: Beispielausgabe, Wien 2024")>
    <InlineData("VorschuleToolStripMenuItem1", "Didaktische Grundsätze Vorschule", "LP-Suchtext:", True, "Erzählen",
        "Sprachförderung (S.6):" & vbCrLf & "Sprachförderung geschieht im Spiel und in Alltagssituationen.",
        "LPDGV-Bezug: Lehrplan der Volksschule in: Beispielausgabe, Wien 2024")>
    <InlineData("VolksschuleToolStripMenuItem", "Bildungs- und Lehraufgabe Volksschule", "LP-Suchtext:", True, "Sprechen",
        "Bildungs- und Lehraufgabe (S.3):" & vbCrLf & "Die Kinder sollen Freude am Sprechen, Lesen und Schreiben gewinnen.",
        "LPBL-Bezug: Lehrplan der Volksschule in: Beispielausgabe, Wien 2024")>
    <InlineData("VorschuleToolStripMenuItem", "Bildungs- und Lehraufgabe Vorschule", "LP-Suchtext:", True, "Erzählen",
        "Bildungs- und Lehraufgabe (S.2):" & vbCrLf & "Die Vorschulstufe fördert die sprachliche Entwicklung der Kinder.",
        "LPBLV-Bezug: Lehrplan der Volksschule in: Beispielausgabe, Wien 2024")>
    <InlineData("SchulgesetzToolStripMenuItem", "SchUG", "Suchtext:", False, "2. Abschnitt: Unterrichtsarbeit",
        "2. Abschnitt: Unterrichtsarbeit" & vbCrLf & "§ 17 Unterrichtsarbeit" & vbCrLf &
        "(1) Der Lehrer hat in eigenverantwortlicher Unterrichts- und Erziehungsarbeit den Lehrstoff zu vermitteln." & vbCrLf &
        "(2) Der Unterricht ist anschaulich und gegenwartsbezogen zu gestalten." & vbCrLf & "§ 18 Leistungsbeurteilung" & vbCrLf & "(1) Die",
        "SchUG-Bezug: Schulunterrichtsgesetz in: Beispielausgabe, Wien 2024")>
    Public Sub MenuModeShowsItsListsAndTexts(ByVal item As String, ByVal title As String, ByVal searchLabel As String, ByVal schulstufeShown As Boolean,
                                             ByVal area As String, ByVal text As String, ByVal bezug As String)
        ' The window opens in the "LP" mode, and the menu click below switches it to the mode
        ' under test.
        Using search = ShowSearch("LP")
            ' Only the top-level menu items and one level of their drop-downs are searched. An
            ' item nested deeper would not be found, and First would throw.
            search.MenuStrip1.Items.OfType(Of ToolStripMenuItem) _
                .SelectMany(Function(m) {m}.Concat(m.DropDownItems.OfType(Of ToolStripMenuItem))) _
                .First(Function(m) m.Name = item).PerformClick()
            Assert.Equal(title, search.Text)
            Assert.Equal(searchLabel, search.lblSearchText.Text)
            Assert.Equal(schulstufeShown, search.chkSchulstufe.Visible)
            Assert.Contains(area, search.cboBereich.Items.Cast(Of Object).Select(Function(i) search.cboBereich.GetItemText(i)))

            ' The search runs with the subject, area and options the mode switch left in place,
            ' and with no search text entered.
            search.Suche()
            Assert.Contains(text, search.txtResult.Text)
            ' The reference line always closes the result, set off from the text above it by one
            ' empty line.
            Assert.EndsWith(vbCrLf & vbCrLf & bezug, search.txtResult.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DidacticVorschuleListsTheSubjectsOfItsOwnTexts()
        ' With "LPDGV" the subject list must hold "Mengen und Formen". If it did not,
        ' FindStringExact would give -1, which clears the selection, and the expected text would
        ' be missing.
        Using search = ShowSearch("LPDGV")
            search.cboGegenstand.SelectedIndex = search.cboGegenstand.FindStringExact("Mengen und Formen")
            search.Suche()
            Assert.Contains("Mengen werden beim Spielen gelegt und verglichen.", search.txtResult.Text)
        End Using
    End Sub
End Class
