''' <summary>
''' Holds application-wide shared state and the storage around it. The file ID and customer ID live
''' as ASCII text files in the application folder, and are re-read or rewritten on every property
''' access. Configuration is loaded from and saved to a fixed XML path by LoadConfig and SaveConfig,
''' so Config holds only defaults until LoadConfig has run. Paths builds file and folder locations
''' from the executable's folder, creating folders as a side effect of reading them. ObjectToDate
''' turns a Date, or a day-first date string, into a Date.
''' </summary>
Public Class Globals
    ''' <summary>
    ''' Replaced as a whole by LoadConfig; until then it carries the field defaults declared in
    ''' Configuration.
    ''' </summary>
    Public Shared Config As New Configuration
    Public Shared CurrentUser As New UserAccount

    'App Info
    Public Shared NewMessageCount As Integer = 0
    Public Shared Online As String = "ElroLor"
    Public Shared Version As String = "8.11"
    Public Shared Property CurrentFileID() As String
        Get
            ' If the file cannot be read, a fresh GUID is returned but not saved, so two failed
            ' reads give two different IDs.
            Try
                Dim SerializationHelper As New SerialBase(Of Object)
                Dim Data() As Byte
                Data = SerializationHelper.ReadAllBytes(Paths.FileID)
                Return System.Text.Encoding.ASCII.GetString(Data, 0, Data.Length)
            Catch Ex As Exception
                Return Guid.NewGuid.ToString

            End Try

        End Get
        Set(ByVal value As String)
            ' Write errors are swallowed, so a failed write leaves the previous file content in
            ' place.
            Try
                Dim Data() As Byte
                Data = System.Text.Encoding.ASCII.GetBytes(value)

                Dim SerializationHelper As New SerialBase(Of Object)
                SerializationHelper.WriteAllBytes(Paths.FileID, Data)
            Catch Ex As Exception

            End Try
        End Set
    End Property

    Public Shared Sub NextFileID()
        ' Goes through the property setter, so the new GUID is written to Paths.FileID.
        CurrentFileID = Guid.NewGuid.ToString
    End Sub

    Private Shared _CustomerID As String = "Demo Customer"
    Public Shared Property CustomerID() As String
        Get
            ' Reads Paths.Config (Config.txt), not the XML configuration file, and yields an empty
            ' string when that file cannot be read.
            Try
                Dim SerializationHelper As New SerialBase(Of Object)
                Dim Data() As Byte
                Data = SerializationHelper.ReadAllBytes(Paths.Config)
                Return System.Text.Encoding.ASCII.GetString(Data, 0, Data.Length)
            Catch Ex As Exception
                Return String.Empty
            End Try

        End Get
        Set(ByVal value As String)
            Try
                Dim Data() As Byte
                Data = System.Text.Encoding.ASCII.GetBytes(value)

                Dim SerializationHelper As New SerialBase(Of Object)
                SerializationHelper.WriteAllBytes(Paths.Config, Data)
            Catch Ex As Exception

            End Try
        End Set
    End Property

    Public Shared Sub LoadConfig()
        Try
            IO.Directory.CreateDirectory("\Program Files\pod6\")
            Dim P As String = "\Program Files\pod6\config2.xml"

            ' Every failure path ends with a default Configuration, so LoadConfig never throws to
            ' its caller.
            Try
                If IO.File.Exists(P) Then
                    ' Load is called on the current instance, but only its return value is kept; a
                    ' Nothing result falls back to defaults.
                    Config = Config.Load(P)
                    If IsNothing(Config) Then
                        Config = New Configuration()
                    End If
                Else
                    Config = New Configuration
                End If

            Catch ex As Exception
                Config = New Configuration
            End Try

        Catch ex As Exception

        End Try

        If IsNothing(Config) Then Config = New Configuration

    End Sub
    Public Shared Sub SaveConfig()
        ' Directory creation sits outside the Try, so a failure there reaches the caller, while
        ' errors from Save are discarded.
        IO.Directory.CreateDirectory("\Program Files\pod6\")
        Dim P As String = "\Program Files\pod6\config2.xml"
        Try
            Config.Save(P)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only Date and String inputs are handled; any other type falls off the end and returns the
    ''' default Date value.
    ''' </summary>
    Public Shared Function ObjectToDate(ByVal T As Object) As Date
        'Convert long date format into Date() format.
        Dim Dday, DMon, DYear, DHour, DMin, DSec As Integer

        Select Case T.GetType.FullName
            Case GetType(Date).FullName
                Return CDate(T)

            Case GetType(System.String).FullName
                Dim P As String

                ' For "DD/MM/YYYY hh:mm:ss", the third "/" part is "YYYY hh:mm:ss", and its text
                ' before the space is the year; parts one and two give day and month.
                P = T.ToString.Split("/"c)(2).Split(" "c)(0)
                DYear = Integer.Parse(P)

                P = T.ToString.Split("/"c)(1)
                DMon = Integer.Parse(P)

                P = T.ToString.Split("/"c)(0)
                Dday = Integer.Parse(P)

                ' A string without a space after the date has no index 1 here and throws.
                P = T.ToString.Split(" "c)(1)
                DHour = Integer.Parse(P.Split(":"c)(0))
                ' The date part has no colons, so splitting the whole string on ":" puts minutes
                ' at index 1 and seconds at index 2.
                DMin = Integer.Parse(T.ToString.Split(":"c)(1))
                DSec = Integer.Parse(T.ToString.Split(":"c)(2))

                Return New Date(DYear, DMon, Dday, DHour, DMin, DSec)
        End Select

    End Function
End Class

''' <summary>
''' Serialized as a whole through SerialBase by Globals.LoadConfig and SaveConfig.
''' </summary>
<Serializable()> Public Class Configuration : Inherits SerialBase(Of Configuration)

    Public tblSystem As New Core.Elements.SystemClass

    'System Options
    Public AllowIncomingDelivies As Boolean = True
    Public UseXScanner As Boolean = False
    Public ServiceURL As String = "https://webservice.example/service.asmx"
    Public EnableAutoSync As Boolean = True
    Public NextSystemVersion As String = ""
    Public ExitPassword As String = "<exit-password>"
    Public UseWindowsCam As Boolean = False
    Public proxy As String = ""
    ''' <summary>
    ''' Used only together with a non-empty proxy host in InitNetwork.
    ''' </summary>
    Public proxyPort As Integer = 8083
    ''' <summary>
    ''' When True, InitNetwork applies the proxy only while the device reports it is docked.
    ''' </summary>
    Public ProxyDock As Boolean = True

    'Ui maginment values
    Public LastSync As Long

    'Users
    Public Users() As service.User
    Public Locations() As service.Location
    Public BarcodeLocations As New List(Of BarcodeLoc)
    Public ReasonList As New List(Of Reason)

    <Serializable()> Public Structure BarcodeLoc
        Public MasterDeliveryPoint As Boolean
        Public Barcode As String
        Public Status As String
        Public CurrentLocation As String
        Public RecipientLocationID As String
        Public PackageType As String
        Public UserID As String
        Public UserBarcode As String
        Public OfficeID As Integer
    End Structure

    <Serializable()> Public Structure Reason
        Public ReasonID As String
        ''' <summary>
        ''' Dim inside a Structure declares a public field, so this is stored just like ReasonID.
        ''' </summary>
        Dim Reason As String
    End Structure

End Class

''' <summary>
''' Most folder getters call CreateDirectory on every read, so asking for a path also makes sure it
''' exists.
''' </summary>
Public Class Paths
    Public Shared ReadOnly Property UpdateZifExe() As String
        Get
            ' Goes through UpdateZifDir, so the update folder exists before the file path is
            ' returned.
            Return UpdateZifDir & "POD6.exe"
        End Get
    End Property
    Public Shared ReadOnly Property UpdateZifDir() As String
        Get
            Dim Path As String = "\Program Files\podupdates\"
            IO.Directory.CreateDirectory(Path)
            Return Path
        End Get
    End Property
    Public Shared ReadOnly Property UpdateZifPath() As String
        Get
            Dim Path As String = Paths.UpdateZifDir
            IO.Directory.CreateDirectory(Path)
            Return Path & "update.zif"
        End Get
    End Property

    Public Shared ReadOnly Property RingTones() As String
        Get
            Dim Path As String = ApplicationPath & "RingTones\"
            IO.Directory.CreateDirectory(Path)
            Return Path
        End Get
    End Property

    ''' <summary>
    ''' Every other application-relative path in this class is built on this value, which ends in a
    ''' separator.
    ''' </summary>
    Public Shared ReadOnly Property ApplicationPath() As String
        Get
            Return ExecutablePath
        End Get
    End Property
    Public Shared ReadOnly Property ExecutablePath() As String
        Get
            ' CodeBase is a URI, so the first "file:\" left on the directory name is stripped
            ' to get a device path ending in a separator. Under Mono it comes as "file:/dir".
            Dim Path As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName.CodeBase) & "\"
            Path = Replace(Path, "file:\", "", 1, 1)
            Path = Replace(Path, "file:/", "/", 1, 1)
            Return Path
        End Get
    End Property

    Public Shared ReadOnly Property Config() As String
        Get
            ' Holds the customer ID text read and written by Globals.CustomerID.
            Return ApplicationPath & "Config.txt"
        End Get
    End Property

    Public Shared ReadOnly Property FileID() As String
        Get
            Return ApplicationPath & "FileID.txt"
        End Get
    End Property


    Public Enum FileTypes
        Transaction = 1
        Attachment = 2
        Database = 3
    End Enum

    Public Shared ReadOnly Property DamagePhotos As String
        Get
            Dim Path As String = ApplicationPath & "DamagePhotos\"
            IO.Directory.CreateDirectory(Path)
            Return Path
        End Get
    End Property

    Public Shared ReadOnly Property Resources() As String
        Get
            Dim Path As String = ApplicationPath & "Resources\"
            IO.Directory.CreateDirectory(Path)
            Return Path
        End Get
    End Property
    Public Shared ReadOnly Property IncomingDS() As String
        Get
            Return ApplicationPath & "IncomingDS.xml"
        End Get
    End Property
    Public Shared ReadOnly Property Attachments() As String
        Get
            Dim Path As String = ApplicationPath & "Attachments\"
            IO.Directory.CreateDirectory(Path)
            Return Path
        End Get
    End Property
    Public Shared ReadOnly Property Transactions() As String
        Get
            Dim Path As String = ApplicationPath & "Transactions\"
            IO.Directory.CreateDirectory(Path)
            Return Path
        End Get
    End Property
    Public Shared ReadOnly Property DatabasePath() As String
        Get
            Dim Path As String = ApplicationPath
            IO.Directory.CreateDirectory(Path)
            ' Creates the application folder, then returns the database file inside it.
            Return Path & "elrolor.sql"
        End Get
    End Property
End Class

<Serializable()> Public Class UserAccount
    'Contains all information and credentials for the user. This is used globaly.
    Public UserID As Integer
    Public Username As String, Password As String
    Public PersonName As String
    Public Offices As New List(Of Integer)  ' Holds the all locations that user belongs to.
End Class
