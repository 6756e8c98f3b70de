Imports System.Reflection

''' <summary>The cursor magnifier: Button12 writes and starts LoupeCurseur.exe, closing stops it.</summary>
Public Class Loupe

    ''' <summary>
    ''' Run as "mono CineGraph.Tests.exe": Button12 twice then closing the main window, as the
    ''' program does them; prints whether the file and the process are there after each.
    ''' </summary>
    <STAThread>
    Public Shared Sub Main()
        Dim f = Global.CineGraph.My.MyProject.Forms.Form1
        f.Show()
        f.Button12.PerformClick()
        Dim processus = CType(GetType(Global.CineGraph.Form1).GetField("ploupe", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Process)
        Dim fichier = IO.Path.Combine(Application.StartupPath, "LoupeCurseur.exe")
        Dim premiere = processus.Id
        For i = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Next
        ' A second click leaves the running magnifier as it is.
        f.Button12.PerformClick()
        Console.WriteLine("ouverte " & IO.File.Exists(fichier) & " " & (Not processus.HasExited) & " " & (processus.Id = premiere))
        f.Close()
        processus.WaitForExit(10000)
        Console.WriteLine("fermee " & IO.File.Exists(fichier) & " " & Not processus.HasExited)
    End Sub

    <Fact>
    Public Sub Button12LanceLaLoupeQueLaFermetureArreteEtEfface()
        Dim infos As New ProcessStartInfo("mono", """" & New Uri(GetType(Loupe).Assembly.CodeBase).LocalPath & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        infos.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p = Process.Start(infos)
            ' A magnifier left running would hold the output open: the reading gets a time limit.
            Dim sortie = p.StandardOutput.ReadToEndAsync()
            Assert.True(p.WaitForExit(60000))
            Assert.True(sortie.Wait(10000))
            Assert.Equal("ouverte True True True" & vbLf & "fermee False False" & vbLf, sortie.Result)
        End Using
    End Sub
End Class
