' Wraps a SOAP web service in a client class built on SoapHttpClientProtocol. Each remote
' operation has three members: a blocking method that goes through Invoke, and a Begin/End pair
' that goes through BeginInvoke and EndInvoke. A caller passes the IAsyncResult returned by a
' Begin method to the matching End method to collect the reply. Every operation returns the first
' element of the response array, cast to String.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MNBWebService
''' <summary>
''' The binding name and namespace here, and the SOAP actions on each method, must match the service
''' description, or the server will not recognise the requests.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="MNBArfolyamServiceSoap", [Namespace]:="http://www.mnb.hu/webservices/")>  _
Public Class MNBArfolyamService
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    '''<remarks/>
    Public Sub New()
        MyBase.New
        ' The endpoint is set once at construction; callers can reassign Url before calling to
        ' target another host.
        Me.Url = "http://www.mnb.hu/arfolyamok.asmx"
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.mnb.hu/webservices/GetInfo", RequestNamespace:="http://www.mnb.hu/webservices/", ResponseNamespace:="http://www.mnb.hu/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetInfo() As String
        ' The empty array (upper bound -1) is passed because GetInfo takes no parameters. The name
        ' string must match the method's SOAP operation.
        Dim results() As Object = Me.Invoke("GetInfo", New Object(-1) {})
        ' The wrapped response holds the single return value at index 0. An absent value casts to
        ' Nothing.
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Function BeginGetInfo(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("GetInfo", New Object(-1) {}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetInfo(ByVal asyncResult As System.IAsyncResult) As String
        ' EndInvoke waits for the reply if it has not yet arrived, and raises any SOAP fault from
        ' the call here instead of in BeginGetInfo.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.mnb.hu/webservices/GetCurrentExchangeRates", RequestNamespace:="http://www.mnb.hu/webservices/", ResponseNamespace:="http://www.mnb.hu/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetCurrentExchangeRates() As String
        Dim results() As Object = Me.Invoke("GetCurrentExchangeRates", New Object(-1) {})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Function BeginGetCurrentExchangeRates(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("GetCurrentExchangeRates", New Object(-1) {}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetCurrentExchangeRates(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.mnb.hu/webservices/GetExchangeRates", RequestNamespace:="http://www.mnb.hu/webservices/", ResponseNamespace:="http://www.mnb.hu/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetExchangeRates(ByVal startDate As String, ByVal endDate As String, ByVal currencyNames As String) As String
        ' The array order must follow the operation's parameter order: startDate, endDate, then
        ' currencyNames.
        Dim results() As Object = Me.Invoke("GetExchangeRates", New Object() {startDate, endDate, currencyNames})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Function BeginGetExchangeRates(ByVal startDate As String, ByVal endDate As String, ByVal currencyNames As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Uses the same argument order as the synchronous GetExchangeRates.
        Return Me.BeginInvoke("GetExchangeRates", New Object() {startDate, endDate, currencyNames}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetExchangeRates(ByVal asyncResult As System.IAsyncResult) As String
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
End Class
End Namespace
