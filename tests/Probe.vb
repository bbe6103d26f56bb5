Public Class Probe
    <Fact>
    Public Sub P()
        Console.WriteLine("STARTUP " & Application.StartupPath & " | " & Environment.CurrentDirectory & " | " & GetType(Probe).Assembly.Location & " | thr " & Threading.Thread.CurrentThread.ManagedThreadId & " " & Threading.Thread.CurrentThread.GetApartmentState().ToString())
        Console.WriteLine("EXISTS " & File.Exists(Application.StartupPath & "\hzk12f_600P.dat") & " " & File.Exists(Path.Combine(Application.StartupPath, "hzk12f_600P.dat")) & " IOMAP=" & Environment.GetEnvironmentVariable("MONO_IOMAP"))
        Throw New Exception("STARTUP " & Application.StartupPath & " | " & GetType(Probe).Assembly.Location & " | EX " & File.Exists(Application.StartupPath & "\hzk12f_600P.dat") & " " & File.Exists(Path.Combine(Application.StartupPath, "hzk12f_600P.dat")) & " " & File.Exists(Path.Combine(Path.GetDirectoryName(GetType(Probe).Assembly.Location), "hzk12f_600P.dat")))
    End Sub
End Class
