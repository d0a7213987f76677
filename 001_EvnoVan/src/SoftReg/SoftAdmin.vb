' Calls a remote SOAP service that administers software registration: it logs an administrator in,
' reads the software list as a DataSet, enables a software entry, updates its settings and deletes
' a record by table name and id. Each operation exposes a blocking method that calls Invoke with
' the operation name and an argument array and casts the first result. Most also expose a pair of
' ...Async overloads that call InvokeAsync with a lazily created callback. When the call finishes,
' that callback wraps the InvokeCompletedEventArgs into a typed Completed event. Because the class
' is partial, its delegate fields and other events live beside this code.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace SoftReg
    
    Partial Public Class SoftAdmin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each Completed event reports the outcome of its matching ...Async call, carrying the
        ''' results, any error, the cancelled flag and the caller's userState. InvokeAsync raises
        ''' completion on the synchronization context captured when the call started, so a UI
        ''' subscriber is called on its own thread.
        ''' </summary>
        Public Event GetCusTestInfoCompleted As GetCusTestInfoCompletedEventHandler
        
        Public Event UpdateCusTestInfoCompleted As UpdateCusTestInfoCompletedEventHandler
        
        Public Event DeleteTestInfoCompleted As DeleteTestInfoCompletedEventHandler
        
        Public Event GetCusCountCompleted As GetCusCountCompletedEventHandler
        
        Public Event GetCusInfoCompleted As GetCusInfoCompletedEventHandler
        
        Public Event GetDistrictCompleted As GetDistrictCompletedEventHandler
        
        Public Event SetCusRemarkCompleted As SetCusRemarkCompletedEventHandler
        
        Public Event SetCusPSWCompleted As SetCusPSWCompletedEventHandler
        
        Public Event getCusSoftInfoCompleted As getCusSoftInfoCompletedEventHandler
        
        Public Event CusSoftReRegCompleted As CusSoftReRegCompletedEventHandler
        
        Public Event getCusLicHistoryCompleted As getCusLicHistoryCompletedEventHandler
        
        Public Event getCusSoftRegCompleted As getCusSoftRegCompletedEventHandler
        
        Public Event getCusAddInfoCompleted As getCusAddInfoCompletedEventHandler
        
        Public Event getCusAddInfoCountCompleted As getCusAddInfoCountCompletedEventHandler
        
        Public Event UpdateCusAddInfoCompleted As UpdateCusAddInfoCompletedEventHandler
        
        Public Event getCusAddInfoLicCompleted As getCusAddInfoLicCompletedEventHandler
        
        Public Event UpdateRegPSWCardCompleted As UpdateRegPSWCardCompletedEventHandler
        
        Public Event getCardVoucherSoftCodeCompleted As getCardVoucherSoftCodeCompletedEventHandler
        
        Public Event CheckUserNameExistCompleted As CheckUserNameExistCompletedEventHandler
        
        Public Event CheckUserRegIDCompleted As CheckUserRegIDCompletedEventHandler
        
        Public Event AddUserRegCompleted As AddUserRegCompletedEventHandler
        
        Public Event getFProvinceCompleted As getFProvinceCompletedEventHandler
        
        Public Event getFCitysCompleted As getFCitysCompletedEventHandler
        
        Public Event getUserRegIDCompleted As getUserRegIDCompletedEventHandler
        
        Public Event CheckSoftInfoCompleted As CheckSoftInfoCompletedEventHandler
        
        Public Event AddSoftListCompleted As AddSoftListCompletedEventHandler
        
        Public Event getFSoftListCompleted As getFSoftListCompletedEventHandler
        
        Public Event AddUseOneRegCardCompleted As AddUseOneRegCardCompletedEventHandler
        
        Public Event MakeSoftOneRegLicFileCompleted As MakeSoftOneRegLicFileCompletedEventHandler
        
        Public Event CheckFOnceRegSoftCompleted As CheckFOnceRegSoftCompletedEventHandler
        
        Public Event AddUserInfoCompleted As AddUserInfoCompletedEventHandler
        
        Public Event getUserInfoCompleted As getUserInfoCompletedEventHandler
        
        Public Event UpdateUserInfoCompleted As UpdateUserInfoCompletedEventHandler
        
        Public Event UpdateUserPSWCompleted As UpdateUserPSWCompletedEventHandler
        
        Public Event DeleteUserInfoCompleted As DeleteUserInfoCompletedEventHandler
        
        Public Event SessionTestCompleted As SessionTestCompletedEventHandler
        
        ''' <summary>
        ''' The attribute sets the SOAPAction header and the request and response namespaces.
        ''' Wrapped literal style turns each parameter name into a child element of the request.
        ''' Renaming strAdminID or strPSW therefore changes the XML the server receives, not just
        ''' local code.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/AdminLogin", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AdminLogin(ByVal strAdminID As String, ByVal strPSW As String) As Boolean
            ' Invoke serializes the arguments in array order to match the method's parameters and
            ' blocks until the response arrives. A server fault is thrown here as a SoapException
            ' rather than being returned as False.
            Dim results() As Object = Me.Invoke("AdminLogin", New Object() {strAdminID, strPSW})
            ' results(0) holds the return value. A response of true comes back as a boxed Boolean
            ' and is unboxed here.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState means the caller cannot tell overlapping AdminLogin calls
        ''' apart in the completion event.
        ''' </summary>
        Public Overloads Sub AdminLoginAsync(ByVal strAdminID As String, ByVal strPSW As String)
            Me.AdminLoginAsync(strAdminID, strPSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once. The answer arrives only through the AdminLoginCompleted event, so
        ''' subscribe before calling.
        ''' </summary>
        Public Overloads Sub AdminLoginAsync(ByVal strAdminID As String, ByVal strPSW As String, ByVal userState As Object)
            ' The callback delegate is created on first use and then reused for every later
            ' AdminLogin call on this instance.
            If (Me.AdminLoginOperationCompleted Is Nothing) Then
                Me.AdminLoginOperationCompleted = AddressOf Me.OnAdminLoginOperationCompleted
            End If
            ' The same argument order as the blocking call is used. The callback receives an
            ' InvokeCompletedEventArgs whose Results, Error, Cancelled and UserState come from
            ' this invocation.
            Me.InvokeAsync("AdminLogin", New Object() {strAdminID, strPSW}, Me.AdminLoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnAdminLoginOperationCompleted(ByVal arg As Object)
            ' Not applies to the whole Is test, so this reads as "handlers are attached". With no
            ' subscribers, the result and any error are dropped without notice.
            If (Not (Me.AdminLoginCompletedEvent) Is Nothing) Then
                ' InvokeAsync passes its completion data as Object, so it is cast back to
                ' InvokeCompletedEventArgs before being unpacked.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array and the error, cancellation and state values are handed to
                ' the typed event args. On failure Error is set, and the caller must check it
                ' before reading the result.
                RaiseEvent AdminLoginCompleted(Me, New AdminLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getSoftInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getSoftInfo() As System.Data.DataSet
            ' New Object(-1) {} makes a zero-length array, because the upper bound is -1. The
            ' operation takes no parameters, so the request element is empty.
            Dim results() As Object = Me.Invoke("getSoftInfo", New Object(-1) {})
            ' The reply is deserialized into a DataSet, so the tables and columns are whatever
            ' schema the service sends back with it.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub getSoftInfoAsync()
            Me.getSoftInfoAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' This follows the same lazy-callback pattern as AdminLoginAsync. The empty argument array
        ''' must stay consistent with the blocking getSoftInfo.
        ''' </summary>
        Public Overloads Sub getSoftInfoAsync(ByVal userState As Object)
            If (Me.getSoftInfoOperationCompleted Is Nothing) Then
                Me.getSoftInfoOperationCompleted = AddressOf Me.OngetSoftInfoOperationCompleted
            End If
            Me.InvokeAsync("getSoftInfo", New Object(-1) {}, Me.getSoftInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OngetSoftInfoOperationCompleted(ByVal arg As Object)
            ' The handler check means the getSoftInfo result is discarded when no one listens to
            ' getSoftInfoCompleted.
            If (Not (Me.getSoftInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getSoftInfoCompleted(Me, New getSoftInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/SetSoftStart", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetSoftStart(ByVal softid As Integer) As Boolean
            ' softid is boxed into a one-element array. For example, SetSoftStart(5) sends a
            ' single softid element with value 5, and a Boolean comes back in results(0).
            Dim results() As Object = Me.Invoke("SetSoftStart", New Object() {softid})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetSoftStartAsync(ByVal softid As Integer)
            Me.SetSoftStartAsync(softid, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed through unchanged and returned in SetSoftStartCompletedEventArgs.
        ''' This lets a caller match a completion to the softid it sent.
        ''' </summary>
        Public Overloads Sub SetSoftStartAsync(ByVal softid As Integer, ByVal userState As Object)
            If (Me.SetSoftStartOperationCompleted Is Nothing) Then
                Me.SetSoftStartOperationCompleted = AddressOf Me.OnSetSoftStartOperationCompleted
            End If
            Me.InvokeAsync("SetSoftStart", New Object() {softid}, Me.SetSoftStartOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetSoftStartOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetSoftStartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetSoftStartCompleted(Me, New SetSoftStartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/UpdateSoftInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSoftInfo(ByVal softid As Integer, ByVal softname As String, ByVal regtype As Integer, ByVal regUnit As Integer, ByVal maxLimited As Date, ByVal bTest As Boolean, ByVal testLimited As Integer, ByVal testUnit As Integer, ByVal bAddInfo As Boolean) As Integer
            ' All nine values are sent positionally in the parameter order. Swapping regUnit and
            ' testUnit here, or in the async overload, would put each value under the other's
            ' element name. maxLimited is sent as an XML date-time.
            Dim results() As Object = Me.Invoke("UpdateSoftInfo", New Object() {softid, softname, regtype, regUnit, maxLimited, bTest, testLimited, testUnit, bAddInfo})
            ' The Integer reply is unboxed directly. Its meaning is defined by the service and is
            ' not interpreted here.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub UpdateSoftInfoAsync(ByVal softid As Integer, ByVal softname As String, ByVal regtype As Integer, ByVal regUnit As Integer, ByVal maxLimited As Date, ByVal bTest As Boolean, ByVal testLimited As Integer, ByVal testUnit As Integer, ByVal bAddInfo As Boolean)
            Me.UpdateSoftInfoAsync(softid, softname, regtype, regUnit, maxLimited, bTest, testLimited, testUnit, bAddInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument array must list the same nine values in the same order as the blocking
        ''' UpdateSoftInfo, or the async path would send different requests from the sync path.
        ''' </summary>
        Public Overloads Sub UpdateSoftInfoAsync(ByVal softid As Integer, ByVal softname As String, ByVal regtype As Integer, ByVal regUnit As Integer, ByVal maxLimited As Date, ByVal bTest As Boolean, ByVal testLimited As Integer, ByVal testUnit As Integer, ByVal bAddInfo As Boolean, ByVal userState As Object)
            If (Me.UpdateSoftInfoOperationCompleted Is Nothing) Then
                Me.UpdateSoftInfoOperationCompleted = AddressOf Me.OnUpdateSoftInfoOperationCompleted
            End If
            Me.InvokeAsync("UpdateSoftInfo", New Object() {softid, softname, regtype, regUnit, maxLimited, bTest, testLimited, testUnit, bAddInfo}, Me.UpdateSoftInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This runs once per finished UpdateSoftInfoAsync call, including failed or cancelled
        ''' ones. Those reach subscribers through Error and Cancelled rather than as an exception.
        ''' </summary>
        Private Sub OnUpdateSoftInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateSoftInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateSoftInfoCompleted(Me, New UpdateSoftInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/DeleteInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteInfo(ByVal tablename As String, ByVal id As Integer) As Boolean
            ' tablename travels as a plain string next to id. Which tables are accepted is decided
            ' entirely by the service, not checked on the client.
            Dim results() As Object = Me.Invoke("DeleteInfo", New Object() {tablename, id})
            ' The Boolean reply is returned as is. Unlike the operations above it, DeleteInfo has
            ' no asynchronous counterpart in this class.
            Return CType(results(0),Boolean)
        End Function
        
    End Class
    
End Namespace
