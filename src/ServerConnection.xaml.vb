Imports System.IO

Public Class ServerConnection

    ''' <summary>
    ''' Shows the URL currently held in Code.ServerURL, so the window opens with the address in use.
    ''' </summary>
    Private Sub ServerConnection_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        txt_ServerURL.Text = Code.ServerURL
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' Empty text is refused and the window stays open; any other text, even spaces alone,
            ' is accepted as the URL.
            If txt_ServerURL.Text <> "" Then
                Code.ServerURL = txt_ServerURL.Text
                ' The URL is saved to ServerConnect.scn beside the exe; if this write fails,
                ' Code.ServerURL has already changed and the window stays open.
                File.WriteAllText(My.Application.Info.DirectoryPath & "\ServerConnect.scn", txt_ServerURL.Text)
                Close()
            Else
                MessageBox.Show("Type the server URL.", "Server Connection", MessageBoxButton.OK, MessageBoxImage.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub
End Class
