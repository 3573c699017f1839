Imports System.Configuration
Imports System.ServiceModel
Imports System.ServiceModel.Configuration
Imports WpfApplication1.ServiceReference1

''' <summary>
''' Each test starts the stand-in server on a free loopback port and reaches it through
''' ApiSoapClient, made as Login.xaml.vb and InstalTool.xaml.vb make it.
''' </summary>
Public Class ApiSoapClientTests
    Implements IDisposable

    ''' <summary>
    ''' The listener returned by ApiServer.Start. Closing it in Dispose makes the serving thread's
    ''' GetContext fail, so that thread's loop returns.
    ''' </summary>
    Private ReadOnly server As Net.HttpListener
    Private ReadOnly serverUrl As String

    Public Sub New()
        ' Port 0 makes the system pick a free loopback port. The probe is stopped once its port is
        ' read, so the HttpListener can bind that port.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        serverUrl = "http://127.0.0.1:" & CType(probe.LocalEndpoint, Net.IPEndPoint).Port & "/Api/3/"
        probe.Stop()
        server = ApiServer.ApiServer.Start(serverUrl)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Close()
    End Sub

    ''' <summary>
    ''' The parameterless constructor that the program uses can't read the config under Mono (it
    ''' scans every type of the WPF assembly), so the binding is built from the endpoint of
    ''' src/App.config, built into WpfApplication1.exe.config, and handed in.
    ''' </summary>
    Private Function NewClient() As ApiSoapClient
        Dim map As New ExeConfigurationFileMap With {.ExeConfigFilename = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WpfApplication1.exe.config")}
        Dim serviceModel As ServiceModelSectionGroup = ServiceModelSectionGroup.GetSectionGroup(ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None))
        ' Only the first client endpoint is read, and the assert checks that it is the ApiSoap
        ' contract.
        Dim endpoint As ChannelEndpointElement = serviceModel.Client.Endpoints(0)
        Assert.Equal("ServiceReference1.ApiSoap", endpoint.Contract)
        Dim binding As New BasicHttpBinding
        ' Copies the settings of the basicHttpBinding named by the endpoint's bindingConfiguration
        ' onto the new binding.
        serviceModel.Bindings.BasicHttpBinding.Bindings(endpoint.BindingConfiguration).ApplyConfiguration(binding)
        Dim Client As New ApiSoapClient(binding, New EndpointAddress(endpoint.Address))
        ' Replaces the configured address with the test server's, for example
        ' ".../Api/3/Api.asmx", the only POST path the server answers.
        Client.Endpoint.Address = New EndpointAddress(serverUrl & "Api.asmx")
        Return Client
    End Function

    <Fact>
    Public Sub SignInAcceptsTheKnownUserAndRefusesAWrongPassword()
        ' Passes only while users.txt has the exact line "demo|demo123". A wrong password returns
        ' "Error" rather than a fault.
        Assert.Equal("Correct", NewClient().CheckServer("demo", "demo123"))
        Assert.Equal("Error", NewClient().CheckServer("demo", "wrong"))
    End Sub

    <Fact>
    Public Sub ToolListSplitsIntoBothToolsAndEachHasItsImage()
        Dim Client As ApiSoapClient = NewClient()
        ' The records come back joined by "%", each one
        ' "ID|ToolName|ToolVersion|IsCommercial|Description". Two records are expected, so
        ' tools.txt must hold exactly two non-empty lines.
        Dim listTool() As String = Client.GetTools("demo", "demo123").Split("%")
        Assert.Equal(2, listTool.Length)
        Dim commercial As New Dictionary(Of String, Boolean)
        For Each record As String In listTool
            Dim lTool() As String = record.Split("|")
            commercial(lTool(1)) = CBool(lTool(3))
            ' Spaces are dropped and dots become underscores. For example, "Free Tool" at version
            ' "1.0" gives "FreeTool_1_0", and the server adds ".png".
            Dim ImageName As String = Replace(Replace(lTool(1), " ", "") & "_" & Replace(lTool(2), " ", ""), ".", "_")
            Dim ImageContent() As Byte = Client.GetImage(ImageName)
            Assert.Equal(New Byte() {&H89, &H50, &H4E, &H47}, ImageContent.Take(4).ToArray())
        Next
        Assert.False(commercial("Free Tool"))
        Assert.True(commercial("Commercial Tool"))
    End Sub

    <Fact>
    Public Sub UnknownUserGetsNoToolsAndNoInstallation()
        Assert.Equal("Unknown User", NewClient().GetTools("demo", "wrong"))
        ' When the user check fails, the response has no Result element, which the client reads as
        ' Nothing. A missing image likewise gives Nothing.
        Assert.Null(NewClient().GetInstalation("demo", "wrong", 1, "PC", "", "", "", "", "", "", "", ""))
        Assert.Null(NewClient().GetImage("NoSuchTool_1_0"))
    End Sub

    <Fact>
    Public Sub InstallationIsAZipHoldingInitIntAndNoLicenceIsGiven()
        Dim Client As ApiSoapClient = NewClient()
        ' The 2 is sent as P3 and must match a tool ID in tools.txt. The server zips data/tools/2,
        ' and the other arguments are only logged.
        Dim ToolContent() As Byte = Client.GetInstalation("demo", "demo123", 2, "PC", " 1", "2", "Win32NT", "Home", "10.0", "64 bit", "1920x1080", "127.0.0.1")
        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(New IO.MemoryStream(ToolContent))
            Assert.Contains("init.int", zip.EntryFileNames)
        End Using
        ' The server never gives a licence id, so every call returns Nothing.
        Assert.Null(Client.GetLicenseIdByToolVersionUser("demo", "demo123", "Commercial Tool", "2.1"))
    End Sub

    <Fact>
    Public Sub LaunchAndUninstallNoticesComplete()
        ' The server only logs these notices and sends an empty response, so the test passes if
        ' neither call throws.
        NewClient().LaunchedTool("demo", "", 1, "PC", " 1", "2", "Win32NT", "Home", "10.0", "64 bit", "1920x1080", "127.0.0.1")
        NewClient().UninstalledTool("demo", "", 1, "PC", " 1", "2", "Win32NT", "Home", "10.0", "64 bit", "1920x1080", "127.0.0.1")
    End Sub

End Class
