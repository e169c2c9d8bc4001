Imports System.Reflection

Module Driver
    ''' <summary>
    ''' "mono myshredder.Tests.exe" runs the test named in DRIVER_TEST, so that the program's
    ''' Application.StartupPath is this folder with its files. A failure is printed, exit code 1.
    ''' </summary>
    Sub Main()
        Try
            GetType(FrmChooseTests).GetMethod(Environment.GetEnvironmentVariable("DRIVER_TEST")).Invoke(New FrmChooseTests(), Nothing)
        Catch ex As TargetInvocationException
            Console.WriteLine(ex.InnerException.ToString())
            Environment.Exit(1)
        End Try
    End Sub
End Module
