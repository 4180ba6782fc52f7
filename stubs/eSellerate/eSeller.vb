' Stands in for the eSellerate control (eSellerateControl350.dll, COM library ESELLERATECONTROL350Lib):
' a licence and billing service, so it refuses: no serial validates, activation fails, a purchase stays
' unpaid and no serial is delivered. Its update check is a real HTTP client: the answer body of the given
' URL is the update file's URL (empty: no update); that file is downloaded to the temp folder and launched.
' Only http addresses on this machine (loopback) are fetched.
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets

Namespace ESELLERATECONTROL350Lib

    Public Class eSeller
        Private Const E_SERIAL_INVALID As Integer = -1  ' ValidateSerialNumber: no serial validates
        Private Const E_NOT_ACTIVATED As Integer = -25  ' activation calls: never activated
        Private Const E_UNPAID As Integer = -10         ' Purchase: nothing is paid
        Private Const E_NO_UPDATE As Integer = 1        ' CheckForUpdate: the answer names no file
        Private Const E_FETCH_FAILED As Integer = -2    ' CheckForUpdate: service or file not reachable

        Private ReadOnly files As New List(Of String)

        Public Function ValidateSerialNumber(ByVal serialNumber As String, ByVal nameBasedKey As String, ByVal extraData As String, ByVal publisherKey As String) As Integer
            Return E_SERIAL_INVALID
        End Function

        Public Function ActivateSerialNumber(ByVal publisherId As String, ByVal activationId As String, ByVal serialNumber As String, ByVal mode As Integer) As Integer
            Return E_NOT_ACTIVATED
        End Function

        Public Function ValidateActivation(ByVal publisherId As String, ByVal activationId As String, ByVal serialNumber As String) As Integer
            Return E_NOT_ACTIVATED
        End Function

        Public Function ManualActivateSerialNumber(ByVal publisherId As String, ByVal activationId As String, ByVal serialNumber As String, ByVal title As String, ByVal extra As String) As Integer
            Return E_NOT_ACTIVATED
        End Function

        Public Function Purchase(ByVal publisherId As String, ByVal eSellerId As String, ByVal skuRefNum As String, ByVal errorURL As String, ByVal trackingId As String, ByVal couponId As String, ByVal flags As Integer, ByVal affiliateId As String, ByVal preview As String, ByVal dataFile As String, ByVal activationId As String, ByVal extraData As String) As Integer
            Return E_UNPAID
        End Function

        ' No purchase or activation succeeds, so no serial is ever delivered.
        Public Function GetSerialNumberCount() As Integer
            Return 0
        End Function

        Public Function GetSerialNumber(ByVal index As Integer) As String
            Throw New ArgumentOutOfRangeException("index")
        End Function

        Public Function GetSerialNumberKey(ByVal index As Integer) As String
            Throw New ArgumentOutOfRangeException("index")
        End Function

        Public Function CheckForUpdate(ByVal publisherId As String, ByVal eSellerId As String, ByVal mode As String, ByVal url As String, ByVal skuRefNum As String, ByVal errorURL As String, ByRef previewAccepted As Integer, ByVal trackingId As String, ByVal couponId As String, ByVal affiliateId As String, ByVal activationId As String, ByVal extraData As String) As Integer
            files.Clear()
            Try
                Dim page As New Uri(url)
                Dim answer As String = Text.Encoding.UTF8.GetString(HttpGet(page)).Trim()
                If answer.Length = 0 Then Return E_NO_UPDATE
                Dim fileUri As New Uri(page, answer)
                Dim local As String = Path.Combine(Path.GetTempPath(), "eSellerate", Path.GetFileName(fileUri.LocalPath))
                Directory.CreateDirectory(Path.GetDirectoryName(local))
                File.WriteAllBytes(local, HttpGet(fileUri))
                files.Add(local)
                Return 0
            Catch ex As Exception When TypeOf ex Is WebException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is UriFormatException
                Return E_FETCH_FAILED
            End Try
        End Function

        ' HTTP/1.0 GET on a plain socket (Mono's HttpWebRequest now and then hangs the runtime at exit).
        Private Shared Function HttpGet(ByVal address As Uri) As Byte()
            If address.Scheme <> "http" OrElse Not address.IsLoopback Then Throw New WebException("not an http address on this machine: " & address.ToString())
            Using client As New TcpClient(address.Host, address.Port), answer As New MemoryStream()
                Dim request As Byte() = Text.Encoding.ASCII.GetBytes("GET " & address.PathAndQuery & " HTTP/1.0" & vbCrLf & "Host: " & address.Authority & vbCrLf & vbCrLf)
                client.GetStream().Write(request, 0, request.Length)
                client.GetStream().CopyTo(answer)
                Dim head As String = Text.Encoding.ASCII.GetString(answer.ToArray())
                Dim bodyAt As Integer = head.IndexOf(vbCrLf & vbCrLf)
                If bodyAt < 0 OrElse head.Split(" "c).ElementAtOrDefault(1) <> "200" Then Throw New WebException("no answer from " & address.ToString())
                Return answer.ToArray().Skip(bodyAt + 4).ToArray()
            End Using
        End Function

        Public Function GetFileLocationCount() As Integer
            Return files.Count
        End Function

        Public Function GetFileLocation(ByVal index As Integer) As String
            Return files(index - 1)
        End Function

        ' Starts the downloaded file; on Unix it is marked executable first.
        Public Function LaunchUpdate(ByVal fileName As String, ByVal arguments As String) As Integer
            If Environment.OSVersion.Platform = PlatformID.Unix Then chmod(fileName, &O755)
            Process.Start(New ProcessStartInfo(fileName, arguments) With {.UseShellExecute = False})
            Return 0
        End Function

        <Runtime.InteropServices.DllImport("libc", SetLastError:=True)> _
        Private Shared Function chmod(ByVal path As String, ByVal mode As Integer) As Integer
        End Function
    End Class

    ' The COM class behind the eSeller interface; code creates either.
    Public Class eSellerClass
        Inherits eSeller
    End Class

End Namespace
