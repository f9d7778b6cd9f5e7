''' <summary>
''' What the options and the search text change in a result, and the rules of the result text.
''' </summary>
<Collection("LPGUI")>
Public Class SearchOptionTests

    <Fact>
    Public Sub EachDisplayOptionReRunsTheShownSearch()
        Using search = ShowSearch("LP")
            ' No search has run yet, so turning an option off gives an empty result rather than a
            ' search.
            search.chkGegenstand.Checked = False
            Assert.Equal("", search.txtResult.Text)

            search.chkGegenstand.Checked = True
            search.txtSearchText.Text = "Gehörte"
            search.Suche()
            ' With every option on, the result starts with an empty line, then the subject, an
            ' empty line, the area with its school level in parentheses and a trailing space, the
            ' heading with a colon, and each text labelled and followed by its page.
            Assert.StartsWith(vbCrLf & "Deutsch, Lesen, Schreiben" & vbCrLf & vbCrLf & "Sprechen (1. Schulstufe) " & vbCrLf & "Hörverstehen:" & vbCrLf &
                              "Lernziel: Aufmerksam zuhören und das Gehörte wiedergeben. (S. 12)" & vbCrLf &
                              "Beispiele: Kurze Erzählungen nacherzählen und Fragen zum Gehörten stellen. (S. 13)", search.txtResult.Text)

            ' Each option turned off below removes one part of the shown result without another
            ' call to Suche: the subject line, the school level, the "Lernziel: " label, the
            ' heading line and finally the area line.
            search.chkGegenstand.Checked = False
            Assert.StartsWith("Sprechen (1. Schulstufe) " & vbCrLf, search.txtResult.Text)
            search.chkSchulstufe.Checked = False
            Assert.StartsWith("Sprechen" & vbCrLf & "Hörverstehen:", search.txtResult.Text)
            search.chkGliederungstext.Checked = False
            Assert.Contains(vbCrLf & "Aufmerksam zuhören", search.txtResult.Text)
            search.chkGliederungsheader.Checked = False
            Assert.StartsWith("Sprechen" & vbCrLf & "Aufmerksam zuhören", search.txtResult.Text)
            search.chkBereich.Checked = False
            Assert.StartsWith("Aufmerksam zuhören und das Gehörte wiedergeben. (S. 12)" & vbCrLf & "Kurze", search.txtResult.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PageReferenceOnHeadingGivesThePagesItsTextsRunOver()
        Using search = ShowSearch("LP")
            search.txtSearchText.Text = "Gehörte"
            search.Suche()
            ' The two page options exclude each other. With this one, the page moves to the
            ' heading as the range of pages its texts cover (12 and 13), and the page after each
            ' text goes.
            search.chkSeitenverweisUE.Checked = True
            Assert.False(search.chkSeitenverweis.Checked)
            Assert.Contains("Hörverstehen (S.12-13):" & vbCrLf & "Lernziel: Aufmerksam zuhören und das Gehörte wiedergeben." & vbCrLf & "Beispiele:", search.txtResult.Text)

            search.chkSeitenverweis.Checked = True
            Assert.False(search.chkSeitenverweisUE.Checked)
            Assert.Contains("Hörverstehen:" & vbCrLf & "Lernziel: Aufmerksam zuhören und das Gehörte wiedergeben. (S. 12)", search.txtResult.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BrokenWordsAreJoinedAndListLinesKept()
        Using search = ShowSearch("LP")
            search.txtSearchText.Text = "Betonung"
            search.Suche()
            ' List lines that start with "- " stay on lines of their own, and the page follows
            ' only the last of them.
            Assert.Contains("Hinweis: Beim Vorlesen auf Betonung achten:" & vbCrLf & "- deutlich sprechen" & vbCrLf & "- Pausen einhalten (S. 16)", search.txtResult.Text)
        End Using
    End Sub

    <Fact>
    Public Sub HeadingsAreSearchedOnlyWithGliederungsueberschrift()
        Using search = ShowSearch("LP")
            search.txtSearchText.Text = "Hörverstehen"
            search.Suche()
            Assert.Contains("Aufmerksam zuhören", search.txtResult.Text)

            ' Turning this off re-runs the search. A term found only in a heading then matches
            ' nothing, and the result shows the no-result message in red.
            search.chkSearchGliederung.Checked = False
            Assert.Equal(vbCrLf & "Leider keine Ergebnisse gefunden!" & vbCrLf & "Ändern Sie die Suchbegriffe und/oder den Suchoperator!", search.txtResult.Text)
            Assert.Equal(Drawing.Color.Red, search.txtResult.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub TermsJoinedByPlusFollowTheOperatorAndMayHoldQuotes()
        Using search = ShowSearch("LP")
            search.cboGegenstand.SelectedIndex = 1
            ' "+" joins two terms. With the default operator no text of this subject holds both,
            ' while with OR each term finds its own text.
            search.txtSearchText.Text = "Zahlenraum+Längen"
            search.Suche()
            Assert.Contains("Leider keine Ergebnisse gefunden!", search.txtResult.Text)

            search.cboSearchOperator.Text = "OR"
            search.Suche()
            Assert.Contains("Den Zahlenraum bis 100 erarbeiten", search.txtResult.Text)
            Assert.Contains("Längen mit selbst gewählten Maßen", search.txtResult.Text)

            search.cboGegenstand.SelectedIndex = 0
            ' The single quotes are part of the term and are matched against text that contains
            ' them.
            search.txtSearchText.Text = "'Lieblingsbuch'"
            search.Suche()
            Assert.Contains("das 'Lieblingsbuch' der Klasse wählen. (S. 18)", search.txtResult.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BistaKompetenzbereichCarriesKuerzelOnlyForMathematik()
        Using search = ShowSearch("BISTA")
            ' For Mathematik the area heading carries its code, M1, and the page range its texts
            ' cover, 7 to 8.
            search.chkSeitenverweisUE.Checked = True
            search.Suche()
            Assert.Contains("Kompetenzbereich: M1 Modellieren (S.7-8)" & vbCrLf & "M1.1. ", search.txtResult.Text)

            ' For the second subject the heading has no code, and the reference line names that
            ' subject's standards.
            search.cboGegenstand.SelectedIndex = 1
            search.Suche()
            Assert.Contains("Kompetenzbereich: Lesen (S.5)" & vbCrLf & "L1. Lesefertigkeit", search.txtResult.Text)
            Assert.EndsWith("BISTA-Bezug: Bildungsstandards Deutsch, 4. Schulstufe in: Beispielausgabe, Wien 2024", search.txtResult.Text)
        End Using
    End Sub
End Class
