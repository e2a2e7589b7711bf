Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Tick state for Timer1_Tick. States 0 and 1 only let two ticks pass. State 2 waits until no
    ''' internav window is found. State 3 adds one more tick, and state 4 runs the update. With the
    ''' 1000 ms interval, that is at least five ticks, about five seconds.
    ''' </summary>
    Private Tim_Load As Integer = 0


    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "Aggiornamento Client..."
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Select Case Tim_Load
            Case 0
                Tim_Load = 1
            Case 1
                Tim_Load = 2
            Case 2
                If Not _Controlla_Processi() Then
                    Tim_Load = 3
                End If
            Case 3
                Tim_Load = 4
            Case 4
                ' The timer stops first so that Aggiorna, with its blocking sleeps and file moves,
                ' runs only once.
                Timer1.Enabled = False
                Me.Aggiorna()
        End Select
    End Sub
    ''' <summary>
    ''' Returns True as soon as a process named internav, in any letter case, has a main window, so
    ''' a windowless internav process does not hold back the update.
    ''' </summary>
    Private Function _Controlla_Processi() As Boolean
        Dim _ProcessArray As System.Diagnostics.Process()
        Dim cur_Process As System.Diagnostics.Process
        Dim int_ProcessMainWin As IntPtr
        Dim str_ProcessName As String

        _ProcessArray = System.Diagnostics.Process.GetProcesses
        For Each cur_Process In _ProcessArray
            'ritorna solo i processi con una finestra principale
            int_ProcessMainWin = cur_Process.MainWindowHandle
            ' A zero handle prints as "0" and means the process has no main window.
            If int_ProcessMainWin.ToString <> "0" Then
                str_ProcessName = LCase(cur_Process.ProcessName)
                If str_ProcessName = "internav" Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' When client.agg exists it becomes InterNavClient.exe; otherwise the current client is only
    ''' restarted. Each two-second sleep blocks the UI thread.
    ''' </summary>
    Private Sub Aggiorna()
        If System.IO.File.Exists(Application.StartupPath & "\client.agg") Then
            If System.IO.File.Exists(Application.StartupPath & "\InterNavClient.exe") Then
                ' The old executable is deleted first because File.Move fails when the target file
                ' already exists.
                System.IO.File.Delete(Application.StartupPath & "\InterNavClient.exe")
            End If
            System.IO.File.Move(Application.StartupPath & "\client.agg", Application.StartupPath & "\InterNavClient.exe")
            Label1.Text = "Postazione Aggiornata"
            System.IO.File.Delete(Application.StartupPath & "\client.agg")
        End If
        System.Threading.Thread.Sleep(2000)
        If System.IO.File.Exists(Application.StartupPath & "\InterNavClient.exe") Then
            Shell(Application.StartupPath & "\InterNavClient.exe", AppWinStyle.MinimizedFocus)
        End If
        System.Threading.Thread.Sleep(2000)
        Me.Close()

    End Sub

End Class
