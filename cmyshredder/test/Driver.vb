Imports System.Reflection

Module Driver
    ''' <summary>
    ''' "mono cmyshredder.Tests.exe paths" in a copy of the program folder runs cmyshredder's Main
    ''' with that command line, answering its windows with the comma-separated DRIVER_ANSWERS and
    ''' printing what each showed.
    ''' </summary>
    Sub Main()
        Dim answerer As New WindowAnswerer(Split(Environment.GetEnvironmentVariable("DRIVER_ANSWERS"), ","))
        answerer.Echo = True
        [Assembly].LoadFrom(Path.Combine(Application.StartupPath, "cmyshredder.exe")).EntryPoint.Invoke(Nothing, Nothing)
    End Sub
End Module
