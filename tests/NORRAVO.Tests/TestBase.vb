<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives the tests their own data and config folders, so the user's database and settings stay
''' untouched, and pumps the WinForms message loop while a test waits.
''' </summary>
Public MustInherit Class TestBase
    Shared Sub New()
        Dim strHome = Path.Combine(Path.GetTempPath(), "norravo-tests-" & Process.GetCurrentProcess().Id)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Directory.CreateDirectory(Path.Combine(strHome, "data")).FullName)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(strHome, "config"))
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

    Protected Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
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
