' Client-side proxy for a SOAP web service. Each remote operation gets a blocking function that
' calls Invoke and casts the first returned value, plus a pair of Async subs that start the same
' call through InvokeAsync. Each operation also has a private completion handler that turns the
' raw InvokeCompletedEventArgs into a typed Completed event. The Async subs store that handler in
' a per-operation callback field the first time, so one delegate is reused for every later call.
' Typed arguments are packed into an Object array and sent over HTTP; the reply comes back either
' as element 0 of the result array or through the event's Results.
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
        ''' Completion callback for the UpdateCusTestInfo operation. InvokeAsync passes it an
        ''' InvokeCompletedEventArgs typed as Object, and runs it on the synchronization context
        ''' captured when the call started, so a UI client gets the event on its own thread.
        ''' </summary>
        Private Sub OnUpdateCusTestInfoOperationCompleted(ByVal arg As Object)
            ' UpdateCusTestInfoCompletedEvent is the hidden backing delegate Visual Basic creates
            ' for the UpdateCusTestInfoCompleted event. It is Nothing when no handler is attached,
            ' and in that case the finished call's result or error is simply dropped.
            If (Not (Me.UpdateCusTestInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied unchanged into the typed
                ' event args, so an exception from the remote call arrives in Error rather than
                ' being thrown here.
                RaiseEvent UpdateCusTestInfoCompleted(Me, New UpdateCusTestInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal wrapped binding: the SOAP action header names the operation, and the
        ''' arguments are written as child elements of one wrapper element in the request namespace,
        ''' in the order of this function's parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/DeleteTestInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteTestInfo(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String) As Boolean
            ' Invoke finds this method's SOAP metadata by the name string, so the string must
            ' match the function name exactly. For example, DeleteTestInfo(7, 3, "A1") sends cusid
            ' 7, softid 3 and softcode "A1". Server faults and transport failures surface as
            ' exceptions thrown from this call.
            Dim results() As Object = Me.Invoke("DeleteTestInfo", New Object() {cusid, softid, softcode})
            ' Element 0 of the returned array holds the web method's return value. CType on an
            ' Object holding Nothing yields False, so a missing value looks the same as a False
            ' reply.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so calls started this way cannot
        ''' be told apart by UserState in the Completed event.
        ''' </summary>
        Public Overloads Sub DeleteTestInfoAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String)
            Me.DeleteTestInfoAsync(cusid, softid, softcode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field starts as Nothing and is filled on the first asynchronous call; every
        ''' later DeleteTestInfo call reuses the same delegate instead of allocating a new one.
        ''' </summary>
        Public Overloads Sub DeleteTestInfoAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String, ByVal userState As Object)
            If (Me.DeleteTestInfoOperationCompleted Is Nothing) Then
                Me.DeleteTestInfoOperationCompleted = AddressOf Me.OnDeleteTestInfoOperationCompleted
            End If
            ' Returns at once; the outcome arrives only through DeleteTestInfoCompleted. userState
            ' is handed back unchanged in the event args, and it is the value CancelAsync takes to
            ' stop this particular call.
            Me.InvokeAsync("DeleteTestInfo", New Object() {cusid, softid, softcode}, Me.DeleteTestInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs for each finished DeleteTestInfo call, whether it succeeded, failed or was
        ''' cancelled. The cast holds because InvokeAsync hands its callback an
        ''' InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnDeleteTestInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteTestInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteTestInfoCompleted(Me, New DeleteTestInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetCusCount uses the same wrapped literal binding. Its one strFilter string is not
        ''' inspected or altered here, so whatever text it holds, including an empty string, is what
        ''' the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetCusCount", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCusCount(ByVal strFilter As String) As Integer
            ' For example, GetCusCount("x") builds the one-element array {"x"}.
            Dim results() As Object = Me.Invoke("GetCusCount", New Object() {strFilter})
            ' The count is read from element 0. An Object holding Nothing converts to 0 under
            ' CType, so a missing value is indistinguishable from a real count of zero.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts GetCusCount without a userState; the count is read later from the
        ''' GetCusCountCompleted event args, not returned here.
        ''' </summary>
        Public Overloads Sub GetCusCountAsync(ByVal strFilter As String)
            Me.GetCusCountAsync(strFilter, Nothing)
        End Sub
        
        ''' <summary>
        ''' The GetCusCount callback field is separate from the fields of the other operations, so
        ''' each operation keeps and binds its own handler.
        ''' </summary>
        Public Overloads Sub GetCusCountAsync(ByVal strFilter As String, ByVal userState As Object)
            If (Me.GetCusCountOperationCompleted Is Nothing) Then
                Me.GetCusCountOperationCompleted = AddressOf Me.OnGetCusCountOperationCompleted
            End If
            ' Several GetCusCount calls can be in flight at once. Give each one a distinct
            ' userState so the events can be matched to their requests, because the replies may
            ' come back in any order.
            Me.InvokeAsync("GetCusCount", New Object() {strFilter}, Me.GetCusCountOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' If nothing is subscribed to GetCusCountCompleted when the call finishes, the count is
        ''' discarded, so attach the handler before calling GetCusCountAsync.
        ''' </summary>
        Private Sub OnGetCusCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCusCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCusCountCompleted(Me, New GetCusCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetCusInfo sends a filter plus two integers. page and PageCount go into the body exactly
        ''' as passed, with no range check, so 0 or negative numbers reach the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetCusInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCusInfo(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer) As System.Data.DataSet
            ' For GetCusInfo("abc", 2, 20) the array is {"abc", 2, 20}. Because both numbers are
            ' Integer, swapping page and PageCount still compiles but changes what the server is
            ' asked for.
            Dim results() As Object = Me.Invoke("GetCusInfo", New Object() {strFilter, page, PageCount})
            ' The DataSet is deserialized from the response. CType of Nothing to a reference type
            ' gives Nothing, so a missing result becomes Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards to the four-argument overload with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetCusInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer)
            Me.GetCusInfoAsync(strFilter, page, PageCount, Nothing)
        End Sub
        
        ''' <summary>
        ''' The first asynchronous GetCusInfo call binds the handler; later calls find the field
        ''' already set and skip the assignment.
        ''' </summary>
        Public Overloads Sub GetCusInfoAsync(ByVal strFilter As String, ByVal page As Integer, ByVal PageCount As Integer, ByVal userState As Object)
            If (Me.GetCusInfoOperationCompleted Is Nothing) Then
                Me.GetCusInfoOperationCompleted = AddressOf Me.OnGetCusInfoOperationCompleted
            End If
            ' The DataSet is carried in the event's Results array instead of being returned from
            ' this sub.
            Me.InvokeAsync("GetCusInfo", New Object() {strFilter, page, PageCount}, Me.GetCusInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the Results array whole into GetCusInfoCompletedEventArgs; element 0 of that
        ''' array is the DataSet.
        ''' </summary>
        Private Sub OnGetCusInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCusInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCusInfoCompleted(Me, New GetCusInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetDistrict follows the GetCusInfo pattern without paging: one filter string goes in and
        ''' one DataSet comes out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/GetDistrict", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDistrict(ByVal strFilter As String) As System.Data.DataSet
            ' One-element parameter array. The string "GetDistrict" must stay in step with the
            ' function name, or Invoke cannot locate the operation's SOAP metadata.
            Dim results() As Object = Me.Invoke("GetDistrict", New Object() {strFilter})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload of GetDistrictAsync that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDistrictAsync(ByVal strFilter As String)
            Me.GetDistrictAsync(strFilter, Nothing)
        End Sub
        
        ''' <summary>
        ''' Once created, the GetDistrictOperationCompleted delegate is reused across calls.
        ''' </summary>
        Public Overloads Sub GetDistrictAsync(ByVal strFilter As String, ByVal userState As Object)
            If (Me.GetDistrictOperationCompleted Is Nothing) Then
                Me.GetDistrictOperationCompleted = AddressOf Me.OnGetDistrictOperationCompleted
            End If
            ' Non-blocking; the DataSet arrives through GetDistrictCompleted.
            Me.InvokeAsync("GetDistrict", New Object() {strFilter}, Me.GetDistrictOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' A cancelled GetDistrict call still passes through here, and subscribers receive args
        ''' with Cancelled set to True.
        ''' </summary>
        Private Sub OnGetDistrictOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDistrictCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDistrictCompleted(Me, New GetDistrictCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SetCusRemark sends an integer id and a text. The Boolean reply is whatever the server
        ''' returns, and the proxy gives True or False no meaning beyond passing it on.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/SetCusRemark", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCusRemark(ByVal cusid As Integer, ByVal strRemark As String) As Boolean
            ' For example, SetCusRemark(12, "note") sends {12, "note"}. The XML serializer escapes
            ' characters such as < and & in the remark text.
            Dim results() As Object = Me.Invoke("SetCusRemark", New Object() {cusid, strRemark})
            ' Nothing in element 0 becomes False, which cannot be told apart from a False reply.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub SetCusRemarkAsync(ByVal cusid As Integer, ByVal strRemark As String)
            Me.SetCusRemarkAsync(cusid, strRemark, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the SetCusRemark callback only once for each proxy instance.
        ''' </summary>
        Public Overloads Sub SetCusRemarkAsync(ByVal cusid As Integer, ByVal strRemark As String, ByVal userState As Object)
            If (Me.SetCusRemarkOperationCompleted Is Nothing) Then
                Me.SetCusRemarkOperationCompleted = AddressOf Me.OnSetCusRemarkOperationCompleted
            End If
            ' The Boolean outcome is delivered in SetCusRemarkCompleted, and failures are reported
            ' in its Error rather than thrown from this sub.
            Me.InvokeAsync("SetCusRemark", New Object() {cusid, strRemark}, Me.SetCusRemarkOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Typed event args are built only when a subscriber exists, so an unobserved SetCusRemark
        ''' failure leaves no trace.
        ''' </summary>
        Private Sub OnSetCusRemarkOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetCusRemarkCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetCusRemarkCompleted(Me, New SetCusRemarkCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SetCusPSW has the same shape as SetCusRemark: an integer id and a string in, a Boolean
        ''' out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/SetCusPSW", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCusPSW(ByVal cusid As Integer, ByVal strPSW As String) As Boolean
            ' strPSW is placed in the SOAP envelope as ordinary text; no transformation is applied
            ' to it in this method.
            Dim results() As Object = Me.Invoke("SetCusPSW", New Object() {cusid, strPSW})
            ' Element 0 is converted to Boolean, and Nothing becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload that starts SetCusPSW without a userState.
        ''' </summary>
        Public Overloads Sub SetCusPSWAsync(ByVal cusid As Integer, ByVal strPSW As String)
            Me.SetCusPSWAsync(cusid, strPSW, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds OnSetCusPSWOperationCompleted on first use.
        ''' </summary>
        Public Overloads Sub SetCusPSWAsync(ByVal cusid As Integer, ByVal strPSW As String, ByVal userState As Object)
            If (Me.SetCusPSWOperationCompleted Is Nothing) Then
                Me.SetCusPSWOperationCompleted = AddressOf Me.OnSetCusPSWOperationCompleted
            End If
            ' Starts the SetCusPSW request and returns immediately.
            Me.InvokeAsync("SetCusPSW", New Object() {cusid, strPSW}, Me.SetCusPSWOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SetCusPSWCompleted with the Boolean result, error, cancellation flag and
        ''' userState.
        ''' </summary>
        Private Sub OnSetCusPSWOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetCusPSWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetCusPSWCompleted(Me, New SetCusPSWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' getCusSoftInfo keeps its lower-case leading letter in both the SOAP action and the
        ''' Invoke name. Changing the case of either one breaks the metadata lookup or the match
        ''' with the server's operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getCusSoftInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCusSoftInfo(ByVal cusid As Integer) As System.Data.DataSet
            ' For getCusSoftInfo(9) the array is {9}.
            Dim results() As Object = Me.Invoke("getCusSoftInfo", New Object() {cusid})
            ' A result that is neither a DataSet nor Nothing makes this cast throw
            ' InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub getCusSoftInfoAsync(ByVal cusid As Integer)
            Me.getCusSoftInfoAsync(cusid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the getCusSoftInfo callback the first time it is needed.
        ''' </summary>
        Public Overloads Sub getCusSoftInfoAsync(ByVal cusid As Integer, ByVal userState As Object)
            If (Me.getCusSoftInfoOperationCompleted Is Nothing) Then
                Me.getCusSoftInfoOperationCompleted = AddressOf Me.OngetCusSoftInfoOperationCompleted
            End If
            ' Hands the id and the stored callback to InvokeAsync; the reply is delivered only
            ' through getCusSoftInfoCompleted.
            Me.InvokeAsync("getCusSoftInfo", New Object() {cusid}, Me.getCusSoftInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises getCusSoftInfoCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OngetCusSoftInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCusSoftInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getCusSoftInfoCompleted(Me, New getCusSoftInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CusSoftReReg sends four values. oldCode and newCode are both strings, so their position
        ''' in the call is the only thing that tells the server which is which.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/CusSoftReReg", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CusSoftReReg(ByVal cusid As Integer, ByVal softid As Integer, ByVal oldCode As String, ByVal newCode As String) As Boolean
            ' For example, CusSoftReReg(4, 1, "OLD", "NEW") sends {4, 1, "OLD", "NEW"}. Reordering
            ' this array would make the server receive the two codes swapped, with no compile
            ' error.
            Dim results() As Object = Me.Invoke("CusSoftReReg", New Object() {cusid, softid, oldCode, newCode})
            ' Boolean reply taken from element 0.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub CusSoftReRegAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal oldCode As String, ByVal newCode As String)
            Me.CusSoftReRegAsync(cusid, softid, oldCode, newCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the CusSoftReReg callback.
        ''' </summary>
        Public Overloads Sub CusSoftReRegAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal oldCode As String, ByVal newCode As String, ByVal userState As Object)
            If (Me.CusSoftReRegOperationCompleted Is Nothing) Then
                Me.CusSoftReRegOperationCompleted = AddressOf Me.OnCusSoftReRegOperationCompleted
            End If
            ' Starts CusSoftReReg; the result comes through CusSoftReRegCompleted.
            Me.InvokeAsync("CusSoftReReg", New Object() {cusid, softid, oldCode, newCode}, Me.CusSoftReRegOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the raw completion args into CusSoftReRegCompletedEventArgs for subscribers.
        ''' </summary>
        Private Sub OnCusSoftReRegOperationCompleted(ByVal arg As Object)
            If (Not (Me.CusSoftReRegCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CusSoftReRegCompleted(Me, New CusSoftReRegCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' getCusLicHistory takes the same three values as DeleteTestInfo (cusid, softid, softcode)
        ''' but returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getCusLicHistory", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCusLicHistory(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String) As System.Data.DataSet
            ' For example, getCusLicHistory(7, 3, "A1") sends {7, 3, "A1"}.
            Dim results() As Object = Me.Invoke("getCusLicHistory", New Object() {cusid, softid, softcode})
            ' Returns the DataSet from element 0, or Nothing if none came back.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub getCusLicHistoryAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String)
            Me.getCusLicHistoryAsync(cusid, softid, softcode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the getCusLicHistory handler on first use.
        ''' </summary>
        Public Overloads Sub getCusLicHistoryAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String, ByVal userState As Object)
            If (Me.getCusLicHistoryOperationCompleted Is Nothing) Then
                Me.getCusLicHistoryOperationCompleted = AddressOf Me.OngetCusLicHistoryOperationCompleted
            End If
            ' Non-blocking start; the DataSet arrives in getCusLicHistoryCompleted.
            Me.InvokeAsync("getCusLicHistory", New Object() {cusid, softid, softcode}, Me.getCusLicHistoryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Drops the result when no handler is subscribed.
        ''' </summary>
        Private Sub OngetCusLicHistoryOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCusLicHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getCusLicHistoryCompleted(Me, New getCusLicHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' getCusSoftReg shares its parameter list with getCusLicHistory, so only the operation
        ''' name tells them apart. If the name string passed to Invoke named the other operation,
        ''' Invoke would use that operation's metadata.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getCusSoftReg", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCusSoftReg(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String) As System.Data.DataSet
            ' For example, getCusSoftReg(7, 3, "A1") sends {7, 3, "A1"}.
            Dim results() As Object = Me.Invoke("getCusSoftReg", New Object() {cusid, softid, softcode})
            ' The DataSet comes from element 0.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub getCusSoftRegAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String)
            Me.getCusSoftRegAsync(cusid, softid, softcode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds OngetCusSoftRegOperationCompleted.
        ''' </summary>
        Public Overloads Sub getCusSoftRegAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String, ByVal userState As Object)
            If (Me.getCusSoftRegOperationCompleted Is Nothing) Then
                Me.getCusSoftRegOperationCompleted = AddressOf Me.OngetCusSoftRegOperationCompleted
            End If
            ' Starts getCusSoftReg and returns at once.
            Me.InvokeAsync("getCusSoftReg", New Object() {cusid, softid, softcode}, Me.getCusSoftRegOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises getCusSoftRegCompleted with the raw Results and status.
        ''' </summary>
        Private Sub OngetCusSoftRegOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCusSoftRegCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getCusSoftRegCompleted(Me, New getCusSoftRegCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' getCusAddInfo takes a single id and returns a DataSet, like getCusSoftInfo.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getCusAddInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCusAddInfo(ByVal cusid As Integer) As System.Data.DataSet
            ' For getCusAddInfo(9) the array is {9}.
            Dim results() As Object = Me.Invoke("getCusAddInfo", New Object() {cusid})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub getCusAddInfoAsync(ByVal cusid As Integer)
            Me.getCusAddInfoAsync(cusid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the getCusAddInfo callback once.
        ''' </summary>
        Public Overloads Sub getCusAddInfoAsync(ByVal cusid As Integer, ByVal userState As Object)
            If (Me.getCusAddInfoOperationCompleted Is Nothing) Then
                Me.getCusAddInfoOperationCompleted = AddressOf Me.OngetCusAddInfoOperationCompleted
            End If
            ' The DataSet arrives through getCusAddInfoCompleted.
            Me.InvokeAsync("getCusAddInfo", New Object() {cusid}, Me.getCusAddInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds getCusAddInfoCompletedEventArgs only when a handler exists.
        ''' </summary>
        Private Sub OngetCusAddInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCusAddInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getCusAddInfoCompleted(Me, New getCusAddInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' getCusAddInfoCount lists AddInfoID before CusID, unlike the other operations, where
        ''' cusid comes first.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getCusAddInfoCount", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCusAddInfoCount(ByVal AddInfoID As Integer, ByVal CusID As Integer) As System.Data.DataSet
            ' For example, getCusAddInfoCount(5, 8) sends AddInfoID 5 and CusID 8. Both are
            ' Integer, so swapped arguments compile without warning.
            Dim results() As Object = Me.Invoke("getCusAddInfoCount", New Object() {AddInfoID, CusID})
            ' The result is cast to DataSet, not to a number.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState, keeping the AddInfoID-then-CusID order.
        ''' </summary>
        Public Overloads Sub getCusAddInfoCountAsync(ByVal AddInfoID As Integer, ByVal CusID As Integer)
            Me.getCusAddInfoCountAsync(AddInfoID, CusID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds the getCusAddInfoCount handler.
        ''' </summary>
        Public Overloads Sub getCusAddInfoCountAsync(ByVal AddInfoID As Integer, ByVal CusID As Integer, ByVal userState As Object)
            If (Me.getCusAddInfoCountOperationCompleted Is Nothing) Then
                Me.getCusAddInfoCountOperationCompleted = AddressOf Me.OngetCusAddInfoCountOperationCompleted
            End If
            ' The array order here must match the synchronous version: AddInfoID, then CusID.
            Me.InvokeAsync("getCusAddInfoCount", New Object() {AddInfoID, CusID}, Me.getCusAddInfoCountOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises getCusAddInfoCountCompleted when a handler exists.
        ''' </summary>
        Private Sub OngetCusAddInfoCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCusAddInfoCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getCusAddInfoCountCompleted(Me, New getCusAddInfoCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' UpdateCusAddInfo sends five values, with oldInfo placed before addinfo; both are
        ''' strings, so their order must be kept.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/UpdateCusAddInfo", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateCusAddInfo(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String, ByVal oldInfo As String, ByVal addinfo As String) As Boolean
            ' For example, UpdateCusAddInfo(7, 3, "A1", "a", "b") sends {7, 3, "A1", "a", "b"}.
            Dim results() As Object = Me.Invoke("UpdateCusAddInfo", New Object() {cusid, softid, softcode, oldInfo, addinfo})
            ' Boolean reply; Nothing becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateCusAddInfoAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String, ByVal oldInfo As String, ByVal addinfo As String)
            Me.UpdateCusAddInfoAsync(cusid, softid, softcode, oldInfo, addinfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the UpdateCusAddInfo callback on the first asynchronous call.
        ''' </summary>
        Public Overloads Sub UpdateCusAddInfoAsync(ByVal cusid As Integer, ByVal softid As Integer, ByVal softcode As String, ByVal oldInfo As String, ByVal addinfo As String, ByVal userState As Object)
            If (Me.UpdateCusAddInfoOperationCompleted Is Nothing) Then
                Me.UpdateCusAddInfoOperationCompleted = AddressOf Me.OnUpdateCusAddInfoOperationCompleted
            End If
            ' Starts the update; success or failure is reported through UpdateCusAddInfoCompleted.
            Me.InvokeAsync("UpdateCusAddInfo", New Object() {cusid, softid, softcode, oldInfo, addinfo}, Me.UpdateCusAddInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Exceptions from the update are passed on in Error rather than thrown.
        ''' </summary>
        Private Sub OnUpdateCusAddInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateCusAddInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateCusAddInfoCompleted(Me, New UpdateCusAddInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' getCusAddInfoLic takes a single id and returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SoftReg/SoftAdmin/getCusAddInfoLic", RequestNamespace:="http://tempuri.org/SoftReg/SoftAdmin", ResponseNamespace:="http://tempuri.org/SoftReg/SoftAdmin", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCusAddInfoLic(ByVal cusid As Integer) As System.Data.DataSet
            ' For getCusAddInfoLic(9) the array is {9}.
            Dim results() As Object = Me.Invoke("getCusAddInfoLic", New Object() {cusid})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub getCusAddInfoLicAsync(ByVal cusid As Integer)
            Me.getCusAddInfoLicAsync(cusid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds OngetCusAddInfoLicOperationCompleted once per proxy instance.
        ''' </summary>
        Public Overloads Sub getCusAddInfoLicAsync(ByVal cusid As Integer, ByVal userState As Object)
            If (Me.getCusAddInfoLicOperationCompleted Is Nothing) Then
                Me.getCusAddInfoLicOperationCompleted = AddressOf Me.OngetCusAddInfoLicOperationCompleted
            End If
            ' Non-blocking; the DataSet is delivered in getCusAddInfoLicCompleted.
            Me.InvokeAsync("getCusAddInfoLic", New Object() {cusid}, Me.getCusAddInfoLicOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs for every finished getCusAddInfoLic call, and publishes it only if
        ''' getCusAddInfoLicCompleted has subscribers.
        ''' </summary>
        Private Sub OngetCusAddInfoLicOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCusAddInfoLicCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getCusAddInfoLicCompleted(Me, New getCusAddInfoLicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
