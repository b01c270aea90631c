Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Represents a view model for study members.
''' This view can be used with a Study or a Lookup for Audition
''' </summary>
Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region "Properties"

#Region "Model Properties"

    ''' <summary>
    ''' ID
    ''' </summary>
    ''' <value>The ID.</value>
    <VSEditor("tblStudyMember", "StudyMember")>
    Public Property StudyMember As Guid
        Get
            ' In design mode a fixed value is returned before ItemModel or the lookup is read.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The loaded record takes priority; the lookup row is used only when no ItemModel
            ' is set.
            If ItemModel IsNot Nothing Then
                Return ItemModel.StudyMember
            End If
            If LKStudyMemberViewModel IsNot Nothing Then
                ' The lookup row stores this key under the column "ID", not "StudyMember".
                Return LKStudyMemberViewModel.GetValue(Of Guid)("ID")
            End If
            ' StudyMember is a non-nullable Guid, so Nothing here becomes Guid.Empty rather
            ' than a missing value.
            Return Nothing
        End Get
        Set(value As Guid)
            ' With no ItemModel the value comes only from the lookup row, so writes are
            ' ignored rather than raising an error.
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PrevVal As Guid = ItemModel.StudyMember
            ' PrevVal is read before ChangePropertyValue writes the model, so PropertyModified
            ' gets the old value; moving this capture below the call would pass the new value
            ' twice.
            If ChangePropertyValue(ItemModel.StudyMember, value, "StudyMember") Then
                RaisePropertyChanged("StudyMember")
            End If
            ' The record, the parent collection and this view model are marked modified even
            ' when ChangePropertyValue reports no change, so assigning the same value still
            ' flags the record as edited.
            ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("StudyMember", PrevVal, True)
        End Set
    End Property

    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public ReadOnly Property StudyMember_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A label defined in user code wins; otherwise the language string for
            ' "StudyMember" is used, with the English text as fallback.
            If Not UserGetLabelDsc("StudyMember", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property StudyMember_Visible As Boolean
        Get
            ' Only Hide returns False among the known values; Show and Notspecified both show
            ' the field, and any other value hides it.
            Select Case UserCodeCheckVisibility("StudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = DisplayModeEnum.NewEntry Then
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    '''<summary>
    ''' The field tooltip
    '''</summary>
    '''<value>field ToolTip or default if not defined</value>
    Public ReadOnly Property StudyMember_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("StudyMember")
            ' In VB, a Nothing tooltip also equals "", so both fall back to the language
            ' string.
            If ToolTipStr = "" Then
                ToolTipStr = XperiosLanguage.GetLanguageString("StudyMember_ToolTip", "Enter Study Member")
            End If
            Return ToolTipStr
        End Get
    End Property

    '''<summary>
    ''' User Additional Information
    '''</summary>
    '''<value>Tags Value</value>
    Public Overrides Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            End If
            If LKStudyMemberViewModel IsNot Nothing Then
                Return LKStudyMemberViewModel.GetValue(Of String)("Tags")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored and the stored tags stay as they were; to clear
            ' them, assign an empty string.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PrevVal As String = ItemModel.Tags
            If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then
                RaisePropertyChanged("Tags")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Tags", PrevVal, True)
        End Set
    End Property

    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Tags", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LabelDsc
        End Get
    End Property

    '''<summary>
    ''' The field tooltip
    '''</summary>
    '''<value>field ToolTip or default if not defined</value>
    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("Tags")
            If ToolTipStr = "" Then
                ToolTipStr = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return ToolTipStr
        End Get
    End Property

    '''<summary>
    ''' Personalised Invoicing Code
    '''</summary>
    '''<value>GUID Value</value>
    Public Overrides Property VATCode As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' When an ItemModel exists, a missing VAT code returns no value, and the lookup
            ' row is not consulted.
            If ItemModel IsNot Nothing Then
                If ItemModel.VATCode IsNot Nothing Then
                    Return ItemModel.VATCode
                End If
                Return Nothing
            End If
            If LKStudyMemberViewModel IsNot Nothing Then
                Return LKStudyMemberViewModel.GetValue(Of Nullable(Of Guid))("VATCode")
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then
                Exit Property
            End If
            ' PrevVal is captured before the write so that PropertyModified receives the
            ' previous code.
            Dim PrevVal As Nullable(Of Guid) = ItemModel.VATCode
            If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                RaisePropertyChanged("VATCode")
                ' VATCode_Visible and VATCode_VATCodeLK depend on the code, so bindings on
                ' them are refreshed only when the value actually changed.
                RaisePropertyChanged("VATCode_Visible")
                RaisePropertyChanged("VATCode_VATCodeLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("VATCode", PrevVal, True)
        End Set
    End Property


    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LabelDsc
        End Get
    End Property

    '''<summary>
    ''' The field tooltip
    '''</summary>
    '''<value>field ToolTip or default if not defined</value>
    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("VATCode")
            If ToolTipStr = "" Then
                ToolTipStr = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return ToolTipStr
        End Get
    End Property

    '''<summary>
    ''' Current VAT Rate ( From Data when code applied and next medificstion of Code )
    '''</summary>
    '''<value>Float Value</value>
    Public Overrides Property VATRate As Single
        Get
            ' The design-mode rate is 1 and is not read from any model.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATRate
            End If
            If LKStudyMemberViewModel IsNot Nothing Then
                Return LKStudyMemberViewModel.GetValue(Of Single)("VATRate")
            End If
            ' For a Single, Nothing becomes 0, so a missing rate cannot be told apart from a
            ' zero rate.
            Return Nothing
        End Get
        Set(value As Single)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            ' PrevVal is captured before the write so that PropertyModified receives the
            ' previous rate.
            Dim PrevVal As Single = ItemModel.VATRate
            If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                RaisePropertyChanged("VATRate")
                ' VATRate_Formatted is built from this rate and must be refreshed with it.
                RaisePropertyChanged("VATRate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("VATRate", PrevVal, True)
        End Set
    End Property


    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATRate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return LabelDsc
        End Get
    End Property

    '''<summary>
    ''' The field tooltip
    '''</summary>
    '''<value>field ToolTip or default if not defined</value>
    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("VATRate")
            If ToolTipStr = "" Then
                ToolTipStr = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            End If
            Return ToolTipStr
        End Get
    End Property

#End Region

#Region "Lookups"

    Public ReadOnly Property LKStudyMemberViewModel As LKStudyMemberViewModel
        Get
            ' DirectCast throws InvalidCastException if LKViewModel holds another lookup type;
            ' Nothing passes through, so callers must check the result for Nothing.
            Return DirectCast(LKViewModel, LKStudyMemberViewModel)
        End Get
    End Property

#End Region

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Attach requires a non-null ParentCollection, because the view model is then added to
    ''' ParentCollection.VmList.
    ''' </summary>
    Public Sub New(ParentCollection As StudyMemberViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        m_UseAs = UseAsEnum.StudyMemberEntry
        ParentListCollection = ParentCollection
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' The item is added to VmList only after the parent, model, lookup and flags are set,
        ' so anything reading the list sees a complete entry.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "StudyMembers"
        ' InitialiseViewModel runs last, after every field above has been assigned, so it can
        ' rely on them.
        InitialiseViewModel()
    End Sub

#End Region

#Region "Functions"

#Region "Overrides"

    ''' <summary>
    ''' Creates the lookup view model for study members.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' Replaces any lookup passed to the constructor with a new lookup holding an empty
        ' LKStudyMemberModel.
        Dim LKVM As New LKStudyMemberViewModel With {.LKStudyMemberModel = New LKStudyMemberModel()}
        LKViewModel = LKVM
    End Sub

#End Region

#End Region

#Region "Audition Applicant Lookup Properties"

    <VSEditor("tblAuditionApplicant", "Audition")>
    Public ReadOnly Property AuditionApplicant_Audition As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' All applicant fields below read through AuditionApplicant_AuditionApplicantLK;
            ' they are read-only and have no setters.
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
            If LK Is Nothing Then
                ' Audition is a non-nullable Guid, so with no lookup this yields Guid.Empty,
                ' while the other applicant fields yield no value.
                Return Nothing
            End If
            Return LK.Audition
        End Get
    End Property

    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public ReadOnly Property AuditionApplicant_Audition_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User code is asked under the prefixed name "AuditionApplicant_Audition", but the
            ' language string is looked up under the plain key "Audition".
            If Not UserGetLabelDsc("AuditionApplicant_Audition", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For Audition, Notspecified shows the field in every view mode, even when
                    ' the lookup is missing.
                    If ViewMode = DisplayModeEnum.NewEntry Then
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public ReadOnly Property AuditionApplicant_PupilID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
            If LK Is Nothing Then
                Return Nothing
            End If
            Return LK.PupilID
        End Get
    End Property

    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public ReadOnly Property AuditionApplicant_PupilID_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User code is asked under "AuditionApplicant_PupilID", but the language key is
            ' "PupilID".
            If Not UserGetLabelDsc("AuditionApplicant_PupilID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When no visibility is set, View mode hides the field if it has no value,
                    ' and every other mode shows it so the empty field can still be seen.
                    If ViewMode = DisplayModeEnum.View Then
                        If Not AuditionApplicant_PupilID.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public ReadOnly Property AuditionApplicant_Debtor As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
            If LK Is Nothing Then
                Return Nothing
            End If
            Return LK.Debtor
        End Get
    End Property

    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public ReadOnly Property AuditionApplicant_Debtor_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User code is asked under "AuditionApplicant_Debtor", but the language key is
            ' "Debtor".
            If Not UserGetLabelDsc("AuditionApplicant_Debtor", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode the debtor is hidden when the lookup is missing or holds no
                    ' debtor.
                    If ViewMode = DisplayModeEnum.View Then
                        If Not AuditionApplicant_Debtor.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Booker")>
    Public ReadOnly Property AuditionApplicant_Booker As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
            If LK Is Nothing Then
                Return Nothing
            End If
            Return LK.Booker
        End Get
    End Property

    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public ReadOnly Property AuditionApplicant_Booker_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User code is asked under "AuditionApplicant_Booker", but the language key is
            ' "Booker".
            If Not UserGetLabelDsc("AuditionApplicant_Booker", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode the booker is hidden when the lookup is missing or holds no
                    ' booker.
                    If ViewMode = DisplayModeEnum.View Then
                        If Not AuditionApplicant_Booker.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
    Public ReadOnly Property AuditionApplicant_InvoiceTransID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
            If LK Is Nothing Then
                Return Nothing
            End If
            Return LK.InvoiceTransID
        End Get
    End Property

    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User code is asked under "AuditionApplicant_InvoiceTransID", but the language
            ' key is "InvoiceTransID".
            If Not UserGetLabelDsc("AuditionApplicant_InvoiceTransID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode the invoice transaction is hidden when the lookup is
                    ' missing or holds none.
                    If ViewMode = DisplayModeEnum.View Then
                        If Not AuditionApplicant_InvoiceTransID.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property AuditionApplicant_Status As String
        Get
            ' The design-mode status is "A", which the formatted text shows as "Active".
            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If
            Dim LK As LKAuditionApplicantViewModel = AuditionApplicant_AuditionApplicantLK
            If LK Is Nothing Then
                Return Nothing
            End If
            Return LK.Status
        End Get
    End Property

    '''<summary>
    ''' The status as display text
    '''</summary>
    '''<value>Formatted Status</value>
    Public ReadOnly Property AuditionApplicant_Status_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' User code may supply the display text; the fixed mapping below is used only when
            ' it does not.
            If Not UserGetFormattedValue("AuditionApplicant_Status", FormattedValue) Then
                ' A missing status gives empty text before the letter mapping is tried.
                If AuditionApplicant_Status Is Nothing Then
                    FormattedValue = ""
                Else
                    ' Status holds one letter, since the editor limits it to a length of 1;
                    ' each known letter maps to a fixed English text not passed through
                    ' XperiosLanguage.
                    Select Case AuditionApplicant_Status
                        Case "A" : FormattedValue = "Active"
                        Case "C" : FormattedValue = "Cancelled"
                        Case "E" : FormattedValue = "Transferred to Event"
                        Case "G" : FormattedValue = "Transferred to Group"
                        Case "I" : FormattedValue = "Invited"
                        Case "M" : FormattedValue = "Modification Requested"
                        Case "R" : FormattedValue = "RequestedCancellation"
                        Case "S" : FormattedValue = "Transferred to Study"
                        ' Unknown letters show as empty text instead of the raw code.
                        Case Else : FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public ReadOnly Property AuditionApplicant_Status_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User code is asked under "AuditionApplicant_Status", but the language key is
            ' "Status".
            If Not UserGetLabelDsc("AuditionApplicant_Status", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = DisplayModeEnum.View Then
                        ' In VB, comparing Nothing with "" is True, so a missing status hides
                        ' the field in View mode just as an empty one does.
                        If AuditionApplicant_Status = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' These per-status visibility flags do not depend on the view mode or on the
                ' current status; they are shown unless user code hides them.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Status_TransferEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Status_TransferGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
