' Module-wide shared state and helpers: connection settings and credentials in public fields,
' probes that describe the machine (processor and volume IDs, IP address, OS platform, edition,
' version, bitness, screen size), a connectivity check and an MD5 digest formatter. The hardware
' and network probes catch every exception and then return Nothing, so callers must allow for a
' null result. Within this module, only ShowIntalTools writes the credential fields, and it does
' so before opening its dialog.
Imports System.Management, System.Net, System.Security.Cryptography, System.Text

Module Code

    Public UserName As String = ""
    Public Password As String = ""
    ''' <summary>
    ''' Default endpoint; Application_Startup replaces it with the trimmed contents of
    ''' ServerConnect.scn when that file is not empty.
    ''' </summary>
    Public ServerURL As String = "https://obmevik.example/Api/3/"
    Public DataPswd As String = "YOUR_DATA_PASSWORD"
    Public Function GetCpuID() As String
        Try
            Dim cpuInfo As String = ""
            Dim mo As ManagementObject
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * From Win32_Processor")
            Dim moc As ManagementObjectCollection = searcher.Get()
            For Each mo In moc
                ' Each ID is preceded by a space, so two processors with IDs A and B give ' A B'.
                cpuInfo = cpuInfo & " " & mo("ProcessorID")
            Next
            searcher.Dispose()
            searcher = Nothing
            ' Disposes only the last enumerated object; if the query returned no processors, mo is
            ' Nothing here, the call throws and the function returns Nothing.
            mo.Dispose()
            mo = Nothing
            Return cpuInfo
        Catch ex As Exception

        End Try
    End Function
    Public Function GetHardDriveID() As String
        Try
            Dim drvData, drvLetter As String

            drvData = My.Application.Info.DirectoryPath.ToString()
            ' The drive letter is the first character of the program path; for a UNC path this is
            ' a backslash, the WMI lookup fails and Nothing is returned.
            drvLetter = drvData.Substring(0, 1)
            Dim oMdisk As New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", drvLetter))
            oMdisk.Get()
            Dim VolNumber As String = oMdisk("VolumeSerialNumber").ToString()


            Return VolNumber
        Catch ex As Exception
        End Try
    End Function
    Public Function GetIPAdress() As String
        Try
            Dim hostName As String = Dns.GetHostName()
            ' Takes the first resolved address, which may be IPv4 or IPv6 depending on the order
            ' returned.
            Dim myAdd As String = Dns.GetHostByName(hostName).AddressList(0).ToString()
            Return myAdd
        Catch ex As Exception

        End Try
    End Function

    Public Function GetComputerName() As String
        Return My.Computer.Name
    End Function

    Public Function GetOsName() As String
        ' Yields the PlatformID enum name, such as Win32NT, rather than a product name.
        Return Environment.OSVersion.Platform.ToString()
    End Function

    ''' <summary>
    ''' The first Contains match wins, so each longer name stands before the shorter one it contains
    ''' (HOME BASIC before HOME, WEB SERVER before SERVER).
    ''' </summary>
    Public Function GetOsEdition() As String
        Dim osName As String
        ' The full name is read and upper-cased again for each test; PROFESSIONAL is tested first,
        ' so it wins over any other keyword in the same name.
        If My.Computer.Info.OSFullName.ToUpper.Contains("PROFESSIONAL") Then
            osName = "Proffessional"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("HOME BASIC N") Then
            osName = "HomeBasic_N"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("HOME BASIC") Then
            osName = "HomeBasic"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("HOME PREMIUM") Then
            osName = "HomePremium"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("HOME SERVER") Then
            osName = "HomeServer"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("HOME EDITION") Then
            osName = "Home"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("HOME") Then
            osName = "Home"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("UNKNOWN") Then
            osName = "Unknown"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("WORKSTATION") Then
            osName = "Workstation"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("ADVANCED SERVER") Then
            osName = "AdvancedServer"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("STANDARD SERVER") Then
            osName = "StandardServer"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("ENTERPRICE SERVER CORE") Then
            osName = "EnterpriseServerCore"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("ENTERPRICE SERVER IA64") Then
            osName = "EnterpriseServerIA64"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("WEB SERVER") Then
            osName = "WebServer"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("CLUSTER SERVER") Then
            osName = "ClusterServer"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("SERVER") Then
            osName = "Server"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("ULTIMATE") Then
            osName = "Ultimate"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("ENTERPRISE") Then
            osName = "Enterprise"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("BUSINESS N") Then
            osName = "Business_N"
        ElseIf My.Computer.Info.OSFullName.ToUpper.Contains("BUSINESS") Then
            osName = "Business"
        Else
            osName = "Unknown"
        End If

        Return osName
    End Function

    Public Function GetOsVersion() As String
        Return (Environment.OSVersion.Version.ToString())
    End Function

    Public Function GetOsBits() As String
        If (Environment.Is64BitOperatingSystem) Then
            Return ("64 bit")
        Else
            Return ("32 bit")
        End If
    End Function

    Public Function GetScreen() As String
        Dim width As String = System.Windows.SystemParameters.PrimaryScreenWidth
        Dim height As String = System.Windows.SystemParameters.PrimaryScreenHeight
        ' Both Double values became strings on assignment, so + concatenates them: 1920 by 1080
        ' gives 1920x1080.
        Return (width + "x" + height)
    End Function

    Public Sub ShowIntalTools(ByVal UserNameString As String, ByVal PasswordString As String)
        Dim instalTools As New InstalTool()
        UserName = UserNameString
        Password = PasswordString
        ' ShowDialog blocks until the dialog closes, and the credentials stay in the module fields
        ' afterwards.
        instalTools.ShowDialog()
    End Sub

    Public Function IsOnline() As Boolean
        Try
            ' Only name resolution is tested, not an HTTP connection; any lookup failure is
            ' reported as offline.
            Dns.GetHostEntry("www.google.com")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetMD5HashData(ByVal data As String) As String
        Dim md5Object As MD5 = MD5.Create()
        ' Encoding.Default follows the system code page, so the same text can yield different
        ' bytes, and therefore a different hash, on machines with other code pages.
        Dim dataToHash As Byte() = Encoding.Default.GetBytes(data)
        Dim bytesHashData As Byte() = md5Object.ComputeHash(dataToHash)

        Dim generatedHash As New StringBuilder

        For i As Integer = 0 To bytesHashData.Length - 1
            ' Each byte is appended in decimal without padding or separators, so the 16-byte
            ' digest becomes 16 to 48 digits; for example, bytes 5 and 200 give 5200.
            generatedHash.Append(bytesHashData(i).ToString)
        Next

        Return generatedHash.ToString
    End Function

End Module
