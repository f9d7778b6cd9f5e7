''' <summary>
''' The program's way in: the start window, a search in the Lehrplan Volksschule mode and a
''' template applied from the template dialog.
''' </summary>
<Collection("LPGUI")>
Public Class StartAndSearchTests

    ''' <summary>
    ''' With no PC code set, the start window reports the demo version. Its PC-name label includes
    ''' this machine's name.
    ''' </summary>
    <Fact>
    Public Sub StartWindowShowsDemoVersionWithDefaultPCCode()
        Using start As New FormStart
            start.Show()
            Assert.Equal(0, MySQLFunctions.codePC)
            Assert.Equal("Demoversion", start.lblVersion.Text)
            Assert.Contains(Environment.MachineName, start.lblPCName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SearchShowsTextWithPageAndSource()
        ' The mode is set before the window is created, as the start window does.
        MySQLFunctions.suchArt = "LP"
        Using search As New Form_LPSuche
            search.txtSearchText.Text = "lesen"
            ' Suche is called without showing the window, so Load does not run and there is no
            ' demo notice to close.
            search.Suche()
            Assert.Contains("Lernziel: Wörter und kurze Sätze sinnerfassend lesen. (S. 15)", search.txtResult.Text)
            ' Each match is followed by its page as "(S. n)", and the result ends with the source
            ' line for the mode.
            Assert.EndsWith("LP-Bezug: Lehrplan der Volksschule in: Beispielausgabe, Wien 2024", search.txtResult.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TemplateChosenInDialogFiltersTheSearch()
        MySQLFunctions.suchArt = "LP"
        Dim search As Form_LPSuche = Global.LPGUI.My.MyProject.Forms.Form_LPSuche
        CloseMessageBox()
        search.Show()
        ' This is armed before the click, because the dialog is modal and PerformClick does not
        ' return until OK closes it.
        WhenOpen(Function(f) TypeOf f Is DialogLPVorlagen, Sub(f)
                                                              Dim dialog As DialogLPVorlagen = f
                                                              dialog.lstVorlagen.SelectedIndex = 1
                                                              dialog.OK_Button.PerformClick()
                                                          End Sub)
        search.btnVorlagen.PerformClick()
        ' The second template fills in the search text and limits the result to Mathematik
        ' entries.
        Assert.Equal("Zahlen", search.txtSearchText.Text)
        Assert.Contains("Mathematik", search.txtResult.Text)
        Assert.Contains("Den Zahlenraum bis 100 erarbeiten; Zahlen lesen und schreiben. (S. 22)", search.txtResult.Text)
        Assert.DoesNotContain("Deutsch", search.txtResult.Text)
        ' The default instance is closed so that it does not stay open after the test.
        search.Close()
    End Sub
End Class
