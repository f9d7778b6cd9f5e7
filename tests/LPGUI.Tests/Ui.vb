''' <summary>
''' A modal dialog or a message box blocks the test's thread until it closes, so these answer it
''' from a timer that ticks in its message loop.
''' </summary>
Public Module Ui
    ''' <summary>
    ''' Calls answer on the first open form that match accepts.
    ''' </summary>
    Public Sub WhenOpen(ByVal match As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If match(f) Then
                                           timer.Dispose()
                                           answer(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Closes the next message box; its caption is added to the list returned.
    ''' </summary>
    Public Function CloseMessageBox() As List(Of String)
        Dim captions As New List(Of String)
        WhenOpen(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f)
                                                                     captions.Add(f.Text)
                                                                     f.Close()
                                                                 End Sub)
        Return captions
    End Function

    ''' <summary>
    ''' Shows a new search window in the mode given, as the start window does, and closes the demo
    ''' notice that its Load shows.
    ''' </summary>
    Public Function ShowSearch(ByVal suchArt As String) As Form_LPSuche
        MySQLFunctions.suchArt = suchArt
        Dim search As New Form_LPSuche
        CloseMessageBox()
        search.Show()
        Return search
    End Function
End Module
