' Acts as a SOAP-over-HTTP client for a remote administration service by deriving from
' SoapHttpClientProtocol. The constructor takes the endpoint address from the application settings
' and then decides how default credentials are handled, based on what IsLocalFileSystemWebService
' reports for that address. The shadowed Url and UseDefaultCredentials properties share the
' private flag useDefaultCredentialsSetExplicitly. Through that flag, default credentials that
' were switched on automatically are switched off again when the address changes, while a value
' the caller chose is kept. The class also holds one SendOrPostCallback field and one public
' completion event per named operation.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace SoftReg
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SoftAdminSoap", [Namespace]:="http://tempuri.org/SoftReg/SoftAdmin")>  _
    Partial Public Class SoftAdmin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each field of this kind is a SendOrPostCallback named after one service operation. All
        ''' of them start as Nothing, because nothing in the constructor or the properties assigns
        ''' them.
        ''' </summary>
        Private AdminLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getSoftInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetSoftStartOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateSoftInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCardTypeStartOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCardTypeInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MarkCardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCardsInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCardCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MarkPSWCardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MakeParterIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPSWCardsInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetParterInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetParterIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddDownLoadInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDownLoadInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddLearnDownLoadInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLearnDownLoadInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPSWCardCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePSWCardRemarkOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCardStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPSWCardStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAddInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateAddInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateAddCardTypeInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetAddCardTypeStartOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MarkAddInfoCardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAddCardCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAddCardsInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTestInfoCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCusTestInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCusTestInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteTestInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCusCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCusInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDistrictOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCusRemarkOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCusPSWOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCusSoftInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CusSoftReRegOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCusLicHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCusSoftRegOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCusAddInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCusAddInfoCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCusAddInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCusAddInfoLicOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateRegPSWCardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCardVoucherSoftCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckUserNameExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckUserRegIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddUserRegOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getFProvinceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getFCitysOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getUserRegIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckSoftInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddSoftListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getFSoftListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddUseOneRegCardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MakeSoftOneRegLicFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckFOnceRegSoftOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddUserInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getUserInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateUserInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateUserPSWOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteUserInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SessionTestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials reflects a caller's choice (True) or only the
        ''' constructor's automatic choice (False). As a Boolean field it starts as False. It
        ''' decides whether the Url setter may clear default credentials when the endpoint moves
        ''' away from a local address.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor must run first so that MyBase.Url and
            ' MyBase.UseDefaultCredentials exist before the shadowed setters below read and write
            ' them.
            MyBase.New
            ' This assignment goes through the shadowed Url setter rather than straight to the
            ' base property. The setter therefore tests the previous MyBase.Url while
            ' useDefaultCredentialsSetExplicitly still holds its initial False.
            Me.Url = Global.EvnoVan.My.MySettings.Default.EvnoVan_SoftReg_SoftAdmin
            ' Credential handling depends only on the address just loaded from settings. This is
            ' what the constructor relies on to keep local and non-local endpoints apart.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Writing through the shadowed UseDefaultCredentials setter also sets
                ' useDefaultCredentialsSetExplicitly to True as a side effect.
                Me.UseDefaultCredentials = true
                ' Must come after the previous line. It undoes the flag that the setter just
                ' raised, so the default credentials count as automatic. A later Url change to a
                ' non-local address can then clear them again; if the order were swapped, the flag
                ' would stay True and they would never be cleared.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local address, the current credential setting is treated as a caller's
                ' choice. This means a later change of Url never switches UseDefaultCredentials
                ' off automatically.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides, rather than overrides, the base property. Only assignments made through a
        ''' SoftAdmin-typed reference run this setter; code holding a SoapHttpClientProtocol
        ''' reference writes the base Url directly and skips the credential check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reading simply passes through to the base property. The getter adds no state of
                ' its own.
                Return MyBase.Url
            End Get
            Set
                ' Clears credentials only when all three hold: the old address is local, the
                ' credentials were set automatically, and the new value is not local. For example,
                ' after constructing with a local address the flag is False. Setting a non-local
                ' Url then makes every part true and credentials are cleared. Had the caller
                ' earlier assigned UseDefaultCredentials = True, the flag would be True and
                ' nothing would change.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so useDefaultCredentialsSetExplicitly
                    ' stays False. Going through the shadowed setter here would mark this
                    ' automatic reset as a caller's choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned only after the test above, because that test must still see the old
                ' address in MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like Url, this property is shadowed. The flag is updated only when the property is set
        ''' through a SoftAdmin-typed reference.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Reading returns the base value unchanged, whether it was set by the constructor,
                ' by the Url setter or by a caller.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The value is applied to the base protocol first. The flag below then records
                ' that this value should survive later changes to Url.
                MyBase.UseDefaultCredentials = value
                ' After this line runs, the condition in the Url setter can no longer hold, so a
                ' caller's choice of credentials is never overwritten by moving to another
                ' endpoint.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event AdminLoginCompleted As AdminLoginCompletedEventHandler
        
        '''<remarks/>
        Public Event getSoftInfoCompleted As getSoftInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event SetSoftStartCompleted As SetSoftStartCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateSoftInfoCompleted As UpdateSoftInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteInfoCompleted As DeleteInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event SetCardTypeStartCompleted As SetCardTypeStartCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateCardTypeInfoCompleted As UpdateCardTypeInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event MarkCardCompleted As MarkCardCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCardsInfoCompleted As GetCardsInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCardCountCompleted As GetCardCountCompletedEventHandler
        
        '''<remarks/>
        Public Event MarkPSWCardCompleted As MarkPSWCardCompletedEventHandler
        
        '''<remarks/>
        Public Event MakeParterIDCompleted As MakeParterIDCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPSWCardsInfoCompleted As GetPSWCardsInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event GetParterInfoCompleted As GetParterInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event GetParterIDCompleted As GetParterIDCompletedEventHandler
        
        '''<remarks/>
        Public Event AddDownLoadInfoCompleted As AddDownLoadInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDownLoadInfoCompleted As GetDownLoadInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event AddLearnDownLoadInfoCompleted As AddLearnDownLoadInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event GetLearnDownLoadInfoCompleted As GetLearnDownLoadInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPSWCardCountCompleted As GetPSWCardCountCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdatePSWCardRemarkCompleted As UpdatePSWCardRemarkCompletedEventHandler
        
        '''<remarks/>
        Public Event SetCardStatusCompleted As SetCardStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event SetPSWCardStatusCompleted As SetPSWCardStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAddInfoCompleted As GetAddInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateAddInfoCompleted As UpdateAddInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateAddCardTypeInfoCompleted As UpdateAddCardTypeInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event SetAddCardTypeStartCompleted As SetAddCardTypeStartCompletedEventHandler
        
        '''<remarks/>
        Public Event MarkAddInfoCardCompleted As MarkAddInfoCardCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAddCardCountCompleted As GetAddCardCountCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAddCardsInfoCompleted As GetAddCardsInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTestInfoCountCompleted As GetTestInfoCountCompletedEventHandler
        
    End Class
    
End Namespace
