' Provides the part of the exam session view model that builds its time-slot child collection,
' adds new time slots, stores the record ID, and exposes lookup lists and read-only fields taken
' from the linked academic year and activity level records. The parameterised constructor sets the
' root, the parent and the complex flag on the base before calling InitialiseViewModel.
' DefineDependantViewModels creates the time-slot collection that AddExamSessionTimeSlot and
' ClearDependencyLists later work on. Each lookup has a settable full list and a read-only view
' passed through FilterLookup. Each lookup field has a value property, a label that a user hook
' can override, and a visibility property; dates also have a formatted form.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Superclass Constructors"

    ''' <summary>
    ''' Calls only the base constructor. Unlike the overload below, it sets no root or parent and
    ''' does not call InitialiseViewModel itself.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ComplexViewModel defaults to True, so a caller that passes only the root and the parent gets
    ''' a complex view model.
    ''' </summary>
    Public Sub New(
                  ByVal RootViewModel As IUpdateableViewModel,
                  ByVal ParentViewModel As IUpdateableViewModel,
                  Optional ByVal ComplexViewModel As Boolean = True)

        ' The root, the parent and the complex flag are all assigned before InitialiseViewModel,
        ' so any initialisation that runs already sees them. DefineDependantViewModels, for
        ' example, passes Me.RootViewModel to the time-slot collection it creates.
        MyBase.SetRootViewModel(RootViewModel)
        MyBase.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = ComplexViewModel

        MyBase.InitialiseViewModel()

    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' Creates a new time-slot collection with the shared root and with this instance as
        ' parent. AddExamSessionTimeSlot and ClearDependencyLists both use the field set here, so
        ' this method must run before either of them.
        ExamSessionTimeSlotViewModelCollection = New ExamSessionTimeSlotViewModelCollection(Me.RootViewModel, Me, True)
    End Sub

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' Stores the given record-card view model as this instance's parent extract and replaces
        ' any earlier one.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        ' Empties the time-slot collection by calling ClearCollection(True). It depends on the
        ' collection that DefineDependantViewModels assigns.
        ExamSessionTimeSlotViewModelCollection.ClearCollection(True)
    End Sub

#End Region

#Region "Review Child Add Code"

    ''' <summary>
    ''' Adds a time slot to the exam session and returns a view model that wraps it. ItemModel first
    ''' creates the new slot model, then a view model is built around it, this session is flagged as
    ''' modified, and finally the collection is refreshed in NewRecord mode so its list takes in the
    ''' added slot.
    ''' </summary>
    Public Function AddExamSessionTimeSlot() As ExamSessionTimeSlotViewModel

        Dim NewExamSessionTimeSlotModel As ExamSessionTimeSlotModel = ItemModel.AddExamSessionTimeSlot
        ' Passes the time-slot collection as the first argument instead of this instance. That
        ' links the new child to the same collection that is refreshed a few lines later.
        Dim NewExamSessionTimeSlotViewModel As ExamSessionTimeSlotViewModel = New ExamSessionTimeSlotViewModel(ExamSessionTimeSlotViewModelCollection, True, NewExamSessionTimeSlotModel, Nothing, False)

        ' Setting Modified here makes adding a slot count as a change to the session, even before
        ' any field of the slot has been edited.
        Modified = True

        ' The refresh runs after the model and the view model already exist, so the new slot is in
        ' place when the collection list is rebuilt. NewRecord is the mode passed for choosing the
        ' current record.
        ExamSessionTimeSlotViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NewRecord)

        ' The caller gets the view model created above, not an item looked up again from the
        ' refreshed collection.
        Return NewExamSessionTimeSlotViewModel

    End Function

#End Region

#Region "Set Record ID"

    ''' <summary>
    ''' Overrides the base hook by writing the Guid into ExamSession, so that property holds this
    ''' record's ID.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        ExamSession = ID
    End Sub

#End Region

