<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives the tests their own data and config folders, so the user's database and settings stay
''' untouched, and pumps the WinForms message loop while a test waits.
''' </summary>
Public MustInherit Class TestBase
    Implements IDisposable
    Shared Sub New()
        Dim strHome = Path.Combine(Path.GetTempPath(), "norravo-tests-" & Process.GetCurrentProcess().Id)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Directory.CreateDirectory(Path.Combine(strHome, "data")).FullName)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(strHome, "config"))
        WindowsFormsSynchronizationContext.AutoInstall = False
    End Sub

    ''' <summary>
    ''' Mono's WindowsFormsSynchronizationContext posts to one control made on the first thread that
    ''' used it, but xunit runs the tests on different threads; this one posts to the test's thread.
    ''' </summary>
    Private Class ThreadSynchronizationContext
        Inherits Threading.SynchronizationContext
        Private ReadOnly m_ctlInvoke As New Control

        Public Sub New()
            m_ctlInvoke.CreateControl()
        End Sub

        Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
            m_ctlInvoke.BeginInvoke(d, New Object() {state})
        End Sub

        Public Overrides Sub Send(d As Threading.SendOrPostCallback, state As Object)
            m_ctlInvoke.Invoke(d, New Object() {state})
        End Sub

        Public Overrides Function CreateCopy() As Threading.SynchronizationContext
            Return Me
        End Function
    End Class

    ''' <summary>
    ''' Fonts of the forms are finalized now: finalized while Mono shuts GDI+ down at exit, they
    ''' were seen to crash the test host.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Protected Shared Function PumpUntil(fnCondition As Func(Of Boolean), Optional dblSeconds As Double = 10) As Boolean
        Dim dtEnd = Date.Now.AddSeconds(dblSeconds)
        While Not fnCondition()
            If Date.Now > dtEnd Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function

    Protected Shared Function SyncEnded(fMain As frmMain) As Boolean
        Return Not {"", "Syncing Orders..."}.Contains(fMain.Progress)
    End Function

    ''' <summary>
    ''' Shows a new frmMain, waits for its first sync to end and refreshes the grid from the
    ''' database; the sync's message must then read strProgress.
    ''' </summary>
    Protected Shared Function ShowSyncedMain(Optional strProgress As String = "Sync Complete.") As frmMain
        Dim fMain = ShowForm(Of frmMain)()
        Assert.True(PumpUntil(Function() SyncEnded(fMain) AndAlso fMain.PrintingEnabled), fMain.Progress)
        ' Load may have read the database while the sync was between its deletes and inserts, so
        ' the refresh must have bound a new list before the test goes on.
        Dim objLoaded = fMain.dgOrders.DataSource
        fMain.tsmRefresh.PerformClick()
        Assert.True(PumpUntil(Function() fMain.dgOrders.DataSource IsNot objLoaded AndAlso fMain.dgOrders.Rows.Count = 7))
        Assert.Equal(strProgress, fMain.Progress)
        Return fMain
    End Function

    ''' <summary>
    ''' Shows a new form under a synchronization context of this thread, as the program's forms run
    ''' under one of their thread, so the awaits of its handlers come back to this thread.
    ''' </summary>
    Protected Shared Function ShowForm(Of T As {Form, New})() As T
        Threading.SynchronizationContext.SetSynchronizationContext(New ThreadSynchronizationContext())
        Dim fForm As New T
        fForm.Show()
        Return fForm
    End Function

    Protected Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Clicks an item that opens a modal dialog and runs subDialog on the dialog from inside its
    ''' message loop; a dialog still open 5 s later is closed and fails the test.
    ''' </summary>
    Protected Shared Sub WithDialog(Of T As Form)(subClick As Action, subDialog As Action(Of T))
        Dim tmrDialog As New Timer With {.Interval = 100}, intTicksAfter As Integer = -1
        Dim exFailure As Exception = Nothing
        AddHandler tmrDialog.Tick, Sub()
                                       Dim fDialog = OpenForm(Of T)()
                                       If fDialog Is Nothing Then Return
                                       intTicksAfter += 1
                                       If intTicksAfter = 50 Then
                                           exFailure = New Exception(GetType(T).Name & " did not close")
                                           fDialog.Close()
                                       ElseIf intTicksAfter = 0 Then
                                           Try
                                               subDialog(fDialog)
                                           Catch ex As Exception
                                               exFailure = ex
                                               fDialog.Close()
                                           End Try
                                       End If
                                   End Sub
        tmrDialog.Start()
        subClick()
        tmrDialog.Dispose()
        If exFailure IsNot Nothing Then Throw New Exception(exFailure.Message, exFailure)
    End Sub
End Class
