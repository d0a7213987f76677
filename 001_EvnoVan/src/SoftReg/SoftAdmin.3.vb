' Client-side proxy methods for a SOAP web service. Each remote operation has three parts: a
' blocking function that sends its arguments through Invoke and casts the first returned element
' to the declared type, and two asynchronous overloads. The short async overload forwards Nothing
' as the user state. The long one stores a callback delegate in a per-operation field the first
' time it runs, then starts InvokeAsync. When the call finishes, the base class runs the private
' completion handler, which turns the generic InvokeCompletedEventArgs into an operation-specific
' event. Those delegate fields and event backing delegates are per-instance state shared by every
' call made through one proxy object.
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
        ''' Literal use and Wrapped style, the request body is one element named after the
        ''' operation, holding one child element per parameter. Renaming strFilter, or editing any
        ''' namespace string, changes the XML the server receives and can break the call even though
        ''' it still compiles.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetPSWCardCount", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPSWCardCount(ByVal strFilter As String) As Integer
            ' Invoke serializes the Object array by position against the method's parameters and
            ' blocks until the response arrives. A SOAP fault from the server is thrown as a
            ' SoapException, not returned. The returned array holds the return value first,
            ' followed by any out parameters (there are none here).
            Dim results() As Object = Me.Invoke("GetPSWCardCount", New Object() {strFilter})
            ' CType unboxes the Integer. If the response carries no value, results(0) is Nothing,
            ' and CType of Nothing to Integer gives 0, which looks the same as a genuine count of
            ' zero.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Callers use this overload when they do not need to tell concurrent calls apart; the
        ''' completion event then reports a UserState of Nothing.
        ''' </summary>
        Public Overloads Sub GetPSWCardCountAsync(ByVal strFilter As String)
            Me.GetPSWCardCountAsync(strFilter, Nothing)
        End Sub
        
        Public Overloads Sub GetPSWCardCountAsync(ByVal strFilter As String, ByVal userState As Object)
            ' The delegate is created on the first async call and reused by every later call on
            ' this proxy instance. InvokeAsync is handed this field, so the field must be filled
            ' before the call on the next line.
            If (Me.GetPSWCardCountOperationCompleted Is Nothing) Then
                Me.GetPSWCardCountOperationCompleted = AddressOf Me.OnGetPSWCardCountOperationCompleted
            End If
            ' InvokeAsync returns at once. The callback is posted through the synchronization
            ' context captured when the call began, so in a Windows Forms caller the completion
            ' event runs on the UI thread. userState is the value that CancelAsync uses to find
            ' this particular call.
            Me.InvokeAsync("GetPSWCardCount", New Object() {strFilter}, Me.GetPSWCardCountOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class passes the completion data typed as Object; its runtime type is
        ''' InvokeCompletedEventArgs, which the cast inside relies on.
        ''' </summary>
        Private Sub OnGetPSWCardCountOperationCompleted(ByVal arg As Object)
            ' The event's backing delegate is Nothing while no handler is attached. RaiseEvent
            ' would do nothing in that case anyway, so this test only skips the cast and the
            ' allocation of the event-args object.
            If (Not (Me.GetPSWCardCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed over, and the event-args type picks the return
                ' value out of it. Error is set if the call failed, and Cancelled is set after
                ' CancelAsync.
                RaiseEvent GetPSWCardCountCompleted(Me, New GetPSWCardCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The four parameters go out as elements named softid, ProductID, info and softsite in
        ''' that order, so their names and order here form the wire contract with the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/UpdatePSWCardRemark", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePSWCardRemark(ByVal softid As Integer, ByVal ProductID As String, ByVal info As String, ByVal softsite As Integer) As Boolean
            ' The array order must match the parameter list, because Invoke pairs values with
            ' parameters by position. Swapping softid and softsite would silently send each value
            ' under the other's element.
            Dim results() As Object = Me.Invoke("UpdatePSWCardRemark", New Object() {softid, ProductID, info, softsite})
            ' CType of Nothing to Boolean gives False, so a response without a value reads the
            ' same as an explicit False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdatePSWCardRemarkAsync(ByVal softid As Integer, ByVal ProductID As String, ByVal info As String, ByVal softsite As Integer)
            ' Delegates to the full overload with a Nothing user state, so both overloads share
            ' one completion path and one event.
            Me.UpdatePSWCardRemarkAsync(softid, ProductID, info, softsite, Nothing)
        End Sub
        
        Public Overloads Sub UpdatePSWCardRemarkAsync(ByVal softid As Integer, ByVal ProductID As String, ByVal info As String, ByVal softsite As Integer, ByVal userState As Object)
            ' Same lazy setup as the other operations. This field is reused for every
            ' UpdatePSWCardRemark async call made on this instance.
            If (Me.UpdatePSWCardRemarkOperationCompleted Is Nothing) Then
                Me.UpdatePSWCardRemarkOperationCompleted = AddressOf Me.OnUpdatePSWCardRemarkOperationCompleted
            End If
            ' The argument array is built afresh for each call, so later changes to the caller's
            ' variables do not affect a request already started.
            Me.InvokeAsync("UpdatePSWCardRemark", New Object() {softid, ProductID, info, softsite}, Me.UpdatePSWCardRemarkOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatePSWCardRemarkOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdatePSWCardRemarkCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised even when invokeArgs.Error is set, so handlers must check
                ' Error or Cancelled before reading the result.
                RaiseEvent UpdatePSWCardRemarkCompleted(Me, New UpdatePSWCardRemarkCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The idlst array is serialized as one parameter element holding a sequence of string
        ''' items, not as separate parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/SetCardStatus", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCardStatus(ByVal tablename As String, ByVal idlst() As String, ByVal StatusID As Integer) As Boolean
            ' idlst stays a single slot of the Object array, so the array always has three
            ' elements. For example, five ids still give {tablename, idlst, StatusID}, with idlst
            ' holding the five strings.
            Dim results() As Object = Me.Invoke("SetCardStatus", New Object() {tablename, idlst, StatusID})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetCardStatusAsync(ByVal tablename As String, ByVal idlst() As String, ByVal StatusID As Integer)
            ' Forwards with a Nothing user state. The tablename, idlst and StatusID arguments are
            ' passed through unchanged.
            Me.SetCardStatusAsync(tablename, idlst, StatusID, Nothing)
        End Sub
        
        Public Overloads Sub SetCardStatusAsync(ByVal tablename As String, ByVal idlst() As String, ByVal StatusID As Integer, ByVal userState As Object)
            If (Me.SetCardStatusOperationCompleted Is Nothing) Then
                Me.SetCardStatusOperationCompleted = AddressOf Me.OnSetCardStatusOperationCompleted
            End If
            ' The idlst array reference is placed in the argument array, and serialization happens
            ' after this call returns. Changing the caller's array before the request goes out
            ' could therefore alter what is sent.
            Me.InvokeAsync("SetCardStatus", New Object() {tablename, idlst, StatusID}, Me.SetCardStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetCardStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetCardStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured at the start of the call. The Boolean result is
                ' inside invokeArgs.Results at index 0.
                RaiseEvent SetCardStatusCompleted(Me, New SetCardStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/SetPSWCardStatus", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPSWCardStatus(ByVal idlst() As String, ByVal StatusID As Integer) As Boolean
            ' This works like SetCardStatus but has no table-name parameter. The argument array
            ' here has exactly two slots: the id array and the status.
            Dim results() As Object = Me.Invoke("SetPSWCardStatus", New Object() {idlst, StatusID})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetPSWCardStatusAsync(ByVal idlst() As String, ByVal StatusID As Integer)
            ' Forwards with a Nothing user state, so results of concurrent calls cannot be told
            ' apart by UserState.
            Me.SetPSWCardStatusAsync(idlst, StatusID, Nothing)
        End Sub
        
        Public Overloads Sub SetPSWCardStatusAsync(ByVal idlst() As String, ByVal StatusID As Integer, ByVal userState As Object)
            If (Me.SetPSWCardStatusOperationCompleted Is Nothing) Then
                Me.SetPSWCardStatusOperationCompleted = AddressOf Me.OnSetPSWCardStatusOperationCompleted
            End If
            ' The cached delegate from the field above routes completion to
            ' OnSetPSWCardStatusOperationCompleted.
            Me.InvokeAsync("SetPSWCardStatus", New Object() {idlst, StatusID}, Me.SetPSWCardStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPSWCardStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetPSWCardStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args wrap the same four values as every other operation: results,
                ' error, cancelled flag and user state.
                RaiseEvent SetPSWCardStatusCompleted(Me, New SetPSWCardStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation takes no parameters, so the wrapped request element is empty apart from
        ''' its name and namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetAddInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAddInfo() As System.Data.DataSet
            ' New Object(-1) {} is a zero-length array, because -1 is its upper bound. Invoke
            ' still needs an argument array when there is nothing to send.
            Dim results() As Object = Me.Invoke("GetAddInfo", New Object(-1) {})
            ' The DataSet is rebuilt from the XML in the response. If the response carries no
            ' value, CType yields Nothing, so callers should test the result for Nothing before
            ' using its tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetAddInfoAsync()
            ' With no operation arguments, the only thing this overload supplies is the Nothing
            ' user state.
            Me.GetAddInfoAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetAddInfoAsync(ByVal userState As Object)
            If (Me.GetAddInfoOperationCompleted Is Nothing) Then
                Me.GetAddInfoOperationCompleted = AddressOf Me.OnGetAddInfoOperationCompleted
            End If
            ' An empty argument array is used here as well, matching the synchronous call above.
            Me.InvokeAsync("GetAddInfo", New Object(-1) {}, Me.GetAddInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAddInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAddInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetAddInfoCompletedEventArgs receives the raw Results array, so the DataSet is
                ' at index 0, as in the synchronous path.
                RaiseEvent GetAddInfoCompleted(Me, New GetAddInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/UpdateAddInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateAddInfo(ByVal id As Integer, ByVal name As String, ByVal softlist As String) As Integer
            ' The three values go in declared order: id, name, softlist. The Integer return is
            ' taken from results(0), and an absent value becomes 0.
            Dim results() As Object = Me.Invoke("UpdateAddInfo", New Object() {id, name, softlist})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub UpdateAddInfoAsync(ByVal id As Integer, ByVal name As String, ByVal softlist As String)
            ' Forwards to the full overload with a Nothing user state.
            Me.UpdateAddInfoAsync(id, name, softlist, Nothing)
        End Sub
        
        Public Overloads Sub UpdateAddInfoAsync(ByVal id As Integer, ByVal name As String, ByVal softlist As String, ByVal userState As Object)
            If (Me.UpdateAddInfoOperationCompleted Is Nothing) Then
                Me.UpdateAddInfoOperationCompleted = AddressOf Me.OnUpdateAddInfoOperationCompleted
            End If
            ' The same cached-delegate pattern applies. The three-element argument array must
            ' match the order used by the synchronous call.
            Me.InvokeAsync("UpdateAddInfo", New Object() {id, name, softlist}, Me.UpdateAddInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateAddInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateAddInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event fires only when at least one handler is attached. Otherwise the
                ' completion is dropped without any error.
                RaiseEvent UpdateAddInfoCompleted(Me, New UpdateAddInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six parameters go out in a fixed order. Decimal maps to xs:decimal, so a price such as
        ''' 9.90 is sent as an exact decimal, not a binary floating-point value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/UpdateAddCardTypeInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateAddCardTypeInfo(ByVal typeid As Integer, ByVal addinfoid As Integer, ByVal typeName As String, ByVal count As Integer, ByVal price As Decimal, ByVal remark As String) As Integer
            ' The argument order typeid, addinfoid, typeName, count, price, remark must match the
            ' parameter list. For example, swapping count and typeid would send the count under
            ' the typeid element.
            Dim results() As Object = Me.Invoke("UpdateAddCardTypeInfo", New Object() {typeid, addinfoid, typeName, count, price, remark})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub UpdateAddCardTypeInfoAsync(ByVal typeid As Integer, ByVal addinfoid As Integer, ByVal typeName As String, ByVal count As Integer, ByVal price As Decimal, ByVal remark As String)
            ' Forwards all six values and Nothing as the user state.
            Me.UpdateAddCardTypeInfoAsync(typeid, addinfoid, typeName, count, price, remark, Nothing)
        End Sub
        
        Public Overloads Sub UpdateAddCardTypeInfoAsync(ByVal typeid As Integer, ByVal addinfoid As Integer, ByVal typeName As String, ByVal count As Integer, ByVal price As Decimal, ByVal remark As String, ByVal userState As Object)
            If (Me.UpdateAddCardTypeInfoOperationCompleted Is Nothing) Then
                Me.UpdateAddCardTypeInfoOperationCompleted = AddressOf Me.OnUpdateAddCardTypeInfoOperationCompleted
            End If
            ' Arguments are boxed into the array, so the Decimal and Integer values are copied at
            ' the time of the call.
            Me.InvokeAsync("UpdateAddCardTypeInfo", New Object() {typeid, addinfoid, typeName, count, price, remark}, Me.UpdateAddCardTypeInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateAddCardTypeInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateAddCardTypeInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled come straight from the base class, and the Integer result is
                ' still at index 0 of Results.
                RaiseEvent UpdateAddCardTypeInfoCompleted(Me, New UpdateAddCardTypeInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/SetAddCardTypeStart", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetAddCardTypeStart(ByVal addinfoid As Integer, ByVal cardtype As Integer) As Boolean
            ' Two Integer arguments are sent as addinfoid and cardtype, and the Boolean answer is
            ' unboxed from the first result slot.
            Dim results() As Object = Me.Invoke("SetAddCardTypeStart", New Object() {addinfoid, cardtype})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetAddCardTypeStartAsync(ByVal addinfoid As Integer, ByVal cardtype As Integer)
            ' Forwards both identifiers and a Nothing user state.
            Me.SetAddCardTypeStartAsync(addinfoid, cardtype, Nothing)
        End Sub
        
        Public Overloads Sub SetAddCardTypeStartAsync(ByVal addinfoid As Integer, ByVal cardtype As Integer, ByVal userState As Object)
            If (Me.SetAddCardTypeStartOperationCompleted Is Nothing) Then
                Me.SetAddCardTypeStartOperationCompleted = AddressOf Me.OnSetAddCardTypeStartOperationCompleted
            End If
            ' InvokeAsync starts the request, and completion is delivered later through
            ' OnSetAddCardTypeStartOperationCompleted.
            Me.InvokeAsync("SetAddCardTypeStart", New Object() {addinfoid, cardtype}, Me.SetAddCardTypeStartOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetAddCardTypeStartOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetAddCardTypeStartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises SetAddCardTypeStartCompleted with the wrapped outcome. Handlers read
                ' Error before trusting the result.
                RaiseEvent SetAddCardTypeStartCompleted(Me, New SetAddCardTypeStartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' limitedDate is a String, so no date conversion or validation happens on the client; the
        ''' server receives exactly the text the caller passes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/MarkAddInfoCard", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarkAddInfoCard(ByVal addinfoid As Integer, ByVal cardtype As Integer, ByVal count As Integer, ByVal limitedDate As String) As Boolean
            ' Four values go by position: addinfoid, cardtype, count, limitedDate. count is sent
            ' as given, including zero or negative values, because nothing here checks it.
            Dim results() As Object = Me.Invoke("MarkAddInfoCard", New Object() {addinfoid, cardtype, count, limitedDate})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub MarkAddInfoCardAsync(ByVal addinfoid As Integer, ByVal cardtype As Integer, ByVal count As Integer, ByVal limitedDate As String)
            ' Forwards all four arguments with Nothing as the user state.
            Me.MarkAddInfoCardAsync(addinfoid, cardtype, count, limitedDate, Nothing)
        End Sub
        
        Public Overloads Sub MarkAddInfoCardAsync(ByVal addinfoid As Integer, ByVal cardtype As Integer, ByVal count As Integer, ByVal limitedDate As String, ByVal userState As Object)
            If (Me.MarkAddInfoCardOperationCompleted Is Nothing) Then
                Me.MarkAddInfoCardOperationCompleted = AddressOf Me.OnMarkAddInfoCardOperationCompleted
            End If
            ' The cached delegate and the user state go to InvokeAsync, and the method returns
            ' before the server replies.
            Me.InvokeAsync("MarkAddInfoCard", New Object() {addinfoid, cardtype, count, limitedDate}, Me.MarkAddInfoCardOperationCompleted, userState)
        End Sub
        
        Private Sub OnMarkAddInfoCardOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarkAddInfoCardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the captured context. MarkAddInfoCardCompletedEventArgs carries the
                ' Boolean in Results.
                RaiseEvent MarkAddInfoCardCompleted(Me, New MarkAddInfoCardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetAddCardCount", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAddCardCount(ByVal strFilter As String) As Integer
            ' The filter string is sent unchanged, so its syntax is whatever the server accepts. A
            ' Nothing result converts to 0.
            Dim results() As Object = Me.Invoke("GetAddCardCount", New Object() {strFilter})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetAddCardCountAsync(ByVal strFilter As String)
            ' Forwards strFilter with a Nothing user state.
            Me.GetAddCardCountAsync(strFilter, Nothing)
        End Sub
        
        Public Overloads Sub GetAddCardCountAsync(ByVal strFilter As String, ByVal userState As Object)
            If (Me.GetAddCardCountOperationCompleted Is Nothing) Then
                Me.GetAddCardCountOperationCompleted = AddressOf Me.OnGetAddCardCountOperationCompleted
            End If
            ' The filter is placed in a one-element argument array, matching the single parameter
            ' of the synchronous call.
            Me.InvokeAsync("GetAddCardCount", New Object() {strFilter}, Me.GetAddCardCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAddCardCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAddCardCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only raised when a handler is attached. The count is read from Results by the
                ' event-args type.
                RaiseEvent GetAddCardCountCompleted(Me, New GetAddCardCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The paging arguments page and PageCount and the sort flag bAsc are sent exactly as
        ''' given. Nothing here checks that page is positive or that PageCount is non-zero.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetAddCardsInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAddCardsInfo(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal bAsc As Boolean) As System.Data.DataSet
            ' Argument order is strFilter, page, PageCount, bAsc. For example, page 2 with
            ' PageCount 20 is sent as the values 2 and 20; how they select rows is decided by the
            ' server.
            Dim results() As Object = Me.Invoke("GetAddCardsInfo", New Object() {strFilter, page, PageCount, bAsc})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetAddCardsInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal bAsc As Boolean)
            ' Forwards the filter, the paging values and the sort flag with a Nothing user state.
            Me.GetAddCardsInfoAsync(strFilter, page, PageCount, bAsc, Nothing)
        End Sub
        
        Public Overloads Sub GetAddCardsInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal bAsc As Boolean, ByVal userState As Object)
            If (Me.GetAddCardsInfoOperationCompleted Is Nothing) Then
                Me.GetAddCardsInfoOperationCompleted = AddressOf Me.OnGetAddCardsInfoOperationCompleted
            End If
            ' Builds the same four-element array as the synchronous call and starts the request
            ' without blocking.
            Me.InvokeAsync("GetAddCardsInfo", New Object() {strFilter, page, PageCount, bAsc}, Me.GetAddCardsInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAddCardsInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAddCardsInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet arrives inside Results and is Nothing if the response carries no
                ' value.
                RaiseEvent GetAddCardsInfoCompleted(Me, New GetAddCardsInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetTestInfoCount", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTestInfoCount(ByVal strFilter As String) As Integer
            ' Same shape as the other count queries: one filter string in, and an Integer out
            ' through CType.
            Dim results() As Object = Me.Invoke("GetTestInfoCount", New Object() {strFilter})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetTestInfoCountAsync(ByVal strFilter As String)
            ' Forwards strFilter with a Nothing user state.
            Me.GetTestInfoCountAsync(strFilter, Nothing)
        End Sub
        
        Public Overloads Sub GetTestInfoCountAsync(ByVal strFilter As String, ByVal userState As Object)
            If (Me.GetTestInfoCountOperationCompleted Is Nothing) Then
                Me.GetTestInfoCountOperationCompleted = AddressOf Me.OnGetTestInfoCountOperationCompleted
            End If
            ' The cached delegate is reused here, and InvokeAsync returns before the response
            ' arrives.
            Me.InvokeAsync("GetTestInfoCount", New Object() {strFilter}, Me.GetTestInfoCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTestInfoCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTestInfoCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the results, error, cancelled flag and user state into
                ' GetTestInfoCountCompletedEventArgs for handlers.
                RaiseEvent GetTestInfoCountCompleted(Me, New GetTestInfoCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike GetAddCardsInfo, this query has no sort flag. Only the filter, page and PageCount
        ''' are sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetCusTestInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCusTestInfo(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer) As System.Data.DataSet
            ' The three-element array must follow the parameter order. A DataSet is returned, or
            ' Nothing if the response carries no value.
            Dim results() As Object = Me.Invoke("GetCusTestInfo", New Object() {strFilter, page, PageCount})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetCusTestInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer)
            ' Forwards the filter and paging values with a Nothing user state.
            Me.GetCusTestInfoAsync(strFilter, page, PageCount, Nothing)
        End Sub
        
        Public Overloads Sub GetCusTestInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal userState As Object)
            If (Me.GetCusTestInfoOperationCompleted Is Nothing) Then
                Me.GetCusTestInfoOperationCompleted = AddressOf Me.OnGetCusTestInfoOperationCompleted
            End If
            ' The argument array mirrors the synchronous call, and completion is routed through
            ' the cached delegate.
            Me.InvokeAsync("GetCusTestInfo", New Object() {strFilter, page, PageCount}, Me.GetCusTestInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCusTestInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCusTestInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the captured synchronization context once the call ends, fails or is
                ' cancelled.
                RaiseEvent GetCusTestInfoCompleted(Me, New GetCusTestInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ValidDate is a String, so date formatting is left to the caller, and the server receives
        ''' it as plain text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/UpdateCusTestInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateCusTestInfo(ByVal softid As Integer, ByVal softcode As String, ByVal addinfo As String, ByVal ValidDate As String, ByVal remark As String) As Boolean
            ' The five values go by position: softid, softcode, addinfo, ValidDate, remark. The
            ' Boolean comes from results(0), and an absent value gives False.
            Dim results() As Object = Me.Invoke("UpdateCusTestInfo", New Object() {softid, softcode, addinfo, ValidDate, remark})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateCusTestInfoAsync(ByVal softid As Integer, ByVal softcode As String, ByVal addinfo As String, ByVal ValidDate As String, ByVal remark As String)
            ' Forwards all five arguments and Nothing as the user state.
            Me.UpdateCusTestInfoAsync(softid, softcode, addinfo, ValidDate, remark, Nothing)
        End Sub
        
        Public Overloads Sub UpdateCusTestInfoAsync(ByVal softid As Integer, ByVal softcode As String, ByVal addinfo As String, ByVal ValidDate As String, ByVal remark As String, ByVal userState As Object)
            ' As in the other operations, the field is filled on first use and then reused for
            ' later async calls on this instance.
            If (Me.UpdateCusTestInfoOperationCompleted Is Nothing) Then
                Me.UpdateCusTestInfoOperationCompleted = AddressOf Me.OnUpdateCusTestInfoOperationCompleted
            End If
            ' The request starts with the five arguments in the same order as the synchronous
            ' call, and the method returns before any reply.
            Me.InvokeAsync("UpdateCusTestInfo", New Object() {softid, softcode, addinfo, ValidDate, remark}, Me.UpdateCusTestInfoOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
