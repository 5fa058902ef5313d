<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The forms run on the test's own thread under Xvfb; a modal dialog is reached through a timer
''' that its message loop runs.
''' </summary>
Module Ui

    ''' <summary>
    ''' Once a modal dialog shows, Handle gets it; Handle must close it.
    ''' </summary>
    Function WhenDialogShows(ByVal Handle As Action(Of Form)) As Timer
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If F.Modal Then
                                       T.Stop()
                                       Handle(F)
                                       Return
                                   End If
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

End Module
