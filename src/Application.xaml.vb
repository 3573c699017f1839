' Handles application startup and exit. Startup reads an optional server URL from
' ServerConnect.scn, creates the App, Images and Temp folders under the program directory, then
' empties Temp. Exit empties Temp again. Both handlers swallow every exception, so any failure
' quietly skips the remaining steps.
Imports DataClass
Imports System.IO
Imports System.Collections.ObjectModel

Public Class Application
    ''' <summary>
    ''' Public field on the Application instance; as an ObservableCollection it raises change
    ''' notifications to any views bound to it.
    ''' </summary>
    Public HydroOfficeToolList As New ObservableCollection(Of ToolsExt)

    Private Sub Application_Exit(sender As Object, e As ExitEventArgs) Handles Me.Exit
        Try
            Dim files As String() = Directory.GetFiles(My.Application.Info.DirectoryPath & "\Temp")

            For Each tempFile In files

                File.Delete(tempFile)

            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Application_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup
        ' One Try covers all the steps, so an error while reading the config file also skips
        ' folder creation and the Temp cleanup.
        Try
            'INIT SERVER CONFIGURATION FILE
            If File.Exists(My.Application.Info.DirectoryPath & "\ServerConnect.scn") Then
                ' The file text, trimmed of surrounding spaces and newlines, becomes the URL.
                Dim serverConfig As String = File.ReadAllText(My.Application.Info.DirectoryPath & "\ServerConnect.scn").Trim()
                If Not String.IsNullOrEmpty(serverConfig) Then
                    Code.ServerURL = serverConfig
                End If
            End If
            'INIT DIRECTORY IF NOT EXITXS
            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\App") Then
                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\App")
            End If
            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Images") Then
                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Images")
            End If
            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Temp") Then
                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Temp")
            End If
            'CLEAR FILES ON TEMP
            Dim files As String() = Directory.GetFiles(My.Application.Info.DirectoryPath & "\Temp")

            For Each tempFile In files

                File.Delete(tempFile)

            Next
        Catch ex As Exception
        End Try

    End Sub

End Class
