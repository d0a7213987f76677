' Provides a confirmation dialog whose Cancel and Confirm buttons only set DialogResult for the
' caller to read. Before showing it, the caller fills tFNoteID, tFDate and tMoney and may set
' mFrmPreview as the owner window. The info button passes those three values to a new
' FrmSameBillInfo, has it load its list, shows it modally and then disposes it. While that list is
' open, this dialog is disabled and shows a wait cursor.
Imports CommonClass.ModCommon

Public Class FrmComfirm
    Private _tFNoteID As String = ""
    Public Property tFNoteID() As String
        Get
            Return _tFNoteID
        End Get
        Set(ByVal value As String)
            _tFNoteID = value
        End Set
    End Property
    Private _tFDate As String = ""
    Public Property tFDate() As String
        Get
            Return _tFDate
        End Get
        Set(ByVal value As String)
            _tFDate = value
        End Set
    End Property
    Private _tMoney As Double = 0
    Public Property tMoney() As Double
        Get
            Return _tMoney
        End Get
        Set(ByVal value As Double)
            _tMoney = value
        End Set
    End Property
    ''' <summary>
    ''' When set, this is the owner of the list window opened by btnInfo.
    ''' </summary>
    Private _mFrmpreview As FrmPreView '上一个父窗口
    Public Property mFrmPreview() As FrmPreView
        Get
            Return _mFrmpreview
        End Get
        Set(ByVal value As FrmPreView)
            _mFrmpreview = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnComfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComfirm.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private _frmsame As FrmSameBillInfo = Nothing
    Private _thrtLoad As System.Threading.Thread = Nothing
    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        Try
            ' Input to this dialog is blocked while the list is built and shown.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            _frmsame = New FrmSameBillInfo
            With _frmsame
                .mFNoteID = tFNoteID
                .mFMoney = tMoney
                .mFDate = tFDate
                ' loadInfo runs synchronously on the UI thread before ShowDialog, so the three
                ' values must be assigned first, as they are above.
                HandleThreadLoad()
                If mFrmPreview IsNot Nothing Then
                    .ShowDialog(mFrmPreview)
                Else
                    .ShowDialog()
                End If
                .Dispose()
            End With

            ' If labMsg holds text, the dialog is left disabled with the wait cursor after the
            ' list closes.
            If Me.labMsg.Text = "" Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ' Errors are only logged, with no message shown, and the form is enabled again.
            WriteErrorLogs(ex.ToString)
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>查出与本单金额、日期重复的单据，填入将要显示的列表窗体。</summary>
    Private Sub HandleThreadLoad()
        _frmsame.loadInfo()
    End Sub

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = GetIcon()
    End Sub

    Private Sub FrmComfirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
