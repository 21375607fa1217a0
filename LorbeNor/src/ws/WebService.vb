Option Strict On
Option Explicit On


Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace ws

    ''' <summary>
    ''' DesignerCategory("code") makes the designer open this class as code, DebuggerStepThrough
    ''' makes the debugger step over its methods, and the binding attribute names the SOAP binding
    ''' and the namespace that the methods below belong to.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Web.Services.WebServiceBindingAttribute(Name:="LorbeNorWSSoap", [Namespace]:="http://update.lorbenor.example")> _
    Public Class LorbeNorWS
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The base constructor runs first and the endpoint is then fixed here; callers that need
        ''' another server must set Url after construction and before any call.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = "https://update.lorbenor.example/ws.asmx"
        End Sub

        ''' <summary>
        ''' The first argument is the SOAPAction sent with the request; Literal with Wrapped puts
        ''' the parameters inside an element named after the method, in the request namespace, so
        ''' parameter names and order are part of the wire format.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://update.lorbenor.example/Login", RequestNamespace:="http://update.lorbenor.example", ResponseNamespace:="http://update.lorbenor.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Login(ByVal vsEmail As String, ByVal vsPassword As String) As LoginAnswer
            ' Invoke finds this method by name through reflection to read the attribute above, so
            ' the string must match the method's name exactly; results(0) holds the deserialized
            ' return value.
            Dim results() As Object = Me.Invoke("Login", New Object() {vsEmail, vsPassword})
            Return CType(results(0), LoginAnswer)
        End Function

        ''' <summary>
        ''' Starts the same call without blocking; the callback, if given, runs when the reply
        ''' arrives, and asyncState comes back on the IAsyncResult.
        ''' </summary>
        Public Function BeginLogin(ByVal vsEmail As String, ByVal vsPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Login", New Object() {vsEmail, vsPassword}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Takes the IAsyncResult returned by BeginLogin; it blocks until the call ends and
        ''' rethrows any error the call raised, such as a SOAP fault.
        ''' </summary>
        Public Function EndLogin(ByVal asyncResult As System.IAsyncResult) As LoginAnswer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), LoginAnswer)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://update.lorbenor.example/UpdateNote", RequestNamespace:="http://update.lorbenor.example", ResponseNamespace:="http://update.lorbenor.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateNote(ByVal vdtDateLastUpdate As Date, ByVal vsLanguage As String, ByVal vsReserved As String) As String
            ' The Date is sent as an XML dateTime value, in the position given by the method's
            ' parameter order.
            Dim results() As Object = Me.Invoke("UpdateNote", New Object() {vdtDateLastUpdate, vsLanguage, vsReserved})
            Return CType(results(0), String)
        End Function

        Public Function BeginUpdateNote(ByVal vdtDateLastUpdate As Date, ByVal vsLanguage As String, ByVal vsReserved As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpdateNote", New Object() {vdtDateLastUpdate, vsLanguage, vsReserved}, callback, asyncState)
        End Function

        Public Function EndUpdateNote(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), String)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://update.lorbenor.example/Subscribe", RequestNamespace:="http://update.lorbenor.example", ResponseNamespace:="http://update.lorbenor.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Subscribe(ByVal vsEmail As String, ByVal vsPassword As String) As Boolean
            Dim results() As Object = Me.Invoke("Subscribe", New Object() {vsEmail, vsPassword})
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginSubscribe(ByVal vsEmail As String, ByVal vsPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Subscribe", New Object() {vsEmail, vsPassword}, callback, asyncState)
        End Function

        Public Function EndSubscribe(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://update.lorbenor.example/CurrentFiles", RequestNamespace:="http://update.lorbenor.example", ResponseNamespace:="http://update.lorbenor.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function CurrentFiles(ByVal oFileSizeDates() As FileSizeDate) As String
            ' The array is wrapped as the single element of a new Object array; passing it
            ' directly would, through array covariance, make each FileSizeDate a separate
            ' parameter.
            Dim results() As Object = Me.Invoke("CurrentFiles", New Object() {oFileSizeDates})
            Return CType(results(0), String)
        End Function

        Public Function BeginCurrentFiles(ByVal oFileSizeDates() As FileSizeDate, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CurrentFiles", New Object() {oFileSizeDates}, callback, asyncState)
        End Function

        Public Function EndCurrentFiles(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), String)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://update.lorbenor.example/ReportInformation", RequestNamespace:="http://update.lorbenor.example", ResponseNamespace:="http://update.lorbenor.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ReportInformation(ByVal name As String, ByVal email As String, ByVal reportType As ReportType, ByVal comment As String) As Boolean
            ' ReportType is an enum, which the XML serializer writes as its member name, so
            ' renaming a member changes what is sent.
            Dim results() As Object = Me.Invoke("ReportInformation", New Object() {name, email, reportType, comment})
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginReportInformation(ByVal name As String, ByVal email As String, ByVal reportType As ReportType, ByVal comment As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ReportInformation", New Object() {name, email, reportType, comment}, callback, asyncState)
        End Function

        Public Function EndReportInformation(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function
    End Class

    ''' <summary>
    ''' The serializer maps the public fields to elements of the same names in this namespace, so
    ''' renaming a field breaks the match with the service's replies.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://update.lorbenor.example")> _
    Public Class LoginAnswer

        ''' <summary>
        ''' A Guid is written and read as its string form in the XML.
        ''' </summary>
        Public IdSession As System.Guid

        Public Message As String
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://update.lorbenor.example")> _
    Public Class FileSizeDate

        Public FileName As String

        Public Folder As String

        ''' <summary>
        ''' A Long holds file sizes beyond the Integer range.
        ''' </summary>
        Public Size As Long

        Public CreatedDate As Date

        ''' <summary>
        ''' A plain String: the caller must already have Base64-encoded the data, since nothing in
        ''' this class encodes it.
        ''' </summary>
        Public Base64Data As String
    End Class

End Namespace
