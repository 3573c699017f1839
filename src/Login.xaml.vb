Imports System.Windows
Imports System.Windows.Input

Public Class Install
    ''' <summary>
    ''' Set by GetData on the worker thread after the server accepts the credentials.
    ''' dispatcherOp_Completed reads it to close the window, and Install_Unloaded reads it to open
    ''' the installer.
    ''' </summary>
    Private IsLoged As Boolean = False
    ''' <summary>
    ''' Copies of the typed user name and password are taken on the UI thread, so GetData can use
    ''' them from the worker thread without touching WPF controls.
    ''' </summary>
    Dim User As String = ""
    Dim Passw As String = ""

    ''' <summary>
    ''' Run functionality for intalation tool
    ''' </summary>
    Private Sub Install_Unloaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Unloaded
        ' Runs when the window unloads after Close; only a successful login opens the installer
        ' with the typed credentials.
        If IsLoged = True Then
            Code.ShowIntalTools(txt_UserName.Text, txt_Pasword.Password)
        End If
    End Sub
    Private db As New DataClass.DB
    Private Sub btn_Login_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' Both fields must be non-empty before any network work starts.
            If txt_Pasword.Password <> "" And txt_UserName.Text <> "" Then
                Busy.IsBusy = True
                ''Is app online?
                ''If not show info message
                If Code.IsOnline() = True Then
                    User = txt_UserName.Text
                    Passw = txt_Pasword.Password
                    ' GetData runs off the UI thread; dispatcherOp_Completed is then queued on the
                    ' dispatcher to clear Busy and to close the window on success.
                    Dim thr As New System.Threading.Thread(Sub()
                                                               GetData()
                                                               Busy.Dispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Normal, New Action(AddressOf dispatcherOp_Completed))
                                                           End Sub)
                    thr.Start()
                Else
                    MessageBox.Show("Sorry but application is not able to connect to internet. Please check if is your computer currently connected.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                    Busy.IsBusy = False
                End If
            Else
                MessageBox.Show("Type the User Name and Password.", "Login", MessageBoxButton.OK, MessageBoxImage.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub
    Private Sub dispatcherOp_Completed()
        Busy.IsBusy = False
        If IsLoged = True Then
            Close()
        End If

    End Sub
    ''' <summary>
    ''' Try load date from server
    ''' </summary>
    Private Sub GetData()
        Try
            Dim Client As New ServiceReference1.ApiSoapClient
            ''Go to server if there is setted IsPublic server URLK
            If String.IsNullOrEmpty(Code.ServerURL) = False Then
                Client.Endpoint.Address = New System.ServiceModel.EndpointAddress(Code.ServerURL & "Api.asmx")
            End If
            ''Check for conectedUser
            Dim ConectedUser As String = db.GetUserName
            ' The installation is tied to one account. Login continues only when no user is stored
            ' (empty or a single space) or when the stored user matches the typed one.
            If String.IsNullOrEmpty(ConectedUser) = True Or ConectedUser = " " Or ConectedUser = User Then
                Dim Result As String = Client.CheckServer(User, Passw)
                ' "Correct" stores the user name in the local database and the credentials in Code
                ' for this session. "Error" means an unknown user, and any other reply is reported
                ' as an unknown error.
                If (Result = "Correct") Then
                    ''Set User Name
                    IsLoged = True
                    db.SetUsername(User)
                    ''Set Username for current session
                    ''Set Password for current session
                    Code.UserName = User
                    Code.Password = Passw
                ElseIf (Result = "Error") Then
                    MessageBox.Show("Unknown user.", "Login", MessageBoxButton.OK, MessageBoxImage.Information)
                Else
                    MessageBox.Show("Unknown error.", "Login", MessageBoxButton.OK, MessageBoxImage.Error)
                End If
            Else
                MessageBox.Show("This application is connected with user account - " & ConectedUser & " - and the next user account can not be used. If you want to use different user account, you must click to Prepare For Uninstall function. More information about this functionality you can find in user manual.", "Login", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Login", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    Private Sub txt_Pasword_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Pasword.KeyDown
        ' Pressing Enter in the password box acts like clicking Login.
        If e.Key = Key.Enter Then
            btn_Login.Focus()
            btn_Login_Click(sender, e)
        End If
    End Sub

    Private Sub txt_UserName_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UserName.KeyDown
        ' Pressing Enter in the user name box moves focus to the password box.
        If e.Key = Key.Enter Then
            txt_Pasword.Focus()
        End If
    End Sub
End Class
