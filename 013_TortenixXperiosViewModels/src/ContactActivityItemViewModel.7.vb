' Exposes the linked contact's archive flag, account and customer numbers, school, centre and
' teacher areas, and school name as read-only properties of the activity item, and loads the item
' from the server. Each field is read through ContactID_ContactLK and comes with a label property
' and a visibility property. Labels come from UserGetLabelDsc, falling back to XperiosLanguage.
' Visibility is decided first by UserCodeCheckVisibility, then by ViewMode, which in Create mode
' hides fields that are still empty. Loading runs through GetItemAsync, which fetches the model
' via ContactActivityItemProxy and then loads linked tables before clearing Modified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "CustomerArchive"
    ''' <summary>
    ''' Only an explicit Hide or an unrecognised result hides this field. With Notspecified the
    ''' inner Select has no cases, so control reaches the final Return True in every view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' In design mode this returns False before the lookup is read. At run time it also returns
    ''' False when no contact lookup is attached.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive As Boolean
        Get
            ' Design mode exits here, so ContactID_ContactLK is never read in that state.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim _LKContact As LKContactViewModel = Me.ContactID_ContactLK
            If _LKContact Is Nothing Then Return False
            Return _LKContact.CustomerArchive
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc reports True, the caption variable is returned as it stands after the
    ''' call. Otherwise the language string keyed "CustomerArchive" is used, with "Customer Archive"
    ''' as its default text.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim _LabelCaption As String = ""
            If Me.UserGetLabelDsc("ContactID_CustomerArchive", _LabelCaption) = False Then
                _LabelCaption = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return _LabelCaption
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the repairer-archive visibility: Notspecified falls through to True
    ''' whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

#End Region

#Region "AccountNo"

    ''' <summary>
    ''' Yields Nothing when no contact lookup is attached. The Create-mode visibility check below
    ''' treats that the same as an empty account number.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AccountNo Value)"
            End If

            Dim _LKContact As LKContactViewModel = Me.ContactID_ContactLK
            ' A missing lookup gives Nothing rather than an empty string. Callers that compare
            ' with = still see it as empty, because Visual Basic string comparison treats Nothing
            ' as "".
            If _LKContact Is Nothing Then Return Nothing
            Return _LKContact.AccountNo
        End Get
    End Property

    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim _LabelCaption As String = ""
            If Me.UserGetLabelDsc("ContactID_AccountNo", _LabelCaption) = False Then
                _LabelCaption = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return _LabelCaption
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified in Create mode, the field is hidden while the account number is empty. In
    ''' every other mode it is shown.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyModeEnum.Create
                            ' Example: in Create mode with no lookup attached, ContactID_AccountNo
                            ' is Nothing and Nothing = "" is True, so this returns False. An
                            ' account number of "A100" skips this Return and reaches Return True.
                            If Me.ContactID_AccountNo = "" Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

#End Region

#Region "CustomerNo"

    ''' <summary>
    ''' Returns 0 when no contact lookup is attached, so 0 means both "no contact" and a customer
    ''' number of zero.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Dim _LKContact As LKContactViewModel = Me.ContactID_ContactLK
            ' 0 is the empty marker here; the Create-mode visibility check relies on it.
            If _LKContact Is Nothing Then Return 0
            Return _LKContact.CustomerNo
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim _LabelCaption As String = ""
            If Me.UserGetLabelDsc("ContactID_CustomerNo", _LabelCaption) = False Then
                _LabelCaption = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return _LabelCaption
        End Get
    End Property

    ''' <summary>
    ''' In Create mode a customer number of 0 hides the field, whether it came from a missing lookup
    ''' or from the contact itself. For example, 0 gives False and 42 gives True.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyModeEnum.Create
                            If Me.ContactID_CustomerNo = 0 Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

#End Region

#Region "SchoolArea"

    ''' <summary>
    ''' Nullable so that a missing lookup or an unset area can be reported as Nothing. The
    ''' visibility check tests for that.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim _LKContact As LKContactViewModel = Me.ContactID_ContactLK
            ' Return Nothing from a Guid? property yields a value with no Guid, which the Is
            ' Nothing test in ContactID_SchoolArea_Visible detects.
            If _LKContact Is Nothing Then Return Nothing
            Return _LKContact.SchoolArea
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim _LabelCaption As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolArea", _LabelCaption) = False Then
                _LabelCaption = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return _LabelCaption
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyModeEnum.Create
                            ' In Create mode, hidden until the contact has a school area. Other
                            ' modes fall through to True.
                            If Me.ContactID_SchoolArea Is Nothing Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

#End Region

