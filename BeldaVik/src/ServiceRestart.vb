Public Class ServiceRestart

    ''' <summary>
    ''' Raised only from RunWorkerCompleted, after the background restart has returned, so the host
    ''' can remove this panel; the panel never closes itself.
    ''' </summary>
    Public Event UnloadMePlease()

    Private positionProgressSpinnerLock As Boolean = False

    ''' <summary>
    ''' Disabling the timer before setting Interval and enabling it again restarts the countdown, so
    ''' the restart begins on the first Tick about 100 ms after Load rather than inside Load itself.
    ''' </summary>
    Private Sub ServiceRestart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Timer1.Enabled = False
        Timer1.Interval = 100
        Timer1.Enabled = True
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Set and cleared only inside RestartService, so a second call made while a restart is under
    ''' way does nothing. Because On Error Resume Next carries execution past every failure, the
    ''' flag is cleared when that restart ends.
    ''' </summary>
    Private _RestartServiceLock As Boolean = False
    ''' <summary>
    ''' Ends every running process that matches any of four names, each tried with and without the
    ''' .exe suffix. The four blocks are identical apart from the array they walk.
    ''' </summary>
    Private Sub KillProcesses()

        On Error Resume Next

        Dim z As Integer

        Dim processList() As Process
        Dim processListA() As Process
        Dim processListB() As Process
        Dim processListC() As Process
        Dim currentProcess As Process

        processList = Process.GetProcessesByName("selravioWorkflow")
        processListA = Process.GetProcessesByName("selravioWorkflow.exe")
        processListB = Process.GetProcessesByName("SelravioWorkflowEngine")
        processListC = Process.GetProcessesByName("SelravioWorkflowEngine.exe")

        z = 0
        currentProcess = Nothing

        ' When nothing matches, the Length test fails and no Kill is made for that name.
        If processList Is Nothing Then

            'fine

        ElseIf processList.Length > 0 Then

            For z = 0 To processList.Length - 1

                currentProcess = Nothing

                ' Clearing Err before each item means an error left by the previous Kill does not
                ' trip the check below and end the loop early.
                Err.Clear()

                currentProcess = processList(z)

                If currentProcess Is Nothing Or Err.Number <> 0 Then
                    Exit For
                End If

                ' A Kill that fails is passed over by On Error Resume Next, so that process keeps
                ' running and the loop moves on to the next one.
                currentProcess.Kill()

            Next

        End If


        If processListA Is Nothing Then

            'fine

        ElseIf processListA.Length > 0 Then

            For z = 0 To processListA.Length - 1

                currentProcess = Nothing

                Err.Clear()

                currentProcess = processListA(z)

                If currentProcess Is Nothing Or Err.Number <> 0 Then
                    Exit For
                End If

                currentProcess.Kill()

            Next

        End If

        If processListB Is Nothing Then

            'fine

        ElseIf processListB.Length > 0 Then

            For z = 0 To processListB.Length - 1

                currentProcess = Nothing

                Err.Clear()

                currentProcess = processListB(z)

                If currentProcess Is Nothing Or Err.Number <> 0 Then
                    Exit For
                End If

                currentProcess.Kill()

            Next

        End If

        If processListC Is Nothing Then

            'fine

        ElseIf processListC.Length > 0 Then

            For z = 0 To processListC.Length - 1

                currentProcess = Nothing

                Err.Clear()

                currentProcess = processListC(z)

                If currentProcess Is Nothing Or Err.Number <> 0 Then
                    Exit For
                End If

                currentProcess.Kill()

            Next

        End If

        Err.Clear()

    End Sub

    ''' <summary>
    ''' Runs on the worker thread and waits for the named service to settle, stops it and starts it
    ''' again. Each wait sleeps 500 ms per pass and gives up once z reaches 10,000, which is 20
    ''' sleeps.
    ''' </summary>
    Private Sub RestartService()

        On Error Resume Next

        Dim z As Integer = 0

        If _RestartServiceLock = False Then
            _RestartServiceLock = True

            Err.Clear()

            'first kill all processes of the service if any are left over
            KillProcesses()

            Err.Clear()

            'now begin the normal restart functions:

            Err.Clear()

            ServiceController1.ServiceName = "SelravioWorkflowEngine"

            Err.Clear()

            ServiceController1.Refresh()

            ' If Refresh raised an error, the settle and stop steps are skipped and only the final
            ' start attempt runs.
            If Err.Number = 0 Then

                If ServiceController1.Status = ServiceProcess.ServiceControllerStatus.Paused Then
                    ServiceController1.Start()
                End If

                ' Waits while the service is in a pending state and stops waiting once it is
                ' Stopped, Running or no longer pending. Example: a service in StartPending that
                ' reaches Running after 1.5 s leaves on the third pass with z = 1500.
                z = 0
                Do While z < 10000
                    Err.Clear()
                    ServiceController1.Refresh()
                    If ServiceController1.Status = ServiceProcess.ServiceControllerStatus.PausePending Or ServiceController1.Status = ServiceProcess.ServiceControllerStatus.StartPending Or ServiceController1.Status = ServiceProcess.ServiceControllerStatus.StopPending Then
                        System.Threading.Thread.Sleep(500)
                        z = z + 500
                        Err.Clear()
                        ServiceController1.Refresh()
                        If ServiceController1.Status = ServiceProcess.ServiceControllerStatus.Paused Then
                            ServiceController1.Start()
                        End If
                        If ServiceController1.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                            Exit Do
                        ElseIf ServiceController1.Status = ServiceProcess.ServiceControllerStatus.Running Then
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop

                Err.Clear()

                ServiceController1.Refresh()
                ' Stop is sent again on every pass while the status is not Stopped. A pass that
                ' still sees the cached StopPending sleeps twice and adds 1000 to z, so the wait
                ' ends within 10,000 ms even if the service never stops.
                If ServiceController1.Status <> ServiceProcess.ServiceControllerStatus.Stopped Then

                    ServiceController1.Stop()

                    z = 0
                    Do While z < 10000
                        Err.Clear()
                        ServiceController1.Refresh()
                        If ServiceController1.Status <> ServiceProcess.ServiceControllerStatus.Stopped Then
                            ServiceController1.Stop()
                            System.Threading.Thread.Sleep(500)
                            z = z + 500
                        End If
                        If ServiceController1.Status = ServiceProcess.ServiceControllerStatus.StopPending Then
                            System.Threading.Thread.Sleep(500)
                            z = z + 500
                            ServiceController1.Refresh()
                        Else
                            ServiceController1.Refresh()
                            If ServiceController1.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                                Exit Do
                            End If
                        End If
                    Loop

                End If

                Err.Clear()

            End If

            Err.Clear()
            ServiceController1.Refresh()

            ' Start is tried only from Stopped, and Continue from Paused, so a service still
            ' stopping when the stop wait ended is not started here. The following loop then waits
            ' up to 10,000 ms for Running.
            If ServiceController1.Status = ServiceProcess.ServiceControllerStatus.Stopped Or ServiceController1.Status = ServiceProcess.ServiceControllerStatus.Paused Then
                If ServiceController1.Status = ServiceProcess.ServiceControllerStatus.Paused Then ServiceController1.Continue() Else ServiceController1.Start()
                z = 0
                Do While z < 10000
                    Err.Clear()
                    ServiceController1.Refresh()
                    If ServiceController1.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                        System.Threading.Thread.Sleep(500)
                        z = z + 500
                        Err.Clear()
                        ServiceController1.Refresh()
                    Else
                        Exit Do
                    End If
                Loop
            End If

            ' Only the call that set the flag reaches this line, so a call that was turned away
            ' leaves the running restart's flag as it was.
            _RestartServiceLock = False

        End If

        ' CancelAsync needs WorkerSupportsCancellation, which Timer1_Tick sets before starting the
        ' worker.
        BackgroundWorker1.CancelAsync()

        Err.Clear()

    End Sub

    ''' <summary>
    ''' The timer disables itself on its first tick, and the worker is started only when it is idle,
    ''' so one Tick starts at most one restart.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Timer1.Enabled = False
        BackgroundWorker1.WorkerSupportsCancellation = True
        If BackgroundWorker1.IsBusy = False Then
            BackgroundWorker1.RunWorkerAsync()
        End If
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. RestartService touches only the ServiceController and the
    ''' worker, never the panel's controls.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        On Error Resume Next
        RestartService()
        Err.Clear()

    End Sub

    ''' <summary>
    ''' The event is raised whether or not the restart worked, because DoWork swallows every error
    ''' and e is not examined here.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        On Error Resume Next

        RaiseEvent UnloadMePlease()

        Err.Clear()

    End Sub

End Class
