' A search window: the user picks a mode (held in the shared suchArt value), a subject and a
' sub-area, types terms separated by "+", and sees the matching text rows formatted in txtResult
' with a source line added. A mode change runs Clear, which resets the controls, calls
' SuchArtChange to relabel the form and show or hide options, and calls Load_Gegenstand to refill
' the subject list. Selecting a subject then triggers Load_Bereich, which refills the sub-area
' list. Suche turns the ids in gegenstand, bereich and schulstufe into a WHERE clause, where 0
' means no restriction. It then adds a term clause from the matching SplitSearchString function
' and picks the query and formatter for the mode. The option checkboxes re-run Suche only while a
' successful result is shown and no template is being applied.
Imports LPGUI.MySQLFunctions

Public Class Form_LPSuche
    ''' <summary>
    ''' Id of the selected subject (LPB_ObjectID). A value of 0 means no subject restriction in
    ''' Load_Bereich and Suche.
    ''' </summary>
    Dim gegenstand As Integer
    ''' <summary>
    ''' Id of the school level (LPST_ObjectID) used as a filter in Suche. Only Hole_LPST_ObjectID
    ''' assigns it a non-zero value, and Clear resets it to 0.
    ''' </summary>
    Dim schulstufe As Integer
    ''' <summary>
    ''' Id of the selected sub-area (LPSB_ObjectID). Load_Bereich gives the ' alle ...' entry the id
    ''' 0, so choosing that entry removes the sub-area filter.
    ''' </summary>
    Dim bereich As Integer
    Private Const vPreis As String = "€ 30,- (inkl. MwSt.)"
    ''' <summary>
    ''' Template id that btnVorlagen_Click reads after the template dialog closes and then resets to
    ''' 0. While it is non-zero, the option handlers don't start Suche, so applying a template's
    ''' checkbox values causes no intermediate searches.
    ''' </summary>
    Public vorlagenid_from_search As Integer
    Private m_offset As Point
    Private m_Pos As Point

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Clear()

        ' Clear has already filled cboGegenstand and selected its first entry; this reads that
        ' entry's id and loads its sub-areas. Any failure, such as a Nothing SelectedValue on an
        ' empty list, is swallowed and leaves gegenstand at 0.
        Try
            If cboGegenstand.SelectedValue.ToString > 0 Then
                gegenstand = cboGegenstand.SelectedValue.ToString
                Me.Load_Bereich()
            End If
        Catch ex As Exception
        End Try

        Dim statusInfo As String
        statusInfo = Mid(My.Application.Info.Version.ToString, 1, 3) & " für: "
        statusInfo = statusInfo & My.Computer.Name
        If codePC = 0 Then
            statusInfo = statusInfo & " (Demoversion)"
        End If
        Me.ToolStripStatusLabel1.Text = My.Application.Info.Title & " V" & statusInfo

    End Sub

    ''' <summary>
    ''' When codePC is 0, the result box and the copy button are disabled and a message explains
    ''' that copying requires a licence key issued for the PC name shown in the status bar.
    ''' Otherwise both controls are enabled.
    ''' </summary>
    Private Sub Form_LPSuche_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Textbox on form_LSuche nicht schreibbar 2011=03-10
        If codePC = 0 Then
            Me.txtResult.Enabled = False
            Dim strWarnung As String = ""

            Me.btnCopy.Enabled = False                          ' 20110609

            strWarnung = "In der Demoversion können Sie die Ergebnisse nicht kopieren, d.h. z.B. in Word weiterverwenden!" & vbCrLf & vbCrLf
            strWarnung = strWarnung & "Ihren Lizenzschlüssel erhalten Sie unter Angabe des PC-Namens unter: " & vbCrLf & vbCrLf
            strWarnung = strWarnung & "lizenz@lehrplan-info.example" & vbCrLf & vbCrLf
            strWarnung = strWarnung & "Der Preis für die Vollversion beträgt: " & vPreis & vbCrLf & vbCrLf
            strWarnung = strWarnung & "Ihr PC-Name lautet " & My.Computer.Name & ". Sie finden ihn auch in der Statusleiste des Programms." & vbCrLf

            MessageBox.Show(strWarnung, "Info")
        Else
            Me.txtResult.Enabled = True
            Me.btnCopy.Enabled = True                          ' 20110609
        End If
    End Sub
    Private Sub btnSuche_Click(sender As Object, e As EventArgs) Handles btnSuche.Click
        Suche()
    End Sub
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        Clear()
    End Sub
    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' Clipboard.SetText throws on an empty string, so nothing is copied while the result box
        ' is empty.
        If Microsoft.VisualBasic.Len(Me.txtResult.Text) > 0 Then
            My.Computer.Clipboard.SetText(Me.txtResult.Text)
        End If
    End Sub
    ''' <summary>
    ''' Shows the template dialog modally; a positive vorlagenid_from_search afterwards means a
    ''' template was chosen. Hole_Vorlage fills the controls while the id is still set, which keeps
    ''' the option handlers from searching. Suche then runs once, and the id is cleared for the next
    ''' use.
    ''' </summary>
    Private Sub btnVorlagen_Click(sender As Object, e As EventArgs) Handles btnVorlagen.Click
        Dim oVorlagen As New DialogLPVorlagen
        Dim vLPV_ObjectID As Integer = 0
        oVorlagen.ShowDialog()
        vLPV_ObjectID = vorlagenid_from_search
        If vLPV_ObjectID > 0 Then
            Hole_Vorlage(vLPV_ObjectID)
            Suche()
        End If
        vorlagenid_from_search = 0
    End Sub
    ''' <summary>
    ''' Fills cboGegenstand for the current suchArt. The LPBL/LPBLV and LPDG/LPDGV modes list only
    ''' subjects that have rows in LP_BILDUNGSAUFGABEN or LP_DIDAKTIK, reached through
    ''' LP_GLIEDERUNG, with LPB_Art 'LP' for the plain mode and 'LPV' for the V variant. DISTINCT
    ''' removes the repeated subjects these joins produce.
    ''' </summary>
    Private Sub Load_Gegenstand()
        Dim MySQLFunctions As New MySQLFunctions
        Dim strSQL As String = ""
        Select Case suchArt
            Case "LPBL"
                strSQL = " SELECT Distinct (LP_BEREICHE.LPB_ObjectID) AS LPB_ObjectID, LP_BEREICHE.LPB_Bezeichnung"
                strSQL = strSQL & " FROM LP_BILDUNGSAUFGABEN INNER JOIN "
                strSQL = strSQL & " ((LP_GLIEDERUNG INNER JOIN LP_BEREICHE ON LP_GLIEDERUNG.LPG_FK_LPB = LP_BEREICHE.LPB_ObjectID) "
                strSQL = strSQL & " INNER JOIN LP_SUBBEREICHE ON LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) "
                strSQL = strSQL & " ON LP_BILDUNGSAUFGABEN.LPBA_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID"
                strSQL = strSQL & " WHERE LP_BEREICHE.LPB_Art like 'LP' ORDER BY LPB_ObjectID"
            Case "LPBLV"
                strSQL = " SELECT Distinct (LP_BEREICHE.LPB_ObjectID) AS LPB_ObjectID, LP_BEREICHE.LPB_Bezeichnung"
                strSQL = strSQL & " FROM LP_BILDUNGSAUFGABEN INNER JOIN "
                strSQL = strSQL & " ((LP_GLIEDERUNG INNER JOIN LP_BEREICHE ON LP_GLIEDERUNG.LPG_FK_LPB = LP_BEREICHE.LPB_ObjectID) "
                strSQL = strSQL & " INNER JOIN LP_SUBBEREICHE ON LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) "
                strSQL = strSQL & " ON LP_BILDUNGSAUFGABEN.LPBA_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID"
                strSQL = strSQL & " WHERE LP_BEREICHE.LPB_Art like 'LPV' ORDER BY LPB_ObjectID"
            Case "LPDG"
                strSQL = " SELECT Distinct (LP_BEREICHE.LPB_ObjectID) AS LPB_ObjectID, LP_BEREICHE.LPB_Bezeichnung"
                strSQL = strSQL & " FROM LP_DIDAKTIK INNER JOIN "
                strSQL = strSQL & " ((LP_GLIEDERUNG INNER JOIN LP_BEREICHE ON LP_GLIEDERUNG.LPG_FK_LPB = LP_BEREICHE.LPB_ObjectID) "
                strSQL = strSQL & " INNER JOIN LP_SUBBEREICHE ON LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) "
                strSQL = strSQL & " ON LP_DIDAKTIK.LPD_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID"
                strSQL = strSQL & " WHERE LP_BEREICHE.LPB_Art like 'LP' ORDER BY LPB_ObjectID"
            Case "LPDGV"
                strSQL = " SELECT Distinct (LP_BEREICHE.LPB_ObjectID) AS LPB_ObjectID, LP_BEREICHE.LPB_Bezeichnung"
                strSQL = strSQL & " FROM LP_DIDAKTIK INNER JOIN "
                strSQL = strSQL & " ((LP_GLIEDERUNG INNER JOIN LP_BEREICHE ON LP_GLIEDERUNG.LPG_FK_LPB = LP_BEREICHE.LPB_ObjectID) "
                strSQL = strSQL & " INNER JOIN LP_SUBBEREICHE ON LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) "
                strSQL = strSQL & " ON LP_DIDAKTIK.LPD_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID"
                strSQL = strSQL & " WHERE LP_BEREICHE.LPB_Art like 'LPV' ORDER BY LPB_ObjectID"
            Case Else
                ' Remaining modes: a suchArt containing "gesetz" or "verordnung" lists subjects by
                ' name pattern. Any other suchArt lists the subjects whose LPB_Art matches it.
                If InStr(suchArt, "gesetz") > 0 Or InStr(suchArt, "verordnung") > 0 Then
                    strSQL = " SELECT LPB_ObjectID, LPB_Bezeichnung"
                    strSQL = strSQL & " FROM LP_BEREICHE "
                    strSQL = strSQL & " WHERE LPB_Bezeichnung like '%gesetz%'"
                    strSQL = strSQL & " OR LPB_Bezeichnung like '%verordung%'"
                    strSQL = strSQL & " ORDER BY LPB_ObjectID"
                Else
                    strSQL = " SELECT LPB_ObjectID, LPB_Bezeichnung"
                    strSQL = strSQL & " FROM LP_BEREICHE "
                    strSQL = strSQL & " WHERE LPB_Art like '" & suchArt.ToString & "'"
                    strSQL = strSQL & " ORDER BY LPB_ObjectID"
                End If
        End Select
        ' ValueMember and DisplayMember must name the id and text columns that every query above
        ' selects.
        MySQLFunctions.FillComboAllgemein(cboGegenstand, strSQL)
        cboGegenstand.ValueMember = "LPB_ObjectID"
        cboGegenstand.DisplayMember = "LPB_Bezeichnung"
        ' Setting index 0 throws on an empty list, hence the Try. When it succeeds it raises
        ' SelectedIndexChanged, which stores the id in gegenstand and reloads cboBereich.
        Try
            cboGegenstand.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Refills cboBereich with the sub-areas of the current gegenstand, always including a ' alle
    ''' ...' entry with id 0.
    ''' </summary>
    Private Sub Load_Bereich()
        Dim MySQLFunctions As New MySQLFunctions
        Dim strSQL As String = ""
        Dim strSQL0, strSQL1 As String
        strSQL0 = ""
        strSQL1 = ""
        ' InStr matches both variants: "LPDG" and "LPDGV" use the didactics table, while "LPBL"
        ' and "LPBLV" use LP_BILDUNGSAUFGABEN. Every other mode leaves strSQL0 empty and takes the
        ' LP_GLIEDERUNGTEXT query in the Else branch.
        If InStr(suchArt, "LPDG") > 0 Then
            strSQL0 = "LP_DIDAKTIK"
            strSQL1 = "LP_DIDAKTIK.LPD_FK_LPG"
        End If
        If InStr(suchArt, "LPBL") > 0 Then
            strSQL0 = "LP_BILDUNGSAUFGABEN"
            strSQL1 = "LP_BILDUNGSAUFGABEN.LPBA_FK_LPG"
        End If
        If strSQL0 <> "" Then
            strSQL = "SELECT * FROM ("
            ' The constant row is produced once per LP_SUBBEREICHE row, but UNION removes
            ' duplicates and leaves one ' alle ...' row with id 0. Its leading space sorts it
            ' before the real names in the outer ORDER BY, which is why the union sits in the
            ' derived table hlp; the entry therefore comes first.
            strSQL = strSQL & "SELECT 0 as LPSB_ObjectID, ' alle ...' as LPSB_Bezeichnung FROM LP_SUBBEREICHE UNION"
            strSQL = strSQL & " SELECT Distinct (LP_SUBBEREICHE.LPSB_ObjectID) AS LPSB_ObjectID, LP_SUBBEREICHE.LPSB_Bezeichnung"
            strSQL = strSQL & " FROM " & strSQL0 & " INNER JOIN ((LP_GLIEDERUNG INNER JOIN "
            strSQL = strSQL & " LP_BEREICHE ON LP_GLIEDERUNG.LPG_FK_LPB = LP_BEREICHE.LPB_ObjectID) "
            strSQL = strSQL & " INNER JOIN LP_SUBBEREICHE ON LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) "
            strSQL = strSQL & " ON " & strSQL1 & " = LP_GLIEDERUNG.LPG_ObjectID"
            ' With no subject chosen, the filter becomes LPSB_FK_LPB=0, so only sub-areas linked
            ' to id 0 are listed besides the ' alle ...' row.
            If gegenstand > 0 Then
                strSQL = strSQL & " WHERE LPSB_FK_LPB=" & gegenstand.ToString
            Else
                strSQL = strSQL & " WHERE LPSB_FK_LPB=0"
            End If
            strSQL = strSQL & ") hlp"
            strSQL = strSQL & " ORDER BY LPSB_Bezeichnung"

            MySQLFunctions.FillComboAllgemein(cboBereich, strSQL)
            cboBereich.ValueMember = "LPSB_ObjectID"
            cboBereich.DisplayMember = "LPSB_Bezeichnung"
        Else
            ' The display text depends on the mode. BISTA with the subject Mathematik prefixes
            ' LPSB_Kuerzel and a dash, while LPV and SchUG show the bare name. Every other mode
            ' appends the school-level name in parentheses, which is why this query joins
            ' LP_SCHULSTUFEN.
            Select Case suchArt
                Case "BISTA"
                    If Me.cboGegenstand.Text = "Mathematik" Then
                        strSQL0 = " SELECT LPSB_ObjectID, (LPSB_Kuerzel & '-' & LPSB_Bezeichnung) as LPSB_Bezeichnung"

                    Else
                        strSQL0 = " SELECT LPSB_ObjectID, LPSB_Bezeichnung as LPSB_Bezeichnung"

                    End If

                Case "LPV"
                    strSQL0 = " SELECT LPSB_ObjectID, LPSB_Bezeichnung as LPSB_Bezeichnung"
                Case "SchUG"
                    strSQL0 = " SELECT LPSB_ObjectID, LPSB_Bezeichnung as LPSB_Bezeichnung"
                Case Else
                    strSQL0 = " SELECT LPSB_ObjectID, (LPSB_Bezeichnung & ' (' & LPST_Bezeichnung & ')') as LPSB_Bezeichnung"
            End Select
            strSQL = "SELECT * FROM ("
            strSQL = strSQL & "SELECT 0 as LPSB_ObjectID, ' alle ...' as LPSB_Bezeichnung FROM LP_SUBBEREICHE UNION"
            strSQL = strSQL & strSQL0
            ' These modes list only sub-areas that have rows in LP_GLIEDERUNGTEXT, the table Suche
            ' queries for them.
            strSQL = strSQL & " FROM (LP_GLIEDERUNGTEXT INNER JOIN ((LP_GLIEDERUNG "
            strSQL = strSQL & " INNER JOIN LP_BEREICHE ON LP_GLIEDERUNG.LPG_FK_LPB = LP_BEREICHE.LPB_ObjectID) "
            strSQL = strSQL & " INNER JOIN LP_SUBBEREICHE ON LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) "
            strSQL = strSQL & " ON LP_GLIEDERUNGTEXT.LPGT_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID) "
            strSQL = strSQL & " INNER JOIN LP_SCHULSTUFEN ON LP_SUBBEREICHE.LPSB_FK_LPST = LP_SCHULSTUFEN.LPST_ObjectID"
            If gegenstand > 0 Then
                strSQL = strSQL & " WHERE LPSB_FK_LPB=" & gegenstand.ToString
            Else
                strSQL = strSQL & " WHERE LPSB_FK_LPB=0"
            End If
            strSQL = strSQL & ") hlp"
            strSQL = strSQL & " ORDER BY LPSB_Bezeichnung"

            MySQLFunctions.FillComboAllgemein(cboBereich, strSQL)
            cboBereich.ValueMember = "LPSB_ObjectID"
            cboBereich.DisplayMember = "LPSB_Bezeichnung"
        End If
    End Sub
    ''' <summary>
    ''' Stores the id of the newly selected subject and reloads the sub-areas. If SelectedValue is
    ''' Nothing or doesn't convert to Integer, the error is swallowed and the reload uses the
    ''' previous gegenstand.
    ''' </summary>
    Private Sub cboGegenstand_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGegenstand.SelectedIndexChanged
        Try
            gegenstand = cboGegenstand.SelectedValue.ToString
        Catch ex As Exception
        End Try
        Me.Load_Bereich()
    End Sub
    ''' <summary>
    ''' Only records the sub-area id; no search starts until the user asks for one. A failed
    ''' conversion keeps the previous value.
    ''' </summary>
    Private Sub cboBereich_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBereich.SelectedIndexChanged
        Try
            bereich = cboBereich.SelectedValue.ToString
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Checking the school-level option also checks the sub-area option. That change runs
    ''' chkBereich_CheckedChanged, which may start a search before this handler reaches its own
    ''' check.
    ''' </summary>
    Private Sub chkSchulstufe_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchulstufe.CheckedChanged
        If chkSchulstufe.Checked Then
            chkBereich.Checked = True
        End If
        ' txtResult contains "Bezug" only after Suche has shown a non-empty result, because that
        ' is where the source line is appended. Options therefore re-run the search only while a
        ' result is on screen and no template is being applied.
        If InStr(txtResult.Text, "Bezug") > 0 And vorlagenid_from_search = 0 Then
            Me.Suche()
        End If
    End Sub
    Private Sub chkBereich_CheckedChanged(sender As Object, e As EventArgs) Handles chkBereich.CheckedChanged
        ' Outside LPV the school-level option follows the sub-area option. In LPV, where
        ' SuchArtChange unchecks chkSchulstufe, the two can differ.
        If suchArt <> "LPV" Then
            chkSchulstufe.Checked = chkBereich.Checked
        End If

        If InStr(txtResult.Text, "Bezug") > 0 And vorlagenid_from_search = 0 Then
            Me.Suche()
        End If
    End Sub
    ''' <summary>
    ''' Changing this output option re-runs the current search under the same guard, so the
    ''' displayed text reflects the new setting at once.
    ''' </summary>
    Private Sub chkSearchGliederung_CheckedChanged(sender As Object, e As EventArgs) Handles chkSearchGliederung.CheckedChanged
        If InStr(txtResult.Text, "Bezug") > 0 And vorlagenid_from_search = 0 Then
            Me.Suche()
        End If
    End Sub
    Private Sub chkGegenstand_CheckedChanged(sender As Object, e As EventArgs) Handles chkGegenstand.CheckedChanged
        If InStr(txtResult.Text, "Bezug") > 0 And vorlagenid_from_search = 0 Then
            Me.Suche()
        End If
    End Sub
    Private Sub chkGliederungsheader_CheckedChanged(sender As Object, e As EventArgs) Handles chkGliederungsheader.CheckedChanged
        If InStr(txtResult.Text, "Bezug") > 0 And vorlagenid_from_search = 0 Then
            Me.Suche()
        End If
    End Sub
    Private Sub chkGliederungstext_CheckedChanged(sender As Object, e As EventArgs) Handles chkGliederungstext.CheckedChanged
        If InStr(txtResult.Text, "Bezug") > 0 And vorlagenid_from_search = 0 Then
            Me.Suche()
        End If
    End Sub
    Private Sub chkSeitenverweis_CheckedChanged(sender As Object, e As EventArgs) Handles chkSeitenverweis.CheckedChanged
        ' The two page-reference options exclude each other. When both are checked, this unchecks
        ' chkSeitenverweisUE, whose handler then sees only one checked and re-runs the search; the
        ' If branch here starts no second search.
        If chkSeitenverweis.Checked And chkSeitenverweisUE.Checked Then
            Me.chkSeitenverweisUE.Checked = False
        ElseIf InStr(txtResult.Text, "Bezug") > 0 And vorlagenid_from_search = 0 Then
            Me.Suche()
        End If
    End Sub
    Private Sub chkSeitenverweisUE_CheckedChanged(sender As Object, e As EventArgs) Handles chkSeitenverweisUE.CheckedChanged
        ' Mirror of chkSeitenverweis_CheckedChanged: checking this while chkSeitenverweis is on
        ' unchecks that box, and its handler then starts the search.
        If chkSeitenverweis.Checked And chkSeitenverweisUE.Checked Then
            Me.chkSeitenverweis.Checked = False
        ElseIf InStr(txtResult.Text, "Bezug") > 0 And vorlagenid_from_search = 0 Then
            Me.Suche()
        End If
    End Sub
    Private Sub txtSearchText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSearchText.KeyPress
        ' Enter in the search box starts a search.
        If e.KeyChar = vbCr Then
            Suche()
        End If
    End Sub
    Private Sub cboSearchOperator_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSearchOperator.SelectedIndexChanged
        ' The operator only joins terms split at "+". A change therefore re-runs the search only
        ' if the text contains such a separator, in addition to the usual guard.
        If InStr(txtResult.Text, "Bezug") > 0 And vorlagenid_from_search = 0 And InStr(txtSearchText.Text, "+") > 0 Then
            Me.Suche()
        End If
    End Sub
    ''' <summary>
    ''' Looks up the school level of the selected sub-area and stores it in schulstufe. With no
    ''' sub-area (id 0), the query matches every sub-area and HoleObjectID decides which row counts.
    ''' A failed lookup keeps the old value.
    ''' </summary>
    Private Sub Hole_LPST_ObjectID()
        Dim MySQLFunctions As New MySQLFunctions
        Dim strSQL As String
        Try
            bereich = cboBereich.SelectedValue.ToString
        Catch ex As Exception
        End Try
        strSQL = "SELECT LPSB_FK_LPST FROM LP_SUBBEREICHE "
        If bereich > 0 Then
            strSQL = strSQL & "WHERE LPSB_ObjectID = " & bereich.ToString
        Else
            strSQL = strSQL & "WHERE LPSB_ObjectID > 0 "
        End If
        Try
            schulstufe = MySQLFunctions.HoleObjectID(strSQL, "LPSB_FK_LPST")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Resets the form for the current suchArt. Integer fields set to Nothing become 0, the
    ''' no-filter value. txtResult is emptied before the checkboxes are set, so their handlers find
    ''' no "Bezug" and start no search.
    ''' </summary>
    Private Sub Clear()
        gegenstand = Nothing
        schulstufe = Nothing
        bereich = Nothing
        ' Index -1 clears both selections. The handlers that fire find no SelectedValue and
        ' swallow the error, and cboGegenstand's handler reloads the sub-areas with gegenstand 0.
        cboGegenstand.SelectedIndex = -1
        cboBereich.SelectedIndex = -1
        txtSearchText.Text = ""
        txtResult.Text = ""
        cboSearchOperator.Text = "AND"
        chkBereich.Checked = True
        chkGegenstand.Checked = True
        chkSchulstufe.Checked = True
        chkGliederungstext.Checked = True
        chkSearchGliederung.Checked = True
        chkSeitenverweis.Checked = True
        chkGliederungsheader.Checked = True
        chkSeitenverweisUE.Checked = False

        ' Restores the default captions and page-reference visibility that the SchUG/SchOG block
        ' in SuchArtChange changes, so a law mode's labels don't carry over to other modes.
        Me.Label4.Text = "Gegenstand"
        Me.chkGegenstand.Text = "Gegenstand"
        Me.chkBereich.Text = "Bereich"
        Me.chkGliederungsheader.Text = "Überschrift"
        Me.chkSearchGliederung.Text = "Gliederungsüberschrift miteinbeziehen"

        Me.chkSeitenverweisUE.Visible = True
        Me.chkSeitenverweisUE.Checked = False
        Me.chkSeitenverweis.Visible = True
        Me.chkSeitenverweis.Checked = True

        ' Runs after the defaults so that mode-specific settings override them. Load_Gegenstand
        ' comes last because its first selection triggers Load_Bereich for the new mode.
        Me.SuchArtChange()

        Me.Load_Gegenstand()
    End Sub
    ''' <summary>
    ''' Sets the captions, window title and option visibility for each mode; modes not listed keep
    ''' what Clear set. For SchUG and SchOG, the block at the end replaces the labels and hides the
    ''' school-level, page-reference and text-group options.
    ''' </summary>
    Private Sub SuchArtChange()
        Select Case suchArt
            Case "LP"
                Me.lblBereich.Text = "LP-Bereich:"
                Me.lblSearchText.Text = "LP-Suchtext:"
                Me.chkBereich.Text = "Bereich"
                Me.chkSchulstufe.Visible = True
                Me.chkSchulstufe.Checked = True
                Me.chkGliederungstext.Visible = True
                Me.chkBereich.Visible = True
                Me.chkGliederungsheader.Visible = True
                Me.chkGliederungsheader.Checked = True
                Me.Text = "Lehrplansuche Volksschule"
            Case "BISTA"
                Me.lblBereich.Text = "Kompetenzbereich:"
                Me.lblSearchText.Text = "BISTA-Suchtext:"
                Me.chkSchulstufe.Visible = False
                Me.chkGliederungstext.Visible = False
                Me.chkBereich.Visible = False
                Me.chkGliederungsheader.Visible = False
                Me.chkGliederungsheader.Checked = True
                Me.Text = "BISTA-Suche"
            Case "LPV"
                Me.lblBereich.Text = "LPV-Bereich:"
                Me.lblSearchText.Text = "LPV-Suchtext:"
                Me.chkBereich.Text = "Bereich"
                Me.chkSchulstufe.Visible = True
                Me.chkSchulstufe.Checked = False
                Me.chkGliederungstext.Visible = True
                Me.chkBereich.Visible = True
                Me.chkGliederungsheader.Visible = True
                Me.chkGliederungsheader.Checked = True
                Me.Text = "Lehrplansuche Vorschule"
            Case "ASO"
                Me.lblBereich.Text = "LP-Bereich:"
                Me.lblSearchText.Text = "LP-Suchtext:"
                Me.chkBereich.Text = "Bereich"
                Me.chkSchulstufe.Visible = False
                Me.chkGliederungstext.Visible = True
                Me.chkGliederungstext.Checked = False
                Me.chkBereich.Visible = True
                Me.chkGliederungsheader.Visible = True
                Me.Text = "Lehrplansuche Allgemeine Sonderschule"
            Case "LPBL"
                Me.lblBereich.Text = "LP-Bereich:"
                Me.lblSearchText.Text = "LP-Suchtext:"
                Me.chkBereich.Text = "Bereich"
                Me.chkSchulstufe.Visible = True
                Me.chkSchulstufe.Checked = True
                Me.chkGliederungstext.Visible = False
                Me.chkBereich.Visible = True
                Me.chkGliederungsheader.Visible = True
                Me.chkGliederungsheader.Checked = True
                ' In these four modes chkSeitenverweisUE starts checked. Its handler then unchecks
                ' chkSeitenverweis, which Clear had checked, and starts no search because
                ' txtResult is empty.
                Me.chkSeitenverweisUE.Checked = True
                Me.Text = "Bildungs- und Lehraufgabe Volksschule"
            Case "LPBLV"
                Me.lblBereich.Text = "LP-Bereich:"
                Me.lblSearchText.Text = "LP-Suchtext:"
                Me.chkBereich.Text = "Bereich"
                Me.chkSchulstufe.Visible = True
                Me.chkSchulstufe.Checked = True
                Me.chkGliederungstext.Visible = False
                Me.chkBereich.Visible = True
                Me.chkGliederungsheader.Visible = True
                Me.chkGliederungsheader.Checked = True
                Me.chkSeitenverweisUE.Checked = True
                Me.Text = "Bildungs- und Lehraufgabe Vorschule"
            Case "LPDG"
                Me.lblBereich.Text = "LP-Bereich:"
                Me.lblSearchText.Text = "LP-Suchtext:"
                Me.chkBereich.Text = "Bereich"
                Me.chkSchulstufe.Visible = True
                Me.chkSchulstufe.Checked = True
                Me.chkGliederungstext.Visible = False
                Me.chkBereich.Visible = True
                Me.chkGliederungsheader.Visible = True
                Me.chkGliederungsheader.Checked = True
                Me.chkSeitenverweisUE.Checked = True
                Me.Text = "Didaktische Grundsätze Volksschule"
            Case "LPDGV"
                Me.lblBereich.Text = "LP-Bereich:"
                Me.lblSearchText.Text = "LP-Suchtext:"
                Me.chkBereich.Text = "Bereich"
                Me.chkSchulstufe.Visible = True
                Me.chkSchulstufe.Checked = True
                Me.chkGliederungstext.Visible = False
                Me.chkBereich.Visible = True
                Me.chkGliederungsheader.Visible = True
                Me.chkGliederungsheader.Checked = True
                Me.chkSeitenverweisUE.Checked = True
                Me.Text = "Didaktische Grundsätze Vorschule"

        End Select

        ' The law modes rename subject and heading to law and paragraph, and turn off the options
        ' that have no meaning there.
        If suchArt = "SchUG" Or suchArt = "SchOG" Then
            Me.Label4.Text = "Gesetz:"
            Me.lblBereich.Text = "Bereich:"
            Me.lblSearchText.Text = "Suchtext:"
            Me.chkGegenstand.Text = "Gesetz"
            Me.chkBereich.Text = "Bereich"
            Me.chkGliederungsheader.Text = "Paragraph"
            Me.chkSearchGliederung.Text = "Paragraphentext miteinbeziehen"
            Me.chkSeitenverweisUE.Visible = False
            Me.chkSeitenverweisUE.Checked = False
            Me.chkSeitenverweis.Visible = False
            Me.chkSeitenverweis.Checked = False
            Me.chkGliederungstext.Visible = False
            Me.chkBereich.Visible = True
            Me.chkGliederungsheader.Visible = True
            Me.chkGliederungsheader.Checked = True
            Me.chkSchulstufe.Visible = False
            Me.chkSchulstufe.Checked = False
            Me.Text = suchArt
        End If
    End Sub
    ''' <summary>
    ''' Builds the term clause that Suche appends for modes querying LP_GLIEDERUNGTEXT. The text is
    ''' split at "+", blank pieces are skipped, pieces are not trimmed, and single quotes are
    ''' doubled so they stay inside the SQL literal. The first term is preceded by "AND (", which
    ''' opens an outer group, and each later term by the operator in cboSearchOperator. The final
    ''' ")" closes that group.
    ''' </summary>
    Private Function SplitSearchString() As String
        Dim intI As Integer, strArray As String
        Dim resultString, SearchOp As String
        Dim resultSearchText() As String
        Dim tmpText As String
        resultSearchText = txtSearchText.Text.Split("+"c)
        resultString = ""
        SearchOp = "AND ("
        intI = 0

        For Each strArray In resultSearchText
            If strArray.Trim <> "" Then
                tmpText = Replace(strArray, "'", "''")
                If intI > 0 Then
                    SearchOp = cboSearchOperator.Text
                End If
                ' Example: "Zahl+Raum" with operator OR and chkSearchGliederung off gives " AND (
                ' ( LPGT_TEXT LIKE '%Zahl%' or LPGT_TEXTGRUPPE LIKE '%Zahl%') OR ( LPGT_TEXT LIKE
                ' '%Raum%' or LPGT_TEXTGRUPPE LIKE '%Raum%'))".
                resultString = resultString & " " & SearchOp & " ("
                resultString = resultString & " LPGT_TEXT LIKE '%" & tmpText & "%' or LPGT_TEXTGRUPPE LIKE '%" & tmpText & "%'"
                ' With this option on, a term may also match the heading name in LP_GLIEDERUNG.
                If chkSearchGliederung.Checked Then
                    resultString = resultString & " or LPG_Bezeichnung LIKE '%" & tmpText & "%')"
                Else
                    resultString = resultString & ")"
                End If
                intI = intI + 1
            End If
        Next
        resultString = resultString & ")"
        Return resultString
    End Function
    ''' <summary>
    ''' Same scheme as SplitSearchString, but each term tests LPD_TEXT, plus LPG_Bezeichnung if the
    ''' option is on; these are the columns available in Suche's LP_DIDAKTIK query.
    ''' </summary>
    Private Function SplitSearchStringLPDG() As String
        Dim intI As Integer, strArray As String
        Dim resultString, SearchOp As String
        Dim resultSearchText() As String
        Dim tmpText As String
        resultSearchText = txtSearchText.Text.Split("+"c)
        resultString = ""
        SearchOp = "AND ("
        intI = 0

        For Each strArray In resultSearchText

            If strArray.Trim <> "" Then
                tmpText = Replace(strArray, "'", "''")
                If intI > 0 Then
                    SearchOp = cboSearchOperator.Text
                End If
                resultString = resultString & " " & SearchOp & " ("
                resultString = resultString & " LPD_TEXT LIKE '%" & tmpText & "%' "
                If chkSearchGliederung.Checked Then
                    resultString = resultString & " or LPG_Bezeichnung LIKE '%" & tmpText & "%')"
                Else
                    resultString = resultString & ")"
                End If
                intI = intI + 1
            End If

        Next
        resultString = resultString & ")"
        Return resultString
    End Function
    ''' <summary>
    ''' Same scheme as SplitSearchString, but each term tests LPBA_TEXT, plus LPG_Bezeichnung if the
    ''' option is on, for Suche's LP_BILDUNGSAUFGABEN query.
    ''' </summary>
    Private Function SplitSearchStringLPBL() As String
        Dim intI As Integer, strArray As String
        Dim resultString, SearchOp As String
        Dim resultSearchText() As String
        Dim tmpText As String
        resultSearchText = txtSearchText.Text.Split("+"c)
        resultString = ""
        SearchOp = "AND ("
        intI = 0

        For Each strArray In resultSearchText

            If strArray.Trim <> "" Then
                tmpText = Replace(strArray, "'", "''")
                If intI > 0 Then
                    SearchOp = cboSearchOperator.Text
                End If
                resultString = resultString & " " & SearchOp & " ("
                resultString = resultString & " LPBA_TEXT LIKE '%" & tmpText & "%' "
                If chkSearchGliederung.Checked Then
                    resultString = resultString & " or LPG_Bezeichnung LIKE '%" & tmpText & "%')"
                Else
                    resultString = resultString & ")"
                End If
                intI = intI + 1
            End If

        Next
        resultString = resultString & ")"
        Return resultString
    End Function

    Public Sub Suche()
        '-------------------------------------
        ' Start SQLBefehl x bauen
        Dim MySQLFunctions As New MySQLFunctions
        Dim strSQL, strSQL0, strSQL1, suchText As String
        Dim strResult As String = ""
        suchText = txtSearchText.Text
        strSQL0 = "SELECT * FROM LP_GLIEDERUNGTEXT WHERE LPGT_TEXT LIKE '%" & _
            suchText & "%' or LPGT_TEXTGRUPPE LIKE '%" & _
            suchText & "%'"

        strSQL1 = ""
        ' Each id adds an equality test, or a >0 test that any row passes when the id is 0. For
        ' example, gegenstand 3 with bereich and schulstufe 0 gives " WHERE (LPB_ObjectID= 3 AND
        ' LPSB_ObjectID>0 AND LPST_ObjectID>0)".
        If gegenstand > 0 Then
            strSQL1 = " WHERE (LPB_ObjectID= " & gegenstand.ToString
        Else
            strSQL1 = " WHERE (LPB_ObjectID>0"
        End If

        If bereich > 0 Then
            strSQL1 = strSQL1 & " AND LPSB_ObjectID= " & bereich.ToString
        Else
            strSQL1 = strSQL1 & " AND LPSB_ObjectID>0"
        End If

        If schulstufe > 0 Then
            strSQL1 = strSQL1 & " AND LPST_ObjectID= " & schulstufe.ToString
        Else
            strSQL1 = strSQL1 & " AND LPST_ObjectID>0)"
        End If

        ' The term clause is added only for non-empty text, using the splitter that matches the
        ' table each mode queries. The remaining modes also restrict the results to subjects whose
        ' LPB_Art matches suchArt.
        Select Case suchArt
            Case "LPBL"
                If Microsoft.VisualBasic.Len(txtSearchText.Text) > 0 Then
                    strSQL1 = strSQL1 & SplitSearchStringLPBL()
                End If
            Case "LPBLV"
                If Microsoft.VisualBasic.Len(txtSearchText.Text) > 0 Then
                    strSQL1 = strSQL1 & SplitSearchStringLPBL()
                End If

            Case "LPDGV"
                If Microsoft.VisualBasic.Len(txtSearchText.Text) > 0 Then
                    strSQL1 = strSQL1 & SplitSearchStringLPDG()
                End If

            Case "LPDG"
                If Microsoft.VisualBasic.Len(txtSearchText.Text) > 0 Then
                    strSQL1 = strSQL1 & SplitSearchStringLPDG()
                End If

            Case Else
                strSQL1 = strSQL1 & " AND (LPB_Art like '" & suchArt & "')"

                If Microsoft.VisualBasic.Len(txtSearchText.Text) > 0 Then
                    strSQL1 = strSQL1 & SplitSearchString()
                End If
        End Select

        '----------------------------------------------------------------
        '
        ' Feld zusammensetzen
        '
        '----------------------------------------------------------------
        Select Case suchArt
            ' Each branch joins its text table through LP_GLIEDERUNG to sub-area, school level and
            ' subject, appends the filter built above, and orders by page and then row id, so
            ' results appear in page order. The LPBL/LPBLV and LPDG/LPDGV branches pass False for
            ' the text-group option because their queries select no text-group column.
            Case "LPBL"
                strSQL0 = "SELECT LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Kuerzel, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, "
                strSQL0 = strSQL0 & " LP_GLIEDERUNG.LPG_Bezeichnung, "
                strSQL0 = strSQL0 & " LP_BILDUNGSAUFGABEN.LPBA_Text, LP_BILDUNGSAUFGABEN.LPBA_Seite, LPG_ObjectID "
                strSQL0 = strSQL0 & " FROM "
                strSQL0 = strSQL0 & " ((LP_BILDUNGSAUFGABEN INNER JOIN LP_GLIEDERUNG ON LP_BILDUNGSAUFGABEN.LPBA_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID) "
                strSQL0 = strSQL0 & " INNER JOIN (LP_SUBBEREICHE INNER JOIN LP_SCHULSTUFEN ON LP_SUBBEREICHE.LPSB_FK_LPST = LP_SCHULSTUFEN.LPST_ObjectID) "
                strSQL0 = strSQL0 & " ON (LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) AND (LP_GLIEDERUNG.LPG_FK_LPB = LP_SUBBEREICHE.LPSB_FK_LPB)) "
                strSQL0 = strSQL0 & " INNER JOIN LP_BEREICHE ON LP_SUBBEREICHE.LPSB_FK_LPB = LP_BEREICHE.LPB_ObjectID"
                strSQL0 = strSQL0 & strSQL1
                strSQL0 = strSQL0 & " ORDER BY LP_BILDUNGSAUFGABEN.LPBA_Seite, LP_BILDUNGSAUFGABEN.LPBA_ObjectID, LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, LP_GLIEDERUNG.LPG_Bezeichnung;"

                ' The formatter receives the SQL and the option checkbox states and returns the
                ' finished text. An empty return is shown as the not-found message further down.
                strResult = MySQLFunctions.HoleStringLPBL(strSQL0, chkGegenstand.CheckState, chkSchulstufe.CheckState, _
                        chkBereich.CheckState, False, chkSeitenverweis.CheckState, chkSeitenverweisUE.CheckState, chkGliederungsheader.CheckState)
            Case "LPBLV"
                strSQL0 = "SELECT LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Kuerzel, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, "
                strSQL0 = strSQL0 & " LP_GLIEDERUNG.LPG_Bezeichnung, "
                strSQL0 = strSQL0 & " LP_BILDUNGSAUFGABEN.LPBA_Text, LP_BILDUNGSAUFGABEN.LPBA_Seite, LPG_ObjectID "
                strSQL0 = strSQL0 & " FROM "
                strSQL0 = strSQL0 & " ((LP_BILDUNGSAUFGABEN INNER JOIN LP_GLIEDERUNG ON LP_BILDUNGSAUFGABEN.LPBA_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID) "
                strSQL0 = strSQL0 & " INNER JOIN (LP_SUBBEREICHE INNER JOIN LP_SCHULSTUFEN ON LP_SUBBEREICHE.LPSB_FK_LPST = LP_SCHULSTUFEN.LPST_ObjectID) "
                strSQL0 = strSQL0 & " ON (LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) AND (LP_GLIEDERUNG.LPG_FK_LPB = LP_SUBBEREICHE.LPSB_FK_LPB)) "
                strSQL0 = strSQL0 & " INNER JOIN LP_BEREICHE ON LP_SUBBEREICHE.LPSB_FK_LPB = LP_BEREICHE.LPB_ObjectID"
                strSQL0 = strSQL0 & strSQL1
                strSQL0 = strSQL0 & " ORDER BY LP_BILDUNGSAUFGABEN.LPBA_Seite, LP_BILDUNGSAUFGABEN.LPBA_ObjectID, LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, LP_GLIEDERUNG.LPG_Bezeichnung;"

                strResult = MySQLFunctions.HoleStringLPBL(strSQL0, chkGegenstand.CheckState, chkSchulstufe.CheckState, _
                        chkBereich.CheckState, False, chkSeitenverweis.CheckState, chkSeitenverweisUE.CheckState, chkGliederungsheader.CheckState)
            Case "LPDG"
                strSQL0 = "SELECT LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Kuerzel, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, "
                strSQL0 = strSQL0 & " LP_GLIEDERUNG.LPG_Bezeichnung, "
                strSQL0 = strSQL0 & " LP_DIDAKTIK.LPD_Text, LP_DIDAKTIK.LPD_Seite, LPG_ObjectID "
                strSQL0 = strSQL0 & " FROM "
                strSQL0 = strSQL0 & " ((LP_DIDAKTIK INNER JOIN LP_GLIEDERUNG ON LP_DIDAKTIK.LPD_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID) "
                strSQL0 = strSQL0 & " INNER JOIN (LP_SUBBEREICHE INNER JOIN LP_SCHULSTUFEN ON LP_SUBBEREICHE.LPSB_FK_LPST = LP_SCHULSTUFEN.LPST_ObjectID) "
                strSQL0 = strSQL0 & " ON (LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) AND (LP_GLIEDERUNG.LPG_FK_LPB = LP_SUBBEREICHE.LPSB_FK_LPB)) "
                strSQL0 = strSQL0 & " INNER JOIN LP_BEREICHE ON LP_SUBBEREICHE.LPSB_FK_LPB = LP_BEREICHE.LPB_ObjectID"
                strSQL0 = strSQL0 & strSQL1
                strSQL0 = strSQL0 & " ORDER BY LP_DIDAKTIK.LPD_Seite, LP_DIDAKTIK.LPD_ObjectID, LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, LP_GLIEDERUNG.LPG_Bezeichnung;"

                strResult = MySQLFunctions.HoleStringLPDG(strSQL0, chkGegenstand.CheckState, chkSchulstufe.CheckState, _
                        chkBereich.CheckState, False, chkSeitenverweis.CheckState, chkSeitenverweisUE.CheckState, chkGliederungsheader.CheckState)
            Case "LPDGV"
                strSQL0 = "SELECT LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Kuerzel, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, "
                strSQL0 = strSQL0 & " LP_GLIEDERUNG.LPG_Bezeichnung, "
                strSQL0 = strSQL0 & " LP_DIDAKTIK.LPD_Text, LP_DIDAKTIK.LPD_Seite, LPG_ObjectID "
                strSQL0 = strSQL0 & " FROM "
                strSQL0 = strSQL0 & " ((LP_DIDAKTIK INNER JOIN LP_GLIEDERUNG ON LP_DIDAKTIK.LPD_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID) "
                strSQL0 = strSQL0 & " INNER JOIN (LP_SUBBEREICHE INNER JOIN LP_SCHULSTUFEN ON LP_SUBBEREICHE.LPSB_FK_LPST = LP_SCHULSTUFEN.LPST_ObjectID) "
                strSQL0 = strSQL0 & " ON (LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) AND (LP_GLIEDERUNG.LPG_FK_LPB = LP_SUBBEREICHE.LPSB_FK_LPB)) "
                strSQL0 = strSQL0 & " INNER JOIN LP_BEREICHE ON LP_SUBBEREICHE.LPSB_FK_LPB = LP_BEREICHE.LPB_ObjectID"
                strSQL0 = strSQL0 & strSQL1
                strSQL0 = strSQL0 & " ORDER BY LP_DIDAKTIK.LPD_Seite, LP_DIDAKTIK.LPD_ObjectID, LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, LP_GLIEDERUNG.LPG_Bezeichnung;"

                strResult = MySQLFunctions.HoleStringLPDG(strSQL0, chkGegenstand.CheckState, chkSchulstufe.CheckState, _
                        chkBereich.CheckState, False, chkSeitenverweis.CheckState, chkSeitenverweisUE.CheckState, chkGliederungsheader.CheckState)
            Case Else
                strSQL0 = "SELECT LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Kuerzel, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, "
                strSQL0 = strSQL0 & " LP_GLIEDERUNG.LPG_Bezeichnung, LP_GLIEDERUNGTEXT.LPGT_Textgruppe, "
                strSQL0 = strSQL0 & " LP_GLIEDERUNGTEXT.LPGT_Text, LP_GLIEDERUNGTEXT.LPGT_Seite, LPG_ObjectID "
                strSQL0 = strSQL0 & " FROM "
                strSQL0 = strSQL0 & " ((LP_GLIEDERUNGTEXT INNER JOIN LP_GLIEDERUNG ON LP_GLIEDERUNGTEXT.LPGT_FK_LPG = LP_GLIEDERUNG.LPG_ObjectID) "
                strSQL0 = strSQL0 & " INNER JOIN (LP_SUBBEREICHE INNER JOIN LP_SCHULSTUFEN ON LP_SUBBEREICHE.LPSB_FK_LPST = LP_SCHULSTUFEN.LPST_ObjectID) "
                strSQL0 = strSQL0 & " ON (LP_GLIEDERUNG.LPG_FK_LPSB = LP_SUBBEREICHE.LPSB_ObjectID) AND (LP_GLIEDERUNG.LPG_FK_LPB = LP_SUBBEREICHE.LPSB_FK_LPB)) "
                strSQL0 = strSQL0 & " INNER JOIN LP_BEREICHE ON LP_SUBBEREICHE.LPSB_FK_LPB = LP_BEREICHE.LPB_ObjectID"
                strSQL0 = strSQL0 & strSQL1
                strSQL0 = strSQL0 & " ORDER BY LP_GLIEDERUNGTEXT.LPGT_Seite, LP_GLIEDERUNGTEXT.LPGT_ObjectID, LP_BEREICHE.LPB_Bezeichnung, LP_SUBBEREICHE.LPSB_Bezeichnung, LP_SCHULSTUFEN.LPST_Bezeichnung, LP_GLIEDERUNG.LPG_Bezeichnung;"

                ' Only this branch selects LPGT_Textgruppe, so only here does chkGliederungstext
                ' reach the formatter.
                strResult = MySQLFunctions.HoleStringLP(strSQL0, chkGegenstand.CheckState, chkSchulstufe.CheckState, _
                        chkBereich.CheckState, chkGliederungstext.CheckState, chkSeitenverweis.CheckState, chkSeitenverweisUE.CheckState, chkGliederungsheader.CheckState)
        End Select

        Dim strBezug, sqlPublikation As String

        ' Bezug feld
        strBezug = ""
        ' The source line comes from LP_QUELLEN. The LPDG and LPBL modes and their V variants look
        ' up sources of type 'LP', and BISTA uses the source linked to the selected subject. LPV
        ' uses sources of type 'LPV', and every other mode uses those whose type matches suchArt.
        sqlPublikation = suchArt.ToString
        If InStr(suchArt, "LPDG") > 0 Or InStr(suchArt, "LPBL") > 0 Then
            sqlPublikation = "LP"
        End If
        Select Case suchArt
            Case "BISTA"
                strSQL0 = "SELECT (LPQ_Bezeichnung & ' in: ' & LPQ_Quelle) as LPQ_Bezeichnung FROM LP_QUELLEN"
                strSQL0 = strSQL0 & " INNER JOIN LP_BEREICHE On LP_BEREICHE.LPB_FK_Quelle=LP_QUELLEN.LPQ_ObjectID "
                strSQL0 = strSQL0 & "WHERE LPQ_ART='BISTA' AND LP_BEREICHE.LPB_ObjectID=" & cboGegenstand.SelectedValue.ToString
            Case "LPV"
                strSQL0 = "SELECT (LPQ_Bezeichnung & ' in: ' & LPQ_Quelle) as LPQ_Bezeichnung FROM LP_QUELLEN WHERE LPQ_ART in ('LPV')"
            Case Else
                strSQL0 = "SELECT (LPQ_Bezeichnung & ' in: ' & LPQ_Quelle) as LPQ_Bezeichnung FROM LP_QUELLEN WHERE LPQ_ART like '" & sqlPublikation & "'"
        End Select
        strBezug = MySQLFunctions.HoleString(strSQL0, "LPQ_Bezeichnung")
        ' The prefix of the source line is the mode name again, with ASO shown as "LP". For
        ' example, LPDGV looks up 'LP' sources but prints "LPDGV-Bezug: ", while ASO looks up
        ' 'ASO' sources and prints "LP-Bezug: ".
        sqlPublikation = suchArt

        If sqlPublikation = "ASO" Then sqlPublikation = "LP"

        ' Ergebnis anzeigen
        If Microsoft.VisualBasic.Len(strResult) = 0 Then
            ' The not-found text contains no "Bezug", so changing options after an empty result
            ' doesn't re-run the search.
            strResult = vbCrLf & "Leider keine Ergebnisse gefunden!" & vbCrLf
            strResult = strResult & "Ändern Sie die Suchbegriffe und/oder den Suchoperator!"
            txtResult.Text = strResult
            txtResult.ForeColor = System.Drawing.Color.Red
        Else
            ' The appended "-Bezug: " text is the marker the option handlers test for before
            ' searching again.
            txtResult.Text = strResult & vbCrLf & vbCrLf & sqlPublikation & "-Bezug: " & strBezug
            txtResult.ForeColor = System.Drawing.Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Loads a stored template into the controls with one query per column. Order matters: setting
    ''' cboGegenstand.SelectedValue raises SelectedIndexChanged, which reloads cboBereich for that
    ''' subject, and only then can the template's sub-area be selected in the list.
    ''' </summary>
    Private Sub Hole_Vorlage(vorlagenid As Integer)
        '-------------------------------------
        ' Start SQLBefehl x bauen
        Dim MySQLFunctions As New MySQLFunctions
        Dim strSQL, strTmp0 As String
        strTmp0 = ""
        gegenstand = MySQLFunctions.HoleObjectID("SELECT LPV_FK_Bereich FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_FK_Bereich")
        txtSearchText.Text = MySQLFunctions.HoleString("SELECT LPV_Suchtext FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_Suchtext")
        cboSearchOperator.Text = MySQLFunctions.HoleString("SELECT LPV_Operator FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_Operator")
        cboGegenstand.SelectedValue = gegenstand.ToString
        bereich = MySQLFunctions.HoleObjectID("SELECT LPV_FK_Subbereich FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_FK_Subbereich")
        cboBereich.SelectedValue = bereich.ToString

        ' Visual Basic converts the stored flag strings to Boolean, so they must read as
        ' True/False or a number. Each assignment fires a checkbox handler, which doesn't search
        ' because vorlagenid_from_search is still set.
        strTmp0 = MySQLFunctions.HoleString("SELECT LPV_chkGliederung FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_chkGliederung")
        chkSearchGliederung.Checked = strTmp0
        strTmp0 = MySQLFunctions.HoleString("SELECT LPV_chkGegenstand FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_chkGegenstand")
        chkGegenstand.Checked = strTmp0
        strTmp0 = MySQLFunctions.HoleString("SELECT LPV_chkSchulstufe FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_chkSchulstufe")
        chkSchulstufe.Checked = strTmp0
        strTmp0 = MySQLFunctions.HoleString("SELECT LPV_chkBereich FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_chkBereich")
        chkBereich.Checked = strTmp0
        strTmp0 = MySQLFunctions.HoleString("SELECT LPV_chkGliederungstext FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_chkGliederungstext")
        chkGliederungstext.Checked = strTmp0
        strTmp0 = MySQLFunctions.HoleString("SELECT LPV_chkSeitenverweis FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_chkSeitenverweis")
        chkSeitenverweis.Checked = strTmp0
        ' If the template sets both page-reference flags, checking chkSeitenverweisUE here
        ' unchecks chkSeitenverweis through its handler, so at most one of them stays checked.
        strTmp0 = MySQLFunctions.HoleString("SELECT LPV_chkSeitenverweisUE FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_chkSeitenverweisUE")
        chkSeitenverweisUE.Checked = strTmp0
        strTmp0 = MySQLFunctions.HoleString("SELECT LPV_chkGliederungsheader FROM LP_VORLAGEN WHERE LPV_ObjectID=" & vorlagenid.ToString, "LPV_chkGliederungsheader")
        chkGliederungsheader.Checked = strTmp0

    End Sub
    ''' <summary>
    ''' ResizeEnd follows a drag of the window frame. Maximizing and restoring don't raise it, so
    ''' SizeChanged handles those two states and skips the minimized one.
    ''' </summary>
    Private Sub Form_LPSuche_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        changeSize()

    End Sub
    Private Sub Form_LPSuche_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If Me.WindowState = FormWindowState.Maximized Then
            changeSize()
        ElseIf Me.WindowState = FormWindowState.Normal Then
            changeSize()
        End If
    End Sub
    ''' <summary>
    ''' Grows txtResult with the form from a base of 730×628 by keeping the same pixel difference: a
    ''' 930×728 form gives an 887×368 result box. If the form is smaller than the base in either
    ''' direction, nothing changes.
    ''' </summary>
    Private Sub changeSize()
        Dim txtResultHeight As Integer
        Dim txtResultWidth As Integer
        Dim x_Ratio As Single
        Dim y_Ratio As Single
        y_Ratio = Me.Height / 628
        x_Ratio = Me.Width / 730

        If y_Ratio < 1 Or x_Ratio < 1 Then
            Exit Sub
        End If

        txtResultHeight = 268 + (Me.Height - 628)
        txtResultWidth = 687 + (Me.Width - 730)

        Me.txtResult.Height = txtResultHeight
        Me.txtResult.Width = txtResultWidth

        ' Schrift 
        Dim cFontName As String = "Microsoft Sans Serif"
        Dim intFont As Integer = 9
        Dim intFontx1_1 As Integer = 10
        Dim intFontx1_3 As Integer = 11
        Dim intFontx1_5 As Integer = 12

        Try
            ' The font size follows the height ratio: up to 1.1 gives 9 pt, up to 1.3 gives 10 pt,
            ' up to 1.5 gives 11 pt, and above that 12 pt. For example, 728/628 ≈ 1.16 selects 10
            ' pt. If creating the font fails, the current font stays.
            Select Case y_Ratio
                Case Is <= 1.1
                    Me.txtResult.Font = New Font(cFontName, intFont, FontStyle.Regular)
                Case Is <= 1.3
                    Me.txtResult.Font = New Font(cFontName, intFontx1_1, FontStyle.Regular)
                Case Is <= 1.5
                    Me.txtResult.Font = New Font(cFontName, intFontx1_3, FontStyle.Regular)
                Case Is > 1.5
                    Me.txtResult.Font = New Font(cFontName, intFontx1_5, FontStyle.Regular)
                Case Else
                    Me.txtResult.Font = New Font(cFontName, intFont, FontStyle.Regular)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each menu entry sets the shared mode and calls Clear, which relabels the form and reloads
    ''' the subject and sub-area lists for that mode.
    ''' </summary>
    Private Sub LehrplanVolksschuleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LehrplanVolksschuleToolStripMenuItem.Click
        suchArt = "LP"
        Clear()
        Me.Refresh()
    End Sub
    Private Sub LehrplanVorschulstufeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LehrplanVorschulstufeToolStripMenuItem.Click
        suchArt = "LPV"
        Clear()
        Me.Refresh()
    End Sub
    Private Sub LehrplanAllgSonderschuleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LehrplanAllgSonderschuleToolStripMenuItem.Click
        suchArt = "ASO"
        Clear()
        Me.Refresh()
    End Sub
    Private Sub BildungsstandardsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BildungsstandardsToolStripMenuItem.Click
        suchArt = "BISTA"
        Clear()
        Me.Refresh()

    End Sub
    Private Sub VolksschuleToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles VolksschuleToolStripMenuItem1.Click
        suchArt = "LPDG"
        Clear()
        Me.Refresh()
    End Sub
    Private Sub VorschuleToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles VorschuleToolStripMenuItem1.Click
        suchArt = "LPDGV"
        Clear()
        Me.Refresh()
    End Sub
    Private Sub AllgSonderschuleToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AllgSonderschuleToolStripMenuItem1.Click

    End Sub
    Private Sub VolksschuleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VolksschuleToolStripMenuItem.Click
        suchArt = "LPBL"
        Clear()
        Me.Refresh()
    End Sub
    Private Sub VorschuleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VorschuleToolStripMenuItem.Click
        suchArt = "LPBLV"
        Clear()
        Me.Refresh()
    End Sub
    Private Sub AllgSonderschuleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllgSonderschuleToolStripMenuItem.Click

    End Sub
    Private Sub SchulgesetzToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SchulgesetzToolStripMenuItem.Click
        suchArt = "SchUG"
        Clear()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Shows FormStart and then closes this window.
    ''' </summary>
    Private Sub StartfensterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartfensterToolStripMenuItem.Click
        FormStart.Show()
        Me.Close()
    End Sub
End Class
