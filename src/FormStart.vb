Imports LPGUI.MySQLFunctions

Public Class FormStart
    ''' <summary>
    ''' The licence check runs here, before Form_LPSuche is created, because its constructor and
    ''' its Load read codePC.
    ''' </summary>
    Private Sub FormStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim MySQLFunctions As New MySQLFunctions
        MySQLFunctions.CheckVersion()

        Me.lblTitel.Text = My.Application.Info.Title & " V" & Mid(My.Application.Info.Version.ToString, 1, 3)
        Me.lblPCName.Text = "PC-Name: " & My.Computer.Name
        If codePC = 0 Then
            Me.lblVersion.Text = "Demoversion"
        End If
    End Sub
    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        ' Form_LPSuche's constructor runs Clear, which loads the lists for suchArt.
        MySQLFunctions.suchArt = "LP"
        Form_LPSuche.Show()
        Me.Close()
    End Sub
End Class
