Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports Xunit

Public Class Form4Tests
    ''' <summary>
    ''' Shared initializers run in the order they are written, so ServerPort must stay above
    ''' Listener; otherwise StartServer would read a port of 0.
    ''' </summary>
    Private Shared ReadOnly ServerPort As Integer = FreePort()
    Private Shared ReadOnly Listener As HttpListener = StartServer()
    ''' <summary>
    ''' This is the single default instance, shared across every test, so any state one test leaves
    ''' on it carries into the next.
    ''' </summary>
    Private Shared ReadOnly Form1 As GeneradorTablasMultiplicar.Form1 = GeneradorTablasMultiplicar.My.MyProject.Forms.Form1

    Private Shared Function FreePort() As Integer
        ' Port 0 asks the OS for any free port; the probe frees it again so the server or an
        ' unreachable proxy can use that number.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    Private Shared Function StartServer() As HttpListener
        Dim server As New HttpListener()
        server.Prefixes.Add("http://*:" & ServerPort & "/")
        server.Start()
        Dim serve As New Threading.Thread(
            Sub()
                Do
                    ' GetContext blocks until a request arrives. Every request, whatever its
                    ' address, gets the same fixed body.
                    Dim ctx = server.GetContext()
                    Dim body = Encoding.UTF8.GetBytes("3.0http://updates.example/descargas/tablas.zip")
                    ctx.Response.OutputStream.Write(body, 0, body.Length)
                    ctx.Response.Close()
                Loop
            End Sub)
        ' As a background thread, the endless loop does not keep the test process alive.
        serve.IsBackground = True
        serve.Start()
        Return server
    End Function

    Public Sub New()
        ' Every request that uses the default proxy now goes to the local server instead of the
        ' real host.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", ServerPort)
        ' xUnit builds a new instance for each test, so this resets the language that another test
        ' may have toggled on the shared form.
        Form1.IdiomaEspañolToolStripMenuItem.Text = "Idioma: Español"
        Form1.Show()
    End Sub

    ' Opens the dialog from Form1's menu as a user does, and closes it once it shows.
    Private Shared Function OpenFromMenu() As String()
        Dim seen As String() = Nothing
        ' A WinForms timer ticks on the UI thread. ShowDialog runs its own message loop, so these
        ' ticks fire while PerformClick is still blocked.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each abierto As Form In Application.OpenForms
                    Dim dialogo = TryCast(abierto, GeneradorTablasMultiplicar.Form4)
                    If dialogo IsNot Nothing AndAlso dialogo.Visible Then
                        ' The timer stops before the form closes, so no later tick reads the
                        ' controls again.
                        timer.Stop()
                        seen = {dialogo.Text, dialogo.Label1.Text, dialogo.LinkLabel1.Text}
                        ' Closing ends ShowDialog, which lets the PerformClick call below return.
                        dialogo.Close()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        Form1.BuscarActualizacionesToolStripMenuItem.PerformClick()
        timer.Dispose()
        Return seen
    End Function

    <Fact>
    Public Sub DialogShowsServedVersionAndLinkInSpanish()
        ' The order is caption, label, link, matching how OpenFromMenu fills the array.
        Assert.Equal({"Actualización disponible", "Versión 3.0 disponible para descargar!", "http://updates.example/descargas/tablas.zip"}, OpenFromMenu())
    End Sub

    <Fact>
    Public Sub LanguageItemSwitchesDialogToEnglishAndBack()
        Form1.IdiomaEspañolToolStripMenuItem.PerformClick()
        Assert.Equal("Language: English", Form1.IdiomaEspañolToolStripMenuItem.Text)
        Dim english = OpenFromMenu()
        Assert.Equal("New update available", english(0))
        Assert.Equal("Version 3.0 is available to download!", english(1))
        Form1.IdiomaEspañolToolStripMenuItem.PerformClick()
        Assert.Equal("Idioma: Español", Form1.IdiomaEspañolToolStripMenuItem.Text)
        Assert.Equal("Versión 3.0 disponible para descargar!", OpenFromMenu()(1))
    End Sub

    <Fact>
    Public Sub DialogOpensWithoutLinkWhenServerIsUnreachable()
        ' The port was just released and nothing listens there, so the request fails.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", FreePort())
        Dim seen = OpenFromMenu()
        Assert.NotNull(seen)
        ' Trim lets both an empty and a whitespace-only link pass.
        Assert.Equal("", seen(2).Trim())
    End Sub

    <Fact>
    Public Sub OkClosesTheDialog()
        Dim dialogo As New GeneradorTablasMultiplicar.Form4
        dialogo.Show()
        dialogo.Button1.PerformClick()
        Assert.True(dialogo.IsDisposed)
    End Sub

    <Fact>
    Public Sub LinkThatIsNoWebAddressStartsNothing()
        Dim dialogo As New GeneradorTablasMultiplicar.Form4
        ' OnLinkClicked is protected, so reflection calls it to simulate a click without a mouse.
        Dim onLinkClicked = GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' The test passes only if neither a relative path nor a file URI causes an exception.
        For Each texto In {"descargas/tablas.zip", "file:///bin/true"}
            dialogo.LinkLabel1.Text = texto
            onLinkClicked.Invoke(dialogo.LinkLabel1, {New LinkLabelLinkClickedEventArgs(dialogo.LinkLabel1.Links(0))})
        Next
        dialogo.Dispose()
    End Sub
End Class
