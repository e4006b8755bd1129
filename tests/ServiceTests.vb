Imports System.IO
Imports System.Text
Imports System.Threading
Imports OpenNETCF.ToolHelp
Imports TouchFloDetacher.Config
Imports TouchFloDetacher.Service
Imports TouchFloDetacher.Settings

Public Class ServiceTests
    Inherits IsolatedTest

    Private service As TFDetachSvc

    Public Sub New()
        ' Running counts processes by this same file name, and the 1-second delay brings the
        ' launch soon after start-up.
        TFDRegistrySettings.TouchFloEXEOnly = "TestManila.exe"
        TFDRegistrySettings.TouchFloFullPath = Manila
        TFDRegistrySettings.LaunchTouchFloOnStartupDelayInSeconds = 1
    End Sub

    Public Overrides Sub Dispose()
        ' service is Nothing when a test never started it.
        If service IsNot Nothing Then Finish()
        MyBase.Dispose()
    End Sub

    ''' <summary>Ends the Service as the end of its program would, timers too, which outlive a form in this process.</summary>
    Private Sub Finish()
        service.TimerHide.Dispose()
        service.TimerShowDelay.Dispose()
        service.TimerLaunchApp.Dispose()
        service.Dispose()
    End Sub

    ''' <summary>Starts the Service as its Sub Main does, until it has hidden itself, and answers its dialogs.</summary>
    Private Function Start(ByVal ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim started As New TFDetachSvc
        service = started
        Return Answering(Sub()
                             started.Show()
                             ' Start-up ends with the Service hiding itself, so the wait lasts
                             ' until it is no longer visible.
                             PumpUntil(Function() Not started.Visible)
                         End Sub, answers)
    End Function

    ''' <summary>Starts the Service, which launches nothing itself, beside this many running stand-in TouchFlos.</summary>
    Private Sub StartBeside(ByVal touchFlos As Integer)
        ' With the launch off, the only TouchFlos running are the ones this loop starts.
        TFDRegistrySettings.LaunchTouchFloOnStartup = False
        Start()
        For count As Integer = 1 To touchFlos
            Dim expected As Integer = count
            Process.Start(Manila)
            PumpUntil(Function() Running() = expected AndAlso Windows().Split(" "c).Length = 2 * expected)
        Next
    End Sub

    Private Shared Function Running() As Integer
        ' ExeFile is compared with exact case, so this counts "TestManila.exe" however
        ' TouchFloEXEOnly is spelled.
        Return ProcessEntry.GetProcesses.Count(Function(process) process.ExeFile = "TestManila.exe")
    End Function

    ''' <summary>The window table less the Service's own window, sorted: each window's class, then + if visible or - if hidden.</summary>
    Private Shared Function Windows() As String
        Dim seen As New List(Of String), self As Integer = Process.GetCurrentProcess.Id
        ' The walk covers the whole table, from its first window until GetWindow returns zero.
        Dim hwnd As IntPtr = TFDetachSvc.GetWindow(TFDetachSvc.GetForegroundWindow, TFDetachSvc.GW.HWNDFIRST)
        Do Until hwnd = IntPtr.Zero
            Dim name As New StringBuilder(20), owner As UInteger
            ' The buffer of 20 cuts off longer class names, which still leaves room for Manila and
            ' menu_worker.
            TFDetachSvc.GetClassName(hwnd, name, 20)
            TFDetachSvc.GetWindowThreadProcessId(hwnd, owner)
            If owner <> self Then seen.Add(name.ToString & If(TFDetachSvc.IsWindowVisible(hwnd), "+", "-"))
            hwnd = TFDetachSvc.GetWindow(hwnd, TFDetachSvc.GW.HWNDNEXT)
        Loop
        ' Sorting makes the string independent of window order; one shown TouchFlo reads "Manila+
        ' menu_worker+".
        seen.Sort()
        Return String.Join(" ", seen)
    End Function

    <Fact> Sub StartHidesTheServiceThenLaunchesTouchFlo()
        Assert.Empty(Start())
        Assert.False(service.Visible)
        ' Right after start-up the table is empty, since the launch waits for the 1-second delay.
        Assert.Equal("", Windows())
        Assert.True(PumpUntil(Function() Windows() = "Manila+ menu_worker+"))
    End Sub

    <Fact> Sub ActivatingTheServiceAfterStartUpClosesIt()
        Start()
        ' OnActivated is protected, so reflection calls it to act as an activation after start-up.
        Dim activate As Reflection.MethodInfo = GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.Equal("Closing TouchFlo Detacher Service", Assert.Single(Answering(Sub() activate.Invoke(service, {EventArgs.Empty}), Press("OK"))))
        Assert.True(service.IsDisposed)
    End Sub

    <Fact> Sub StartEndsWhileATodayItemIsEnabledAndReportsAFailedLaunch()
        TFDRegistrySettings.TF2DTodayEnabled = True
        Assert.StartsWith("TouchFlo must be disabled in the Today items", Assert.Single(Start(Press("OK"))))
        Assert.True(service.IsDisposed)
        ' Finish releases this first Service's timers before the second Start replaces service,
        ' since Dispose only reaches the latest one.
        Finish()

        TFDRegistrySettings.TF2DTodayEnabled = False
        TFDRegistrySettings.TouchFloFullPath = "\windows\manila.exe"
        ' A path that fails to start gives this message and leaves the exception's text on the
        ' clipboard.
        Assert.StartsWith("Unable to start process: \windows\manila.exe", Assert.Single(Start(Press("OK"))))
        Assert.Contains("Exception", Clipboard.GetText)
    End Sub

    <Fact> Sub DialerWorkaroundHidesAndShowsTouchFloTwiceOnceItIsVisible()
        TFDRegistrySettings.LaunchTouchFloDialerWorkaround = True
        Dim mainShown As New List(Of Boolean), watching As Boolean = True
        ' The watcher records each change in whether the first sorted window is a shown Manila. It
        ' skips the empty table before the launch.
        Dim watcher As New Thread(Sub()
                                      Do While watching
                                          Dim now As String = Windows()
                                          If now <> "" AndAlso (mainShown.Count = 0 OrElse mainShown.Last <> now.StartsWith("Manila+")) Then mainShown.Add(now.StartsWith("Manila+"))
                                          Thread.Sleep(5)
                                      Loop
                                  End Sub)
        watcher.Start()
        Start()
        PumpUntil(Function() mainShown.Count >= 5)
        watching = False
        watcher.Join()
        ' TouchFlo is shown at launch, then goes through two hide-and-show rounds: shown, hidden,
        ' shown, hidden, shown.
        Assert.Equal({True, False, True, False, True}, mainShown)
    End Sub

    <Fact> Sub ApplicationSetToLaunchAfterTouchFloStartsAfterItsSeconds()
        Dim app As String = Path.Combine(Folder, "app.sh"), marker As String = Path.Combine(Folder, "launched")
        ' The script only creates the marker file, so the marker's existence shows that the
        ' application ran.
        File.WriteAllText(app, "#!/bin/sh" & vbLf & "touch '" & marker & "'" & vbLf)
        Process.Start("chmod", "+x " & app).WaitForExit()
        TFDRegistrySettings.LaunchAppAfterTouchFlo = True
        TFDRegistrySettings.LaunchAppAfterTouchFloPath = app
        Start()
        Assert.True(PumpUntil(Function() Windows() <> ""))
        ' The marker is still missing when TouchFlo's windows first appear, so the application
        ' starts after TouchFlo, not with it.
        Assert.False(File.Exists(marker))
        Assert.True(PumpUntil(Function() File.Exists(marker)))
    End Sub

    <Fact> Sub CommandsHideShowToggleAndCloseTouchFlo()
        StartBeside(1)
        ' The first argument is 1, as SoftKey posts it in wParam. The second is the command: 2
        ' hides, 1 shows, 4 toggles and 3 closes.
        service.HandleWindowMessage(1, 2)
        Assert.Equal("Manila- menu_worker-", Windows())
        service.HandleWindowMessage(1, 1)
        Assert.Equal("Manila+ menu_worker+", Windows())
        service.HandleWindowMessage(1, 4)
        Assert.Equal("Manila- menu_worker-", Windows())
        service.HandleWindowMessage(1, 4)
        Assert.Equal("Manila+ menu_worker+", Windows())
        service.HandleWindowMessage(1, 3)
        Assert.True(PumpUntil(Function() Running() = 0 AndAlso Windows() = ""))
    End Sub

    ''' <summary>Runs the App that a quick assignment in KeyAssigner fills in, as the phone does when its soft key is pressed.</summary>
    Private Shared Sub PressSoftKey(ByVal quick As Integer)
        Using assigner As New KeyAssigner
            assigner.ComboBoxQuick.SelectedIndex = quick
            ' The program runs under mono and exits after posting. The message reaches the Service
            ' asynchronously, so the tests wait with PumpUntil.
            Process.Start("mono", """" & assigner.TextBoxApp.Text & """").WaitForExit()
        End Using
    End Sub

    <Fact> Sub QuickAssignedSoftKeysHideShowAndCloseTouchFloThroughTheService()
        StartBeside(1)
        ' Quick index 2 gives the hide program, 1 the show program and 3 the close program.
        PressSoftKey(2)
        Assert.True(PumpUntil(Function() Windows() = "Manila- menu_worker-"))
        PressSoftKey(1)
        Assert.True(PumpUntil(Function() Windows() = "Manila+ menu_worker+"))
        PressSoftKey(3)
        Assert.True(PumpUntil(Function() Running() = 0 AndAlso Windows() = ""))
    End Sub

    <Fact> Sub OtherCommandsChangeNothing()
        StartBeside(1)
        service.HandleWindowMessage(1, 2)
        ' After the hide, second values 0 and 5 and first values other than 1 are each ignored,
        ' with no message.
        For Each command As Integer() In {New Integer() {1, 0}, New Integer() {1, 5}, New Integer() {2, 1}, New Integer() {0, 3}, New Integer() {2, 4}}
            Assert.Empty(Answering(Sub() service.HandleWindowMessage(command(0), command(1))))
        Next
        Assert.Equal("Manila- menu_worker-", Windows())
        Assert.Equal(1, Running())
    End Sub

    <Fact> Sub CloseKillsOnlyTheFirstProcessNamedAsTouchFloIgnoringCase()
        ' Upper case here still matches the running TestManila.exe, so the match ignores case.
        TFDRegistrySettings.TouchFloEXEOnly = "TESTMANILA.EXE"
        StartBeside(2)
        service.HandleWindowMessage(1, 3)
        Assert.True(PumpUntil(Function() Running() = 1))
        ' The pause gives a second kill time to show up; the count must still be one, with its
        ' windows shown.
        Thread.Sleep(200)
        Assert.Equal(1, Running())
        Assert.Equal("Manila+ menu_worker+", Windows())
    End Sub

    <Fact> Sub ErrorsShowOnlyWhileShowServiceErrorsIsSet()
        StartBeside(0)
        Assert.Equal("HIDE: Unable to find TouchFlo main window handle.", Assert.Single(Answering(Sub() service.HandleWindowMessage(1, 2), Press("OK"))))
        ' The message names the file in lower case.
        Assert.Equal("CLOSE: TouchFlo process not found - testmanila.exe", Assert.Single(Answering(Sub() service.HandleWindowMessage(1, 3), Press("OK"))))
        ' With ShowServiceErrors off, the same failures show nothing.
        TFDRegistrySettings.ShowServiceErrors = False
        Assert.Empty(Answering(Sub() service.HandleWindowMessage(1, 2)))
        Assert.Empty(Answering(Sub() service.HandleWindowMessage(1, 3)))
    End Sub
End Class
