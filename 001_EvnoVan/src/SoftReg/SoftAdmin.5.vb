' Wraps fourteen remote SOAP operations of a registration service so each can be called either
' blocking or in the background. Each operation has a blocking function that passes its arguments
' to the base class Invoke and casts the first returned value. It also has two Async overloads
' that start the same request through InvokeAsync, and a private callback that turns the base
' class's completion data into a typed event. Each operation's callback delegate is held in a
' field that is filled on the first asynchronous call and reused afterwards. An event is raised
' only when a handler is attached.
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
        ''' The attribute fixes the SOAP action and the request and response namespaces. With
        ''' Literal use and Wrapped style, the five arguments travel as child elements of a single
        ''' element named after the operation, so the parameter names and order here define the
        ''' message the server must accept.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/UpdateRegPSWCard", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateRegPSWCard(ByVal cusid As Integer, ByVal softid As Integer, ByVal cardid As String, ByVal regdate As Date, ByVal remark As String) As Boolean
            ' Invoke looks up this method's metadata by the name string, so the string must equal
            ' the function's own name. The object array is matched to the parameters by position,
            ' so reordering it would serialize values under the wrong element names.
            Dim results() As Object = Me.Invoke("UpdateRegPSWCard", New Object() {cusid, softid, cardid, regdate, remark})
            ' results(0) holds the deserialized return value. A SOAP fault never reaches this line
            ' because Invoke throws first, and CType turns a missing value into False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so handlers cannot tell apart two pending calls started
        ''' through this overload.
        ''' </summary>
        Public Overloads Sub UpdateRegPSWCardAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal cardid As String, ByVal regdate As Date, ByVal remark As String)
            Me.UpdateRegPSWCardAsync(cusid, softid, cardid, regdate, remark, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once. The Boolean outcome arrives later in UpdateRegPSWCardCompleted, not as
        ''' a return value.
        ''' </summary>
        Public Overloads Sub UpdateRegPSWCardAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal cardid As String, ByVal regdate As Date, ByVal remark As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and then shared by every
            ' later call of this operation, so no delegate is allocated per request.
            If (Me.UpdateRegPSWCardOperationCompleted Is Nothing) Then
                Me.UpdateRegPSWCardOperationCompleted = AddressOf Me.OnUpdateRegPSWCardOperationCompleted
            End If
            ' userState is carried untouched into the completion args, which is how a handler
            ' matches a result to the call that started it.
            Me.InvokeAsync("UpdateRegPSWCard", New Object() {cusid, softid, cardid, regdate, remark}, Me.UpdateRegPSWCardOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs for every finished UpdateRegPSWCard request, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OnUpdateRegPSWCardOperationCompleted(ByVal arg As Object)
            ' UpdateRegPSWCardCompletedEvent is the backing delegate Visual Basic creates for the
            ' UpdateRegPSWCardCompleted event. With no handler attached, the result and any error
            ' are silently dropped.
            If (Not (Me.UpdateRegPSWCardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed on rather than thrown, so a handler must check
                ' them before it trusts the result.
                RaiseEvent UpdateRegPSWCardCompleted(Me, New UpdateRegPSWCardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same Literal, Wrapped binding as the other operations, but the response element carries
        ''' a string, so the return type here is String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getCardVoucherSoftCode", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCardVoucherSoftCode(ByVal CardTypeID As Integer, ByVal CardID As String) As String
            ' Two arguments are sent in declared order. CardTypeID is serialized as an integer
            ' element and CardID as a string element.
            Dim results() As Object = Me.Invoke("getCardVoucherSoftCode", New Object() {CardTypeID, CardID})
            ' Casting to String leaves a missing value as Nothing instead of failing, so callers
            ' should allow for Nothing as well as real text.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand for the userState overload with Nothing as the state.
        ''' </summary>
        Public Overloads Sub getCardVoucherSoftCodeAsync(ByVal CardTypeID As Integer, ByVal CardID As String)
            Me.getCardVoucherSoftCodeAsync(CardTypeID, CardID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request without waiting. The string result is delivered later through
        ''' getCardVoucherSoftCodeCompleted.
        ''' </summary>
        Public Overloads Sub getCardVoucherSoftCodeAsync(ByVal CardTypeID As Integer, ByVal CardID As String, ByVal userState As Object)
            ' Lazy one-time set-up of the shared callback delegate for this operation.
            If (Me.getCardVoucherSoftCodeOperationCompleted Is Nothing) Then
                Me.getCardVoucherSoftCodeOperationCompleted = AddressOf Me.OngetCardVoucherSoftCodeOperationCompleted
            End If
            ' The argument array must keep the same order as in the blocking
            ' getCardVoucherSoftCode, because both are serialized against the same parameter list.
            Me.InvokeAsync("getCardVoucherSoftCode", New Object() {CardTypeID, CardID}, Me.getCardVoucherSoftCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OngetCardVoucherSoftCodeOperationCompleted(ByVal arg As Object)
            ' Skips building event args when nobody listens on getCardVoucherSoftCodeCompleted.
            If (Not (Me.getCardVoucherSoftCodeCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs boxed as Object, so
                ' this cast matches what the base class supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getCardVoucherSoftCodeCompleted(Me, New getCardVoucherSoftCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The single logid parameter becomes the only child of the wrapped request element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/CheckUserNameExist", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckUserNameExist(ByVal logid As String) As Boolean
            ' Blocks the calling thread until the response is received or the request throws, for
            ' example on a timeout or a SOAP fault.
            Dim results() As Object = Me.Invoke("CheckUserNameExist", New Object() {logid})
            ' A Boolean reply is converted with CType. Connection and server errors surface as
            ' exceptions from Invoke, not as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Delegates to the two-argument overload with a Nothing state.
        ''' </summary>
        Public Overloads Sub CheckUserNameExistAsync(ByVal logid As String)
            Me.CheckUserNameExistAsync(logid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Several CheckUserNameExist calls may be outstanding at once. Give each a distinct
        ''' userState if the handler needs to know which name a reply belongs to.
        ''' </summary>
        Public Overloads Sub CheckUserNameExistAsync(ByVal logid As String, ByVal userState As Object)
            ' Reuses the stored delegate after the first call, so the callback target stays the
            ' same for all calls.
            If (Me.CheckUserNameExistOperationCompleted Is Nothing) Then
                Me.CheckUserNameExistOperationCompleted = AddressOf Me.OnCheckUserNameExistOperationCompleted
            End If
            ' Queues the request on the base class, which later calls
            ' OnCheckUserNameExistOperationCompleted with the outcome.
            Me.InvokeAsync("CheckUserNameExist", New Object() {logid}, Me.CheckUserNameExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckUserNameExistOperationCompleted(ByVal arg As Object)
            ' Uses the event's backing field to test for subscribers before doing any work.
            If (Not (Me.CheckUserNameExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw results array, error, cancel flag and state into the operation's
                ' own args type for subscribers.
                RaiseEvent CheckUserNameExistCompleted(Me, New CheckUserNameExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Despite the similar name to getUserRegID, this operation returns a Boolean, and the
        ''' attribute binds it to its own SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/CheckUserRegID", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckUserRegID(ByVal name As String) As Boolean
            ' The name argument is the only element of the request.
            Dim results() As Object = Me.Invoke("CheckUserRegID", New Object() {name})
            ' Results holds one item because the operation has no out parameters, so index 0 is
            ' the return value.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Shorthand overload with no caller state.
        ''' </summary>
        Public Overloads Sub CheckUserRegIDAsync(ByVal name As String)
            Me.CheckUserRegIDAsync(name, Nothing)
        End Sub
        
        ''' <summary>
        ''' The answer arrives through CheckUserRegIDCompleted. Nothing is returned here.
        ''' </summary>
        Public Overloads Sub CheckUserRegIDAsync(ByVal name As String, ByVal userState As Object)
            ' The first asynchronous call creates the delegate, and later calls reuse it.
            If (Me.CheckUserRegIDOperationCompleted Is Nothing) Then
                Me.CheckUserRegIDOperationCompleted = AddressOf Me.OnCheckUserRegIDOperationCompleted
            End If
            ' Passing the stored delegate rather than a new AddressOf keeps one callback instance
            ' per operation.
            Me.InvokeAsync("CheckUserRegID", New Object() {name}, Me.CheckUserRegIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckUserRegIDOperationCompleted(ByVal arg As Object)
            ' When the event has no handlers, the finished request is ignored.
            If (Not (Me.CheckUserRegIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Args are built from the base class data in the same four-field order as every
                ' other callback in the class.
                RaiseEvent CheckUserRegIDCompleted(Me, New CheckUserRegIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes one complex CusInfo argument, which XmlSerializer writes as a nested element
        ''' inside the wrapped request, using that type's own public members.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/AddUserReg", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddUserReg(ByVal aInfo As CusInfo) As Boolean
            ' aInfo is serialized at call time, so later changes to the object do not affect a
            ' request that has already been sent.
            Dim results() As Object = Me.Invoke("AddUserReg", New Object() {aInfo})
            ' True or False comes from the server. A Nothing result would convert to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub AddUserRegAsync(ByVal aInfo As CusInfo)
            Me.AddUserRegAsync(aInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' The CusInfo instance is held by the pending request until it is serialized, so changing
        ''' it right after this call may alter what is sent.
        ''' </summary>
        Public Overloads Sub AddUserRegAsync(ByVal aInfo As CusInfo, ByVal userState As Object)
            ' One-time delegate set-up shared by all AddUserReg asynchronous calls.
            If (Me.AddUserRegOperationCompleted Is Nothing) Then
                Me.AddUserRegOperationCompleted = AddressOf Me.OnAddUserRegOperationCompleted
            End If
            ' The single-element array mirrors the blocking AddUserReg call.
            Me.InvokeAsync("AddUserReg", New Object() {aInfo}, Me.AddUserRegOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddUserRegOperationCompleted(ByVal arg As Object)
            ' Nothing is raised unless AddUserRegCompleted has a subscriber.
            If (Not (Me.AddUserRegCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The outcome, including any error or cancellation, reaches the handler only
                ' through these args.
                RaiseEvent AddUserRegCompleted(Me, New AddUserRegCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no parameters, so the request wrapper is empty and only the action and namespace
        ''' identify the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getFProvince", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getFProvince() As System.Data.DataSet
            ' New Object(-1) {} is a zero-length array, because an upper bound of -1 leaves no
            ' elements. It must be passed instead of Nothing to say there are no arguments.
            Dim results() As Object = Me.Invoke("getFProvince", New Object(-1) {})
            ' The DataSet is rebuilt on the client from the XML in the response, so each call
            ' returns a new instance that the caller may change freely.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub getFProvinceAsync()
            Me.getFProvinceAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Because the operation takes no arguments, userState is the only way to tell concurrent
        ''' getFProvince calls apart.
        ''' </summary>
        Public Overloads Sub getFProvinceAsync(ByVal userState As Object)
            ' The shared completion delegate is created once and then reused.
            If (Me.getFProvinceOperationCompleted Is Nothing) Then
                Me.getFProvinceOperationCompleted = AddressOf Me.OngetFProvinceOperationCompleted
            End If
            ' Also sends a zero-length argument array, matching the blocking call.
            Me.InvokeAsync("getFProvince", New Object(-1) {}, Me.getFProvinceOperationCompleted, userState)
        End Sub
        
        Private Sub OngetFProvinceOperationCompleted(ByVal arg As Object)
            ' Drops the DataSet when nobody handles getFProvinceCompleted.
            If (Not (Me.getFProvinceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet inside Results is passed on as received, without being copied.
                RaiseEvent getFProvinceCompleted(Me, New getFProvinceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' provinceid is sent as a string element, even where the values look numeric.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getFCitys", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getFCitys(ByVal provinceid As String) As System.Data.DataSet
            ' Each call performs a separate round trip, so repeated calls with the same provinceid
            ' are not cached here.
            Dim results() As Object = Me.Invoke("getFCitys", New Object() {provinceid})
            ' Cast to DataSet. A Nothing result stays Nothing, so callers should check it before
            ' reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub getFCitysAsync(ByVal provinceid As String)
            Me.getFCitysAsync(provinceid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Results come back through getFCitysCompleted, with userState available to match replies
        ''' to province requests.
        ''' </summary>
        Public Overloads Sub getFCitysAsync(ByVal provinceid As String, ByVal userState As Object)
            ' Lazy, single assignment of the callback delegate.
            If (Me.getFCitysOperationCompleted Is Nothing) Then
                Me.getFCitysOperationCompleted = AddressOf Me.OngetFCitysOperationCompleted
            End If
            ' The one-element array matches the blocking overload's parameter list.
            Me.InvokeAsync("getFCitys", New Object() {provinceid}, Me.getFCitysOperationCompleted, userState)
        End Sub
        
        Private Sub OngetFCitysOperationCompleted(ByVal arg As Object)
            ' Guard so that unobserved completions cost only this check.
            If (Not (Me.getFCitysCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the results array, error, cancel flag and caller state to subscribers.
                RaiseEvent getFCitysCompleted(Me, New getFCitysCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike CheckUserRegID, the reply is an Integer, and it is read from the first result
        ''' slot.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getUserRegID", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getUserRegID(ByVal name As String) As Integer
            ' Same request shape as CheckUserRegID: one name element, but a different SOAP action.
            Dim results() As Object = Me.Invoke("getUserRegID", New Object() {name})
            ' CType to Integer maps a missing value to 0, so the caller cannot tell 0 from an
            ' absent reply.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub getUserRegIDAsync(ByVal name As String)
            Me.getUserRegIDAsync(name, Nothing)
        End Sub
        
        ''' <summary>
        ''' The integer result is delivered through getUserRegIDCompleted.
        ''' </summary>
        Public Overloads Sub getUserRegIDAsync(ByVal name As String, ByVal userState As Object)
            ' Creates the delegate on first use only.
            If (Me.getUserRegIDOperationCompleted Is Nothing) Then
                Me.getUserRegIDOperationCompleted = AddressOf Me.OngetUserRegIDOperationCompleted
            End If
            ' The argument order must match the parameter list of getUserRegID.
            Me.InvokeAsync("getUserRegID", New Object() {name}, Me.getUserRegIDOperationCompleted, userState)
        End Sub
        
        Private Sub OngetUserRegIDOperationCompleted(ByVal arg As Object)
            ' Returns early when nothing listens.
            If (Not (Me.getUserRegIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in the operation-specific args type.
                RaiseEvent getUserRegIDCompleted(Me, New getUserRegIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The three parameters _CusID, _SoftID and _SoftCode also make up the argument list of
        ''' getFSoftList, and the first three of AddSoftList. The same values can therefore be
        ''' passed along unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/CheckSoftInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckSoftInfo(ByVal _CusID As Integer, ByVal _SoftID As Integer, ByVal _SoftCode As String) As Boolean
            ' For example, CheckSoftInfo(3, 7, code) sends _CusID 3, then _SoftID 7, then the code
            ' string, in that element order.
            Dim results() As Object = Me.Invoke("CheckSoftInfo", New Object() {_CusID, _SoftID, _SoftCode})
            ' Boolean reply. Network or server failures throw instead of returning False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub CheckSoftInfoAsync(ByVal _CusID As Integer, ByVal _SoftID As Integer, ByVal _SoftCode As String)
            Me.CheckSoftInfoAsync(_CusID, _SoftID, _SoftCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The result is delivered through CheckSoftInfoCompleted.
        ''' </summary>
        Public Overloads Sub CheckSoftInfoAsync(ByVal _CusID As Integer, ByVal _SoftID As Integer, ByVal _SoftCode As String, ByVal userState As Object)
            ' The delegate is created once and reused for every asynchronous call.
            If (Me.CheckSoftInfoOperationCompleted Is Nothing) Then
                Me.CheckSoftInfoOperationCompleted = AddressOf Me.OnCheckSoftInfoOperationCompleted
            End If
            ' Must keep the same three-item order as the blocking CheckSoftInfo.
            Me.InvokeAsync("CheckSoftInfo", New Object() {_CusID, _SoftID, _SoftCode}, Me.CheckSoftInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckSoftInfoOperationCompleted(ByVal arg As Object)
            ' Skips work when no handler is attached.
            If (Not (Me.CheckSoftInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled from the base class reach the handler unchanged.
                RaiseEvent CheckSoftInfoCompleted(Me, New CheckSoftInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five scalar parameters. The first three match CheckSoftInfo, and _AnotherName and
        ''' _AddInfo are sent after them as plain strings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/AddSoftList", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddSoftList(ByVal _CusID As Integer, ByVal _SoftID As Integer, ByVal _SoftCode As String, ByVal _AnotherName As String, ByVal _AddInfo As String) As Boolean
            ' Swapping _AnotherName and _AddInfo in this array would still compile, because both
            ' are strings, but it would send each value under the other's element name.
            Dim results() As Object = Me.Invoke("AddSoftList", New Object() {_CusID, _SoftID, _SoftCode, _AnotherName, _AddInfo})
            ' Boolean result read from the first slot.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards all five values with a Nothing state.
        ''' </summary>
        Public Overloads Sub AddSoftListAsync(ByVal _CusID As Integer, ByVal _SoftID As Integer, ByVal _SoftCode As String, ByVal _AnotherName As String, ByVal _AddInfo As String)
            Me.AddSoftListAsync(_CusID, _SoftID, _SoftCode, _AnotherName, _AddInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Outcome reported through AddSoftListCompleted.
        ''' </summary>
        Public Overloads Sub AddSoftListAsync(ByVal _CusID As Integer, ByVal _SoftID As Integer, ByVal _SoftCode As String, ByVal _AnotherName As String, ByVal _AddInfo As String, ByVal userState As Object)
            ' First-call creation of the shared delegate.
            If (Me.AddSoftListOperationCompleted Is Nothing) Then
                Me.AddSoftListOperationCompleted = AddressOf Me.OnAddSoftListOperationCompleted
            End If
            ' Same five-item order as the blocking call.
            Me.InvokeAsync("AddSoftList", New Object() {_CusID, _SoftID, _SoftCode, _AnotherName, _AddInfo}, Me.AddSoftListOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddSoftListOperationCompleted(ByVal arg As Object)
            ' Does nothing if no handler listens.
            If (Not (Me.AddSoftListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds the typed args from the four completion fields.
                RaiseEvent AddSoftListCompleted(Me, New AddSoftListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three inputs as CheckSoftInfo, but a DataSet is returned instead of a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getFSoftList", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getFSoftList(ByVal _CusID As Integer, ByVal _SoftID As Integer, ByVal _SoftCode As String) As System.Data.DataSet
            ' Three arguments in declared order.
            Dim results() As Object = Me.Invoke("getFSoftList", New Object() {_CusID, _SoftID, _SoftCode})
            ' The DataSet is deserialized from the response. A Nothing reply stays Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub getFSoftListAsync(ByVal _CusID As Integer, ByVal _SoftID As Integer, ByVal _SoftCode As String)
            Me.getFSoftListAsync(_CusID, _SoftID, _SoftCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet arrives through getFSoftListCompleted.
        ''' </summary>
        Public Overloads Sub getFSoftListAsync(ByVal _CusID As Integer, ByVal _SoftID As Integer, ByVal _SoftCode As String, ByVal userState As Object)
            ' Lazy, one-time set-up of the callback delegate.
            If (Me.getFSoftListOperationCompleted Is Nothing) Then
                Me.getFSoftListOperationCompleted = AddressOf Me.OngetFSoftListOperationCompleted
            End If
            ' The array order mirrors the blocking getFSoftList.
            Me.InvokeAsync("getFSoftList", New Object() {_CusID, _SoftID, _SoftCode}, Me.getFSoftListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetFSoftListOperationCompleted(ByVal arg As Object)
            ' Ignores the completion when no handler is attached.
            If (Not (Me.getFSoftListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet stays inside Results, and any error is passed on with it.
                RaiseEvent getFSoftListCompleted(Me, New getFSoftListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an Integer rather than a Boolean, so the server can send back more than a yes or
        ''' no. The meaning of each value is decided by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/AddUseOneRegCard", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddUseOneRegCard(ByVal _UserID As Integer, ByVal SoftID As Integer, ByVal strSoftCode As String, ByVal CardID As String, ByVal CardPSW As String) As Integer
            ' Five arguments: user id and software id as integers, then the software code, card id
            ' and card password as strings, in that order.
            Dim results() As Object = Me.Invoke("AddUseOneRegCard", New Object() {_UserID, SoftID, strSoftCode, CardID, CardPSW})
            ' A missing reply converts to 0, which the caller cannot tell apart from a real 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub AddUseOneRegCardAsync(ByVal _UserID As Integer, ByVal SoftID As Integer, ByVal strSoftCode As String, ByVal CardID As String, ByVal CardPSW As String)
            Me.AddUseOneRegCardAsync(_UserID, SoftID, strSoftCode, CardID, CardPSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' The integer result arrives through AddUseOneRegCardCompleted.
        ''' </summary>
        Public Overloads Sub AddUseOneRegCardAsync(ByVal _UserID As Integer, ByVal SoftID As Integer, ByVal strSoftCode As String, ByVal CardID As String, ByVal CardPSW As String, ByVal userState As Object)
            ' Delegate created on the first asynchronous call only.
            If (Me.AddUseOneRegCardOperationCompleted Is Nothing) Then
                Me.AddUseOneRegCardOperationCompleted = AddressOf Me.OnAddUseOneRegCardOperationCompleted
            End If
            ' The card id and password are placed in the same positions as in the blocking call.
            Me.InvokeAsync("AddUseOneRegCard", New Object() {_UserID, SoftID, strSoftCode, CardID, CardPSW}, Me.AddUseOneRegCardOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddUseOneRegCardOperationCompleted(ByVal arg As Object)
            ' Skips delivery when there is no handler.
            If (Not (Me.AddUseOneRegCardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results, error, cancel flag and state to subscribers.
                RaiseEvent AddUseOneRegCardCompleted(Me, New AddUseOneRegCardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The four inputs are sent in the order userid, username, softid, strSoftCode, and the
        ''' reply is a single string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/MakeSoftOneRegLicFile", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MakeSoftOneRegLicFile(ByVal userid As Integer, ByVal username As String, ByVal softid As Integer, ByVal strSoftCode As String) As String
            ' Blocks until the server has built and returned its string.
            Dim results() As Object = Me.Invoke("MakeSoftOneRegLicFile", New Object() {userid, username, softid, strSoftCode})
            ' The string is returned as received. A Nothing reply stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub MakeSoftOneRegLicFileAsync(ByVal userid As Integer, ByVal username As String, ByVal softid As Integer, ByVal strSoftCode As String)
            Me.MakeSoftOneRegLicFileAsync(userid, username, softid, strSoftCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The string result arrives through MakeSoftOneRegLicFileCompleted.
        ''' </summary>
        Public Overloads Sub MakeSoftOneRegLicFileAsync(ByVal userid As Integer, ByVal username As String, ByVal softid As Integer, ByVal strSoftCode As String, ByVal userState As Object)
            ' One-time delegate creation.
            If (Me.MakeSoftOneRegLicFileOperationCompleted Is Nothing) Then
                Me.MakeSoftOneRegLicFileOperationCompleted = AddressOf Me.OnMakeSoftOneRegLicFileOperationCompleted
            End If
            ' The four-item array must keep the order of the blocking overload.
            Me.InvokeAsync("MakeSoftOneRegLicFile", New Object() {userid, username, softid, strSoftCode}, Me.MakeSoftOneRegLicFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnMakeSoftOneRegLicFileOperationCompleted(ByVal arg As Object)
            ' Avoids building args when no one subscribes.
            If (Not (Me.MakeSoftOneRegLicFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the string result and any error on to subscribers together.
                RaiseEvent MakeSoftOneRegLicFileCompleted(Me, New MakeSoftOneRegLicFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Card id and password come first here, then the integer software id, which differs from
        ''' the order used by AddUseOneRegCard.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/CheckFOnceRegSoft", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckFOnceRegSoft(ByVal _CardID As String, ByVal _CardPSW As String, ByVal _SoftID As Integer) As Boolean
            ' Three arguments, sent in declared order.
            Dim results() As Object = Me.Invoke("CheckFOnceRegSoft", New Object() {_CardID, _CardPSW, _SoftID})
            ' Boolean reply taken from the first result slot.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing state.
        ''' </summary>
        Public Overloads Sub CheckFOnceRegSoftAsync(ByVal _CardID As String, ByVal _CardPSW As String, ByVal _SoftID As Integer)
            Me.CheckFOnceRegSoftAsync(_CardID, _CardPSW, _SoftID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The result is delivered through CheckFOnceRegSoftCompleted.
        ''' </summary>
        Public Overloads Sub CheckFOnceRegSoftAsync(ByVal _CardID As String, ByVal _CardPSW As String, ByVal _SoftID As Integer, ByVal userState As Object)
            ' Creates the shared delegate once.
            If (Me.CheckFOnceRegSoftOperationCompleted Is Nothing) Then
                Me.CheckFOnceRegSoftOperationCompleted = AddressOf Me.OnCheckFOnceRegSoftOperationCompleted
            End If
            ' The order must match CheckFOnceRegSoft: card id, password, then software id.
            Me.InvokeAsync("CheckFOnceRegSoft", New Object() {_CardID, _CardPSW, _SoftID}, Me.CheckFOnceRegSoftOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckFOnceRegSoftOperationCompleted(ByVal arg As Object)
            ' Returns without raising when no handler is attached.
            If (Not (Me.CheckFOnceRegSoftCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Last of the fourteen callbacks. It follows the same pattern of copying the
                ' completion fields into typed args.
                RaiseEvent CheckFOnceRegSoftCompleted(Me, New CheckFOnceRegSoftCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
    End Class
    
End Namespace
