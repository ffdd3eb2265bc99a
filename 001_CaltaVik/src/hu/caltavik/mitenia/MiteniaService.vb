' Wraps a remote SOAP web service as a client class, with one blocking method and one Begin/End
' pair per remote operation. Each blocking method packs its arguments into an Object array in
' parameter order. The inherited SoapHttpClientProtocol then sends them to Url as a
' document/literal, wrapped request and returns the response values as an array, whose element 0
' is cast to the declared type. Each Begin method passes the same operation name to BeginInvoke,
' and its End method gets the result from EndInvoke. That name string ties the pair to the
' blocking method's SoapDocumentMethodAttribute. The only shared state is the inherited connection
' settings, chiefly Url, which every call on an instance uses.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace hu.caltavik.mitenia
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members instead of into them.
    ''' DesignerCategory("code") makes the IDE open the class as code rather than in a designer.
    ''' WebServiceBinding names the SOAP binding and its namespace, and the namespaces in every
    ''' SoapDocumentMethodAttribute below repeat that namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MiteniaServiceSoap", [Namespace]:="http://mitenia.caltavik.hu/mitenia/MiteniaService")>  _
    Public Class MiteniaService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '<remarks/>
        Public Sub New()
            ' The base constructor sets up the default protocol settings (timeout, encoding and so
            ' on) before the endpoint is assigned.
            MyBase.New
            ' Every request on this instance goes to this Url. It is a public inherited property,
            ' so callers can point an instance elsewhere after construction, and each later call
            ' uses the new value.
            Me.Url = "http://mitenia.caltavik.hu/mitenia/MiteniaService.asmx"
        End Sub
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetFileSHA1Hash", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileSHA1Hash(ByVal passphrase As String, ByVal filename As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke looks up the method of this class whose name equals the string and reads its
            ' SoapDocumentMethodAttribute to get the SOAPAction and namespaces. The string must
            ' therefore match the function name exactly, and the array must list passphrase then
            ' filename, as declared. The call blocks until the response arrives. A SOAP fault
            ' comes back as SoapException, and an HTTP failure as WebException.
            Dim results() As Object = Me.Invoke("GetFileSHA1Hash", New Object() {passphrase, filename})
            ' The response element is base64 text, which is decoded back into bytes before it
            ' lands in results(0). If the response carries no value, CType turns Nothing into a
            ' Nothing array rather than throwing.
            Return CType(results(0),Byte())
        End Function
        
        '<remarks/>
        Public Function BeginGetFileSHA1Hash(ByVal passphrase As String, ByVal filename As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' BeginInvoke returns at once and runs the request in the background. The callback
            ' fires when it finishes, and asyncState can be read back later through
            ' IAsyncResult.AsyncState.
            Return Me.BeginInvoke("GetFileSHA1Hash", New Object() {passphrase, filename}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetFileSHA1Hash(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Only the IAsyncResult returned by BeginGetFileSHA1Hash is valid here. EndInvoke
            ' blocks if the call has not finished, and any fault or transport error is thrown
            ' here, not in the Begin method.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same conversion as the blocking form, so callers get identical results whichever
            ' path they use.
            Return CType(results(0),Byte())
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetUploadedFiles", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUploadedFiles(ByVal passphrase As String) As System.Data.DataSet
            ' The passphrase travels as a plain string element inside the wrapped request, and it
            ' is the only argument.
            Dim results() As Object = Me.Invoke("GetUploadedFiles", New Object() {passphrase})
            ' DataSet reads its own XML from the response element, so its tables and columns are
            ' rebuilt from what the server sent rather than from any local schema.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginGetUploadedFiles(ByVal passphrase As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument list matches the blocking form exactly, because BeginInvoke resolves
            ' parameters through the same method metadata.
            Return Me.BeginInvoke("GetUploadedFiles", New Object() {passphrase}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetUploadedFiles(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Throws here if the background request failed, so a callback that skips this call
            ' never sees the error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing result casts to Nothing, so callers that read tables from it need a
            ' Nothing check.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/UploadFileChunk", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFileChunk(ByVal passphrase As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal chunk() As Byte, ByVal chunk_size As Integer, ByVal filename As String, ByVal IsLast As Boolean, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal crc() As Byte) As Byte
            ' Six values, in this exact order. chunk and crc are sent as base64 text, and
            ' chunk_size goes exactly as passed, not taken from chunk.Length. Base64 makes the
            ' message larger: a 4096-byte chunk becomes 1366 groups of four characters, that is
            ' 5464 characters on the wire.
            Dim results() As Object = Me.Invoke("UploadFileChunk", New Object() {passphrase, chunk, chunk_size, filename, IsLast, crc})
            ' The status comes back as a single Byte. If the response has no value, CType converts
            ' Nothing to 0, so a caller testing the status sees 0 in that case.
            Return CType(results(0),Byte)
        End Function
        
        '<remarks/>
        Public Function BeginUploadFileChunk(ByVal passphrase As String, ByVal chunk() As Byte, ByVal chunk_size As Integer, ByVal filename As String, ByVal IsLast As Boolean, ByVal crc() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The callback and asyncState are appended after the six operation values and are not
            ' part of the SOAP message.
            Return Me.BeginInvoke("UploadFileChunk", New Object() {passphrase, chunk, chunk_size, filename, IsLast, crc}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndUploadFileChunk(ByVal asyncResult As System.IAsyncResult) As Byte
            ' Completes the chunk upload started by BeginUploadFileChunk. A failed upload of that
            ' chunk raises its exception from this call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same Byte conversion as the blocking form, including Nothing becoming 0.
            Return CType(results(0),Byte)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/DeleteUpdateFile", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteUpdateFile(ByVal passphrase As String, ByVal filename As String)
            ' This is a Sub, so the result array from Invoke is discarded. The call still waits
            ' for the response, so a fault raised by the server still reaches the caller.
            Me.Invoke("DeleteUpdateFile", New Object() {passphrase, filename})
        End Sub
        
        '<remarks/>
        Public Function BeginDeleteUpdateFile(ByVal passphrase As String, ByVal filename As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same two values, same order, as the blocking DeleteUpdateFile.
            Return Me.BeginInvoke("DeleteUpdateFile", New Object() {passphrase, filename}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Sub EndDeleteUpdateFile(ByVal asyncResult As System.IAsyncResult)
            ' There is nothing to return, but EndInvoke must still run, both to finish the call
            ' and to surface any error from it.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/UploadUpdateFile", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadUpdateFile(ByVal passphrase As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal fs() As Byte, ByVal filename As String) As Integer
            ' Unlike UploadFileChunk, the whole fs array goes in one request as one base64
            ' element. A 3,000,000-byte file therefore becomes 4,000,000 characters in a single
            ' message, all held in memory on both sides.
            Dim results() As Object = Me.Invoke("UploadUpdateFile", New Object() {passphrase, fs, filename})
            ' An Integer result. A missing value converts to 0 through CType.
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        Public Function BeginUploadUpdateFile(ByVal passphrase As String, ByVal fs() As Byte, ByVal filename As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the single-message upload in the background. The byte array is referenced
            ' until the request has been written, so it should not be changed meanwhile.
            Return Me.BeginInvoke("UploadUpdateFile", New Object() {passphrase, fs, filename}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndUploadUpdateFile(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Errors from the upload, such as a request too large for the server, surface here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Converts element 0 exactly as the blocking method does.
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/NotifyActiveAgents", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NotifyActiveAgents(ByVal passphrase As String, ByVal m As String) As Boolean
            ' m is sent as an ordinary string element next to the passphrase, with any XML special
            ' characters escaped by the serializer.
            Dim results() As Object = Me.Invoke("NotifyActiveAgents", New Object() {passphrase, m})
            ' A missing Boolean result converts to False, which reads the same as a negative
            ' answer.
            Return CType(results(0),Boolean)
        End Function
        
        '<remarks/>
        Public Function BeginNotifyActiveAgents(ByVal passphrase As String, ByVal m As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Arguments mirror the blocking form. The name string must stay equal to the blocking
            ' method's name.
            Return Me.BeginInvoke("NotifyActiveAgents", New Object() {passphrase, m}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndNotifyActiveAgents(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Call once per BeginNotifyActiveAgents with the IAsyncResult that method returned.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetUpdateFile", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdateFile(ByVal filename As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The request body carries only filename; this operation has no passphrase argument.
            Dim results() As Object = Me.Invoke("GetUpdateFile", New Object() {filename})
            ' The whole file comes back as one base64 element and is decoded into a single
            ' in-memory byte array, so memory use grows with file size.
            Return CType(results(0),Byte())
        End Function
        
        '<remarks/>
        Public Function BeginGetUpdateFile(ByVal filename As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Lets a caller fetch a large file without blocking its own thread, with the result
            ' collected later through EndGetUpdateFile.
            Return Me.BeginInvoke("GetUpdateFile", New Object() {filename}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetUpdateFile(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Blocks until the download finishes if called before the callback fires.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A response without a value gives Nothing rather than an empty array.
            Return CType(results(0),Byte())
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetUpdatesStart", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdatesStart() As System.Data.DataSet
            ' New Object(-1) {} is an array with upper bound -1, that is, zero elements. It
            ' matches an operation that takes no parameters, so the request wrapper element is
            ' empty.
            Dim results() As Object = Me.Invoke("GetUpdatesStart", New Object(-1) {})
            ' The DataSet is rebuilt from the response XML. Nothing means the response had no
            ' value.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginGetUpdatesStart(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same empty argument array; only the callback and state are supplied.
            Return Me.BeginInvoke("GetUpdatesStart", New Object(-1) {}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetUpdatesStart(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Gets the DataSet produced by the request that BeginGetUpdatesStart started.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/SyncTableStart", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SyncTableStart(ByVal tablename As String, ByVal ts_Field As String) As System.Data.DataSet
            ' Two string values, tablename then ts_Field, in declaration order.
            Dim results() As Object = Me.Invoke("SyncTableStart", New Object() {tablename, ts_Field})
            ' The returned DataSet comes from the server's response and keeps no link back to the
            ' server.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginSyncTableStart(ByVal tablename As String, ByVal ts_Field As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form of SyncTableStart, with the same argument order.
            Return Me.BeginInvoke("SyncTableStart", New Object() {tablename, ts_Field}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndSyncTableStart(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Exceptions from the background request surface here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/SyncTableEnd", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SyncTableEnd(ByVal tablename As String, ByVal success As Boolean, ByVal received_recs As Integer, ByVal remoteErrorStr As String) As Integer
            ' Four values. success goes as xs:boolean and received_recs as xs:int, both exactly as
            ' the caller computed them, and remoteErrorStr may be any text.
            Dim results() As Object = Me.Invoke("SyncTableEnd", New Object() {tablename, success, received_recs, remoteErrorStr})
            ' An Integer result, where a missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        Public Function BeginSyncTableEnd(ByVal tablename As String, ByVal success As Boolean, ByVal received_recs As Integer, ByVal remoteErrorStr As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The four operation values come before the callback and state, in the same order as
            ' the blocking method.
            Return Me.BeginInvoke("SyncTableEnd", New Object() {tablename, success, received_recs, remoteErrorStr}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndSyncTableEnd(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Completes the call begun by BeginSyncTableEnd and rethrows any failure from it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/LogEvent", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogEvent(ByVal EventType As Integer, ByVal msg As String) As Boolean
            ' EventType is sent as a plain xs:int and msg as text. Nothing here restricts the
            ' range of EventType.
            Dim results() As Object = Me.Invoke("LogEvent", New Object() {EventType, msg})
            ' True or False comes straight from the response. Nothing becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        '<remarks/>
        Public Function BeginLogEvent(ByVal EventType As Integer, ByVal msg As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starting the log call in the background keeps the caller's thread free while the
            ' request is sent.
            Return Me.BeginInvoke("LogEvent", New Object() {EventType, msg}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndLogEvent(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' The End call is still needed to release the call's resources and to see whether it
            ' failed.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/UploadTable", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadTable(ByVal ds As System.Data.DataSet) As Integer
            ' The entire DataSet, every table and row, is written into a single request, so
            ' message size grows with the data passed.
            Dim results() As Object = Me.Invoke("UploadTable", New Object() {ds})
            ' An Integer result. A missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        Public Function BeginUploadTable(ByVal ds As System.Data.DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The DataSet is serialized on the background thread, so changing it before the call
            ' completes can affect what is sent.
            Return Me.BeginInvoke("UploadTable", New Object() {ds}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndUploadTable(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Returns the same Integer the blocking UploadTable would.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetUploadedUniIds", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUploadedUniIds(ByVal tablename As String) As System.Data.DataSet
            ' Only the table name is sent, and the server's answer comes back as a DataSet.
            Dim results() As Object = Me.Invoke("GetUploadedUniIds", New Object() {tablename})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginGetUploadedUniIds(ByVal tablename As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form with the same single argument.
            Return Me.BeginInvoke("GetUploadedUniIds", New Object() {tablename}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetUploadedUniIds(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Must be passed the IAsyncResult from BeginGetUploadedUniIds, not from another
            ' operation.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GenerateServices", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenerateServices(ByVal Tables As System.Data.DataSet) As Boolean
            ' The Tables DataSet is serialized whole into the request.
            Dim results() As Object = Me.Invoke("GenerateServices", New Object() {Tables})
            ' A missing result reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        '<remarks/>
        Public Function BeginGenerateServices(ByVal Tables As System.Data.DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Asynchronous form of GenerateServices. Tables is written out when the request is
            ' sent.
            Return Me.BeginInvoke("GenerateServices", New Object() {Tables}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGenerateServices(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Errors raised while the server handles the request appear here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/RegisterOnliner", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterOnliner(ByVal centerDS As System.Data.DataSet) As System.Data.DataSet
            ' A DataSet goes out and another DataSet comes back. They are separate objects, so the
            ' response never changes centerDS.
            Dim results() As Object = Me.Invoke("RegisterOnliner", New Object() {centerDS})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginRegisterOnliner(ByVal centerDS As System.Data.DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same single DataSet argument as the blocking form.
            Return Me.BeginInvoke("RegisterOnliner", New Object() {centerDS}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndRegisterOnliner(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Gets the DataSet returned for the request started by BeginRegisterOnliner.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/Logout", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Logout() As String
            ' Takes no parameters, so the zero-length array again yields an empty request wrapper.
            Dim results() As Object = Me.Invoke("Logout", New Object(-1) {})
            ' A String result. A missing value stays Nothing rather than becoming an empty string.
            Return CType(results(0),String)
        End Function
        
        '<remarks/>
        Public Function BeginLogout(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form with no operation arguments.
            Return Me.BeginInvoke("Logout", New Object(-1) {}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndLogout(ByVal asyncResult As System.IAsyncResult) As String
            ' Returns the String, or Nothing, from the response.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/ClientLogin", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClientLogin(ByVal machine_id As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal login() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal password() As Byte, ByVal miteniaCenterId As Integer) As Boolean
            ' machine_id and miteniaCenterId go as plain values, while login and password are byte
            ' arrays written as base64 text. Base64 is only an encoding, so the server receives
            ' exactly the bytes the caller passed.
            Dim results() As Object = Me.Invoke("ClientLogin", New Object() {machine_id, login, password, miteniaCenterId})
            ' Nothing converts to False, so a missing value and a rejected login look the same to
            ' the caller.
            Return CType(results(0),Boolean)
        End Function
        
        '<remarks/>
        Public Function BeginClientLogin(ByVal machine_id As String, ByVal login() As Byte, ByVal password() As Byte, ByVal miteniaCenterId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The four values must keep this order: machine_id, login, password, miteniaCenterId.
            Return Me.BeginInvoke("ClientLogin", New Object() {machine_id, login, password, miteniaCenterId}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndClientLogin(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' A failure from the login request is thrown from this call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/UpdateTimer", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTimer() As Integer
            ' No parameters. The server's answer is a single Integer.
            Dim results() As Object = Me.Invoke("UpdateTimer", New Object(-1) {})
            ' A missing value becomes 0 through CType.
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        Public Function BeginUpdateTimer(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the request with an empty argument array.
            Return Me.BeginInvoke("UpdateTimer", New Object(-1) {}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndUpdateTimer(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Returns the Integer, blocking if the request is still running.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/UpdateSyncDS", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSyncDS() As System.Data.DataSet
            ' No parameters. The result is a full DataSet built from the response.
            Dim results() As Object = Me.Invoke("UpdateSyncDS", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginUpdateSyncDS(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form with only the callback and state.
            Return Me.BeginInvoke("UpdateSyncDS", New Object(-1) {}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndUpdateSyncDS(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Must be called exactly once per BeginUpdateSyncDS result.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/PostIserverCommandAndNotify", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub PostIserverCommandAndNotify(ByVal passphrase As String, ByVal commandId As Integer, ByVal destination As String, ByVal parameter As String)
            ' A Sub with four values, passphrase, commandId, destination and parameter. Any
            ' response value is ignored, but faults still propagate.
            Me.Invoke("PostIserverCommandAndNotify", New Object() {passphrase, commandId, destination, parameter})
        End Sub
        
        '<remarks/>
        Public Function BeginPostIserverCommandAndNotify(ByVal passphrase As String, ByVal commandId As Integer, ByVal destination As String, ByVal parameter As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The operation values are listed in the blocking method's order, followed by the
            ' callback and state.
            Return Me.BeginInvoke("PostIserverCommandAndNotify", New Object() {passphrase, commandId, destination, parameter}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Sub EndPostIserverCommandAndNotify(ByVal asyncResult As System.IAsyncResult)
            ' Finishes the call and rethrows any error. There is no result to return.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/NotifyMiteniaServer", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub NotifyMiteniaServer(ByVal passphrase As String, ByVal msg As String)
            ' Sends two strings and waits for the response, even though it returns nothing.
            Me.Invoke("NotifyMiteniaServer", New Object() {passphrase, msg})
        End Sub
        
        '<remarks/>
        Public Function BeginNotifyMiteniaServer(ByVal passphrase As String, ByVal msg As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form, with the same passphrase and msg order.
            Return Me.BeginInvoke("NotifyMiteniaServer", New Object() {passphrase, msg}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Sub EndNotifyMiteniaServer(ByVal asyncResult As System.IAsyncResult)
            ' Completes the call so that a fault from the server is not lost.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GenerateControlChannelPassword", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenerateControlChannelPassword() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' No parameters. The byte array comes back as base64 text and is decoded on arrival.
            Dim results() As Object = Me.Invoke("GenerateControlChannelPassword", New Object(-1) {})
            ' A missing value gives Nothing.
            Return CType(results(0),Byte())
        End Function
        
        '<remarks/>
        Public Function BeginGenerateControlChannelPassword(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begins the request with an empty argument array.
            Return Me.BeginInvoke("GenerateControlChannelPassword", New Object(-1) {}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGenerateControlChannelPassword(ByVal asyncResult As System.IAsyncResult) As Byte()
            ' Throws here if the request failed.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Converts exactly as the blocking form does.
            Return CType(results(0),Byte())
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/Netbook_ImportXML", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Netbook_ImportXML(ByVal XmlData As System.Xml.XmlNode) As Integer
            ' An XmlNode argument is written into the request as real XML markup, not as escaped
            ' text. This differs from ReservationSending, whose XML travels inside a string and
            ' arrives escaped.
            Dim results() As Object = Me.Invoke("Netbook_ImportXML", New Object() {XmlData})
            ' An Integer result. A missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        Public Function BeginNetbook_ImportXML(ByVal XmlData As System.Xml.XmlNode, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The node is serialized when the background request is written, so it should not be
            ' edited until the call completes.
            Return Me.BeginInvoke("Netbook_ImportXML", New Object() {XmlData}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndNetbook_ImportXML(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Returns the Integer from the response of BeginNetbook_ImportXML.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/CreateXmlMailRemote", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CreateXmlMailRemote(ByVal from As String, ByVal center_UniId As Integer, ByVal typecode As Short, ByVal msg As String)
            ' typecode is a Short and goes as xs:short, so only values from -32768 to 32767 can be
            ' passed. center_UniId goes as xs:int.
            Me.Invoke("CreateXmlMailRemote", New Object() {from, center_UniId, typecode, msg})
        End Sub
        
        '<remarks/>
        Public Function BeginCreateXmlMailRemote(ByVal from As String, ByVal center_UniId As Integer, ByVal typecode As Short, ByVal msg As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form of a Sub operation, returning only the IAsyncResult.
            Return Me.BeginInvoke("CreateXmlMailRemote", New Object() {from, center_UniId, typecode, msg}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Sub EndCreateXmlMailRemote(ByVal asyncResult As System.IAsyncResult)
            ' There is no value to return, but any error from the request surfaces here.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetMiteniaDate", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMiteniaDate() As Date
            ' The response's dateTime value is parsed into a Date. The returned Date may carry an
            ' offset or kind that differs from the caller's local time.
            Dim results() As Object = Me.Invoke("GetMiteniaDate", New Object(-1) {})
            ' A missing value makes CType return the default Date, the minimum DateTime, rather
            ' than throwing.
            Return CType(results(0),Date)
        End Function
        
        '<remarks/>
        Public Function BeginGetMiteniaDate(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the request with no operation arguments.
            Return Me.BeginInvoke("GetMiteniaDate", New Object(-1) {}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetMiteniaDate(ByVal asyncResult As System.IAsyncResult) As Date
            ' Same Date conversion, including the default value when the response carries none.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Date)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetServices", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServices(ByVal trag_UniId As Integer, ByVal DateFrom As Date, ByVal DateTo As Date, ByVal Program_UniId As Integer, ByVal ServiceFilterType As Short, ByVal DateFilterType As Short) As System.Data.DataSet
            ' Six values in declaration order. DateFrom and DateTo go as dateTime, Program_UniId
            ' as int, and both filter types as short.
            Dim results() As Object = Me.Invoke("GetServices", New Object() {trag_UniId, DateFrom, DateTo, Program_UniId, ServiceFilterType, DateFilterType})
            ' The filtered result comes back as a DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginGetServices(ByVal trag_UniId As Integer, ByVal DateFrom As Date, ByVal DateTo As Date, ByVal Program_UniId As Integer, ByVal ServiceFilterType As Short, ByVal DateFilterType As Short, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The six operation values, then the callback and state.
            Return Me.BeginInvoke("GetServices", New Object() {trag_UniId, DateFrom, DateTo, Program_UniId, ServiceFilterType, DateFilterType}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetServices(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Gets the DataSet built from the response to BeginGetServices.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetCatalogProgram", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCatalogProgram() As System.Data.DataSet
            ' No parameters. The whole result arrives as one DataSet.
            Dim results() As Object = Me.Invoke("GetCatalogProgram", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginGetCatalogProgram(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form with the empty argument array.
            Return Me.BeginInvoke("GetCatalogProgram", New Object(-1) {}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetCatalogProgram(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Blocks until the response is in, then casts it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetTransportStages", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTransportStages(ByVal trag_UniId As Integer, ByVal TurnTransGroupId() As String, ByVal OnlyTransport As Boolean, ByVal ReservationDS As System.Data.DataSet) As System.Data.DataSet
            ' TurnTransGroupId is written as a sequence of string elements, and ReservationDS is
            ' embedded whole in the same request.
            Dim results() As Object = Me.Invoke("GetTransportStages", New Object() {trag_UniId, TurnTransGroupId, OnlyTransport, ReservationDS})
            ' The result is a new DataSet built from the response. ReservationDS is not updated by
            ' it.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginGetTransportStages(ByVal trag_UniId As Integer, ByVal TurnTransGroupId() As String, ByVal OnlyTransport As Boolean, ByVal ReservationDS As System.Data.DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same four values in the same order as the blocking GetTransportStages.
            Return Me.BeginInvoke("GetTransportStages", New Object() {trag_UniId, TurnTransGroupId, OnlyTransport, ReservationDS}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetTransportStages(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Rethrows any failure from the background request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/GetAccomCont", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAccomCont(ByVal trag_UniId As Integer, ByVal DateFrom As Date, ByVal DateTo As Date, ByVal accomroomtype_UniId As Integer) As System.Data.DataSet
            ' Sends the date range as two dateTime values plus two integer ids.
            Dim results() As Object = Me.Invoke("GetAccomCont", New Object() {trag_UniId, DateFrom, DateTo, accomroomtype_UniId})
            ' The response is returned as a DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginGetAccomCont(ByVal trag_UniId As Integer, ByVal DateFrom As Date, ByVal DateTo As Date, ByVal accomroomtype_UniId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form of GetAccomCont with unchanged arguments.
            Return Me.BeginInvoke("GetAccomCont", New Object() {trag_UniId, DateFrom, DateTo, accomroomtype_UniId}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndGetAccomCont(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Completes the call and casts element 0 to DataSet.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/ReservationSending", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReservationSending(ByVal trag_UniId As Integer, ByVal ReservationXML As String) As System.Data.DataSet
            ' ReservationXML is an ordinary string, so the serializer escapes its markup (for
            ' example < becomes &lt;). The server receives it as text that it must parse itself.
            Dim results() As Object = Me.Invoke("ReservationSending", New Object() {trag_UniId, ReservationXML})
            ' A DataSet comes back. Nothing means the response had no value.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginReservationSending(ByVal trag_UniId As Integer, ByVal ReservationXML As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form. The reservation text is sent exactly as passed.
            Return Me.BeginInvoke("ReservationSending", New Object() {trag_UniId, ReservationXML}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndReservationSending(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Errors from the reservation request surface here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mitenia.caltavik.hu/mitenia/MiteniaService/UnsuccessfulReservationMessage", RequestNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", ResponseNamespace:="http://mitenia.caltavik.hu/mitenia/MiteniaService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnsuccessfulReservationMessage(ByVal addressee As String) As System.Data.DataSet
            ' One string argument. The answer is a DataSet.
            Dim results() As Object = Me.Invoke("UnsuccessfulReservationMessage", New Object() {addressee})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '<remarks/>
        Public Function BeginUnsuccessfulReservationMessage(ByVal addressee As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Background form with the single addressee value.
            Return Me.BeginInvoke("UnsuccessfulReservationMessage", New Object() {addressee}, callback, asyncState)
        End Function
        
        '<remarks/>
        Public Function EndUnsuccessfulReservationMessage(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Call with the IAsyncResult returned by BeginUnsuccessfulReservationMessage.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Casts element 0 to DataSet, giving Nothing if the response had no value.
            Return CType(results(0),System.Data.DataSet)
        End Function
    End Class
    
End Namespace
