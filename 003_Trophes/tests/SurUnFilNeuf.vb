Imports System.Reflection
Imports System.Threading
Imports Trophées

''' <summary>
''' What the tests of the main window share. Each test runs on a thread of its own: it gets its own
''' default instance of the form, whose window is never shown, so the licence check that its loading
''' starts never reports back, and no message left by another test is pumped by a dialog.
''' </summary>
Friend Module OutilsFenêtrePrincipale

    ''' Runs the test on a new UI thread with an empty trophy; a dialog left open fails it after a
    ''' minute instead of blocking the run.
    Friend Sub SurUnFilNeuf(action As Action(Of FrmMainTrophées))
        Dim erreur As Exception = Nothing
        Dim fil As New Thread(Sub()
                                  Dim f As FrmMainTrophées = Nothing
                                  Try
                                      SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                      Trophée = New TTrophée("")
                                      TrophéeOuvert = False : TrophéeModifié = False
                                      f = Global.Trophées.My.MyProject.Forms.FrmMainTrophées
                                      action(f)
                                  Catch ex As Exception
                                      erreur = ex
                                  Finally
                                      If f IsNot Nothing Then f.Dispose()
                                  End Try
                              End Sub) With {.IsBackground = True}
        fil.SetApartmentState(ApartmentState.STA)
        fil.Start()
        Assert.True(fil.Join(60000), "blocked")
        If erreur IsNot Nothing Then Throw New Exception(erreur.ToString)
    End Sub

    ''' Clicks a control as the mouse does, also when the window is not shown.
    Friend Sub Cliquer(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

End Module
