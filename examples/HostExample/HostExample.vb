' The host program's part, with no COM here: creates the driver by its name, initialises it, then
' calls the IInit_driver method named on the command line and prints what it returns.
' Usage: mono HostExample.exe APP-PATH IMPOSTA-DAT METHOD [ID]
Module HostExample

    Sub Main(ByVal args As String())
        Dim driver As Object = CreateObject("BRINENOR.DMS.WincarClient.Init_driver")
        driver.Initialize(args(0), args(1))
        Dim arguments As Object() = If(args.Length > 3, New Object() {CDbl(args(3))}, New Object() {})
        Dim result As Object = CallByName(driver, args(2), CallType.Method, arguments)
        If result IsNot Nothing Then Console.WriteLine(result)
    End Sub

End Module
