Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The DMS stand-in (stubs/dms) started on a free localhost port with its own data folder, which
''' knows the workshop the installations use (matricola 1234).
''' </summary>
Public Class Dms
    Implements IDisposable

    Public ReadOnly Url As String
    Public ReadOnly Data As String = Path.Combine(Path.GetTempPath(), "dms_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly server As Process

    Public Sub New(Optional ByVal licence As String = "1234 01234567890 DMSUSER")
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Directory.CreateDirectory(Data)
        File.WriteAllText(Path.Combine(Data, "licences.txt"), licence & vbLf)
        Url = "http://localhost:" & port & "/WincarWS.asmx"
        server = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Installation.Bin, "DmsStandIn.exe") & """ " & port & " """ & Data & """") With {.UseShellExecute = False})
        For i As Integer = 1 To 100
            Try
                Using client As New TcpClient("localhost", port)
                    Return
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>Puts an item in the workshop's waiting list of kind "customers" or "dossiers".</summary>
    Public Sub Wait(ByVal kind As String, ByVal name As String, ByVal item As Object)
        ' The folder is always that of matricola 1234, the workshop of the default licence.
        Dim dir = Path.Combine(Data, "1234", kind & "-to-download")
        Directory.CreateDirectory(dir)
        Using stream As New FileStream(Path.Combine(dir, name & ".xml"), FileMode.Create)
            Call New XmlSerializer(item.GetType).Serialize(stream, item)
        End Using
    End Sub

    Public Function Waiting(ByVal kind As String) As String()
        Dim dir = Path.Combine(Data, "1234", kind & "-to-download")
        Return Directory.GetFiles(dir).Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(f) f).ToArray
    End Function

    Public Function Stored(Of T)(ByVal kind As String, ByVal id As Long) As T
        Dim file = Path.Combine(Data, "1234", kind, id & ".xml")
        ' Returning Nothing for a missing file lets a test assert that an item was never stored or
        ' has been deleted.
        If Not IO.File.Exists(file) Then Return Nothing
        Using stream As New FileStream(file, FileMode.Open)
            Return CType(New XmlSerializer(GetType(T)).Deserialize(stream), T)
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        server.WaitForExit()
    End Sub

End Class
