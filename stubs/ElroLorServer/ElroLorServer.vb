' Stand-in for the ElroLor back end the handheld syncs with: the SOAP 1.1 service at service.asmx
' and the database download at default.aspx. The real one cannot be had, so this small server
' does the same work on this machine, for the calls the program makes. Each customer (a device's
' Config.txt) has a folder under the data folder: seed.sql builds the database the device
' downloads, system.xml is its profile, and what the device uploads is kept there. An archive
' placed in the data folder as update-<version>.zif is offered to every device as its update.
'
' Usage: ElroLorServer <address> <port> <data folder>
Imports System.Data.SQLite
Imports System.IO
Imports System.Net
Imports System.Security
Imports System.Text
Imports System.Xml

Module ElroLorServer

    Private Const ServiceNamespace As String = "http://elrolor.example/ElroLor/"
    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const UpdateChunk As Integer = 65536
    Private DataFolder As String

    Sub Main(ByVal Args As String())
        DataFolder = Path.GetFullPath(Args(2))
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://" & Args(0) & ":" & Args(1) & "/")
        Listener.Start()
        Console.WriteLine("ElroLor stand-in on http://" & Args(0) & ":" & Args(1) & "/, data in " & DataFolder)
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Try
                If Context.Request.HttpMethod = "GET" Then
                    SendDatabase(Context)
                Else
                    Answer(Context)
                End If
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                Reply(Context.Response, 500, "text/xml; charset=utf-8", _
                      "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>")
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' GET default.aspx?Cmd=GetDatabase&amp;CustomerID=...: the customer's SQLite database, built
    ''' afresh from its seed.sql.
    ''' </summary>
    Private Sub SendDatabase(ByVal Context As HttpListenerContext)
        Dim Request As HttpListenerRequest = Context.Request
        If Not Request.Url.AbsolutePath.ToLower().EndsWith("/default.aspx") OrElse Request.QueryString("Cmd") <> "GetDatabase" Then
            Throw New InvalidOperationException("Not found: " & Request.RawUrl)
        End If
        Dim Folder As String = CustomerFolder(Request.QueryString("CustomerID"))
        Dim Database As String = Path.Combine(Folder, "elrolor.sql")
        If File.Exists(Database) Then File.Delete(Database)
        Using Connection As New SQLiteConnection("Data Source=" & Database)
            Connection.Open()
            Using Seed As New SQLiteCommand(File.ReadAllText(Path.Combine(Folder, "seed.sql")), Connection)
                Seed.ExecuteNonQuery()
            End Using
        End Using
        Dim Bytes As Byte() = File.ReadAllBytes(Database)
        Context.Response.ContentType = "application/octet-stream"
        Context.Response.ContentLength64 = Bytes.Length
        Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
        Context.Response.Close()
    End Sub

    ''' <summary>
    ''' A SOAP call: the operation is the first element of the body and its arguments are that
    ''' element's children, by name.
    ''' </summary>
    Private Sub Answer(ByVal Context As HttpListenerContext)
        Dim Envelope As New XmlDocument
        Envelope.Load(Context.Request.InputStream)
        Dim Body As XmlNode = Envelope.GetElementsByTagName("Body", SoapNamespace)(0)
        Dim Operation As XmlElement = Body.ChildNodes.OfType(Of XmlElement)().First()
        Dim Args As New Dictionary(Of String, String)
        For Each Arg As XmlElement In Operation.ChildNodes.OfType(Of XmlElement)()
            Args(Arg.LocalName) = Arg.InnerText
        Next

        Dim Result As String
        Select Case Operation.LocalName
            Case "TOD"
                Result = DateTime.Now.Ticks.ToString()
            Case "TransferXml2"
                Result = "<Result>" & XmlConvert.ToString(StoreTransaction(Args("sClient"), Args("Table"), Args("FileID"), Convert.FromBase64String(Args("Data")))) & "</Result>"
            Case "UploadPacket"
                Result = ReceivePacket(Args("sClient"), Args("FileName"), Convert.FromBase64String(Args("Buffer")), XmlConvert.ToBoolean(Args("FirstRun"))).ToString()
            Case "GetSystem"
                Result = Convert.ToBase64String(File.ReadAllBytes(Path.Combine(CustomerFolder(Args("sClient")), "system.xml")))
            Case "CheckForUpdates"
                Dim Update As String = UpdateArchive()
                If Update Is Nothing Then
                    Result = "0|" & SecurityElement.Escape(Args("clientVersion"))
                Else
                    Result = New FileInfo(Update).Length & "|" & SecurityElement.Escape(UpdateVersion(Update))
                End If
            Case "GetUpdate"
                Result = Convert.ToBase64String(UpdateBytes(CLng(Args("Position"))))
            Case Else
                Throw New InvalidOperationException("No such call: " & Operation.LocalName)
        End Select

        Dim Name As String = Operation.LocalName
        Reply(Context.Response, 200, "text/xml; charset=utf-8", _
              "<" & Name & "Response xmlns=""" & ServiceNamespace & """><" & Name & "Result>" & Result & "</" & Name & "Result></" & Name & "Response>")
    End Sub

    Private Sub Reply(ByVal Response As HttpListenerResponse, ByVal Status As Integer, ByVal ContentType As String, ByVal BodyXml As String)
        Dim Bytes As Byte() = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNamespace & """><soap:Body>" & BodyXml & "</soap:Body></soap:Envelope>")
        Response.StatusCode = Status
        Response.ContentType = ContentType
        Response.ContentLength64 = Bytes.Length
        Response.OutputStream.Write(Bytes, 0, Bytes.Length)
        Response.Close()
    End Sub

    ''' <summary>
    ''' A customer known to this server has a folder of its own; any other gets a fault.
    ''' </summary>
    Private Function CustomerFolder(ByVal Customer As String) As String
        If Not IsPlainName(Customer) OrElse Not Directory.Exists(Path.Combine(DataFolder, Customer)) Then
            Throw New InvalidOperationException("Unknown customer: " & Customer)
        End If
        Return Path.Combine(DataFolder, Customer)
    End Function

    Private Function IsPlainName(ByVal Name As String) As Boolean
        Return Not String.IsNullOrEmpty(Name) AndAlso Name.IndexOfAny(Path.GetInvalidFileNameChars()) < 0 AndAlso Name.Trim("."c).Length > 0
    End Function

    ''' <summary>
    ''' Keeps an uploaded transaction file as Transactions/Table/FileID.xml. The same file sent
    ''' again counts as stored; other contents under the same id are kept beside it.
    ''' </summary>
    Private Function StoreTransaction(ByVal Customer As String, ByVal Table As String, ByVal FileID As String, ByVal Data As Byte()) As Boolean
        Dim Folder As String = CustomerFolder(Customer)
        If Not IsPlainName(Table) OrElse Not IsPlainName(FileID) Then Return False
        Folder = Path.Combine(Folder, "Transactions", Table)
        Directory.CreateDirectory(Folder)
        Dim Target As String = Path.Combine(Folder, FileID & ".xml")
        Dim Copy As Integer = 1
        Do While File.Exists(Target)
            If File.ReadAllBytes(Target).SequenceEqual(Data) Then Return True
            Copy += 1
            Target = Path.Combine(Folder, FileID & "-" & Copy & ".xml")
        Loop
        File.WriteAllBytes(Target, Data)
        Return True
    End Function

    ''' <summary>
    ''' One packet of an attachment: the first starts the file in Attachments, later ones append.
    ''' Returns the file's length so far.
    ''' </summary>
    Private Function ReceivePacket(ByVal Customer As String, ByVal FileName As String, ByVal Buffer As Byte(), ByVal FirstRun As Boolean) As Integer
        Dim Folder As String = Path.Combine(CustomerFolder(Customer), "Attachments")
        Dim Name As String = Path.GetFileName(FileName.Replace("\"c, "/"c))
        If Not IsPlainName(Name) Then Throw New InvalidOperationException("Bad file name: " & FileName)
        Directory.CreateDirectory(Folder)
        Using Target As New FileStream(Path.Combine(Folder, Name), If(FirstRun, FileMode.Create, FileMode.Append))
            Target.Write(Buffer, 0, Buffer.Length)
            Return CInt(Target.Length)
        End Using
    End Function

    Private Function UpdateArchive() As String
        Return Directory.GetFiles(DataFolder, "update-*.zif").FirstOrDefault()
    End Function

    Private Function UpdateVersion(ByVal Archive As String) As String
        Return Path.GetFileNameWithoutExtension(Archive).Substring("update-".Length)
    End Function

    Private Function UpdateBytes(ByVal Position As Long) As Byte()
        Using Source As FileStream = File.OpenRead(UpdateArchive())
            Source.Position = Position
            Dim Chunk(CInt(Math.Min(UpdateChunk, Source.Length - Position)) - 1) As Byte
            Source.Read(Chunk, 0, Chunk.Length)
            Return Chunk
        End Using
    End Function

End Module
