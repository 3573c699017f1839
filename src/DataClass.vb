Imports System.Data.SqlServerCe
Imports System.Windows

Imports System.ComponentModel
Imports System.IO


''' <summary>
''' Holds two tool record types and a data-access class for a local SQL Server Compact database kept
''' as data.sdf beside the executable. DB opens a new connection for each call, closes it before
''' returning, and works on two tables: a key/value table [Default] holding login settings and
''' machine details, and a [Tools] table with one row per tool. InicializeDatabase must run before
''' SetUsername or SetUserPassword, because those only update keys it has already inserted;
''' IsInicalized and ControlDatabaseComputer read back what it wrote. ToolGetAll turns [Tools] rows
''' into ToolsExt objects in the application's shared tool list, and both record types build an
''' image path from the tool's name and version.
''' </summary>
Public Class DataClass

    ''' <summary>
    ''' Lightweight tool record for display: IsCommercial drives CommercialColor, and ToolImage
    ''' prefers a per-version picture over the path given to the constructor.
    ''' </summary>
    Public Class Tools
        Private m_ID As Integer
        Private m_ToolName As String
        Private m_ToolVersion As String
        Private m_Description As String
        Private m_ToolImage As String
        Private m_Iscommercial As Boolean
        Private m_CommercialColor As Media.Color

        Public Property ID() As Integer
            Get
                Return m_ID
            End Get
            Set(ByVal value As Integer)
                m_ID = value
            End Set
        End Property

        Public Property ToolName() As String
            Get
                Return m_ToolName
            End Get
            Set(ByVal value As String)
                m_ToolName = value
            End Set
        End Property

        Public Property ToolVersion() As String
            Get
                Return m_ToolVersion
            End Get
            Set(ByVal value As String)
                m_ToolVersion = value
            End Set
        End Property

        ''' <summary>
        ''' Joins name and version with a single space, e.g. "Editor" and "2.0" give "Editor 2.0".
        ''' </summary>
        Public ReadOnly Property ToolFullName() As String
            Get
                Return m_ToolName + " " + m_ToolVersion
            End Get
        End Property

        Public Property Description() As String
            Get
                Return m_Description
            End Get
            Set(ByVal value As String)
                m_Description = value
            End Set
        End Property

        ''' <summary>
        ''' Recomputed on every read, so an image file dropped into the Images folder is picked up
        ''' without rebuilding the object. Spaces are removed from name and version separately, then
        ''' every "." in the joined text becomes "_". Example: name "Sound Speed" and version "1.2
        ''' beta" give "SoundSpeed_1.2beta", then "SoundSpeed_1_2beta.png" under the Images folder.
        ''' If that file is absent, the path stored by the constructor is returned.
        ''' </summary>
        Public ReadOnly Property ToolImage() As String
            Get
                Dim ImagePath As String = My.Application.Info.DirectoryPath + "\Images\" + _
                Replace(Replace(m_ToolName, " ", "") + "_" + Replace(m_ToolVersion, " ", ""), ".", "_") + ".png"
                If File.Exists(ImagePath) = True Then : Return ImagePath : Else : Return m_ToolImage : End If
            End Get
        End Property

        Public Property IsCommercial() As Boolean
            Get
                Return m_Iscommercial
            End Get
            Set(ByVal value As Boolean)
                m_Iscommercial = value
            End Set
        End Property

        Public ReadOnly Property CommercialColor() As Media.Color
            Get
                ' Commercial tools are shown in DodgerBlue and all others in Black; the color is
                ' derived from IsCommercial each time rather than stored.
                If (m_Iscommercial) = True Then : Return Media.Colors.DodgerBlue : Else : Return Media.Colors.Black : End If
            End Get

        End Property

        ''' <summary>
        ''' Only Nothing triggers the default relative image path; an empty string passed as
        ''' ToolImage is stored as it is, and ToolImage then returns it whenever no per-version file
        ''' exists.
        ''' </summary>
        Public Sub New(ByVal ID As Integer, ByVal ToolName As String, ByVal ToolVersion As String, ByVal Description As String, ByVal ToolImage As String, ByVal IsCommercial As Boolean)
            m_ID = ID
            m_Description = Description
            m_Iscommercial = IsCommercial
            m_ToolName = ToolName
            m_ToolVersion = ToolVersion

            If Not IsNothing(ToolImage) Then
                m_ToolImage = ToolImage
            Else
                m_ToolImage = "images\HydroOffice.png"
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Full row of the [Tools] table; its fields match the column list that ToolAddNew writes and
    ''' ToolGetAll reads back.
    ''' </summary>
    Public Class ToolsExt

        Private m_ToolID As Integer
        Private m_ToolName As String
        Private m_ToolVersion As String
        Private m_Description As String
        Private m_IsCommercial As Boolean
        Private m_License As String
        Private m_IsInicialized As Boolean
        Private m_InitializeExe As String
        Private m_LaunchExe As String
        Private m_UninstalExe As String
        Private m_ToolGuid As String

        Public Property ToolID() As Integer
            Get
                Return m_ToolID
            End Get
            Set(ByVal value As Integer)
                m_ToolID = value
            End Set
        End Property

        Public Property ToolName() As String
            Get
                Return m_ToolName
            End Get
            Set(ByVal value As String)
                m_ToolName = value
            End Set
        End Property

        Public Property ToolVersion() As String
            Get
                Return m_ToolVersion
            End Get
            Set(ByVal value As String)
                m_ToolVersion = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return m_Description
            End Get
            Set(ByVal value As String)
                m_Description = value
            End Set
        End Property

        Public Property IsCommercial() As Boolean
            Get
                Return m_IsCommercial
            End Get
            Set(ByVal value As Boolean)
                m_IsCommercial = value
            End Set
        End Property

        Public Property License() As String
            Get
                Return m_License
            End Get
            Set(ByVal value As String)
                m_License = value
            End Set
        End Property

        Public Property IsInicialized() As Boolean
            Get
                Return m_IsInicialized
            End Get
            Set(ByVal value As Boolean)
                m_IsInicialized = value
            End Set
        End Property

        Public Property InitializeExe() As String
            Get
                Return m_InitializeExe
            End Get
            Set(ByVal value As String)
                m_InitializeExe = value
            End Set
        End Property

        Public Property LaunchExe() As String
            Get
                Return m_LaunchExe
            End Get
            Set(ByVal value As String)
                m_LaunchExe = value
            End Set
        End Property

        Public Property UninstalExe() As String
            Get
                Return m_UninstalExe
            End Get
            Set(ByVal value As String)
                m_UninstalExe = value
            End Set
        End Property

        Public Property ToolGuid() As String
            Get
                Return m_ToolGuid
            End Get
            Set(ByVal value As String)
                m_ToolGuid = value
            End Set
        End Property

        Public Sub New(ByVal ToolID As Integer, ByVal ToolName As String, ByVal ToolVersion As String, ByVal Description As String, ByVal IsCommercial As Boolean,
                       ByVal License As String, ByVal IsInicialized As Boolean, ByVal InitializeExe As String, ByVal LaunchExe As String, ByVal UninstalExe As String, ByVal ToolGuid As String)
            m_ToolID = ToolID
            m_ToolName = ToolName
            m_ToolVersion = ToolVersion
            m_Description = Description
            m_IsCommercial = IsCommercial
            m_License = License
            m_IsInicialized = IsInicialized
            m_InitializeExe = InitializeExe
            m_LaunchExe = LaunchExe
            m_UninstalExe = UninstalExe
            m_ToolGuid = ToolGuid
        End Sub

        Public ReadOnly Property ToolFullName() As String
            Get
                Return m_ToolName + " " + m_ToolVersion
            End Get
        End Property

        ''' <summary>
        ''' Builds the same file name as Tools.ToolImage, e.g. "Sound Speed" and "1.2 beta" give
        ''' Images\SoundSpeed_1_2beta.png. When no such file exists, it falls back to tool.png in
        ''' the application folder instead of a stored path.
        ''' </summary>
        Public ReadOnly Property ToolImage() As String
            Get
                If File.Exists(My.Application.Info.DirectoryPath + "\Images\" + _
                Replace(Replace(m_ToolName, " ", "") + "_" + Replace(m_ToolVersion, " ", ""), ".", "_") + ".png") = True Then
                    Return My.Application.Info.DirectoryPath + "\Images\" + _
                    Replace(Replace(m_ToolName, " ", "") + "_" + Replace(m_ToolVersion, " ", ""), ".", "_") + ".png"
                Else
                    Return My.Application.Info.DirectoryPath + "\tool.png"
                End If
            End Get

        End Property

    End Class

    Public Class DB
        ''' <summary>
        ''' Field initializers run in declaration order, so this must stay above connection, which
        ''' reads it while the string is being built.
        ''' </summary>
        Private DatabaseFile = My.Application.Info.DirectoryPath + "\data.sdf"
        ''' <summary>
        ''' Shared by every DB method; each method creates and opens its own SqlCeConnection from
        ''' this string instead of holding one open.
        ''' </summary>
        Dim connection As String = "Data Source=" & DatabaseFile & ";Password=<database-password>;Persist Security Info=True"


        ''' <summary>
        ''' Returns True when [Default] has at least one row. Any row counts, so a partly finished
        ''' InicializeDatabase still reports True. On an exception it shows the message and reaches
        ''' the end of the function, which returns the Boolean default, False.
        ''' </summary>
        Public Function IsInicalized() As Boolean
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()

                Dim command As SqlCeCommand = New SqlCeCommand("Select Count([Key]) From [Default]", ZIconnection)
                Dim r As SqlCeDataReader = command.ExecuteReader()


                Dim count As Integer
                r.Read()
                ' The count is read as text and converted to Integer by the assignment.
                count = r.Item(0).ToString
                ZIconnection.Close()

                If (count > 0) = True Then : Return True : Else : Return False : End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try

        End Function
        ''' <summary>
        ''' Seeds [Default] with eleven keys: the user name, the password, and nine machine and OS
        ''' details gathered by the Get helpers. Nothing here checks for existing keys, so it
        ''' belongs after a False from IsInicalized or after DeleteDatabase.
        ''' </summary>
        Public Sub InicializeDatabase()
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()

                ' UserName and Password start as a single space, not an empty string. GetUserName
                ' and GetUserPassword therefore return " " until the Set methods store a value.
                Dim command As SqlCeCommand = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('UserName',' ')", ZIconnection)
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('Password',' ')", ZIconnection)
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('ComputerName',@Value)", ZIconnection)
                ' Only this value passes through ToString. The rest use the If(..., "") fallback,
                ' which turns a Nothing result into an empty string.
                command.Parameters.AddWithValue("@Value", GetComputerName.ToString)
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('CpuID',@Value)", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(GetCpuID(), ""))
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('HardDriveID',@Value)", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(GetHardDriveID(), ""))
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('OsName',@Value)", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(GetOsName(), ""))
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('OsEdition',@Value)", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(GetOsEdition(), ""))
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('OsVersion',@Value)", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(GetOsVersion(), ""))
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('OsBits',@Value)", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(GetOsBits(), ""))
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('Screen',@Value)", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(GetScreen(), ""))
                command.ExecuteNonQuery()

                command = New SqlCeCommand("INSERT INTO [Default] ([Key],[Value]) VALUES ('IpAdress',@Value)", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(GetIPAdress(), ""))
                command.ExecuteNonQuery()

                ' The inserts share one connection with no transaction. Rows inserted before a
                ' failing step stay in the table, and IsInicalized will then report True.
                ZIconnection.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Checks whether the stored computer name, CPU ID and hard drive ID all match the current
        ''' machine. The three stored values are read first and the connection is closed before the
        ''' live values are gathered. If a key row is missing, Read finds nothing and Item throws.
        ''' The exception is caught and the function returns the default, False.
        ''' </summary>
        Public Function ControlDatabaseComputer() As Boolean
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()


                Dim command As SqlCeCommand = New SqlCeCommand("SELECT [Value] FROM [Default] WHERE ([Key] = 'CpuID')", ZIconnection)
                Dim r As SqlCeDataReader = command.ExecuteReader()
                r.Read()

                Dim dbCpuID As String = r.Item(0).ToString
                command = New SqlCeCommand("SELECT [Value] FROM [Default] WHERE ([Key] = 'HardDriveID')", ZIconnection)
                r = command.ExecuteReader()
                r.Read()

                Dim dbHardDriveID As String = r.Item(0).ToString
                command = New SqlCeCommand("SELECT [Value] FROM [Default] WHERE ([Key] = 'ComputerName')", ZIconnection)
                r = command.ExecuteReader()

                r.Read()
                Dim dbName As String = r.Item(0).ToString
                ZIconnection.Close()

                Dim CpuID As String = GetCpuID()
                Dim HardDriveID As String = GetHardDriveID()
                Dim Name As String = GetComputerName()

                ' At least one stored value must be non-empty, or the result is False; after that,
                ' all three must equal the live values. Example: stored "PC1"/"C1"/"D1" against
                ' live "PC1"/"C1"/"D2" gives False because the drive differs.
                If String.IsNullOrEmpty(dbName) = False Or String.IsNullOrEmpty(dbCpuID) = False Or String.IsNullOrEmpty(dbHardDriveID) = False Then
                    If (Name = dbName And HardDriveID = dbHardDriveID And CpuID = dbCpuID) = True Then : Return True : Else : Return False : End If
                Else
                    Return False
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End Function

        ''' <summary>
        ''' Empties both tables. After it succeeds, IsInicalized returns False and ToolGetAll fills
        ''' an empty list.
        ''' </summary>
        Public Sub DeleteDatabase()
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()

                Dim command As SqlCeCommand = New SqlCeCommand("Delete From [Default]", ZIconnection)
                command.ExecuteNonQuery()
                command = New SqlCeCommand("Delete From [Tools]", ZIconnection)
                command.ExecuteNonQuery()
                ZIconnection.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End Sub

        ''' <summary>
        ''' A NULL or empty stored value comes back as "" (a NULL turns into "" through ToString). A
        ''' missing UserName row makes Item throw; the error is shown and the function returns
        ''' Nothing, the String default.
        ''' </summary>
        Public Function GetUserName() As String
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()


                Dim command As SqlCeCommand = New SqlCeCommand("SELECT [Value] FROM [Default] WHERE ([Key] = 'UserName')", ZIconnection)
                Dim r As SqlCeDataReader = command.ExecuteReader()

                r.Read()
                Dim dbUsername As String = r.Item(0).ToString
                ZIconnection.Close()

                If String.IsNullOrEmpty(dbUsername) = False Then
                    Return dbUsername
                Else
                    Return ""
                End If


            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End Function

        ''' <summary>
        ''' UPDATE changes only an existing UserName row, so before InicializeDatabase this silently
        ''' affects nothing. A Nothing argument is stored as "".
        ''' </summary>
        Public Sub SetUsername(ByVal UserName As String)
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()

                Dim command As SqlCeCommand = New SqlCeCommand("UPDATE [Default] SET [Value] = @Value WHERE ([Key]='UserName')", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(UserName, ""))
                command.ExecuteNonQuery()

                ZIconnection.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End Sub


        ''' <summary>
        ''' Same reading rules as GetUserName, applied to the Password key; the local variable holds
        ''' the password despite its name.
        ''' </summary>
        Public Function GetUserPassword() As String
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()


                Dim command As SqlCeCommand = New SqlCeCommand("SELECT [Value] FROM [Default] WHERE ([Key] = 'Password')", ZIconnection)
                Dim r As SqlCeDataReader = command.ExecuteReader()

                r.Read()
                Dim dbUsername As String = r.Item(0).ToString
                ZIconnection.Close()

                If String.IsNullOrEmpty(dbUsername) = False Then
                    Return dbUsername
                Else
                    Return ""
                End If


            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End Function

        ''' <summary>
        ''' Stores the value as passed, with Nothing stored as "". As with SetUsername, it only
        ''' updates an existing Password row.
        ''' </summary>
        Public Sub SetUserPassword(ByVal Psw As String)
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()

                Dim command As SqlCeCommand = New SqlCeCommand("UPDATE [Default] SET [Value] = @Value WHERE ([Key]='Password')", ZIconnection)
                command.Parameters.AddWithValue("@Value", If(Psw, ""))
                command.ExecuteNonQuery()

                ZIconnection.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Unlike the other DB methods this has no Catch, so database errors go to the caller. The
        ''' connection is opened before the Try, so a failure to open also propagates; Finally
        ''' closes the connection only once it has opened. ToolID arrives as a String and is sent as
        ''' text.
        ''' </summary>
        Public Sub ToolAddNew(ByVal ToolID As String, ByVal ToolName As String, ByVal ToolVersion As String, ByVal Description As String, ByVal IsCommercial As Boolean,
                       ByVal License As String, ByVal IsInicialized As Boolean, ByVal InicializeExe As String, ByVal LaunchExe As String, ByVal UninstalExe As String, ByVal ToolGuid As String)

            Dim zIconnection As New SqlCeConnection(connection)
            zIconnection.Open()
            Try
                Dim command As SqlCeCommand = New SqlCeCommand("INSERT INTO [Tools] ([ToolID],[ToolName],[ToolVersion],[Description],[IsCommercial],[License],[IsInicialized],[InitializeExe],[LaunchExe],[UninstalExe],[ToolGuid]) VALUES (@ToolID,@ToolName,@ToolVersion,@Description,@IsCommercial,@License,@IsInicialized,@InitializeExe,@LaunchExe,@UninstalExe,@ToolGuid)", zIconnection)
                command.Parameters.AddWithValue("@ToolID", If(ToolID, ""))
                command.Parameters.AddWithValue("@ToolName", If(ToolName, ""))
                command.Parameters.AddWithValue("@ToolVersion", If(ToolVersion, ""))
                command.Parameters.AddWithValue("@Description", If(Description, ""))
                ' CStr turns the Booleans into "True" or "False" text; ToolIsInicialized writes
                ' the same "True" literal.
                command.Parameters.AddWithValue("@IsCommercial", CStr(IsCommercial))
                command.Parameters.AddWithValue("@License", If(License, ""))
                command.Parameters.AddWithValue("@IsInicialized", CStr(IsInicialized))
                command.Parameters.AddWithValue("@InitializeExe", If(InicializeExe, ""))
                command.Parameters.AddWithValue("@LaunchExe", If(LaunchExe, ""))
                command.Parameters.AddWithValue("@UninstalExe", If(UninstalExe, ""))
                command.Parameters.AddWithValue("@ToolGuid", If(ToolGuid, ""))
                command.ExecuteNonQuery()
            Finally
                zIconnection.Close()
            End Try

        End Sub

        ''' <summary>
        ''' The integer ID is sent as text. An ID with no matching row deletes nothing and raises no
        ''' error.
        ''' </summary>
        Public Sub ToolDelete(ByVal ToolID As Integer)
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()

                Dim command As SqlCeCommand = New SqlCeCommand("DELETE FROM [Tools] WHERE ([ToolID] = @ToolID)", ZIconnection)
                command.Parameters.AddWithValue("@ToolID", CStr(ToolID))
                command.ExecuteNonQuery()
                ZIconnection.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Reloads the application's shared tool list from every [Tools] row. Rows are collected
        ''' into a local list first and copied across only after the reader finishes.
        ''' </summary>
        Public Sub ToolGetAll()
            Dim ZIconnection As New SqlCeConnection(connection)
            Try
                ' The shared list is cleared before anything else. If opening or reading fails,
                ' the error is shown and the list is left empty, never partly filled.
                My.Application.HydroOfficeToolList.Clear()
                ZIconnection.Open()


                Dim command As SqlCeCommand = New SqlCeCommand("SELECT * FROM [Tools]", ZIconnection)
                Dim r As SqlCeDataReader = command.ExecuteReader

                Dim list As List(Of DataClass.ToolsExt) = New List(Of DataClass.ToolsExt)

                Do While r.Read
                    ' All arguments start as Nothing, so the Booleans begin as False and the
                    ' strings as Nothing. Each is then replaced by the matching column value
                    ' below.
                    Dim tool As ToolsExt = New ToolsExt(0, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    If Not IsNothing(r("ToolID")) Then : tool.ToolID = r("ToolID") : End If
                    If Not IsNothing(r("ToolName")) Then : tool.ToolName = r("ToolName") : End If
                    If Not IsNothing(r("ToolVersion")) Then : tool.ToolVersion = r("ToolVersion") : End If
                    If Not IsNothing(r("Description")) Then : tool.Description = r("Description") : End If
                    If Not IsNothing(r("IsCommercial")) Then : tool.IsCommercial = r("IsCommercial") : End If
                    If Not IsNothing(r("License")) Then : tool.License = r("License") : End If
                    If Not IsNothing(r("IsInicialized")) Then : tool.IsInicialized = r("IsInicialized") : End If
                    If Not IsNothing(r("InitializeExe")) Then : tool.InitializeExe = r("InitializeExe") : End If
                    If Not IsNothing(r("LaunchExe")) Then : tool.LaunchExe = r("LaunchExe") : End If
                    If Not IsNothing(r("UninstalExe")) Then : tool.UninstalExe = r("UninstalExe") : End If
                    If Not IsNothing(r("ToolGuid")) Then : tool.ToolGuid = r("ToolGuid") : End If

                    list.Add(tool)
                Loop

                ' The copy happens only here, after every row has been read, so a reader failure
                ' earlier never reaches the shared list.
                For i As Integer = 0 To list.Count - 1
                    My.Application.HydroOfficeToolList.Add(list.Item(i))
                Next

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            Finally
                ZIconnection.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Returns True only when a row with this exact name and version has a non-empty ToolGuid.
        ''' A null argument is matched as "".
        ''' </summary>
        Public Function ToolExist(ByVal ToolName As String, ByVal ToolVerison As String) As Boolean
            Dim ZIconnection As New SqlCeConnection(connection)
            Try
                ZIconnection.Open()

                Dim command As SqlCeCommand = New SqlCeCommand("SELECT [ToolGuid] FROM [Tools] WHERE ([ToolName] = @ToolName AND [ToolVersion] = @ToolVersion)", ZIconnection)
                command.Parameters.AddWithValue("@ToolName", If(ToolName, ""))
                command.Parameters.AddWithValue("@ToolVersion", If(ToolVerison, ""))
                Dim r As SqlCeDataReader = command.ExecuteReader
                If r.Read = True Then
                    ' Only the first matching row is examined. A match whose ToolGuid is NULL or
                    ' empty counts as absent.
                    If String.IsNullOrEmpty(r.Item(0).ToString()) = False Then : Return True : Else : Return False : End If
                Else
                    Return False
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            Finally
                ' Runs even after the Return statements inside Try, so the connection is closed on
                ' every path. After a caught error the function returns False.
                ZIconnection.Close()
            End Try
        End Function

        ''' <summary>
        ''' Marks the tool with this GUID as initialized, using the same "True" text that ToolAddNew
        ''' stores through CStr. An unknown GUID updates zero rows and raises no error.
        ''' </summary>
        Public Sub ToolIsInicialized(ByVal ToolGuid As String)
            Try
                Dim ZIconnection As New SqlCeConnection(connection)
                ZIconnection.Open()

                Dim command As SqlCeCommand = New SqlCeCommand("UPDATE [Tools] SET [IsInicialized] = 'True' WHERE ([ToolGuid]=@ToolGuid)", ZIconnection)
                command.Parameters.AddWithValue("@ToolGuid", If(ToolGuid, ""))
                command.ExecuteNonQuery()

                ZIconnection.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End Sub

    End Class

End Class
