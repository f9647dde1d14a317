Imports System.Net
Imports System.IO

Public Class Form4
    ''' <summary>
    ''' Sends one request to the given address and returns True if any response arrives, or False if
    ''' GetResponse throws for any reason.
    ''' </summary>
    Function conexiondisponible(ByVal proburl) As Boolean
        Dim req As WebRequest
        Dim resp As WebResponse
        req = WebRequest.Create(New Uri(proburl))
        Try
            resp = req.GetResponse
            resp.Close()
            req = Nothing
            Return True
        Catch ex As Exception
            req = Nothing
            Return False
        End Try
    End Function

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim datos As String
        ' Five spaces keep Substring(0, 3) valid below when the probe fails or reading throws, so
        ' the version shows as three blanks.
        datos = "     "
        ' The probe makes one request, and the download then repeats it for the same file.
        If conexiondisponible("http://updates.example/tablas/tablas.asact") = True Then
            Dim url As String = "http://updates.example/tablas/tablas.asact"
            Dim req As WebRequest = WebRequest.Create(url)
            Dim resp As WebResponse = req.GetResponse
            Dim str As StreamReader = New StreamReader(resp.GetResponseStream())
            Try
                datos = str.ReadToEnd
            Catch ex As Exception
            Finally
                str.Close()
                resp.Close()
            End Try
        End If
        ' The language comes from Form1's menu item text. If neither text matches, the title and
        ' label stay as designed.
        If Form1.IdiomaEspañolToolStripMenuItem.Text = "Language: English" Then
            Me.Text = "New update available"
            Me.Label1.Text = "Version " + datos.Substring(0, 3) + " is available to download!"
        ElseIf Form1.IdiomaEspañolToolStripMenuItem.Text = "Idioma: Español" Then
            Label1.Text = "Versión " + datos.Substring(0, 3) + " disponible para descargar!"
        End If
        LinkLabel1.Text = Replace(datos, datos.Substring(0, 3), "", 1, 1)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim destino As Uri = Nothing
        ' Only absolute http or https links are opened. Anything else does nothing.
        If Uri.TryCreate(Me.LinkLabel1.Text, UriKind.Absolute, destino) AndAlso (destino.Scheme = Uri.UriSchemeHttp OrElse destino.Scheme = Uri.UriSchemeHttps) Then
            System.Diagnostics.Process.Start(destino.AbsoluteUri)
        End If
    End Sub
End Class