#Region "AcademicYearLK Code"

    ''' <summary>
    ''' Full academic year lookup list, assigned from outside. The getter returns whatever was last
    ''' set, including Nothing.
    ''' </summary>
    Public Property AcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            Return _AcademicYearLK
        End Get
        Set(ByVal value As List(Of LKAcademicYearViewModel))
            _AcademicYearLK = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing while AcademicYearLK is unset, so a binding gets no list instead of an empty
    ''' one. Otherwise the full list is passed to FilterLookup under the key "AcademicYear" and the
    ''' result is returned.
    ''' </summary>
    ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            If AcademicYearLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("AcademicYear", AcademicYearLK)
            End If
        End Get
    End Property

#End Region

#Region "ActivityLevelLK Code"

    ''' <summary>
    ''' Plain backing-field property for the full activity level list. It is read by the filtered
    ''' view below.
    ''' </summary>
    Public Property ActivityLevelLK() As List(Of LKActivityLevelViewModel)
        Get
            Return _ActivityLevelLK
        End Get
        Set(ByVal value As List(Of LKActivityLevelViewModel))
            _ActivityLevelLK = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same null guard as the academic year view. The string "ActivityLevel" is the key
    ''' passed to FilterLookup along with this list.
    ''' </summary>
    ReadOnly Property AvailableActivityLevelLK() As List(Of LKActivityLevelViewModel)
        Get
            If ActivityLevelLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("ActivityLevel", ActivityLevelLK)
            End If
        End Get
    End Property

#End Region

#Region "ActivitySectionLK Code"

    ''' <summary>
    ''' Full activity section list. Nothing until a caller assigns one.
    ''' </summary>
    Public Property ActivitySectionLK() As List(Of LKActivitySectionViewModel)
        Get
            Return _ActivitySectionLK
        End Get
        Set(ByVal value As List(Of LKActivitySectionViewModel))
            _ActivitySectionLK = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when there is no list. Otherwise it returns the result of FilterLookup with
    ''' the key "ActivitySection".
    ''' </summary>
    ReadOnly Property AvailableActivitySectionLK() As List(Of LKActivitySectionViewModel)
        Get
            If ActivitySectionLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("ActivitySection", ActivitySectionLK)
            End If
        End Get
    End Property

#End Region

#Region "ExamBoardLK Code"

    ''' <summary>
    ''' Full exam board list, held as-is with no filtering on set.
    ''' </summary>
    Public Property ExamBoardLK() As List(Of LKExamBoardViewModel)
        Get
            Return _ExamBoardLK
        End Get
        Set(ByVal value As List(Of LKExamBoardViewModel))
            _ExamBoardLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered exam board view with the key "ExamBoard". Each get calls FilterLookup again, so the
    ''' result reflects the list and filter at that moment.
    ''' </summary>
    ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
        Get
            If ExamBoardLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("ExamBoard", ExamBoardLK)
            End If
        End Get
    End Property

#End Region

#Region "LedgerCodeLK Code"

    ''' <summary>
    ''' Full ledger code list. The getter and setter only read and write the backing field.
    ''' </summary>
    Public Property LedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            Return _LedgerCodeLK
        End Get
        Set(ByVal value As List(Of LKLedgerCodeViewModel))
            _LedgerCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same pattern with the key "LedgerCode". An unset list gives Nothing, not an empty
    ''' result.
    ''' </summary>
    ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            If LedgerCodeLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("LedgerCode", LedgerCodeLK)
            End If
        End Get
    End Property

#End Region

#Region "TortenixFormLK Code"

    ''' <summary>
    ''' Full form lookup list, stored unchanged.
    ''' </summary>
    Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            Return _TortenixFormLK
        End Get
        Set(ByVal value As List(Of LKTortenixFormViewModel))
            _TortenixFormLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered form view with the key "TortenixForm". A null list gives Nothing.
    ''' </summary>
    ReadOnly Property AvailableTortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            If TortenixFormLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("TortenixForm", TortenixFormLK)
            End If
        End Get
    End Property

#End Region

#Region "ServiceTypeLK Code"

    ''' <summary>
    ''' Full service type list.
    ''' </summary>
    Public Property ServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            Return _ServiceTypeLK
        End Get
        Set(ByVal value As List(Of LKServiceTypeViewModel))
            _ServiceTypeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered service type view with the key "ServiceType". FilterLookup is called only when the
    ''' list is set.
    ''' </summary>
    ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("ServiceType", ServiceTypeLK)
            End If
        End Get
    End Property

#End Region

#Region "VATCodeLK Code"

    ''' <summary>
    ''' Full VAT code list.
    ''' </summary>
    Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            Return _VATCodeLK
        End Get
        Set(ByVal value As List(Of LKVATCodeViewModel))
            _VATCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered VAT code view with the key "VATCode". Nothing while the list is unset.
    ''' </summary>
    ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            If VATCodeLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("VATCode", VATCodeLK)
            End If
        End Get
    End Property

#End Region

#Region "DiscountCodeLK Code"

    ''' <summary>
    ''' Full discount code list.
    ''' </summary>
    Public Property DiscountCodeLK() As List(Of LKDiscountCodeViewModel)
        Get
            Return _DiscountCodeLK
        End Get
        Set(ByVal value As List(Of LKDiscountCodeViewModel))
            _DiscountCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered discount code view with the key "DiscountCode". The null check comes before the
    ''' FilterLookup call.
    ''' </summary>
    ReadOnly Property AvailableDiscountCodeLK() As List(Of LKDiscountCodeViewModel)
        Get
            If DiscountCodeLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("DiscountCode", DiscountCodeLK)
            End If
        End Get
    End Property

