Option Strict Off
Option Explicit On

''' <summary>
''' The completion delegates and event-argument classes of the SoftAdmin client, in the pattern
''' the generated client (Reference.vb, SoftAdmin*.vb) raises them: each *CompletedEventArgs
''' carries the operation's one return value as Result.
''' </summary>
Namespace SoftReg

    ''' <summary>
    ''' Each handler receives the client as sender and an args object. Its Result throws when the
    ''' call failed or was cancelled, so handlers check e.Error and e.Cancelled before reading it.
    ''' </summary>
    Public Delegate Sub DeleteUserInfoCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteUserInfoCompletedEventArgs)
    Public Delegate Sub SessionTestCompletedEventHandler(ByVal sender As Object, ByVal e As SessionTestCompletedEventArgs)
    Public Delegate Sub UpdateUserInfoCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateUserInfoCompletedEventArgs)
    Public Delegate Sub UpdateUserPSWCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateUserPSWCompletedEventArgs)
    ''' <summary>
    ''' AddUserInfo and getUserInfo complete with the plain AsyncCompletedEventArgs, which has no
    ''' Result. Their handlers learn only success, error or cancellation.
    ''' </summary>
    Public Delegate Sub AddUserInfoCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Public Delegate Sub getUserInfoCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    ''' <summary>
    ''' From here on, each delegate names its own args class, and that class fixes the result type:
    ''' Boolean for AddDownLoadInfo, DataSet for GetCardsInfo and GetCusInfo, and String for
    ''' MakeSoftOneRegLicFile.
    ''' </summary>
    Public Delegate Sub AddDownLoadInfoCompletedEventHandler(ByVal sender As Object, ByVal e As AddDownLoadInfoCompletedEventArgs)
    Public Delegate Sub AddLearnDownLoadInfoCompletedEventHandler(ByVal sender As Object, ByVal e As AddLearnDownLoadInfoCompletedEventArgs)
    Public Delegate Sub AddSoftListCompletedEventHandler(ByVal sender As Object, ByVal e As AddSoftListCompletedEventArgs)
    Public Delegate Sub AddUseOneRegCardCompletedEventHandler(ByVal sender As Object, ByVal e As AddUseOneRegCardCompletedEventArgs)
    Public Delegate Sub AddUserRegCompletedEventHandler(ByVal sender As Object, ByVal e As AddUserRegCompletedEventArgs)
    Public Delegate Sub AdminLoginCompletedEventHandler(ByVal sender As Object, ByVal e As AdminLoginCompletedEventArgs)
    Public Delegate Sub CheckFOnceRegSoftCompletedEventHandler(ByVal sender As Object, ByVal e As CheckFOnceRegSoftCompletedEventArgs)
    Public Delegate Sub CheckSoftInfoCompletedEventHandler(ByVal sender As Object, ByVal e As CheckSoftInfoCompletedEventArgs)
    Public Delegate Sub CheckUserNameExistCompletedEventHandler(ByVal sender As Object, ByVal e As CheckUserNameExistCompletedEventArgs)
    Public Delegate Sub CheckUserRegIDCompletedEventHandler(ByVal sender As Object, ByVal e As CheckUserRegIDCompletedEventArgs)
    Public Delegate Sub CusSoftReRegCompletedEventHandler(ByVal sender As Object, ByVal e As CusSoftReRegCompletedEventArgs)
    Public Delegate Sub DeleteInfoCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteInfoCompletedEventArgs)
    Public Delegate Sub DeleteTestInfoCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTestInfoCompletedEventArgs)
    ''' <summary>
    ''' GetAddCardCount, GetCardCount, GetCusCount, GetPSWCardCount and GetTestInfoCount all
    ''' complete with an Integer.
    ''' </summary>
    Public Delegate Sub GetAddCardCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetAddCardCountCompletedEventArgs)
    Public Delegate Sub GetAddCardsInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetAddCardsInfoCompletedEventArgs)
    Public Delegate Sub GetAddInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetAddInfoCompletedEventArgs)
    Public Delegate Sub GetCardCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetCardCountCompletedEventArgs)
    Public Delegate Sub GetCardsInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetCardsInfoCompletedEventArgs)
    Public Delegate Sub GetCusCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetCusCountCompletedEventArgs)
    Public Delegate Sub GetCusInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetCusInfoCompletedEventArgs)
    Public Delegate Sub GetCusTestInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetCusTestInfoCompletedEventArgs)
    Public Delegate Sub GetDistrictCompletedEventHandler(ByVal sender As Object, ByVal e As GetDistrictCompletedEventArgs)
    Public Delegate Sub GetDownLoadInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetDownLoadInfoCompletedEventArgs)
    Public Delegate Sub GetLearnDownLoadInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetLearnDownLoadInfoCompletedEventArgs)
    Public Delegate Sub GetPSWCardCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetPSWCardCountCompletedEventArgs)
    Public Delegate Sub GetPSWCardsInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetPSWCardsInfoCompletedEventArgs)
    Public Delegate Sub GetParterIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetParterIDCompletedEventArgs)
    Public Delegate Sub GetParterInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetParterInfoCompletedEventArgs)
    Public Delegate Sub GetTestInfoCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetTestInfoCountCompletedEventArgs)
    Public Delegate Sub MakeParterIDCompletedEventHandler(ByVal sender As Object, ByVal e As MakeParterIDCompletedEventArgs)
    ''' <summary>
    ''' MakeSoftOneRegLicFile is one of the few operations whose args carry a String result.
    ''' </summary>
    Public Delegate Sub MakeSoftOneRegLicFileCompletedEventHandler(ByVal sender As Object, ByVal e As MakeSoftOneRegLicFileCompletedEventArgs)
    Public Delegate Sub MarkAddInfoCardCompletedEventHandler(ByVal sender As Object, ByVal e As MarkAddInfoCardCompletedEventArgs)
    Public Delegate Sub MarkCardCompletedEventHandler(ByVal sender As Object, ByVal e As MarkCardCompletedEventArgs)
    Public Delegate Sub MarkPSWCardCompletedEventHandler(ByVal sender As Object, ByVal e As MarkPSWCardCompletedEventArgs)
    Public Delegate Sub SetAddCardTypeStartCompletedEventHandler(ByVal sender As Object, ByVal e As SetAddCardTypeStartCompletedEventArgs)
    ''' <summary>
    ''' SetCardStatus and SetPSWCardStatus complete with a String. The other Set operations here
    ''' (SetAddCardTypeStart, SetCardTypeStart, SetCusPSW, SetCusRemark and SetSoftStart) give a
    ''' Boolean.
    ''' </summary>
    Public Delegate Sub SetCardStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SetCardStatusCompletedEventArgs)
    Public Delegate Sub SetCardTypeStartCompletedEventHandler(ByVal sender As Object, ByVal e As SetCardTypeStartCompletedEventArgs)
    Public Delegate Sub SetCusPSWCompletedEventHandler(ByVal sender As Object, ByVal e As SetCusPSWCompletedEventArgs)
    Public Delegate Sub SetCusRemarkCompletedEventHandler(ByVal sender As Object, ByVal e As SetCusRemarkCompletedEventArgs)
    Public Delegate Sub SetPSWCardStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SetPSWCardStatusCompletedEventArgs)
    Public Delegate Sub SetSoftStartCompletedEventHandler(ByVal sender As Object, ByVal e As SetSoftStartCompletedEventArgs)
    ''' <summary>
    ''' UpdateAddCardTypeInfo, UpdateAddInfo, UpdateCardTypeInfo and UpdateSoftInfo complete with an
    ''' Integer. UpdateCusAddInfo, UpdateCusTestInfo, UpdatePSWCardRemark and UpdateRegPSWCard carry
    ''' a Boolean.
    ''' </summary>
    Public Delegate Sub UpdateAddCardTypeInfoCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAddCardTypeInfoCompletedEventArgs)
    Public Delegate Sub UpdateAddInfoCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAddInfoCompletedEventArgs)
    Public Delegate Sub UpdateCardTypeInfoCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCardTypeInfoCompletedEventArgs)
    Public Delegate Sub UpdateCusAddInfoCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCusAddInfoCompletedEventArgs)
    Public Delegate Sub UpdateCusTestInfoCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCusTestInfoCompletedEventArgs)
    Public Delegate Sub UpdatePSWCardRemarkCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePSWCardRemarkCompletedEventArgs)
    Public Delegate Sub UpdateRegPSWCardCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateRegPSWCardCompletedEventArgs)
    Public Delegate Sub UpdateSoftInfoCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSoftInfoCompletedEventArgs)
    ''' <summary>
    ''' getCardVoucherSoftCode completes with a String.
    ''' </summary>
    Public Delegate Sub getCardVoucherSoftCodeCompletedEventHandler(ByVal sender As Object, ByVal e As getCardVoucherSoftCodeCompletedEventArgs)
    Public Delegate Sub getCusAddInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getCusAddInfoCompletedEventArgs)
    ''' <summary>
    ''' getCusAddInfoCount's args return a DataSet, not a number, unlike the Count operations above,
    ''' which return an Integer.
    ''' </summary>
    Public Delegate Sub getCusAddInfoCountCompletedEventHandler(ByVal sender As Object, ByVal e As getCusAddInfoCountCompletedEventArgs)
    Public Delegate Sub getCusAddInfoLicCompletedEventHandler(ByVal sender As Object, ByVal e As getCusAddInfoLicCompletedEventArgs)
    Public Delegate Sub getCusLicHistoryCompletedEventHandler(ByVal sender As Object, ByVal e As getCusLicHistoryCompletedEventArgs)
    Public Delegate Sub getCusSoftInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getCusSoftInfoCompletedEventArgs)
    Public Delegate Sub getCusSoftRegCompletedEventHandler(ByVal sender As Object, ByVal e As getCusSoftRegCompletedEventArgs)
    Public Delegate Sub getFCitysCompletedEventHandler(ByVal sender As Object, ByVal e As getFCitysCompletedEventArgs)
    Public Delegate Sub getFProvinceCompletedEventHandler(ByVal sender As Object, ByVal e As getFProvinceCompletedEventArgs)
    Public Delegate Sub getFSoftListCompletedEventHandler(ByVal sender As Object, ByVal e As getFSoftListCompletedEventArgs)
    Public Delegate Sub getSoftInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getSoftInfoCompletedEventArgs)
    Public Delegate Sub getUserRegIDCompletedEventHandler(ByVal sender As Object, ByVal e As getUserRegIDCompletedEventArgs)

    Partial Public Class AddDownLoadInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' results holds the array the client passes in. Only element 0 is ever read, so the array
        ''' must have at least one element or Result throws after the error check.
        ''' </summary>
        Private results() As Object
        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly creates the args. The
        ''' exception, the cancel flag and userState go to the base class, which exposes them as
        ''' Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Boolean
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException when the call was
                ' cancelled, and TargetInvocationException wrapping Error when it failed. Read
                ' Result only after checking those two.
                Me.RaiseExceptionIfNecessary()
                ' With Option Strict Off, CType converts the Object element by VB rules. A Nothing
                ' element gives False, and a value that cannot become a Boolean throws
                ' InvalidCastException.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class AddLearnDownLoadInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' AddLearnDownLoadInfo reports a Boolean. The error check and the cast run again on every
        ''' read of Result, so a failed operation throws each time the property is read, not once.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class AddSoftListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' AddSoftList's Boolean comes from element 0. Because a Nothing element converts to False,
        ''' a missing reply reads the same as an explicit False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class AddUseOneRegCardCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' AddUseOneRegCard returns an Integer. CType on an Object follows VB conversion, so
        ''' Nothing gives 0 and a numeric string such as 12 becomes 12 instead of throwing.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class AddUserRegCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' AddUserReg's Boolean is available only after the call finished without error or
        ''' cancellation. Otherwise reading it throws rather than returning False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class AdminLoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' AdminLogin completes with a Boolean. A failed call throws here instead of yielding
        ''' False, so code that branches on the result checks e.Error first.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class CheckFOnceRegSoftCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' CheckFOnceRegSoft's Boolean is read from the results array stored by the constructor, at
        ''' the moment Result is accessed.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class CheckSoftInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' CheckSoftInfo gives a Boolean. An element holding the text True or False also converts,
        ''' because VB's CType accepts such strings for Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class CheckUserNameExistCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' CheckUserNameExist's Boolean is read from results(0), but only once the base class
        ''' confirms the call neither failed nor was cancelled.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class CheckUserRegIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' CheckUserRegID gives a Boolean. An empty results array makes the getter throw
        ''' IndexOutOfRangeException, after the error check has passed.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class CusSoftReRegCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' CusSoftReReg's Boolean result. The userState given to the constructor comes back as
        ''' UserState, which lets one handler tell concurrent calls apart.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class DeleteInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' DeleteInfo completes with a Boolean. Cancellation surfaces from this getter as
        ''' InvalidOperationException, not as False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class DeleteTestInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' DeleteTestInfo's Boolean. The check and the conversion run on every read, so a handler
        ''' that reads Result several times repeats both.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class GetAddCardCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetAddCardCount returns an Integer. A Nothing element reads as 0, which looks the same
        ''' as a count of zero.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class GetAddCardsInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetAddCardsInfo gives a DataSet. The cast is a reference conversion: Nothing passes
        ''' through as Nothing, and an object of any other type throws InvalidCastException.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetAddInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetAddInfo's result is a DataSet and may be Nothing, so it is tested before its Tables
        ''' are read.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetCardCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetCardCount's Integer. A Double element is rounded by CType to the nearest even
        ''' integer, so 2.5 becomes 2 rather than 3.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class GetCardsInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetCardsInfo yields a DataSet. Each read casts the same element, so repeated reads
        ''' return the same DataSet instance.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetCusCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetCusCount returns an Integer. A number outside the Integer range in element 0 makes
        ''' CType throw OverflowException.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class GetCusInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetCusInfo gives a DataSet. Failure and cancellation are reported by throwing here, so
        ''' the property does not return Nothing just because the call failed.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetCusTestInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetCusTestInfo completes with a DataSet cast from results(0); another type there throws
        ''' InvalidCastException.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetDistrictCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetDistrict's DataSet is Nothing when element 0 is Nothing, and it can only be read once
        ''' the call has succeeded.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetDownLoadInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetDownLoadInfo gives a DataSet. Like every args class here, it exposes only the first
        ''' element of results, even if the array holds more.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetLearnDownLoadInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetLearnDownLoadInfo's DataSet is read through the same check-then-cast getter as
        ''' GetDownLoadInfo.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetPSWCardCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetPSWCardCount returns an Integer, and a Nothing element reads as 0.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class GetPSWCardsInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetPSWCardsInfo yields a DataSet. A value of another reference type in element 0 throws
        ''' InvalidCastException when read.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetParterIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetParterID completes with a whole DataSet, not a single identifier value.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetParterInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetParterInfo's DataSet can be read only when Error is Nothing and Cancelled is False.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class GetTestInfoCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' GetTestInfoCount's Integer is converted by VB rules, so even a Boolean True element
        ''' would read as -1 rather than throwing.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class MakeParterIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' MakeParterID reports its outcome as a Boolean, whereas GetParterID returns a DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class MakeSoftOneRegLicFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' MakeSoftOneRegLicFile returns a String. CType leaves Nothing as Nothing and turns a
        ''' non-string value, such as a number, into its text.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Partial Public Class MarkAddInfoCardCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' MarkAddInfoCard's Boolean is read after the error and cancel check; a Nothing element
        ''' gives False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class MarkCardCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' MarkCard completes with a Boolean, and a Nothing element converts to False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class MarkPSWCardCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' MarkPSWCard's Boolean follows the same conversion rules as MarkCard.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class SetAddCardTypeStartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' SetAddCardTypeStart gives a Boolean; a failed or cancelled call throws on read instead.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class SetCardStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' SetCardStatus returns a String, not a Boolean flag, and the value can be Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Partial Public Class SetCardTypeStartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' SetCardTypeStart completes with a Boolean read from results(0).
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class SetCusPSWCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' SetCusPSW reports a Boolean outcome. A cancelled call throws InvalidOperationException
        ''' here.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class SetCusRemarkCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' SetCusRemark's Boolean. When the call failed, this getter throws
        ''' TargetInvocationException rather than returning False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class SetPSWCardStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' SetPSWCardStatus returns a String, as SetCardStatus does, and a Nothing element stays
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Partial Public Class SetSoftStartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' SetSoftStart completes with a Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class UpdateAddCardTypeInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' UpdateAddCardTypeInfo returns an Integer rather than a success flag. A Nothing element
        ''' reads as 0.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class UpdateAddInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' UpdateAddInfo's Integer result. A numeric string in element 0 would be converted, not
        ''' rejected.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class UpdateCardTypeInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' UpdateCardTypeInfo returns an Integer and follows the same conversion rules as
        ''' UpdateAddCardTypeInfo.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class UpdateCusAddInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' UpdateCusAddInfo gives a Boolean, unlike UpdateAddInfo's Integer.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class UpdateCusTestInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' UpdateCusTestInfo's Boolean is read after the base class error check.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class UpdatePSWCardRemarkCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' UpdatePSWCardRemark completes with a Boolean; Nothing converts to False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class UpdateRegPSWCardCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' UpdateRegPSWCard's Boolean result follows the same rules.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Partial Public Class UpdateSoftInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' UpdateSoftInfo returns an Integer, while CheckSoftInfo gives a Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Partial Public Class getCardVoucherSoftCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getCardVoucherSoftCode gives a String. A Nothing element stays Nothing, so code
        ''' comparing the result must handle that case.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Partial Public Class getCusAddInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getCusAddInfo completes with a DataSet, which may be Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getCusAddInfoCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' The cast is to DataSet, so an Integer count in element 0 would throw
        ''' InvalidCastException here.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getCusAddInfoLicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getCusAddInfoLic's DataSet, read through the same check-then-cast getter.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getCusLicHistoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getCusLicHistory yields a DataSet; another type in element 0 throws
        ''' InvalidCastException.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getCusSoftInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getCusSoftInfo's DataSet can be read only after a successful, uncancelled call.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getCusSoftRegCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getCusSoftReg completes with a DataSet, or Nothing when element 0 is Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getFCitysCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getFCitys returns a DataSet cast from results(0).
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getFProvinceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getFProvince's DataSet; a failed call throws on read instead of returning Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getFSoftListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getFSoftList yields a DataSet through the same getter pattern.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getSoftInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getSoftInfo gives a DataSet, which may be Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Partial Public Class getUserRegIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        ''' <summary>
        ''' getUserRegID returns an Integer, while CheckUserRegID returns a Boolean. A Nothing
        ''' element reads as 0.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    ''' <summary>The customer record AddUserReg sends (XML-serialized public fields).</summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/SoftReg/SoftAdmin")> _
    Partial Public Class CusInfo
        ''' <summary>
        ''' Public fields are serialised by XmlSerializer as elements named after the fields. An
        ''' unset string field is Nothing and is left out of the XML.
        ''' </summary>
        Public LoginID As String
        Public Password As String
        Public LinkMan As String
        Public Corporation As String
        Public Telephone As String
        ''' <summary>
        ''' DisID and QuestionID are Integers, so when unset they are sent as 0 rather than left
        ''' out.
        ''' </summary>
        Public DisID As Integer
        Public Address As String
        Public PostCode As String
        Public EMail As String
        Public QuestionID As Integer
        Public MyQuestion As String
        Public Key As String
    End Class

    Partial Public Class SoftAdmin
        ''' <summary>True for a service on this machine's local web server (localhost, port 1024 up).</summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Returns False for Nothing or for the String.Empty instance. Any other text goes to
            ' the Uri constructor, which throws UriFormatException if it is not a valid absolute
            ' URI.
            If ((url Is Nothing) OrElse (url Is String.Empty)) Then Return False
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host comparison ignores case, so LOCALHOST matches, but a numeric loopback
            ' address does not. An http address with no port gets port 80 and returns False. The
            ' same host on port 8080 returns True.
            Return (wsUri.Port >= 1024) AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)
        End Function
    End Class

End Namespace
