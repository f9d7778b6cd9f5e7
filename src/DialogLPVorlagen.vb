Public Class DialogLPVorlagen

    ''' <summary>
    ''' Lists the saved templates, each as "<subject>: <search text>".
    ''' </summary>
    Private Sub DialogLPVorlagen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim MySQLFunctions As New MySQLFunctions
        Dim strSQL As String
        strSQL = "SELECT LP_VORLAGEN.LPV_ObjectID, (LP_BEREICHE.LPB_Bezeichnung & ': ' & LP_VORLAGEN.LPV_Suchtext) as LPV_Bezeichnung"
        strSQL = strSQL & " FROM LP_VORLAGEN INNER JOIN LP_BEREICHE ON LP_VORLAGEN.LPV_FK_Bereich = LP_BEREICHE.LPB_ObjectID"
        strSQL = strSQL & " ORDER BY LP_VORLAGEN.LPV_ObjectID"
        MySQLFunctions.FillListboxAllgemein(lstVorlagen, strSQL)
        lstVorlagen.ValueMember = "LPV_ObjectID"
        lstVorlagen.DisplayMember = "LPV_Bezeichnung"
        lstVorlagen.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Hands the chosen ID to the search window, where btnVorlagen_Click reads it after the
    ''' dialog has closed. With nothing chosen it stays 0 and no template is applied.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If lstVorlagen.SelectedIndex >= 0 Then
            Form_LPSuche.vorlagenid_from_search = lstVorlagen.SelectedValue
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