#End Region

#Region "LeaveReasonLK Code"

    ''' <summary>
    ''' Full leave reason list.
    ''' </summary>
    Public Property LeaveReasonLK() As List(Of LKLeaveReasonViewModel)
        Get
            Return _LeaveReasonLK
        End Get
        Set(ByVal value As List(Of LKLeaveReasonViewModel))
            _LeaveReasonLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered leave reason view with the key "LeaveReason". Nothing while the list is unset.
    ''' </summary>
    ReadOnly Property AvailableLeaveReasonLK() As List(Of LKLeaveReasonViewModel)
        Get
            If LeaveReasonLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("LeaveReason", LeaveReasonLK)
            End If
        End Get
    End Property

#End Region

#Region "EthnicGroupLK Code"

    ''' <summary>
    ''' Full ethnic group list.
    ''' </summary>
    Public Property EthnicGroupLK() As List(Of LKEthnicGroupViewModel)
        Get
            Return _EthnicGroupLK
        End Get
        Set(ByVal value As List(Of LKEthnicGroupViewModel))
            _EthnicGroupLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered ethnic group view with the key "EthnicGroup". Nothing while the list is unset.
    ''' </summary>
    ReadOnly Property AvailableEthnicGroupLK() As List(Of LKEthnicGroupViewModel)
        Get
            If EthnicGroupLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("EthnicGroup", EthnicGroupLK)
            End If
        End Get
    End Property

#End Region