#Region "CentreArea"

    ''' <summary>
    ''' Same pattern as SchoolArea, reading CentreArea from the contact lookup. Nothing when no
    ''' lookup is attached.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim _LKContact As LKContactViewModel = Me.ContactID_ContactLK
            If _LKContact Is Nothing Then Return Nothing
            Return _LKContact.CentreArea
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim _LabelCaption As String = ""
            If Me.UserGetLabelDsc("ContactID_CentreArea", _LabelCaption) = False Then
                _LabelCaption = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return _LabelCaption
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyModeEnum.Create
                            ' A CentreArea with no value hides the field only in Create mode.
                            If Me.ContactID_CentreArea Is Nothing Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

#End Region

#Region "TeacherArea"

    ''' <summary>
    ''' Same pattern as SchoolArea, reading TeacherArea from the contact lookup. Nothing when no
    ''' lookup is attached.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim _LKContact As LKContactViewModel = Me.ContactID_ContactLK
            If _LKContact Is Nothing Then Return Nothing
            Return _LKContact.TeacherArea
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim _LabelCaption As String = ""
            If Me.UserGetLabelDsc("ContactID_TeacherArea", _LabelCaption) = False Then
                _LabelCaption = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return _LabelCaption
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyModeEnum.Create
                            ' A TeacherArea with no value hides the field only in Create mode.
                            If Me.ContactID_TeacherArea Is Nothing Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

#End Region

#Region "SchoolName"

    ''' <summary>
    ''' Returns Nothing when no contact lookup is attached, which the Create-mode visibility check
    ''' treats as empty.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(SchoolName Value)"
            End If

            Dim _LKContact As LKContactViewModel = Me.ContactID_ContactLK
            If _LKContact Is Nothing Then Return Nothing
            Return _LKContact.SchoolName
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim _LabelCaption As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolName", _LabelCaption) = False Then
                _LabelCaption = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return _LabelCaption
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ModifyModeEnum.Create
                            ' Both Nothing and "" hide the field in Create mode, because = treats
                            ' them as equal.
                            If Me.ContactID_SchoolName = "" Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The base implementation runs first, then the CloseDisplay button is appended to
    ''' ToolBarItems. Its position is therefore after whatever the base call leaves in the list.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()
        ' The visibility is a lambda, so ShowToolBarTool("CloseDisplay") is evaluated each time
        ' the toolbar asks, not once at definition.
        Me.ToolBarItems.Add(New ToolBarItem With {
                .ToolBarItemKey = "CloseDisplay",
                .ToolBarToolTip = "Close Display",
                .ButtonPath = "ExitWindow",
                .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("CloseDisplay")
                                      })
        ' Returns the shared ToolBarItems list itself, not a copy built here.
        Return Me.ToolBarItems
    End Function

    ''' <summary>
    ''' Adds no rules of its own. Every key, including CloseDisplay, is decided by the base class.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Return MyBase.ShowToolBarTool(ToolBarItemKey)
    End Function

    ''' <summary>
    ''' Fetches only when no ItemModel is present. If a model is already loaded, no server call is
    ''' made and a newly constructed reply is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' The Integer literal 0 cannot convert to Guid, so this binds to the mask overload,
            ' which then loads the item identified by ContactActivityItem.
            Return Await Me.GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Supplies ContactActivityItem as the ID and forwards the mask to the Guid overload.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.ContactActivityItem, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before UpdateRequiredAsync, so it is in place for that check and for
        ' the later load steps.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the method returns before any lookups, proxy call or
        ' Modified reset.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        ' Lookups are loaded here only when the item has no ParentCollection. The result of the
        ' load is kept in LookupsLoaded.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.BeforeGetItem()
        ' The proxy is built with UseMaster and False for this single request.
        Dim xReply As ServerModelReplyContext(Of ContactActivityItemModel) = Await New ContactActivityItemProxy(Me.UseMaster, False).GetContactActivityItemModelAsync(ID)
        If xReply.Success Then
            ' A successful reply that carries no model is turned into a failure with an error
            ' naming the ID. ItemModel then keeps its previous value.
            If xReply.Model Is Nothing Then
                xReply.ResultInformation = ""
                xReply.Success = False
                xReply.ErrorContext = New ErrorContext(String.Format("ContactActivityItem with ID {0} not found", ID), "", "")
                Return xReply.ToServerReplyContext()
            End If
            ' On success the steps run in this order: the model is assigned, then linked tables
            ' are loaded, then AfterGetItemAsync runs. Both later steps therefore see the new
            ' model.
            Me.ItemModel = xReply.Model
            Await Me.LoadLinkedTablesAsync()
            Await Me.AfterGetItemAsync()
            ' Cleared last, so anything set during linked-table loading or AfterGetItemAsync does
            ' not leave the item marked as changed.
            Me.Modified = False
        End If
        Return xReply.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Completes at once with a newly constructed reply and makes no server call.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

End Class
