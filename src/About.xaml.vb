' On load, shows the licensee name from DB, or an unknown-user label when it is Nothing or empty;
' any exception leaves the text as it was.
Imports DataClass

Public Class About

    Dim db As New DB()

    Private Sub About_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        Try
            Dim userName As String = db.GetUserName()
            If Not IsNothing(userName) And Not userName = "" Then
                txt_User.Text = "Licensed to: " & userName
            Else
                txt_User.Text = "Licensed to: Unknown User"
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
