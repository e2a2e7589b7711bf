''' <summary>
''' Runs the built InterNavClientAgg.exe in a fresh folder, as a user does, and reads what it leaves.
''' </summary>
Public Class AggiornaTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp directory, so tests never share
    ''' files.
    ''' </summary>
    Private ReadOnly Cartella As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Stub As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "InterNavClient")

    Public Sub New()
        Directory.CreateDirectory(Cartella)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "InterNavClientAgg.exe"), Path.Combine(Cartella, "InterNavClientAgg.exe"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletes recursively, removing whatever files the run left behind.
        Directory.Delete(Cartella, True)
    End Sub

    Private Sub Esegui()
        ' Setting the working directory makes the program's relative file names resolve inside the
        ' test folder.
        Dim info As New ProcessStartInfo("mono", "InterNavClientAgg.exe") With {.WorkingDirectory = Cartella, .UseShellExecute = False}
        Using p As Process = Process.Start(info)
            ' Waits at most 60000 ms (60 seconds), and fails if the process is still running by
            ' then.
            Assert.True(p.WaitForExit(60000), "InterNavClientAgg did not close by itself")
        End Using
    End Sub

    <Fact>
    Public Sub ClientAggReplacesAndStartsTheClient()
        ' The stub is staged as client.agg, so the run should install it as InterNavClient.exe
        ' over the placeholder text.
        File.Copy(Stub, Path.Combine(Cartella, "client.agg"))
        File.WriteAllText(Path.Combine(Cartella, "InterNavClient.exe"), "old client")
        Esegui()
        Assert.Equal(File.ReadAllBytes(Stub), File.ReadAllBytes(Path.Combine(Cartella, "InterNavClient.exe")))
        Assert.False(File.Exists(Path.Combine(Cartella, "client.agg")))
        ' One log line is expected, which shows the client was started once.
        Assert.Single(File.ReadAllLines(Path.Combine(Cartella, "InterNavClient.log")))
    End Sub

    <Fact>
    Public Sub WithoutClientAggTheClientIsOnlyRestarted()
        File.Copy(Stub, Path.Combine(Cartella, "InterNavClient.exe"))
        Esegui()
        Assert.Equal(File.ReadAllBytes(Stub), File.ReadAllBytes(Path.Combine(Cartella, "InterNavClient.exe")))
        Assert.Single(File.ReadAllLines(Path.Combine(Cartella, "InterNavClient.log")))
    End Sub

    <Fact>
    Public Sub WithNeitherFileItOnlyCloses()
        Esegui()
        ' Only the copied exe may remain: no client, no log.
        Assert.Equal({Path.Combine(Cartella, "InterNavClientAgg.exe")}, Directory.GetFiles(Cartella))
    End Sub

End Class
