' Wraps a remote SOAP web service as ordinary methods. Each operation sends its arguments as a
' document-literal, wrapped request to the address held in Url, then turns the first element of
' the reply back into a typed value. Every operation comes in three forms that share one wire
' message: a blocking method that calls Invoke, a Begin method that calls BeginInvoke and returns
' at once, and an End method that calls EndInvoke to collect the reply. The only state is what the
' base protocol class keeps, chiefly Url, so a caller may change the endpoint between calls. Each
' End method must receive the IAsyncResult from its own Begin method, and every reply is converted
' with an explicit CType, so nothing here relies on Option Strict Off.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace service
    
    ''' <summary>
    ''' Client for the ElroLor SOAP service. Each operation has a blocking call and a Begin/End
    ''' pair that send the same wire message. The binding name and namespace here, and the SOAP
    ''' action and namespaces on each method, must match what the service publishes, or the server
    ''' cannot match requests to its methods.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ElroLorSoap", [Namespace]:="http://elrolor.example/ElroLor/")>  _
    Public Class ElroLor
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor must run before Url is assigned, because Url is a property of
            ' the base protocol class. Settings such as timeout and credentials are not touched
            ' here, so they keep the base class defaults unless the caller sets them.
            MyBase.New
            ' This is the default endpoint. Every request goes to whatever Url holds when the call
            ' is made, so a caller aiming at another server assigns Url after construction and
            ' before the first call.
            Me.Url = "http://203.0.113.10/service.asmx"
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/AssetI", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AssetI(ByVal LocationID As Long, ByVal Barcode As String, ByVal DeliveredBy As String, ByVal sClient As String)
            ' The first argument names this method, not the SOAP action. The base class looks up
            ' the method of that name on this class to read its SoapDocumentMethod attribute, so
            ' renaming the method without the string breaks the call. The array lists the
            ' arguments in parameter order. With the wrapped style, each argument becomes a child
            ' element named after its parameter, so LocationID, Barcode, DeliveredBy and sClient
            ' are wire names. The reply carries no value, so the result array is dropped, but a
            ' SOAP fault still surfaces as a SoapException.
            Me.Invoke("AssetI", New Object() {LocationID, Barcode, DeliveredBy, sClient})
        End Sub
        
        '''<remarks/>
        Public Function BeginAssetI(ByVal LocationID As Long, ByVal Barcode As String, ByVal DeliveredBy As String, ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns as soon as the request is started. The callback runs when the reply or an
            ' error arrives, and asyncState is handed back unchanged through the AsyncState of the
            ' IAsyncResult. The string must name the synchronous AssetI, because this method has
            ' no SOAP attribute and its settings are read from AssetI.
            Return Me.BeginInvoke("AssetI", New Object() {LocationID, Barcode, DeliveredBy, sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndAssetI(ByVal asyncResult As System.IAsyncResult)
            ' Blocks until the call started by BeginAssetI finishes and rethrows any fault or
            ' transport error from it. If this is never called, such failures go unnoticed.
            ' Nothing is returned because AssetI has no result.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/CheckForUpdates", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckForUpdates(ByVal clientVersion As String) As String
            ' Invoke returns an array with the return value first, followed by any ByRef values.
            ' This operation has none of those, so only results(0) matters.
            Dim results() As Object = Me.Invoke("CheckForUpdates", New Object() {clientVersion})
            ' If the reply carries no value, results(0) is Nothing and the method returns Nothing
            ' rather than an empty string, so callers comparing the result should allow for both.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginCheckForUpdates(ByVal clientVersion As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the same request as CheckForUpdates, with clientVersion as its only element.
            ' The string must match the synchronous method's name, not BeginCheckForUpdates.
            Return Me.BeginInvoke("CheckForUpdates", New Object() {clientVersion}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCheckForUpdates(ByVal asyncResult As System.IAsyncResult) As String
            ' EndInvoke expects the IAsyncResult from BeginCheckForUpdates. Given one from another
            ' operation, it yields that operation's reply and the CType below fails. For example,
            ' a User() array from BeginGetUsers cannot become a String and raises
            ' InvalidCastException.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetUpdate", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdate(ByVal Position As Long) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Position travels as an xs:long element. The reply is base64 text, which the
            ' serializer decodes back to bytes because the return value is marked base64Binary.
            ' Every three bytes take four characters, so a 30,000-byte reply arrives as 40,000
            ' characters.
            Dim results() As Object = Me.Invoke("GetUpdate", New Object() {Position})
            ' If the reply has no value, results(0) is Nothing and so is the returned array, so a
            ' caller reading Length checks for Nothing first.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetUpdate(ByVal Position As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Long is boxed into the argument array exactly as in GetUpdate, so both forms
            ' send identical messages.
            Return Me.BeginInvoke("GetUpdate", New Object() {Position}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUpdate(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' The bytes come back only here, not through the callback itself. The callback obtains
            ' them by calling EndGetUpdate with the IAsyncResult it receives.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetBarcodeLocations", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBarcodeLocations(ByVal sClient As String) As String
            ' sClient is sent as a plain string element, and its meaning is left to the service.
            ' Every operation that takes it passes it through untouched.
            Dim results() As Object = Me.Invoke("GetBarcodeLocations", New Object() {sClient})
            ' The reply is a single string. Any structure inside it is for the caller to parse.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetBarcodeLocations(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same one-element request as GetBarcodeLocations. Only the name in the string selects
            ' which operation's settings are used.
            Return Me.BeginInvoke("GetBarcodeLocations", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetBarcodeLocations(ByVal asyncResult As System.IAsyncResult) As String
            ' Must be paired with BeginGetBarcodeLocations. EndInvoke also rethrows any fault
            ' raised while the call was running.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetReasonList", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetReasonList(ByVal sClient As String) As String
            ' One string in and one string out, like GetBarcodeLocations. Only the method name and
            ' SOAP action differ, and those are what pick the service method.
            Dim results() As Object = Me.Invoke("GetReasonList", New Object() {sClient})
            ' A missing reply value gives Nothing here, not an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetReasonList(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The callback and asyncState are handed to the base class unchanged, and the callback
            ' runs once the reply or an error is ready.
            Return Me.BeginInvoke("GetReasonList", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetReasonList(ByVal asyncResult As System.IAsyncResult) As String
            ' Blocks if the reply has not yet arrived, so calling it straight after
            ' BeginGetReasonList behaves like the blocking form.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/UploadPacket", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadPacket(ByVal FileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Buffer() As Byte, ByVal FirstRun As Boolean, ByVal sClient As String) As Integer
            ' Buffer is marked base64Binary, so its bytes go out as base64 text, adding a third to
            ' their size: a 48,000-byte buffer becomes 64,000 characters in the request body.
            ' FirstRun travels as an xs:boolean.
            Dim results() As Object = Me.Invoke("UploadPacket", New Object() {FileName, Buffer, FirstRun, sClient})
            ' The Integer is passed through as the service sent it. If results(0) is Nothing,
            ' CType yields 0 rather than throwing.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginUploadPacket(ByVal FileName As String, ByVal Buffer() As Byte, ByVal FirstRun As Boolean, ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Buffer carries no XmlElement attribute here, yet it is still sent as base64. The
            ' serialization settings are read from the synchronous UploadPacket named in the
            ' string.
            Return Me.BeginInvoke("UploadPacket", New Object() {FileName, Buffer, FirstRun, sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUploadPacket(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Each IAsyncResult can be ended once. Its reply is read here and converted below.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same conversion as UploadPacket, so an absent value also becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/ProcessErrors", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProcessErrors(ByVal sClient As String) As String
            ' Only sClient goes out. The reply string is returned as the service sent it.
            Dim results() As Object = Me.Invoke("ProcessErrors", New Object() {sClient})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginProcessErrors(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array matches the blocking call's, so both forms put the same message
            ' on the wire.
            Return Me.BeginInvoke("ProcessErrors", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndProcessErrors(ByVal asyncResult As System.IAsyncResult) As String
            ' Rethrows a SoapException if the service answered with a fault while the call was
            ' running.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/TransferXml", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransferXml(ByVal Table As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Data() As Byte, ByVal sClient As String) As XmlResult
            ' Table and sClient are plain strings, and Data is base64 encoded like UploadPacket's
            ' buffer. The reply is deserialized into an XmlResult, whose serialization layout must
            ' match the response element for its members to be filled.
            Dim results() As Object = Me.Invoke("TransferXml", New Object() {Table, Data, sClient})
            ' If the reply carries no result element, this returns Nothing, which callers check
            ' before reading any member.
            Return CType(results(0),XmlResult)
        End Function
        
        '''<remarks/>
        Public Function BeginTransferXml(ByVal Table As String, ByVal Data() As Byte, ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Data is sent as base64 here too, because the settings come from TransferXml.
            Return Me.BeginInvoke("TransferXml", New Object() {Table, Data, sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndTransferXml(ByVal asyncResult As System.IAsyncResult) As XmlResult
            ' Must receive the IAsyncResult from BeginTransferXml, or the cast below fails.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),XmlResult)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/TransferXml2", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransferXml2(ByVal Table As String, ByVal FileID As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Data() As Byte, ByVal sClient As String) As XmlResult
            ' FileID sits between Table and Data. The serializer pairs array values with
            ' parameters by position, so swapping Table and FileID here would send each value
            ' under the other's element name.
            Dim results() As Object = Me.Invoke("TransferXml2", New Object() {Table, FileID, Data, sClient})
            ' Converted the same way as TransferXml's result, so a missing reply also gives
            ' Nothing.
            Return CType(results(0),XmlResult)
        End Function
        
        '''<remarks/>
        Public Function BeginTransferXml2(ByVal Table As String, ByVal FileID As String, ByVal Data() As Byte, ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order must match TransferXml2's parameter list exactly, for the same
            ' reason as in the blocking call.
            Return Me.BeginInvoke("TransferXml2", New Object() {Table, FileID, Data, sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndTransferXml2(ByVal asyncResult As System.IAsyncResult) As XmlResult
            ' Rethrows any transport or SOAP error from the call begun by BeginTransferXml2.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),XmlResult)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetLocations", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLocations(ByVal sClient As String) As Location()
            ' The reply is read as an array of Location. With the wrapped style, the serializer
            ' collects the repeated child elements of the result into it.
            Dim results() As Object = Me.Invoke("GetLocations", New Object() {sClient})
            ' If results(0) is Nothing, the returned array is Nothing as well.
            Return CType(results(0),Location())
        End Function
        
        '''<remarks/>
        Public Function BeginGetLocations(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Only sClient is sent, so the request matches GetLocations.
            Return Me.BeginInvoke("GetLocations", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetLocations(ByVal asyncResult As System.IAsyncResult) As Location()
            ' The array is available only after this returns. Reading it from the callback means
            ' calling this method there.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Location())
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/ServerDateTime", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ServerDateTime() As Long
            ' New Object(-1) {} is an empty array, since a VB array bound is the upper index and
            ' -1 leaves no elements. The request body is then an empty wrapper element.
            Dim results() As Object = Me.Invoke("ServerDateTime", New Object(-1) {})
            ' Returns the xs:long from the reply unchanged, and this class applies no conversion
            ' to it. An absent value becomes 0.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Function BeginServerDateTime(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Passes the same empty argument array as ServerDateTime.
            Return Me.BeginInvoke("ServerDateTime", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndServerDateTime(ByVal asyncResult As System.IAsyncResult) As Long
            ' Must be paired with BeginServerDateTime. A reply from another operation would fail
            ' the Long conversion below unless it also held a number.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetUsers", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUsers(ByVal sClient As String) As User()
            ' User() is filled from repeated reply elements in the same way as the Location array
            ' in GetLocations.
            Dim results() As Object = Me.Invoke("GetUsers", New Object() {sClient})
            ' Returns Nothing when results(0) is Nothing.
            Return CType(results(0),User())
        End Function
        
        '''<remarks/>
        Public Function BeginGetUsers(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The request holds just sClient, as in GetUsers.
            Return Me.BeginInvoke("GetUsers", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUsers(ByVal asyncResult As System.IAsyncResult) As User()
            ' Blocks until the reply is ready and rethrows any error from the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),User())
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetUserLicences", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserLicences(ByVal sClient As String) As Integer
            ' One string goes out, and an Integer comes back as an xs:int element.
            Dim results() As Object = Me.Invoke("GetUserLicences", New Object() {sClient})
            ' A missing value converts to 0, so callers cannot tell it apart from a real 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginGetUserLicences(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same single-element request as GetUserLicences.
            Return Me.BeginInvoke("GetUserLicences", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUserLicences(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Must receive the IAsyncResult from BeginGetUserLicences.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/UP", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UP() As String
            ' No arguments, so an empty array is passed as in ServerDateTime. The reply is a
            ' single string.
            Dim results() As Object = Me.Invoke("UP", New Object(-1) {})
            ' A missing reply value gives Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginUP(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The empty argument array still has to be an array, because BeginInvoke takes the
            ' parameter list as an array.
            Return Me.BeginInvoke("UP", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUP(ByVal asyncResult As System.IAsyncResult) As String
            ' Ends the call started by BeginUP and rethrows any failure.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetIncomingData", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIncomingData(ByVal sClient As String) As System.Data.DataSet
            ' A DataSet return makes the serializer rebuild tables and rows from the reply XML.
            ' Their layout comes from the service, not from this class.
            Dim results() As Object = Me.Invoke("GetIncomingData", New Object() {sClient})
            ' The cast succeeds only when the deserialized value is a DataSet or Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGetIncomingData(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Only sClient is sent, so the request matches GetIncomingData.
            Return Me.BeginInvoke("GetIncomingData", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetIncomingData(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Blocks until the DataSet has been read from the reply.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetSystemOption", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSystemOption(ByVal sClient As String) As Boolean
            ' The reply is a single xs:boolean.
            Dim results() As Object = Me.Invoke("GetSystemOption", New Object() {sClient})
            ' CType turns a missing value into False, so an absent reply cannot be told apart from
            ' a false one.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginGetSystemOption(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same request as GetSystemOption.
            Return Me.BeginInvoke("GetSystemOption", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetSystemOption(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Rethrows any fault from the call begun by BeginGetSystemOption.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetSystem", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSystem(ByVal sClient As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The reply is base64 text decoded to bytes, as in GetUpdate, but the request carries
            ' sClient instead of a position.
            Dim results() As Object = Me.Invoke("GetSystem", New Object() {sClient})
            ' Returns Nothing when the reply has no value.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Function BeginGetSystem(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The return value's base64 setting is read from GetSystem, the method named in the
            ' string.
            Return Me.BeginInvoke("GetSystem", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetSystem(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' The decoded bytes are available only once this returns.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/GetClientDatabase", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientDatabase(ByVal sClient As String) As String
            ' One string in, one string out. The text is returned as sent.
            Dim results() As Object = Me.Invoke("GetClientDatabase", New Object() {sClient})
            ' A missing reply value gives Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetClientDatabase(ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same one-element request as GetClientDatabase.
            Return Me.BeginInvoke("GetClientDatabase", New Object() {sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetClientDatabase(ByVal asyncResult As System.IAsyncResult) As String
            ' Must be paired with BeginGetClientDatabase.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/TransferBinary", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransferBinary(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal BinaryFile() As Byte, ByVal sFileName As String) As Boolean
            ' Unlike most operations, this one sends no sClient. BinaryFile goes first as base64
            ' and sFileName second, matching the parameter order.
            Dim results() As Object = Me.Invoke("TransferBinary", New Object() {BinaryFile, sFileName})
            ' A missing value converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginTransferBinary(ByVal BinaryFile() As Byte, ByVal sFileName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' BinaryFile is still sent as base64 because the settings come from TransferBinary.
            Return Me.BeginInvoke("TransferBinary", New Object() {BinaryFile, sFileName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndTransferBinary(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Rethrows any transport error, for example when the request body is too large for the
            ' server to accept.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/SetDamagePhoto", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetDamagePhoto(ByVal sBarcode As String, ByVal sImageFileName As String, ByVal sClient As String) As Boolean
            ' Only the image's file name is sent, as a string, and no image bytes travel in this
            ' call. The three values go in parameter order.
            Dim results() As Object = Me.Invoke("SetDamagePhoto", New Object() {sBarcode, sImageFileName, sClient})
            ' False is returned both for a false reply and for a missing one.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSetDamagePhoto(ByVal sBarcode As String, ByVal sImageFileName As String, ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same three-element request as SetDamagePhoto.
            Return Me.BeginInvoke("SetDamagePhoto", New Object() {sBarcode, sImageFileName, sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSetDamagePhoto(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Must receive the IAsyncResult from BeginSetDamagePhoto.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/DeliverItem", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeliverItem(ByVal sBarcode As String, ByVal dtDeliveredAt As Date, ByVal sDeliveredBy As String, ByVal sLocation As String, ByVal sSignatureFileName As String, ByVal sSignatory As String, ByVal sClient As String) As Boolean
            ' Seven values are sent in parameter order. dtDeliveredAt is written as an
            ' xs:dateTime, so its Kind decides whether a time-zone offset appears in the text.
            Dim results() As Object = Me.Invoke("DeliverItem", New Object() {sBarcode, dtDeliveredAt, sDeliveredBy, sLocation, sSignatureFileName, sSignatory, sClient})
            ' A missing reply value converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginDeliverItem(ByVal sBarcode As String, ByVal dtDeliveredAt As Date, ByVal sDeliveredBy As String, ByVal sLocation As String, ByVal sSignatureFileName As String, ByVal sSignatory As String, ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array must list all seven values in the order DeliverItem declares
            ' them.
            Return Me.BeginInvoke("DeliverItem", New Object() {sBarcode, dtDeliveredAt, sDeliveredBy, sLocation, sSignatureFileName, sSignatory, sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndDeliverItem(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Rethrows any fault raised by the call begun by BeginDeliverItem.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/TransferItems", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransferItems(ByVal LocationBarcode As String, ByVal Barcodes As String, ByVal LoggedBy As String, ByVal DateReceived As Date, ByVal TimeReceived As Date, ByVal sClient As String) As Boolean
            ' Barcodes is one string element, not an array. DateReceived and TimeReceived are both
            ' full Date values, each written as a complete xs:dateTime, and this class does not
            ' merge them.
            Dim results() As Object = Me.Invoke("TransferItems", New Object() {LocationBarcode, Barcodes, LoggedBy, DateReceived, TimeReceived, sClient})
            ' False is returned both for a false reply and for a missing one.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginTransferItems(ByVal LocationBarcode As String, ByVal Barcodes As String, ByVal LoggedBy As String, ByVal DateReceived As Date, ByVal TimeReceived As Date, ByVal sClient As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Six values in the same order as TransferItems' parameters.
            Return Me.BeginInvoke("TransferItems", New Object() {LocationBarcode, Barcodes, LoggedBy, DateReceived, TimeReceived, sClient}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndTransferItems(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Must be paired with BeginTransferItems.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://elrolor.example/ElroLor/TOD", RequestNamespace:="http://elrolor.example/ElroLor/", ResponseNamespace:="http://elrolor.example/ElroLor/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TOD() As Long
            ' No arguments, sent as an empty array, with a Long reply, the same message shape as
            ' ServerDateTime.
            Dim results() As Object = Me.Invoke("TOD", New Object(-1) {})
            ' An absent value converts to 0.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Function BeginTOD(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Passes the empty argument array, as TOD does.
            Return Me.BeginInvoke("TOD", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndTOD(ByVal asyncResult As System.IAsyncResult) As Long
            ' Blocks until the reply to BeginTOD arrives and rethrows any error from it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Long)
        End Function
    End Class
    
End Namespace