#Region "SubjectLK Code"

    ''' <summary>
    ''' Full subject list.
    ''' </summary>
    Public Property SubjectLK() As List(Of LKSubjectViewModel)
        Get
            Return _SubjectLK
        End Get
        Set(ByVal value As List(Of LKSubjectViewModel))
            _SubjectLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered subject view with the key "Subject". The same null guard applies as in every other
    ''' lookup here.
    ''' </summary>
    ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
        Get
            If SubjectLK Is Nothing Then
                Return Nothing
            Else
                Return FilterLookup("Subject", SubjectLK)
            End If
        End Get
    End Property

#End Region

#Region "AcademicYear Lookup Fields"

    ''' <summary>
    ''' Description of the linked academic year. In design mode it returns a fixed placeholder
    ''' string. Otherwise it reads the record returned by AcademicYear_AcademicYearLK and returns
    ''' Nothing when there is no such record.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                ' The record is read once into a local, so the null check and the field read use
                ' the same instance. Each call to this property resolves the record again.
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return Nothing
                Else
                    Return LookupRecord.AcademicYearDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Starts from an empty string and asks UserGetLabelDsc for an override keyed by the full
    ''' property name. The language string is used only when that call returns False. For example,
    ''' the override is looked up as "AcademicYear_AcademicYearDsc", while the fallback uses the key
    ''' "AcademicYearDsc" with the default text "Academic Year".
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility takes precedence. With no user
    ''' setting, the field is hidden in View mode only when it is empty, and shown in any other view
    ''' mode. Any enum value not listed hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, string equality treats Nothing as equal to "". So a missing
                        ' academic year record, which makes the description Nothing, also hides
                        ' the field in View mode.
                        If AcademicYear_AcademicYearDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns 1 in design mode, and 0 when no academic year record is linked.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return 0
                Else
                    Return LookupRecord.AcademicYearNo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override is looked up as "AcademicYear_AcademicYearNo", and the fallback is language key
    ''' "AcademicYearNo" with the default text "Academic Year No".
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' 0 is the value returned when no record is linked, so a missing record
                        ' hides the number in View mode. A record whose number is actually 0 is
                        ' hidden the same way.
                        If AcademicYear_AcademicYearNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date is not nullable here, so Date.MinValue is returned when no record is linked. The
    ''' visibility check below tests for that same value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return Date.MinValue
                Else
                    Return LookupRecord.DefaultFirstSession
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the date as dd-MMM-yy in the current UI culture, unless UserGetFormattedValue
    ''' supplies a value. There is no empty check, so with no linked record Date.MinValue is
    ''' formatted, which gives "01-Jan-01" under an English culture.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", ReturnValue) Then
                ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Compares against Date.MinValue, the same value
                        ' AcademicYear_DefaultFirstSession returns when no record is linked, so an
                        ' unlinked date is hidden in View mode.
                        If AcademicYear_DefaultFirstSession = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte value. It is 1 in design mode and 0 when no academic year record is linked.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return 0
                Else
                    Return LookupRecord.DefaultSessions
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the description, number and date fields, the case with no user setting returns True
    ''' in every view mode. A 0 from a missing record is therefore still shown.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' False both in design mode and when no record is linked. A missing record therefore gives the
    ''' same value as a record whose flag is off.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return False
                Else
                    Return LookupRecord.OpenSchedule
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' There is no empty check when no user setting exists, so a False flag stays visible in View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rules as OpenSchedule: False in design mode and False with no linked
    ''' record.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return False
                Else
                    Return LookupRecord.OpenProgression
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenProgression", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visible unless the user hook says Hide or returns a value outside the enum cases handled.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. It is Nothing when no record is linked, otherwise the record's own value,
    ''' which may itself have no value. Design mode returns the fixed sample date.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return Nothing
                Else
                    Return LookupRecord.OpenOrganisationInvoicing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the DefaultFirstSession formatter, this one checks HasValue, so an empty date gives
    ''' "" instead of a formatted minimum date. When a value exists, String.Format receives the
    ''' boxed underlying Date and formats it as dd-MMM-yy.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", ReturnValue) Then
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when the date has no value. That covers
                        ' both a missing record and a record with no date set.
                        If Not AcademicYear_OpenOrganisationInvoicing.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same nullable pattern as OpenOrganisationInvoicing, reading OpenIndividualInvoicing
    ''' from the linked record.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return Nothing
                Else
                    Return LookupRecord.OpenIndividualInvoicing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stays "" when the date has no value and no user formatting is supplied.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", ReturnValue) Then
                If AcademicYear_OpenIndividualInvoicing.HasValue Then
                    ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same View-mode rule: no value means hidden, whatever the reason the
                        ' value is missing.
                        If Not AcademicYear_OpenIndividualInvoicing.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read from OpenOrganisationApplicationInvoicing. Nothing when no academic year
    ''' record is linked.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return Nothing
                Else
                    Return LookupRecord.OpenOrganisationApplicationInvoicing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats only a present date. Otherwise it returns the empty start value unless the user hook
    ''' filled it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", ReturnValue) Then
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read from OpenIndividualApplicationInvoicing. The design-mode sample date
    ''' matches the other invoicing dates.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LookupRecord As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LookupRecord Is Nothing Then
                    Return Nothing
                Else
                    Return LookupRecord.OpenIndividualApplicationInvoicing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting falls back to dd-MMM-yy only when the hook returns False and the date has a
    ''' value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", ReturnValue) Then
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only a label and a visibility property are defined for Archive in this region. The override
    ''' is looked up as "AcademicYear_Archive", and the fallback is the language key "Archive".
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' With no user setting, the case returns True without testing any value, so Archive is shown
    ''' in every view mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityLevel Lookup Fields"

    ''' <summary>
    ''' Description of the linked activity level, read through ActivityLevel_ActivityLevelLK. It
    ''' returns a placeholder in design mode and Nothing when no activity level record is linked.
    ''' </summary>
    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityLevelDsc Value)"
            Else
                Dim LookupRecord As LKActivityLevelViewModel = ActivityLevel_ActivityLevelLK
                If LookupRecord Is Nothing Then
                    Return Nothing
                Else
                    Return LookupRecord.ActivityLevelDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override is looked up as "ActivityLevel_ActivityLevelDsc", and the fallback is the
    ''' language key "ActivityLevelDsc" with the default text "Activity Level".
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ActivityLevel_ActivityLevelDsc", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("ActivityLevelDsc", "Activity Level")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Applies the same rule as the academic year description. Hide and Show from the user hook
    ''' take precedence, and with no setting the field is hidden only in View mode when empty.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_ActivityLevelDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing activity level record gives Nothing. Nothing equals "" under
                        ' VB string comparison, so the field is hidden in View mode.
                        If ActivityLevel_ActivityLevelDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
