Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PelvanixWS
    
    ''' <summary>
    ''' Client proxy for the SendMail web method; every call goes through the base
    ''' SoapHttpClientProtocol using the binding name and namespace declared here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="PelvanixWebServiceSoap", [Namespace]:="http://tempuri.org/PelvanixWebService/Service1")>  _
    Public Class PelvanixWebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the app settings under this key, so the server can be
            ' changed in configuration without rebuilding; when the key is missing the lookup
            ' gives Nothing and the built-in address below is used.
            Dim urlSetting As String = System.Configuration.ConfigurationSettings.AppSettings("Pelvanix.Concept.Client.PelvanixWS.PelvanixWebService")
            If Not urlSetting Is Nothing Then
                Me.Url = urlSetting
            Else
                Me.Url = "http://www.pelvanix.example/webservices/pelvanixwebservice.asmx"
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call: it waits for the server's reply and throws if the call fails, so a False
        ''' return means the server itself reported failure.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PelvanixWebService/Service1/SendMail", RequestNamespace:="http://tempuri.org/PelvanixWebService/Service1", ResponseNamespace:="http://tempuri.org/PelvanixWebService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMail(ByVal subject As String, ByVal message As String, ByVal recepientEmail As String, ByVal senderEmail As String) As Boolean
            ' The array order must match the declared parameter order, because the values are
            ' serialized as the wrapped request elements in that order.
            Dim results() As Object = Me.Invoke("SendMail", New Object() {subject, message, recepientEmail, senderEmail})
            ' The service's single Boolean result arrives as the first element of the results
            ' array.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts the same call without blocking; pass the returned IAsyncResult to EndSendMail to
        ''' collect the Boolean, and callback runs when the reply arrives.
        ''' </summary>
        Public Function BeginSendMail(ByVal subject As String, ByVal message As String, ByVal recepientEmail As String, ByVal senderEmail As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendMail", New Object() {subject, message, recepientEmail, senderEmail}, callback, asyncState)
        End Function
        
        Public Function EndSendMail(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' EndInvoke waits for the call to finish if it has not yet, and raises any error from
            ' it here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
    End Class
    
End Namespace
