''' <summary>
''' The search window's buttons, its way back to the start window, its size and the demo state.
''' </summary>
<Collection("LPGUI")>
Public Class SearchWindowTests

    ''' <summary>
    ''' The search is run first so that the result box has text and the options differ from their
    ''' defaults, which gives the clear button something to undo.
    ''' </summary>
    <Fact>
    Public Sub ZuruecksetzenClearsTheSearchAndResetsOptionsForTheMode()
        Using search = ShowSearch("LPDG")
            search.cboGegenstand.SelectedIndex = 1
            search.txtSearchText.Text = "Zahlen"
            search.cboSearchOperator.Text = "OR"
            search.chkGegenstand.Checked = False
            search.chkSeitenverweis.Checked = True
            search.btnSuche.PerformClick()
            Assert.Contains("LPDG-Bezug:", search.txtResult.Text)

            ' Clearing restores every option changed above to its default for the mode, not only
            ' the two text boxes. The default is AND, the Deutsch subject entry, the subject and
            ' UE page-reference boxes ticked, and the plain page-reference box unticked.
            search.btnClear.PerformClick()
            Assert.Equal("", search.txtSearchText.Text)
            Assert.Equal("", search.txtResult.Text)
            Assert.Equal("AND", search.cboSearchOperator.Text)
            Assert.Equal("Deutsch, Lesen, Schreiben", search.cboGegenstand.Text)
            Assert.True(search.chkGegenstand.Checked)
            Assert.True(search.chkSeitenverweisUE.Checked)
            Assert.False(search.chkSeitenverweis.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub InfoLizenzShowsStartWindowWhoseButtonOpensAFreshSearch()
        ' The default instances in My.Forms are used because a disposed default instance is
        ' replaced on its next access. That is how the later read gets a new search window.
        Dim forms = Global.LPGUI.My.MyProject.Forms
        MySQLFunctions.suchArt = "LP"
        Dim search As Form_LPSuche = forms.Form_LPSuche
        ' This is armed before Show, because Load shows the demo notice modally and Show would not
        ' return until it closes.
        CloseMessageBox()
        search.Show()

        search.StartfensterToolStripMenuItem.PerformClick()
        Assert.True(search.IsDisposed)
        Dim start As FormStart = forms.FormStart
        Assert.True(start.Visible)

        ' Clicking the start button opens a new search window, and its Load shows the notice
        ' again.
        CloseMessageBox()
        start.btnStart.PerformClick()
        Assert.True(start.IsDisposed)
        Dim fresh As Form_LPSuche = forms.Form_LPSuche
        Assert.NotSame(search, fresh)
        Assert.True(fresh.Visible)
        Assert.Equal("Lehrplansuche Volksschule", fresh.Text)
        fresh.Close()
    End Sub

    <Fact>
    Public Sub ResizePastBaseSizeGrowsResultBoxAndFont()
        MySQLFunctions.suchArt = "LP"
        Using search As New Form_LPSuche
            Dim height = search.txtResult.Height
            ' This size is still below the window's base size, so the result box keeps its height.
            search.Size = New Drawing.Size(700, 600)
            Assert.Equal(height, search.txtResult.Height)

            search.Size = New Drawing.Size(830, 785)
            ' The expected values are a starting height and width plus the growth expected at this
            ' window size.
            Assert.Equal(268 + 157, search.txtResult.Height)
            Assert.Equal(687 + 100, search.txtResult.Width)
            Assert.Equal(10, search.txtResult.Font.Size)
        End Using
    End Sub

    <Fact>
    Public Sub DemoVersionShowsNoticeOnLoadAndDisablesResultAndCopy()
        MySQLFunctions.suchArt = "LP"
        Using search As New Form_LPSuche
            ' The timer is disposed after its first match, so the list can hold at most one
            ' caption. Assert.Single therefore checks that the notice appeared during Show.
            Dim captions = CloseMessageBox()
            search.Show()
            Assert.Equal("Info", Assert.Single(captions))
            Assert.False(search.txtResult.Enabled)
            Assert.False(search.btnCopy.Enabled)
        End Using
    End Sub
End Class
