''' <summary>
''' Form1's menu holds two actions. One flips a language item's caption between "Idioma: Español"
''' and "Language: English". The other opens Form4 as a modal dialog owned by this form and disposes
''' of it once it closes.
''' </summary>
Public Class Form1
    Private Sub IdiomaEspañolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IdiomaEspañolToolStripMenuItem.Click
        ' The caption itself is the language state, so any other text switches back to Spanish.
        If IdiomaEspañolToolStripMenuItem.Text = "Idioma: Español" Then
            IdiomaEspañolToolStripMenuItem.Text = "Language: English"
        Else
            IdiomaEspañolToolStripMenuItem.Text = "Idioma: Español"
        End If
    End Sub

    Private Sub BuscarActualizacionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuscarActualizacionesToolStripMenuItem.Click
        ' The Using block disposes of the dialog after ShowDialog returns, because a modal form is
        ' not disposed of when it closes.
        Using actualizacion As New Form4
            actualizacion.ShowDialog(Me)
        End Using
    End Sub
End Class
