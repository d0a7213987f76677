' Client-side SOAP proxy members that forward each named operation to a remote web service, each
' one exposed three ways. A synchronous function packs its arguments into an object array, calls
' the inherited Invoke with the operation name as a string, and casts the first element of the
' reply array to its declared return type. A pair of Async overloads start the same request
' without blocking. The shorter overload passes Nothing as user state. The longer one stores a
' per-operation callback delegate in a field the first time it runs and hands it to InvokeAsync.
' When the request ends, that callback unwraps the InvokeCompletedEventArgs and raises the
' matching Completed event with a typed args object carrying results, error, cancellation flag and
' user state.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace SoftReg
    
    Partial Public Class SoftAdmin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub DeleteInfoAsync(ByVal tablename As String, ByVal id As Integer)
            ' Forwards to the three-argument overload with Nothing as user state, so
            ' DeleteInfoCompleted handlers receive UserState = Nothing and cannot use it to tell
            ' overlapping DeleteInfo calls apart.
            Me.DeleteInfoAsync(tablename, id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteInfoAsync(ByVal tablename As String, ByVal id As Integer, ByVal userState As Object)
            ' The completion delegate is created only on first use and then reused for every later
            ' DeleteInfo call on this proxy instance. It must be assigned before the InvokeAsync
            ' call below, which receives whatever the field holds at that moment as its callback.
            If (Me.DeleteInfoOperationCompleted Is Nothing) Then
                Me.DeleteInfoOperationCompleted = AddressOf Me.OnDeleteInfoOperationCompleted
            End If
            ' InvokeAsync finds the operation by the string "DeleteInfo", so the string must stay
            ' in step with the attributed method of that name on this class. The two-element array
            ' must keep the order tablename, id. userState is passed through untouched and
            ' reappears as invokeArgs.UserState in the completion handler.
            Me.InvokeAsync("DeleteInfo", New Object() {tablename, id}, Me.DeleteInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished DeleteInfo request, whether it succeeded, failed or was
        ''' cancelled. Its single Object parameter matches the callback delegate type, which is why
        ''' the argument has to be cast before use.
        ''' </summary>
        Private Sub OnDeleteInfoOperationCompleted(ByVal arg As Object)
            ' DeleteInfoCompletedEvent is the hidden backing field VB generates for the
            ' DeleteInfoCompleted event. Testing it for Nothing skips allocating the args object
            ' when no handler is attached.
            If (Not (Me.DeleteInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Nothing is thrown here even if the call failed. A failure reaches handlers only
                ' through the Error value, and the whole Results array is forwarded for the typed
                ' args to read.
                RaiseEvent DeleteInfoCompleted(Me, New DeleteInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/SetCardTypeStart", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCardTypeStart(ByVal softid As Integer, ByVal cardtype As Integer) As Boolean
            ' Blocks the calling thread until the service replies. A SOAP fault or transport
            ' failure comes out of Invoke as an exception, not as a False result.
            Dim results() As Object = Me.Invoke("SetCardTypeStart", New Object() {softid, cardtype})
            ' Only element 0 of the reply is read. In VB, CType(Nothing, Boolean) gives False, so
            ' an absent return value looks the same to callers as an explicit False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetCardTypeStartAsync(ByVal softid As Integer, ByVal cardtype As Integer)
            ' Convenience overload that starts SetCardTypeStart with no user state; completion is
            ' observed only through the SetCardTypeStartCompleted event.
            Me.SetCardTypeStartAsync(softid, cardtype, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetCardTypeStartAsync(ByVal softid As Integer, ByVal cardtype As Integer, ByVal userState As Object)
            ' Lazily binds OnSetCardTypeStartOperationCompleted once per proxy. Every asynchronous
            ' SetCardTypeStart call after the first shares the same delegate instance.
            If (Me.SetCardTypeStartOperationCompleted Is Nothing) Then
                Me.SetCardTypeStartOperationCompleted = AddressOf Me.OnSetCardTypeStartOperationCompleted
            End If
            ' Builds the same {softid, cardtype} array as the synchronous SetCardTypeStart, so
            ' both paths send identical requests. The call returns immediately, and the Boolean
            ' outcome arrives later inside the event args.
            Me.InvokeAsync("SetCardTypeStart", New Object() {softid, cardtype}, Me.SetCardTypeStartOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for SetCardTypeStartAsync. The results array it forwards is the same
        ''' reply whose element 0 the synchronous version casts to Boolean.
        ''' </summary>
        Private Sub OnSetCardTypeStartOperationCompleted(ByVal arg As Object)
            ' If no handler is attached to SetCardTypeStartCompleted, the outcome of the request,
            ' including any error, is silently dropped.
            If (Not (Me.SetCardTypeStartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetCardTypeStartCompleted(Me, New SetCardTypeStartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/UpdateCardTypeInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateCardTypeInfo(ByVal softid As Integer, ByVal typeid As Integer, ByVal typeName As String, ByVal count As Integer, ByVal price As Decimal, ByVal remark As String) As Integer
            ' The six arguments must stay in declaration order: softid, typeid, typeName, count,
            ' price and remark become indexes 0 through 5. Swapping two same-typed values such as
            ' softid and typeid would still compile but send the wrong data.
            Dim results() As Object = Me.Invoke("UpdateCardTypeInfo", New Object() {softid, typeid, typeName, count, price, remark})
            ' An absent return value converts to 0 through CType, so a caller cannot tell it apart
            ' from a genuine zero returned by the service.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateCardTypeInfoAsync(ByVal softid As Integer, ByVal typeid As Integer, ByVal typeName As String, ByVal count As Integer, ByVal price As Decimal, ByVal remark As String)
            ' Passes the six values through unchanged and adds Nothing as the seventh argument for
            ' user state.
            Me.UpdateCardTypeInfoAsync(softid, typeid, typeName, count, price, remark, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateCardTypeInfoAsync(ByVal softid As Integer, ByVal typeid As Integer, ByVal typeName As String, ByVal count As Integer, ByVal price As Decimal, ByVal remark As String, ByVal userState As Object)
            ' Uses the same lazy-initialisation pattern as the other operations. The field keeps
            ' the delegate alive for the lifetime of the proxy once the first asynchronous
            ' UpdateCardTypeInfo call has been made.
            If (Me.UpdateCardTypeInfoOperationCompleted Is Nothing) Then
                Me.UpdateCardTypeInfoOperationCompleted = AddressOf Me.OnUpdateCardTypeInfoOperationCompleted
            End If
            ' price travels as a Decimal inside the object array and is serialised by the SOAP
            ' layer. No rounding or range check happens on this side.
            Me.InvokeAsync("UpdateCardTypeInfo", New Object() {softid, typeid, typeName, count, price, remark}, Me.UpdateCardTypeInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateCardTypeInfoOperationCompleted(ByVal arg As Object)
            ' The typed UpdateCardTypeInfoCompletedEventArgs is built only when someone listens,
            ' so an unobserved call costs no extra allocation.
            If (Not (Me.UpdateCardTypeInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateCardTypeInfoCompleted(Me, New UpdateCardTypeInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/MarkCard", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarkCard(ByVal softid As Integer, ByVal cardtype As Integer, ByVal count As Integer, ByVal limitedDate As String) As Boolean
            ' limitedDate is sent as a plain string with no parsing or format check here. Any date
            ' formatting has to be agreed between caller and service.
            Dim results() As Object = Me.Invoke("MarkCard", New Object() {softid, cardtype, count, limitedDate})
            ' The reply's first element becomes the Boolean result. An exception from Invoke means
            ' the line is never reached.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MarkCardAsync(ByVal softid As Integer, ByVal cardtype As Integer, ByVal count As Integer, ByVal limitedDate As String)
            ' Starts MarkCard with Nothing as user state; the four request values are passed
            ' through in their original order.
            Me.MarkCardAsync(softid, cardtype, count, limitedDate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MarkCardAsync(ByVal softid As Integer, ByVal cardtype As Integer, ByVal count As Integer, ByVal limitedDate As String, ByVal userState As Object)
            ' The MarkCardOperationCompleted field is set only when still Nothing, which keeps one
            ' callback instance per proxy across repeated calls.
            If (Me.MarkCardOperationCompleted Is Nothing) Then
                Me.MarkCardOperationCompleted = AddressOf Me.OnMarkCardOperationCompleted
            End If
            ' Same four-element array as the synchronous MarkCard. It must be kept identical, or
            ' the two paths would send different requests.
            Me.InvokeAsync("MarkCard", New Object() {softid, cardtype, count, limitedDate}, Me.MarkCardOperationCompleted, userState)
        End Sub
        
        Private Sub OnMarkCardOperationCompleted(ByVal arg As Object)
            ' VB's generated MarkCardCompletedEvent field is non-Nothing only while at least one
            ' handler is attached.
            If (Not (Me.MarkCardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MarkCardCompleted(Me, New MarkCardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetCardsInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCardsInfo(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal bAsc As Boolean) As System.Data.DataSet
            ' page, PageCount and bAsc are forwarded exactly as given. No range check is done, so
            ' for example page = 0 or a negative PageCount reaches the service unchanged.
            Dim results() As Object = Me.Invoke("GetCardsInfo", New Object() {strFilter, page, PageCount, bAsc})
            ' The cast keeps a Nothing reply as Nothing, so callers should check the DataSet
            ' before reading its Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCardsInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal bAsc As Boolean)
            ' Paging arguments are passed through untouched to the overload that accepts user
            ' state.
            Me.GetCardsInfoAsync(strFilter, page, PageCount, bAsc, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCardsInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal bAsc As Boolean, ByVal userState As Object)
            ' The callback delegate for GetCardsInfo is created once and shared by all later
            ' asynchronous page requests on this proxy.
            If (Me.GetCardsInfoOperationCompleted Is Nothing) Then
                Me.GetCardsInfoOperationCompleted = AddressOf Me.OnGetCardsInfoOperationCompleted
            End If
            ' Several page requests can be outstanding at once. A distinct userState per request
            ' is how a completion handler can tell which page a reply belongs to.
            Me.InvokeAsync("GetCardsInfo", New Object() {strFilter, page, PageCount, bAsc}, Me.GetCardsInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCardsInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCardsInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet is not unpacked here. It stays inside invokeArgs.Results and is
                ' handed to GetCardsInfoCompletedEventArgs together with the error and
                ' cancellation state.
                RaiseEvent GetCardsInfoCompleted(Me, New GetCardsInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetCardCount", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCardCount(ByVal strFilter As String) As Integer
            ' Sends a one-element array {strFilter}. The service's integer reply is cast from
            ' element 0, and Nothing would become 0.
            Dim results() As Object = Me.Invoke("GetCardCount", New Object() {strFilter})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCardCountAsync(ByVal strFilter As String)
            ' Single-argument form that adds Nothing as user state.
            Me.GetCardCountAsync(strFilter, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCardCountAsync(ByVal strFilter As String, ByVal userState As Object)
            ' Binds the GetCardCount completion callback the first time an asynchronous count is
            ' requested.
            If (Me.GetCardCountOperationCompleted Is Nothing) Then
                Me.GetCardCountOperationCompleted = AddressOf Me.OnGetCardCountOperationCompleted
            End If
            ' strFilter is the only payload. The integer result reaches the GetCardCountCompleted
            ' handlers through the args' results array.
            Me.InvokeAsync("GetCardCount", New Object() {strFilter}, Me.GetCardCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCardCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCardCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context InvokeAsync arranges for completion, carrying the same
                ' four values every other Completed event in this class receives.
                RaiseEvent GetCardCountCompleted(Me, New GetCardCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/MarkPSWCard", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarkPSWCard(ByVal softid As Integer, ByVal count As Integer, ByVal sitecount As Integer) As Boolean
            ' Three integers are sent in the order softid, count, sitecount. Reordering the array
            ' would silently swap count and sitecount, since both are Integer.
            Dim results() As Object = Me.Invoke("MarkPSWCard", New Object() {softid, count, sitecount})
            ' The outcome is read from element 0 and converted to Boolean, with False for an
            ' absent value.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MarkPSWCardAsync(ByVal softid As Integer, ByVal count As Integer, ByVal sitecount As Integer)
            ' Forwards with Nothing as user state.
            Me.MarkPSWCardAsync(softid, count, sitecount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MarkPSWCardAsync(ByVal softid As Integer, ByVal count As Integer, ByVal sitecount As Integer, ByVal userState As Object)
            ' Lazily stores the MarkPSWCard completion delegate so later calls reuse it.
            If (Me.MarkPSWCardOperationCompleted Is Nothing) Then
                Me.MarkPSWCardOperationCompleted = AddressOf Me.OnMarkPSWCardOperationCompleted
            End If
            ' Starts the request and returns at once. The Boolean result is available only in the
            ' MarkPSWCardCompleted event.
            Me.InvokeAsync("MarkPSWCard", New Object() {softid, count, sitecount}, Me.MarkPSWCardOperationCompleted, userState)
        End Sub
        
        Private Sub OnMarkPSWCardOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarkPSWCardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps results, error, cancellation and user state into
                ' MarkPSWCardCompletedEventArgs for subscribers.
                RaiseEvent MarkPSWCardCompleted(Me, New MarkPSWCardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/MakeParterID", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MakeParterID(ByVal count As Integer) As Boolean
            ' count is the single argument, sent as a one-element array. The reply's element 0 is
            ' cast to Boolean.
            Dim results() As Object = Me.Invoke("MakeParterID", New Object() {count})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MakeParterIDAsync(ByVal count As Integer)
            ' Shorthand that forwards count with Nothing as user state.
            Me.MakeParterIDAsync(count, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MakeParterIDAsync(ByVal count As Integer, ByVal userState As Object)
            If (Me.MakeParterIDOperationCompleted Is Nothing) Then
                Me.MakeParterIDOperationCompleted = AddressOf Me.OnMakeParterIDOperationCompleted
            End If
            ' Same one-element payload as the synchronous MakeParterID, dispatched without waiting
            ' for the reply.
            Me.InvokeAsync("MakeParterID", New Object() {count}, Me.MakeParterIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnMakeParterIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.MakeParterIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers must read the error value before using the result, because a failed
                ' MakeParterID call still raises this event.
                RaiseEvent MakeParterIDCompleted(Me, New MakeParterIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetPSWCardsInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPSWCardsInfo(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal bAsc As Boolean) As System.Data.DataSet
            ' Same argument layout as GetCardsInfo: filter, page, page size, sort direction. The
            ' two are separate operations on the service side, so changing one does not change the
            ' other.
            Dim results() As Object = Me.Invoke("GetPSWCardsInfo", New Object() {strFilter, page, PageCount, bAsc})
            ' A missing DataSet comes back as Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPSWCardsInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal bAsc As Boolean)
            ' Forwards all four paging arguments plus Nothing as user state.
            Me.GetPSWCardsInfoAsync(strFilter, page, PageCount, bAsc, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPSWCardsInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal bAsc As Boolean, ByVal userState As Object)
            If (Me.GetPSWCardsInfoOperationCompleted Is Nothing) Then
                Me.GetPSWCardsInfoOperationCompleted = AddressOf Me.OnGetPSWCardsInfoOperationCompleted
            End If
            ' Uses its own completion field and event, so GetPSWCardsInfo and GetCardsInfo
            ' callbacks never mix even when both are in flight.
            Me.InvokeAsync("GetPSWCardsInfo", New Object() {strFilter, page, PageCount, bAsc}, Me.GetPSWCardsInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPSWCardsInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPSWCardsInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args object is created only when GetPSWCardsInfoCompleted has at least
                ' one handler.
                RaiseEvent GetPSWCardsInfoCompleted(Me, New GetPSWCardsInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetParterInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetParterInfo() As System.Data.DataSet
            ' New Object(-1) {} declares an array with upper bound -1, which means zero elements,
            ' because this operation takes no parameters.
            Dim results() As Object = Me.Invoke("GetParterInfo", New Object(-1) {})
            ' Element 0 of the reply is cast to DataSet, and a Nothing reply stays Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetParterInfoAsync()
            ' Parameterless operation, so the only thing forwarded is Nothing as user state.
            Me.GetParterInfoAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetParterInfoAsync(ByVal userState As Object)
            If (Me.GetParterInfoOperationCompleted Is Nothing) Then
                Me.GetParterInfoOperationCompleted = AddressOf Me.OnGetParterInfoOperationCompleted
            End If
            ' Sends the same empty argument array as the synchronous GetParterInfo; only the
            ' callback and user state differ.
            Me.InvokeAsync("GetParterInfo", New Object(-1) {}, Me.GetParterInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetParterInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetParterInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet reply stays inside invokeArgs.Results and reaches handlers through
                ' GetParterInfoCompletedEventArgs.
                RaiseEvent GetParterInfoCompleted(Me, New GetParterInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetParterID", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetParterID() As System.Data.DataSet
            ' Takes no arguments, so an empty array is sent, and the reply's first element is cast
            ' to DataSet.
            Dim results() As Object = Me.Invoke("GetParterID", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetParterIDAsync()
            ' Forwards Nothing as user state to the overload that starts the request.
            Me.GetParterIDAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetParterIDAsync(ByVal userState As Object)
            ' Binds the GetParterID completion delegate on first asynchronous use.
            If (Me.GetParterIDOperationCompleted Is Nothing) Then
                Me.GetParterIDOperationCompleted = AddressOf Me.OnGetParterIDOperationCompleted
            End If
            ' Empty argument array as in the synchronous path. The operation name string must
            ' match the attributed GetParterID method.
            Me.InvokeAsync("GetParterID", New Object(-1) {}, Me.GetParterIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetParterIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetParterIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetParterIDCompleted(Me, New GetParterIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/AddDownLoadInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddDownLoadInfo(ByVal _name As String, ByVal _url As String) As Boolean
            ' Sends _name and _url in that order as plain strings. No URL validation happens in
            ' this proxy.
            Dim results() As Object = Me.Invoke("AddDownLoadInfo", New Object() {_name, _url})
            ' The service's Boolean reply is read from element 0, and an absent value becomes
            ' False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddDownLoadInfoAsync(ByVal _name As String, ByVal _url As String)
            ' Forwards both strings with Nothing as user state.
            Me.AddDownLoadInfoAsync(_name, _url, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddDownLoadInfoAsync(ByVal _name As String, ByVal _url As String, ByVal userState As Object)
            If (Me.AddDownLoadInfoOperationCompleted Is Nothing) Then
                Me.AddDownLoadInfoOperationCompleted = AddressOf Me.OnAddDownLoadInfoOperationCompleted
            End If
            ' Uses the same two-element array as the synchronous AddDownLoadInfo, so both paths
            ' produce identical requests.
            Me.InvokeAsync("AddDownLoadInfo", New Object() {_name, _url}, Me.AddDownLoadInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddDownLoadInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddDownLoadInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised for every completed AddDownLoadInfo request, including failed or
                ' cancelled ones, so handlers should check the error and cancellation values
                ' first.
                RaiseEvent AddDownLoadInfoCompleted(Me, New AddDownLoadInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetDownLoadInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDownLoadInfo() As System.Data.DataSet
            ' Parameterless fetch that sends an empty array and casts the reply to DataSet.
            Dim results() As Object = Me.Invoke("GetDownLoadInfo", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDownLoadInfoAsync()
            ' Starts GetDownLoadInfo without user state.
            Me.GetDownLoadInfoAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDownLoadInfoAsync(ByVal userState As Object)
            If (Me.GetDownLoadInfoOperationCompleted Is Nothing) Then
                Me.GetDownLoadInfoOperationCompleted = AddressOf Me.OnGetDownLoadInfoOperationCompleted
            End If
            ' The completion delegate is shared by every asynchronous GetDownLoadInfo call on this
            ' instance.
            Me.InvokeAsync("GetDownLoadInfo", New Object(-1) {}, Me.GetDownLoadInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDownLoadInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownLoadInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Packages the reply for GetDownLoadInfoCompleted handlers; no unpacking or
                ' casting is done at this point.
                RaiseEvent GetDownLoadInfoCompleted(Me, New GetDownLoadInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/AddLearnDownLoadInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddLearnDownLoadInfo(ByVal _name As String, ByVal _url As String) As Boolean
            ' Same shape as AddDownLoadInfo but bound to the separate AddLearnDownLoadInfo
            ' operation name. Renaming the method without updating this string breaks the lookup.
            Dim results() As Object = Me.Invoke("AddLearnDownLoadInfo", New Object() {_name, _url})
            ' Reads element 0 as Boolean, giving False when the reply holds no value.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddLearnDownLoadInfoAsync(ByVal _name As String, ByVal _url As String)
            ' Forwards _name and _url with Nothing as user state.
            Me.AddLearnDownLoadInfoAsync(_name, _url, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddLearnDownLoadInfoAsync(ByVal _name As String, ByVal _url As String, ByVal userState As Object)
            If (Me.AddLearnDownLoadInfoOperationCompleted Is Nothing) Then
                Me.AddLearnDownLoadInfoOperationCompleted = AddressOf Me.OnAddLearnDownLoadInfoOperationCompleted
            End If
            ' Starts the request and returns immediately; the outcome is delivered through
            ' AddLearnDownLoadInfoCompleted.
            Me.InvokeAsync("AddLearnDownLoadInfo", New Object() {_name, _url}, Me.AddLearnDownLoadInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddLearnDownLoadInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddLearnDownLoadInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds AddLearnDownLoadInfoCompletedEventArgs from the four completion values
                ' only when a handler is attached.
                RaiseEvent AddLearnDownLoadInfoCompleted(Me, New AddLearnDownLoadInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetLearnDownLoadInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLearnDownLoadInfo() As System.Data.DataSet
            ' Sends an empty argument array and returns the first reply element as a DataSet,
            ' which may be Nothing.
            Dim results() As Object = Me.Invoke("GetLearnDownLoadInfo", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLearnDownLoadInfoAsync()
            ' Starts GetLearnDownLoadInfo with Nothing as user state.
            Me.GetLearnDownLoadInfoAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLearnDownLoadInfoAsync(ByVal userState As Object)
            ' Creates the completion delegate once and reuses it for later asynchronous
            ' GetLearnDownLoadInfo calls.
            If (Me.GetLearnDownLoadInfoOperationCompleted Is Nothing) Then
                Me.GetLearnDownLoadInfoOperationCompleted = AddressOf Me.OnGetLearnDownLoadInfoOperationCompleted
            End If
            ' Empty argument list, matching the synchronous GetLearnDownLoadInfo. The callback
            ' field was set just above, so it is never Nothing here.
            Me.InvokeAsync("GetLearnDownLoadInfo", New Object(-1) {}, Me.GetLearnDownLoadInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLearnDownLoadInfoOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached to
            ' GetLearnDownLoadInfoCompleted.
            If (Not (Me.GetLearnDownLoadInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Like every completion handler in this class, this passes the error through
                ' instead of throwing, so callers of the Async methods see failures only in the
                ' event args.
                RaiseEvent GetLearnDownLoadInfoCompleted(Me, New GetLearnDownLoadInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
