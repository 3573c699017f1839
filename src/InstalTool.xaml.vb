Imports System.Management
Imports System.Windows
Imports System.Windows.Controls

Public Class InstalTool

    ''' <summary>
    ''' LIst of retrieved Tools fom server
    ''' </summary>
    Private ToolList As New List(Of DataClass.Tools)
    ''' <summary>
    ''' Local database wrapper used here for three things: checking whether a name and version is
    ''' already installed, recording a new install, and reloading the installed tools after a
    ''' success.
    ''' </summary>
    Private db As New DataClass.DB

    ''' <summary>
    ''' Htere is information if the instal tool was succesfully completed.
    ''' We need this for Torching the User List and also for refresh the
    ''' new Data in Main Window. This is ncessary because the direct roch for some reasons
    ''' not working
    ''' </summary>
    Private succesfullyInstaled As Boolean = False

    ''' <summary>
    ''' Instal selected Tool
    ''' </summary>
    Private Sub btn_Install_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' The busy indicator stays on until installOp_Completed runs on the UI thread; only
            ' the offline branch clears it here.
            BusyIndicator.IsBusy = True
            ''Is app online?
            ''If not show info message
            If Code.IsOnline() = True Then
                ''Go thread
                Dim ToolID As Integer = 0
                Dim btn As Button = sender
                ' Each install button carries the server ID of its tool in Tag, so one handler
                ' serves every row of lst_Tools.
                ToolID = btn.Tag
                ' The download and unpack run off the UI thread. When the worker finishes,
                ' BeginInvoke queues installOp_Completed on the dispatcher, so the UI-side
                ' completion always runs after LoadToolForInstal has returned, whether the install
                ' succeeded or not.
                Dim thr As New System.Threading.Thread(Sub()
                                                           LoadToolForInstal(ToolID)
                                                           BusyIndicator.Dispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Normal, New Action(AddressOf installOp_Completed))
                                                       End Sub)
                thr.Start()
            Else
                MessageBox.Show("Sorry but application is not able to connect to internet. Please check if is your computer currently connected.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                BusyIndicator.IsBusy = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Load tool for instal
    ''' </summary>
    Private Sub LoadToolForInstal(ByVal ToolID As Integer)
        Try
            Dim ToolIndex As Integer
            Dim i As Integer
            ' Reset first so that an earlier successful install cannot make installOp_Completed
            ' report success for this run.
            succesfullyInstaled = False
            Dim ToolName As String = String.Empty
            Dim ToolVersion As String = String.Empty
            ' Linear search of the list last loaded by GetData; with duplicate IDs the last match
            ' wins for name, version and index.
            For i = 0 To ToolList.Count - 1
                If ToolList(i).ID = ToolID Then
                    ToolName = ToolList(i).ToolName
                    ToolVersion = ToolList(i).ToolVersion
                    ToolIndex = i
                End If
            Next
            ''ToolExit?
            Dim ToolExist As Boolean = db.ToolExist(ToolName, ToolVersion)
            ' Install only when the local database has no entry for this exact name and version;
            ' another version of the same tool counts as not installed.
            If ToolExist = False Then
                ''Tool is not installed yet
                ''Load Instaler.
                Dim Client As New ServiceReference1.ApiSoapClient
                ''Go to server if there is setted IsPublic server URLK
                If String.IsNullOrEmpty(Code.ServerURL) = False Then
                    ' An empty ServerURL keeps the endpoint from the client configuration.
                    ' Otherwise "Api.asmx" is appended directly, so ServerURL has to end with "/"
                    ' to form a valid address.
                    Client.Endpoint.Address = New System.ServiceModel.EndpointAddress(Code.ServerURL & "Api.asmx")
                End If
                ' The server receives the credentials, the tool ID and a description of this
                ' machine, and returns the package as zip bytes; Nothing skips the install without
                ' any message.
                Dim ToolContent() As Byte = Client.GetInstalation(Code.UserName, Code.Password, ToolID, Code.GetComputerName, Code.GetCpuID, Code.GetHardDriveID, Code.GetOsName, Code.GetOsEdition, Code.GetOsVersion, Code.GetOsBits, Code.GetScreen, Code.GetIPAdress)
                If IsNothing(ToolContent) = False Then
                    ''Create new Guid for Zip file and directory
                    Dim innerGuid As Guid = Guid.NewGuid
                    ''Save file temp
                    Dim InstalFileName As String = My.Application.Info.DirectoryPath & "\Temp\" & innerGuid.ToString & ".zip"
                    ' The GUID is new, so the file normally does not exist; the delete branch only
                    ' ensures the write starts from an empty file.
                    If System.IO.File.Exists(InstalFileName) = False Then
                        System.IO.File.WriteAllBytes(InstalFileName, ToolContent)
                    Else
                        System.IO.File.Delete(InstalFileName)
                        System.IO.File.WriteAllBytes(InstalFileName, ToolContent)
                    End If
                    If System.IO.File.Exists(InstalFileName) = True Then
                        ' The same GUID names both the temp zip and the install folder, and it is
                        ' stored with the tool record so the installed files can be found later.
                        Dim TargetDir As String = My.Application.Info.DirectoryPath & "\App\" & innerGuid.ToString & "\"
                        If System.IO.Directory.Exists(TargetDir) = True Then
                            System.IO.Directory.Delete(TargetDir, True)
                        End If
                        System.IO.Directory.CreateDirectory(TargetDir)
                        ' Entries are checked in a first pass and extracted in a second, so a bad
                        ' path stops the install before any file is written.
                        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(InstalFileName)
                            Dim TargetRoot As String = System.IO.Path.GetFullPath(TargetDir)
                            For Each e As Ionic.Zip.ZipEntry In zip
                                ' Example: an entry named "..\x.dll" resolves to the parent of
                                ' TargetRoot and fails the prefix test. The throw lands in the
                                ' outer Catch, and succesfullyInstaled stays False.
                                Dim EntryPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(TargetRoot, e.FileName))
                                If EntryPath.StartsWith(TargetRoot, StringComparison.OrdinalIgnoreCase) = False Then
                                    Throw New System.IO.InvalidDataException("The installation package contains an invalid file path: " & e.FileName)
                                End If
                            Next
                            For Each e As Ionic.Zip.ZipEntry In zip
                                e.Extract(TargetDir, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                            Next
                        End Using
                        ''InstalTool - LiceseID will be same as Tool
                        Dim ToolLisenceID As String = ""
                        ' Only commercial tools get a license ID from the server; free tools are
                        ' recorded with an empty one.
                        If ToolList(ToolIndex).IsCommercial = True Then
                            ToolLisenceID = Client.GetLicenseIdByToolVersionUser(Code.UserName, Code.Password, ToolList(ToolIndex).ToolName, ToolList(ToolIndex).ToolVersion)
                        End If
                        ''Load Init file
                        Dim TaskFolder As String = ""
                        ' Defaults are no task folder, a start file named after the tool (for
                        ' example "Calc" gives "Calc.exe") and no flags.
                        Dim StartFileName As String = ToolList(ToolIndex).ToolName & ".exe"
                        Dim Flags As String = ""
                        If System.IO.File.Exists(TargetDir & "\init.int") = True Then
                            Dim s As New System.IO.StreamReader(TargetDir & "\init.int")
                            Dim Dir As String = s.ReadLine
                            If String.IsNullOrEmpty(Dir) = False And Dir <> "nothing" Then
                                TaskFolder = Dir
                            End If
                            Dim Exe As String = s.ReadLine
                            If String.IsNullOrEmpty(Exe) = False And Exe <> "nothing" Then
                                StartFileName = Exe
                            End If
                            Dim Flg As String = s.ReadLine
                            If String.IsNullOrEmpty(Flg) = False And Flg <> "nothing" Then
                                Flags = Flg
                            End If
                            s.Close()
                        End If

                        ''Add to list of tools
                        db.ToolAddNew(ToolList(ToolIndex).ID, ToolList(ToolIndex).ToolName, ToolList(ToolIndex).ToolVersion, ToolList(ToolIndex).Description, ToolList(ToolIndex).IsCommercial, ToolLisenceID, False, TaskFolder, StartFileName, Flags, innerGuid.ToString)

                        ''Delete zip file 
                        System.IO.File.Delete(InstalFileName)

                        ''Set Succesful instal
                        succesfullyInstaled = True

                    End If
                End If
            Else
                ' Reached when this name and version are already installed; nothing is downloaded
                ' in that case.
                MessageBox.Show(ToolName & " " & ToolVersion & vbNewLine & "This tool is actually installed in ObmeVik package. If you want to reinstall this tool, you must at first uninstall the currently installed.", "Tool Installation", MessageBoxButton.OK, MessageBoxImage.Information)
            End If

        Catch ex As Exception
            ' Download, disk and zip errors all end here. succesfullyInstaled stays False, so the
            ' completion callback shows no success message.
            MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Refresh tools after instal
    ''' </summary>
    Private Sub installOp_Completed()
        ' Runs on the UI thread and reads the flag written by the worker; db.ToolGetAll is called
        ' only after a successful install.
        If succesfullyInstaled = True Then
            db.ToolGetAll()
            MessageBox.Show("Selected tool was successfully installed into ObmeVik package.", "Installation Info", MessageBoxButton.OK, MessageBoxImage.Information)
        End If
        ' Cleared in every case, matching the IsBusy set in btn_Install_Click.
        BusyIndicator.IsBusy = False
    End Sub


    ''' <summary>
    ''' load Tools from server
    ''' </summary>
    Private Sub btn_LoadTools_Click(sender As Object, e As RoutedEventArgs)
        Try
            BusyIndicator.IsBusy = True
            ''Is app online?
            ''If not show info message
            If Code.IsOnline() = True Then
                ''Go thread
                Dim thr As New System.Threading.Thread(Sub()
                                                           ' GetData fills ToolList on the worker thread;
                                                           ' loadToolsOp_Completed then binds it on the UI
                                                           ' thread.
                                                           GetData()
                                                           BusyIndicator.Dispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Normal, New Action(AddressOf loadToolsOp_Completed))
                                                       End Sub)
                thr.Start()
            Else
                MessageBox.Show("Sorry but application is not able to connect to internet. Please check if is your computer currently connected.", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                BusyIndicator.IsBusy = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    Private Sub loadToolsOp_Completed()
        BusyIndicator.IsBusy = False
        ' Setting ItemsSource to Nothing first forces the list to rebind, because a List(Of T)
        ' raises no change notifications and may be the same instance as before.
        lst_Tools.ItemsSource = Nothing
        lst_Tools.ItemsSource = ToolList
    End Sub

    Private Sub GetData()
        Try
            Dim Client As New ServiceReference1.ApiSoapClient
            ''Go to server if there is setted IsPublic server URLK
            If String.IsNullOrEmpty(Code.ServerURL) = False Then
                Client.Endpoint.Address = New System.ServiceModel.EndpointAddress(Code.ServerURL & "Api.asmx")
            End If
            Dim ListOfTools As String = Client.GetTools(Code.UserName, Code.Password)
            ' The service returns either one of these fixed messages or the tool records; when it
            ' returns a message, ToolList is left as it was.
            If ListOfTools <> "Unknown User" And ListOfTools <> "Actually is no tool available. Try again later please." And ListOfTools <> "Empty list" And ListOfTools <> "" Then
                ' Records are separated by "%" and fields by "|", in the order ID, name, version,
                ' commercial flag, description. For example, "3|Calc|1.0|True|Simple calculator"
                ' gives a tool with ID 3; VB converts the text fields to the property types.
                Dim listTool() As String = ListOfTools.Split("%")
                Dim toolFields() As String
                Dim i As Integer
                ' A new list replaces the old one, so the instance bound to lst_Tools is not
                ' changed while the worker runs.
                ToolList = New List(Of DataClass.Tools)

                For i = 0 To listTool.Count - 1
                    toolFields = listTool(i).Split("|")
                    ' Pieces without any "|", such as the empty piece after a trailing "%", are
                    ' skipped.
                    If toolFields.Count > 1 Then
                        Dim tool As New DataClass.Tools(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        tool.ID = toolFields(0)
                        tool.ToolName = toolFields(1)
                        tool.ToolVersion = toolFields(2)
                        tool.IsCommercial = toolFields(3)
                        tool.Description = toolFields(4)
                        ToolList.Add(tool)
                    End If
                Next

                ''Try get images
                For i = 0 To ToolList.Count - 1
                    Dim ImageName As String = String.Empty
                    Try
                        ''Try Get Image Content
                        ImageName = Replace(ToolList(i).ToolName, " ", "") & "_" & Replace(ToolList(i).ToolVersion, " ", "")
                        ImageName = Replace(ImageName, ".", "_")
                        ''For this version ObmeVik 2012
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Images\" & ImageName & ".png") = False Then
                            Dim ImageContent() As Byte = Client.GetImage(ImageName)
                            System.IO.File.WriteAllBytes(My.Application.Info.DirectoryPath & "\Images\" & ImageName & ".png", ImageContent)

                        End If
                    Catch
                    End Try

                Next


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Server Connection Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Set start folders for app
    ''' </summary>
    Private Sub InstalTool_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' Creates the App, Images and Temp folders that the install and image code write into; the
        ' file writes into them would fail if the folders were missing.
        If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\App") = False Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\App")
        End If
        If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Images") = False Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Images")
        End If
        If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Temp") = False Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Temp")
        End If
    End Sub
End Class
