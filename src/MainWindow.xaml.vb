Imports System.IO
Imports System.Threading
Imports System.Management
Imports Ionic.Zip
Imports System.Collections.Generic
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Microsoft.Win32
Imports DataClass


''' <summary>
''' Main window. On load it checks the local database and fills the tool list. Its ribbon commands
''' install, run, filter and remove tools, or drive the embedded browser against ServerURL. Worker
''' threads report launches and uninstalls to the server's Api.asmx. The window reads and writes the
''' shared UserName, Password and ServerURL values and binds its list to
''' My.Application.HydroOfficeToolList.
''' </summary>
Class MainWindow

#Region "Variables"
    ''' <summary>
    ''' True while lst_ToolsList shows the icon layout. The two ShowAs commands check it, so the
    ''' templates are swapped with lst_ToolsListItems only when the layout actually changes.
    ''' </summary>
    Dim IsVisibleAsIcons As Boolean = True
    Dim ToolList As New List(Of Tools)
    Dim isUserAgentSet As Boolean = False
    ''' <summary>
    ''' One DB instance serves every database call in this window: initialization, the computer
    ''' check, the user name, the tool list, and the flags and deletions of tools.
    ''' </summary>
    Dim db As New DB
#End Region

    ''' <summary>
    ''' Startup runs in a fixed order: first the database file must exist, then the database is
    ''' initialized or checked against this computer, then the user and tools are loaded, and
    ''' finally the browser opens the server home page. Any exception is shown as a message and the
    ''' window stays open.
    ''' </summary>
    Private Sub RibbonWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        Try
            ' Without data.sdf next to the executable nothing else runs. The user is told to
            ' reinstall and the window closes.
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\data.sdf") = True Then

                Dim IsDatabaseInicalized As Boolean
                Dim IsDatabaseForCurentComputer As Boolean

                IsDatabaseInicalized = db.IsInicalized

                ' A fresh database is only initialized on this path. The user name and tool list
                ' are not loaded, so the list stays empty until a reload, while the browser below
                ' still opens.
                If IsDatabaseInicalized = False Then

                    db.InicializeDatabase()

                Else

                    IsDatabaseForCurentComputer = db.ControlDatabaseComputer


                    ' A database that does not belong to this computer is thrown away. Every tool
                    ' folder under App is deleted and the database is deleted and recreated. The
                    ' user must restart, so the window closes right after the message.
                    If IsDatabaseForCurentComputer = False Then

                        For Each deleteDirectory As String In IO.Directory.GetDirectories(My.Application.Info.DirectoryPath & "\App")

                            IO.Directory.Delete(deleteDirectory, True)

                        Next

                        db.DeleteDatabase()
                        db.InicializeDatabase()


                        MessageBox.Show("This application is now prepared for use. Please run it again.", "Application First Time Inicialization", _
                                                MessageBoxButton.OK, MessageBoxImage.Information)

                        Me.Close()

                    Else

                        Dim User As String
                        User = db.GetUserName()

                        ' A non-empty name fills the label and the shared UserName, which is later
                        ' used by installs, browser navigation and server reports. Otherwise the
                        ' user panel is hidden and UserName keeps whatever value it had.
                        If (Not String.IsNullOrEmpty(User)) Or (User = " ") Then
                            lbl_UserName.Content = User
                            UserName = User
                        Else
                            user_panel.Visibility = Windows.Visibility.Hidden
                        End If

                        db.ToolGetAll()

                        ' The binding is cleared first because assigning the same list instance
                        ' again would not make WPF rebuild the items. The same pattern repeats
                        ' wherever the list is refreshed.
                        lst_ToolsList.ItemsSource = Nothing

                        lst_ToolsList.ItemsSource = My.Application.HydroOfficeToolList

                    End If
                End If

                ' Every online page is built as ServerURL plus a relative path, so ServerURL is
                ' expected to end with a slash: a base ending in / gives .../Web/Default.aspx. An
                ' empty ServerURL leaves the browser blank.
                If Not String.IsNullOrEmpty(ServerURL) Then
                    brws_WebBrowser.Navigate(ServerURL & "Web/Default.aspx")
                End If

            Else
                MessageBox.Show("Software HydroOffice was critically corrupted. Please, reinstall the entire software package.", "HydroOffice inicialization", MessageBoxButton.OK, MessageBoxImage.Error)
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

    End Sub

#Region "Ribbon Buttons"

    ''' <summary>
    ''' Both branches need an internet connection. With a stored UserName and Password the
    ''' InstalTool dialog opens; otherwise the Install dialog opens. The wait cursor is restored
    ''' once the dialog closes or an error has been shown.
    ''' </summary>
    Private Sub RibbonCommand_ToolInstal(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        Me.Cursor = Cursors.Wait

        Try

            If IsOnline() = True Then

                If UserName <> "" And Password <> "" Then


                    Dim w As New InstalTool
                    w.ShowDialog()

                Else
                    Dim w As New Install
                    w.ShowDialog()
                End If
            Else
                MessageBox.Show("Sorry but application is not able to connect to internet. Please control if is your computer currently connected.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

        Me.Cursor = Cursors.Arrow

    End Sub

    Private Sub RibbonCommand_OnlineHome(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        If Not String.IsNullOrEmpty(ServerURL) Then
            brws_WebBrowser.Navigate(ServerURL & "Web/Default.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Back and Forward are guarded, so an empty history does nothing instead of making the browser
    ''' throw.
    ''' </summary>
    Private Sub RibbonCommand_OnlineBack(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        If brws_WebBrowser.CanGoBack = True Then
            brws_WebBrowser.GoBack()
        End If
    End Sub

    Private Sub RibbonCommand_OnlineForward(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        If brws_WebBrowser.CanGoForward = True Then
            brws_WebBrowser.GoForward()
        End If

    End Sub

    Private Sub RibbonCommand_OnlineReload(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        brws_WebBrowser.Refresh()
    End Sub

    ''' <summary>
    ''' Like the other page commands, this one does nothing when ServerURL is empty. The forum path
    ''' contains "User", so the Navigating handler does not append a User parameter to it.
    ''' </summary>
    Private Sub RibbonCommand_OnlineForum(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        If Not String.IsNullOrEmpty(ServerURL) Then
            brws_WebBrowser.Navigate(ServerURL & "Web/UserForum/LastQuestions.aspx")
        End If
    End Sub

    Private Sub RibbonCommand_OnlineBlog(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        If Not String.IsNullOrEmpty(ServerURL) Then
            brws_WebBrowser.Navigate(ServerURL & "Web/Blog/LastPosts.aspx")
        End If
    End Sub

    Private Sub RibbonCommand_OnlineDownload(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        If Not String.IsNullOrEmpty(ServerURL) Then
            brws_WebBrowser.Navigate(ServerURL & "Web/Downloads/Sections.aspx")
        End If
    End Sub

    Private Sub RibbonCommand_OnlineTools(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        If Not String.IsNullOrEmpty(ServerURL) Then
            brws_WebBrowser.Navigate(ServerURL & "Web/AvailableTools/List.aspx")
        End If
    End Sub

    Private Sub RibbonCommand_OnlineServices(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        If Not String.IsNullOrEmpty(ServerURL) Then
            brws_WebBrowser.Navigate(ServerURL & "Web/Services/List.aspx")
        End If
    End Sub

    ''' <summary>
    ''' The manual is opened through the shell, so whatever program is registered for PDF files
    ''' shows it. A missing file only raises a warning.
    ''' </summary>
    Private Sub RibbonCommand_Help(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        Dim Path As String = My.Application.Info.DirectoryPath & "\HydroOffice2012.pdf"

        If IO.File.Exists(Path) = True Then
            Process.Start(Path)
        Else
            MessageBox.Show("Sorry but user manual for HydroOffice software is not available. You can download it on tool-suite.example page in Download/Manuals section.", _
                          "User Manual", MessageBoxButton.OK, MessageBoxImage.Warning)
        End If
    End Sub

    Private Sub RibbonCommand_Close(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        My.Application.Shutdown()
    End Sub

    Private Sub RibbonCommand_HydroOfficeOnline(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        Process.Start("http://tool-suite.example")
    End Sub

    ''' <summary>
    ''' Settings and SetServer both open the same ServerConnection dialog.
    ''' </summary>
    Private Sub RibbonCommand_Settings(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        Dim w As New ServerConnection
        w.ShowDialog()

    End Sub

    Private Sub RibbonCommand_SetServer(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        Dim w As New ServerConnection
        w.ShowDialog()

    End Sub

   
    Private Sub RibbonCommand_About(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        Dim w As New About
        w.ShowDialog()

    End Sub

    ''' <summary>
    ''' Rebinds the shared tool list without reading the database, unlike ReloadTools, which calls
    ''' db.ToolGetAll first.
    ''' </summary>
    Private Sub RibbonCommand_ToolReload(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        lst_ToolsList.ItemsSource = Nothing
        lst_ToolsList.ItemsSource = My.Application.HydroOfficeToolList

    End Sub

    ''' <summary>
    ''' Builds a new list holding only the non-commercial entries and leaves the shared list intact,
    ''' so ToolReload can bring back the full view.
    ''' </summary>
    Private Sub RibbonCommand_ToolReloadOnlyFree(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        Dim toolAsItems As New List(Of ToolsExt)

        For i = 0 To My.Application.HydroOfficeToolList.Count - 1
            If My.Application.HydroOfficeToolList(i).IsCommercial = False Then
                toolAsItems.Add(My.Application.HydroOfficeToolList(i))
            End If
        Next

        lst_ToolsList.ItemsSource = Nothing
        lst_ToolsList.ItemsSource = toolAsItems

    End Sub

    ''' <summary>
    ''' Same filter as ToolReloadOnlyFree, keeping only entries whose IsCommercial is True.
    ''' </summary>
    Private Sub RibbonCommand_ToolReloadOnlyCommercial(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        Dim toolAsItems As New List(Of ToolsExt)

        For i = 0 To My.Application.HydroOfficeToolList.Count - 1
            If My.Application.HydroOfficeToolList(i).IsCommercial = True Then
                toolAsItems.Add(My.Application.HydroOfficeToolList(i))
            End If
        Next

        lst_ToolsList.ItemsSource = Nothing
        lst_ToolsList.ItemsSource = toolAsItems
    End Sub

    ''' <summary>
    ''' lst_ToolsListItems holds the layout that is not on screen, and switching swaps the item
    ''' panel and item template between the two lists. For example, while IsVisibleAsIcons is False
    ''' the list layout sits in lst_ToolsList and the icon layout in lst_ToolsListItems. After the
    ''' swap they trade places and the flag becomes True, so a second click changes nothing.
    ''' </summary>
    Private Sub RibbonCommand_ToolsShowAsIcons(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        If IsVisibleAsIcons = False Then
            Dim firstPanel As ItemsPanelTemplate = lst_ToolsListItems.ItemsPanel
            Dim seccondPanel As ItemsPanelTemplate = lst_ToolsList.ItemsPanel

            Dim firstTemplate As DataTemplate = lst_ToolsListItems.ItemTemplate
            Dim seccondTemplate As DataTemplate = lst_ToolsList.ItemTemplate

            lst_ToolsList.ItemTemplate = firstTemplate
            lst_ToolsList.ItemsPanel = firstPanel

            lst_ToolsListItems.ItemTemplate = seccondTemplate
            lst_ToolsListItems.ItemsPanel = seccondPanel

            ' The container style is not swapped but looked up by resource key, so each layout has
            ' its own named style in the window's resources.
            Dim style As Object = FindResource("ListViewItemContainerStyle")
            lst_ToolsList.ItemContainerStyle = style
        End If

        IsVisibleAsIcons = True

    End Sub

    ''' <summary>
    ''' Mirror of ShowAsIcons: it swaps only while icons are shown, then applies the list container
    ''' style and clears the flag.
    ''' </summary>
    Private Sub RibbonCommand_ToolsShowAsItems(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        If IsVisibleAsIcons = True Then
            Dim firstPanel As ItemsPanelTemplate = lst_ToolsListItems.ItemsPanel
            Dim seccondPanel As ItemsPanelTemplate = lst_ToolsList.ItemsPanel

            Dim firstTemplate As DataTemplate = lst_ToolsListItems.ItemTemplate
            Dim seccondTemplate As DataTemplate = lst_ToolsList.ItemTemplate

            lst_ToolsList.ItemTemplate = firstTemplate
            lst_ToolsList.ItemsPanel = firstPanel

            lst_ToolsListItems.ItemTemplate = seccondTemplate
            lst_ToolsListItems.ItemsPanel = seccondPanel

            Dim style As Object = FindResource("ListViewItemContainerStyleList")
            lst_ToolsList.ItemContainerStyle = style
        End If

        IsVisibleAsIcons = False

    End Sub

#End Region

#Region "Show Tabs Visualy"

    ''' <summary>
    ''' The Online and Tools tabs share one area. Each tab shows either the tool list or the
    ''' browser, and the progress bar appears only together with the browser.
    ''' </summary>
    Private Sub RibbonTab_Online_Selected(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        lst_ToolsList.Visibility = Windows.Visibility.Hidden
        brws_WebBrowser.Visibility = Windows.Visibility.Visible

        prg_progress.Visibility = Windows.Visibility.Visible
        progres_Separator.Visibility = Windows.Visibility.Visible

    End Sub

    Private Sub RibbonTab_Tools_Selected(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        lst_ToolsList.Visibility = Windows.Visibility.Visible
        brws_WebBrowser.Visibility = Windows.Visibility.Hidden

        prg_progress.Visibility = Windows.Visibility.Hidden
        ' The separator is collapsed, so it gives up its layout space, while the hidden progress
        ' bar keeps its space.
        progres_Separator.Visibility = Windows.Visibility.Collapsed

    End Sub

#End Region

#Region "RunTool"

    ''' <summary>
    ''' Runs the selected tool from App\ToolGuid. A tool that is not yet initialized is only
    ''' initialized on this call, and the user must start it again to launch it.
    ''' </summary>
    Private Sub RunTool()

        Try

            If lst_ToolsList.SelectedItems.Count > 0 Then

                Dim SelectedTool As ToolsExt
                SelectedTool = lst_ToolsList.SelectedItem

                ' ToolGuid names the tool's folder, so the same key is used here, in uninstalling,
                ' and in the startup cleanup of App.
                Dim Path As String = My.Application.Info.DirectoryPath & "\App\" & SelectedTool.ToolGuid

                If IO.Directory.Exists(Path) = True Then


                    If SelectedTool.IsInicialized = False Then

                        'This part represents inicialization section where must to be called inicialization excecutables.
                        If SelectedTool.InitializeExe = "" Or SelectedTool.InitializeExe = "nothing" Then

                            ' With no initializer, or the literal "nothing", the tool is simply
                            ' marked as initialized in the database.
                            db.ToolIsInicialized(SelectedTool.ToolGuid)
                            db.ToolGetAll()

                        Else

                            ' The initializer runs synchronously: WaitForExit blocks the window
                            ' until it ends, so the tool is flagged only after it has finished. If
                            ' the file is missing, the tool stays uninitialized and an error is
                            ' shown.
                            Dim InitializeExe As String = Path & "\" & SelectedTool.InitializeExe

                            If IO.File.Exists(InitializeExe) Then

                                Dim Launch As New Process
                                Launch.StartInfo.FileName = InitializeExe
                                Launch.Start()
                                Launch.WaitForExit()
                                Launch.Close()

                                db.ToolIsInicialized(SelectedTool.ToolGuid)
                                db.ToolGetAll()

                            Else
                                MessageBox.Show("There was a problem at the tool initialization process.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                            End If

                        End If

                        ' The list is reread and rebound so that the selected item carries the new
                        ' IsInicialized value on the next run.
                        db.ToolGetAll()

                        lst_ToolsList.ItemsSource = Nothing
                        lst_ToolsList.ItemsSource = My.Application.HydroOfficeToolList

                    Else
                        Dim Exe As String = Path & "\" & SelectedTool.LaunchExe

                        If IO.File.Exists(Exe) = True Then

                            Dim UserLicense As String = ""
                            ' A commercial tool receives, as its only argument, the GetMD5HashData
                            ' result of the exe path, the displayed user name, the license and
                            ' three machine identifiers, joined by "|". For example, the pieces A,
                            ' B, C, D, E and F give A|B|C|D|E|F before hashing. Free tools get an
                            ' empty argument.
                            If SelectedTool.IsCommercial = True Then

                                UserLicense = Exe & "|" & lbl_UserName.Content.ToString & "|" & SelectedTool.License & "|" & GetComputerName() & "|" & _
                                        GetHardDriveID() & "|" & GetCpuID()
                                UserLicense = GetMD5HashData(UserLicense)

                            End If


                            Process.Start(Exe, UserLicense)

                            ' After the launch the browser moves to the tool's page, named by
                            ' ToolName and ToolVersion in the query string. The Navigating handler
                            ' may then append the user to that address.
                            brws_WebBrowser.Navigate(ServerURL & "Web/AvailableTools/Tool.aspx?Name=" & SelectedTool.ToolName & "&Version=" & SelectedTool.ToolVersion)

                            ' The launch report goes to the server on a separate thread, so
                            ' gathering machine data and making the web call do not block the
                            ' window. The ToolID is passed as the thread's start argument.
                            Dim alertThread As New System.Threading.Thread(AddressOf LaunchedAllert)
                            alertThread.Start(SelectedTool.ToolID)

                        Else
                            MessageBox.Show("Application is not exist in system. Some error occurred.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                        End If

                    End If

                Else
                    MessageBox.Show("Application is not exist in system. Some error occurred.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                End If

            Else
                MessageBox.Show("Select tool that you want to start.", "Error", MessageBoxButton.OK, MessageBoxImage.Information)
            End If

        Catch ex As Exception

            ' Any failure here, including a selected item that is not a ToolsExt, ends with this
            ' generic message and no details.
            MessageBox.Show("An Unknown Error Occurred.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Pressing Enter on the tool list runs the selected tool through RunTool.
    ''' </summary>
    Private Sub lst_ToolsList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Then
            RunTool()
        End If
    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Keeps the browser on the server. Pages on another host are cancelled and can be opened in
    ''' the default browser instead. When a user is logged in, every address without "User" in it is
    ''' reloaded with a User parameter.
    ''' </summary>
    Private Sub brws_WebBrowser_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Navigation.NavigatingCancelEventArgs)

        ' The animation started here is stopped by Navigated or LoadCompleted, or by hand below
        ' when the navigation is cancelled.
        prg_progress.IsIndeterminate = True

        Try
            ' new Uri throws on an empty or malformed ServerURL, and the empty Catch below then
            ' lets the navigation go ahead without either check.
            Dim uri As New Uri(ServerURL)

            ' An empty authority, such as a local file or about: page, and ieframe.dll, which
            ' serves the browser's own error pages, are let through.
            If (e.Uri.Authority <> uri.Authority) And (Not String.IsNullOrEmpty(e.Uri.Authority)) And (e.Uri.Authority <> "ieframe.dll") Then
                Dim Answer As MessageBoxResult = MessageBox.Show("The page that you want to load (" & e.Uri.Authority & ") is out of HydroOffice Online Services server and therefore for security reasons cannot be loaded in application. Want you to load it in your browser?", _
                                                  "HydroOffice Online Security", MessageBoxButton.YesNo, MessageBoxImage.Question)

                ' The navigation is cancelled whatever the answer; Yes only hands the address to
                ' the shell. The progress bar is stopped by hand because this navigation will not
                ' load.
                If Answer = MessageBoxResult.Yes Then
                    e.Cancel = True
                    Process.Start(e.Uri.ToString)
                    prg_progress.IsIndeterminate = False
                Else
                    e.Cancel = True
                    prg_progress.IsIndeterminate = False
                End If

            End If

            If UserName <> "" Then

                ' InStr with CompareMethod.Text ignores case and returns 0 when the text is
                ' absent. For example, .../Web/Default.aspx becomes
                ' .../Web/Default.aspx?User=name, and an address that already has ?Name=x gets
                ' &User=name. The new address contains "User", so the repeated Navigating call
                ' lets it through without looping. Paths such as Web/UserForum also contain "User"
                ' and are left unchanged.
                If InStr(e.Uri.ToString, "User", CompareMethod.Text) = 0 Then
                    e.Cancel = True
                    If InStr(e.Uri.ToString, "?", CompareMethod.Text) = 0 Then
                        Dim NewUri As New Uri(e.Uri.ToString & "?User=" & UserName)
                        brws_WebBrowser.Navigate(NewUri)
                    Else
                        Dim NewUri As New Uri(e.Uri.ToString & "&User=" & UserName)
                        brws_WebBrowser.Navigate(NewUri)
                    End If

                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Navigated and LoadCompleted both stop the progress animation that Navigating starts.
    ''' </summary>
    Private Sub brws_WebBrowser_LoadCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Navigation.NavigationEventArgs) Handles brws_WebBrowser.LoadCompleted
        prg_progress.IsIndeterminate = False
    End Sub

#End Region

#Region "Delete Tool"

    ''' <summary>
    ''' Removes the selected tool in this order: an optional offline confirmation, the user's
    ''' confirmation, the tool's uninstaller, the database row, its folder under App, a list reload
    ''' and a server report on a worker thread.
    ''' </summary>
    Private Sub ToolUninstal()

        Try

            If lst_ToolsList.SelectedItems.Count > 0 Then

                If IsOnline() = False Then

                    Dim Answer As MessageBoxResult = MessageBox.Show("Application is not connected to internet. Do you want to continue anyway?", _
                          "Alert", MessageBoxButton.YesNo, MessageBoxImage.Exclamation)

                    If Answer = MessageBoxResult.No Then
                        Return
                    End If

                End If

                Dim SelectedTool As ToolsExt
                SelectedTool = lst_ToolsList.SelectedItem

                ' Spaces are removed from the version only for the messages, so a tool X with
                ' version "1. 2" shows as "X 1.2".
                Dim ToolName As String = SelectedTool.ToolName & " " & SelectedTool.ToolVersion.Replace(" ", "")

                Dim ConfirmAnswer As MessageBoxResult = MessageBox.Show("Want you really to uninstall " & ToolName & " tool?", _
                                                      "Uninstall Selected Tool", MessageBoxButton.YesNo, MessageBoxImage.Exclamation)

                If ConfirmAnswer = MessageBoxResult.Yes Then

                    Dim Path As String = My.Application.Info.DirectoryPath & "\App\" & SelectedTool.ToolGuid

                    If IO.Directory.Exists(Path) = True Then

                        If SelectedTool.UninstalExe <> "" Or SelectedTool.UninstalExe <> "nothing" Then

                            Dim UninstalExe As String = Path & "\" & SelectedTool.UninstalExe

                            ' The uninstaller runs only if its file exists, and WaitForExit keeps
                            ' the folder from being deleted while the uninstaller still runs.
                            If IO.File.Exists(UninstalExe) = True Then

                                Dim Launch As New Process
                                Launch.StartInfo.FileName = UninstalExe
                                Launch.Start()
                                Launch.WaitForExit()
                                Launch.Close()

                            End If

                        End If

                        ' The database row goes first, then the folder. If Directory.Delete
                        ' throws, for example because a file is in use, the Catch shows the error
                        ' after the row has already been removed.
                        db.ToolDelete(SelectedTool.ToolID)

                        IO.Directory.Delete(Path, True)

                        db.ToolGetAll()

                        Dim alertThread As New System.Threading.Thread(AddressOf UninstallAllert)
                        alertThread.Start(SelectedTool.ToolID)

                        MessageBox.Show("Selected tool (" & ToolName & ") was uninstalled.", "Info", MessageBoxButton.OK, MessageBoxImage.Information)

                    End If

                End If

            Else
                MessageBox.Show("Select tool for uninstallation.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a worker thread. It collects machine and system details and calls UninstalledTool on
    ''' the SOAP client, which points at ServerURL plus Api.asmx when ServerURL is set and at its
    ''' configured endpoint otherwise. Errors are swallowed, because an unhandled exception on a
    ''' worker thread would end the whole process.
    ''' </summary>
    Public Sub UninstallAllert(ByVal ToolId As Integer)
        Try

            Dim ComputerName As String = GetComputerName()
            Dim CpuID As String = GetCpuID()
            Dim HardDriveID As String = GetHardDriveID()
            Dim OsName As String = GetOsName()
            Dim OsEdition As String = GetOsEdition()
            Dim OsVersion As String = GetOsVersion()
            Dim OsBits As String = GetOsBits()
            Dim Screen As String = GetScreen()
            Dim IPAdress As String = GetIPAdress()
            Dim Client As New ServiceReference1.ApiSoapClient
            If String.IsNullOrEmpty(Code.ServerURL) = False Then
                Client.Endpoint.Address = New System.ServiceModel.EndpointAddress(Code.ServerURL & "Api.asmx")
            End If
            Client.UninstalledTool(UserName, "", ToolId, ComputerName, CpuID, HardDriveID, OsName, OsEdition, OsVersion, OsBits, Screen, IPAdress)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same reporting path as UninstallAllert, but it calls LaunchedTool. RunTool starts it after
    ''' each successful launch, and it reads the shared UserName at the moment it runs.
    ''' </summary>
    Public Sub LaunchedAllert(ByVal ToolID As Integer)

        Try

            Dim ComputerName As String = GetComputerName()
            Dim CpuID As String = GetCpuID()
            Dim HardDriveID As String = GetHardDriveID()
            Dim OsName As String = GetOsName()
            Dim OsEdition As String = GetOsEdition()
            Dim OsVersion As String = GetOsVersion()
            Dim OsBits As String = GetOsBits()
            Dim Screen As String = GetScreen()
            Dim IPAdress As String = GetIPAdress()

            Dim Client As New ServiceReference1.ApiSoapClient
            If String.IsNullOrEmpty(Code.ServerURL) = False Then
                Client.Endpoint.Address = New System.ServiceModel.EndpointAddress(Code.ServerURL & "Api.asmx")
            End If
            Client.LaunchedTool(UserName, "", ToolID, ComputerName, CpuID, HardDriveID, OsName, OsEdition, OsVersion, OsBits, Screen, IPAdress)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rereads the tools from the database and rebinds the list, clearing the binding first so the
    ''' view is rebuilt.
    ''' </summary>
    Public Sub ReloadTools()

        db.ToolGetAll()
        lst_ToolsList.ItemsSource = Nothing
        lst_ToolsList.ItemsSource = My.Application.HydroOfficeToolList

    End Sub

    Private Sub brws_WebBrowser_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Navigation.NavigationEventArgs) Handles brws_WebBrowser.Navigated
        prg_progress.IsIndeterminate = False
    End Sub

#End Region


#Region "PC"


    ''' <summary>
    ''' Removes every tool, the user credentials, the database and the App, Images and Temp folders.
    ''' With an empty tool list it still clears the credentials, the database and the subfolders of
    ''' App, then reports that there is nothing to uninstall.
    ''' </summary>
    Private Sub RibbonCommand_PrepareForUninstall(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

        Try
            'Control if list is ready and contain even one item.
            If My.Application.HydroOfficeToolList.Count > 0 Then

                If IsOnline() = False Then

                    Dim Answer As MessageBoxResult = MessageBox.Show("Application is not connected to internet. Do you want to continue anyway?", _
                          "Alert", MessageBoxButton.YesNo, MessageBoxImage.Exclamation)

                    If Answer = MessageBoxResult.No Then
                        Return
                    End If

                End If

                Dim ConfirmAnswer As MessageBoxResult = MessageBox.Show("Do you really want to uninstall all your tools, settings and dependencies? This process is not reversible and if you want to use HydroOffice later, then you must to install all tools back.", _
                                                        "Prepare For Uninstall", MessageBoxButton.YesNo, MessageBoxImage.Exclamation)

                If ConfirmAnswer = MessageBoxResult.Yes Then

                    Me.Cursor = Cursors.Wait

                    ' VB evaluates the loop bound once, so the loop runs once per tool present at
                    ' the start. Each pass takes entry 0, so it relies on the shared list
                    ' shrinking after each tool's deletion and reload.
                    For i = 0 To (My.Application.HydroOfficeToolList.Count - 1) Step 1

                        Dim SelectedTool As ToolsExt
                        SelectedTool = My.Application.HydroOfficeToolList(0)

                        Dim Path As String = My.Application.Info.DirectoryPath & "\App\" & SelectedTool.ToolGuid

                        If IO.Directory.Exists(Path) = True Then

                            If SelectedTool.UninstalExe <> "" Or SelectedTool.UninstalExe <> "nothing" Then

                                Dim UninstalExe As String = Path & "\" & SelectedTool.UninstalExe

                                If IO.File.Exists(UninstalExe) = True Then

                                    Dim Launch As New Process
                                    Launch.StartInfo.FileName = UninstalExe
                                    Launch.Start()
                                    Launch.WaitForExit()
                                    Launch.Close()

                                End If

                            End If

                            db.ToolDelete(SelectedTool.ToolID)

                            IO.Directory.Delete(Path, True)

                            db.ToolGetAll()

                            ' Each removed tool gets its own report thread, so several reports can
                            ' run at the same time.
                            Dim alertThread As New System.Threading.Thread(AddressOf UninstallAllert)
                            alertThread.Start(SelectedTool.ToolID)

                        End If
                    Next i

                    ' After the loop, the shared list and the credentials are cleared before the
                    ' database is deleted, so nothing in memory still refers to removed tools.
                    My.Application.HydroOfficeToolList.Clear()
                    UserName = ""
                    Password = ""

                    db.DeleteDatabase()


                    ' Any folders still left under App are removed, then App itself, Images and
                    ' Temp.
                    For Each deleteDirectory As String In IO.Directory.GetDirectories(My.Application.Info.DirectoryPath & "\App")

                        IO.Directory.Delete(deleteDirectory, True)

                    Next


                    If IO.Directory.Exists(My.Application.Info.DirectoryPath & "\App") = True Then
                        IO.Directory.Delete(My.Application.Info.DirectoryPath & "\App", True)
                    End If

                    If IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Images") = True Then
                        IO.Directory.Delete(My.Application.Info.DirectoryPath & "\Images", True)
                    End If

                    If IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Temp") = True Then
                        IO.Directory.Delete(My.Application.Info.DirectoryPath & "\Temp", True)
                    End If

                    lbl_UserName.Content = ""

                    Me.Cursor = Cursors.Arrow

                End If

            Else

                UserName = ""
                Password = ""

                db.DeleteDatabase()


                If IO.Directory.Exists(My.Application.Info.DirectoryPath & "\App") = True Then
                    For Each deleteDirectory As String In IO.Directory.GetDirectories(My.Application.Info.DirectoryPath & "\App")

                        IO.Directory.Delete(deleteDirectory, True)

                    Next
                End If

                lbl_UserName.Content = ""

                MessageBox.Show("There is nothing to uninstall.", "Prepare For Uninstall", MessageBoxButton.OK, MessageBoxImage.Information)

            End If


        Catch ex As Exception
            ' Any failure, such as a file still held by a running tool, stops the process here,
            ' and whatever was already deleted stays deleted.
            MessageBox.Show("An error occurred in the process of uninstallation. Check if you have not launched any of the tools and close it.", "Prepare For Uninstal", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

    End Sub

#End Region

    Private Sub brws_WebBrowser_PreviewDrop(ByVal sender As System.Object, ByVal e As System.Windows.DragEventArgs) Handles brws_WebBrowser.PreviewDrop

    End Sub

   
End Class
