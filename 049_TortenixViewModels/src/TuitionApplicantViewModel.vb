' Exposes one tuition applicant record as bindable properties, built on PupilActivityViewModel.
' Each field getter returns a fixed constant in design mode. Otherwise it reads the typed
' ItemModel when one is attached, and falls back to the LKTuitionApplicantViewModel lookup row
' when it is not. Each field setter writes through ChangePropertyValue into ItemModel, then marks
' the model, this view model and, while attached, the owning ParentCollection as modified, and
' finally reports the old value to PropertyModified. Companion _Label, _ToolTip, _Visible and, for
' nullable fields, _IsChecked properties ask the User* override hooks first and fall back to
' built-in text or rules.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Models.AppModels
Imports Tortenix.Models.LpEntityModels
Imports Tortenix.Models.ScoobleModels
Imports System.Threading

Partial Public Class TuitionApplicantViewModel
	Inherits PupilActivityViewModel

#Region " Parent & Item Model "

       ''' <summary>
       ''' Owning collection. The setter below keeps it in step with the base class's
       ''' ParentListCollection, so both levels see the same owner.
       ''' </summary>
       Private m_ParentCollection As TuitionApplicantViewModelCollection

       Public Property ParentCollection() As TuitionApplicantViewModelCollection
           Get
               Return Me.m_ParentCollection
           End Get
           Set(ByVal value As TuitionApplicantViewModelCollection)
               ' The setter notifies and copies the value into MyBase.ParentListCollection only
               ' when ChangePropertyValue reports a change. Assigning the collection that is
               ' already held does neither.
               If ChangePropertyValue(Me.m_ParentCollection, value) Then
                   RaisePropertyChanged(NameOf(ParentCollection))
                   MyBase.ParentListCollection = value
               End If
           End Set
       End Property
       ''' <summary>
       ''' Typed view over the base item model. The getter casts MyBase.ItemModelBase and the setter
       ''' stores into it, so this class and PupilActivityViewModel share one model object. If
       ''' ItemModelBase holds another model type, CType throws InvalidCastException. If it is
       ''' Nothing, Nothing comes back, and the field getters test for that case.
       ''' </summary>
       Public Shadows Property ItemModel() As TuitionApplicantModel

		Get
			Return CType(MyBase.ItemModelBase, TuitionApplicantModel)
		End Get
		Set(ByVal value As TuitionApplicantModel)

			MyBase.ItemModelBase = value

		End Set
	End Property
#End Region

#Region " Lookup ViewModels "

	 ''' <summary>
	 ''' Lookup lists, one per lookup view model type. The single-entry fields below are named
	 ''' column_lookup, which pairs a column of the record with one entry of that lookup type.
	 ''' </summary>
	 Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
       Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
       Private m_ProspectusItemLK As List(Of LKProspectusItemViewModel)
       Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
       Private m_TeacherLK As List(Of LKTeacherViewModel)
       Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
       Private m_ContactTagLK As List(Of LKContactTagViewModel)

       Private m_PupilID_PupilLK As LKPupilViewModel
       Private m_Booker_BookerLK As LKBookerViewModel
       Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
       Private m_Debtor_DebtorLK As LKDebtorViewModel
       Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
       Private m_ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
       Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel
       Private m_ProspectusItem_ProspectusItemLK As LKProspectusItemViewModel
       Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
       Private m_HireInformationForm_TortenixFormLK As LKTortenixFormViewModel
       Private m_TeacherID_TeacherLK As LKTeacherViewModel
       Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel

       Private m_TuitionBillingViewModelCollection As TuitionBillingViewModelCollection
       Private m_EditTuition As Boolean

#End Region

#Region " Properties "

       <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
       Public Property TuitionApplicant() As Guid
           Get
               Dim result As Guid
               ' Source order matters. Design mode wins, so neither model nor lookup is touched;
               ' then comes the attached ItemModel, then the lookup row. For this key the lookup
               ' column is read as "ID", not under the property name.
               If Bootstrapper.isDesignMode Then
                   result = Guid.Parse("00000000-0000-0000-0000-000000000000")
               ElseIf ItemModel IsNot Nothing Then
                   result = ItemModel.TuitionApplicant
               ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                   result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid)("ID")
               Else
                   ' In VB, Nothing assigned to a Guid gives Guid.Empty, so with neither source
                   ' the key reads as Guid.Empty and no error is raised.
                   result = Nothing
               End If
               Return result
           End Get
           Set(ByVal value As Guid)
               ' The setter dereferences ItemModel without a check, so ItemModel must be assigned
               ' before this setter runs. The old value is captured before the write so that
               ' PropertyModified can report the previous key.
               Dim oldValue As Guid = ItemModel.TuitionApplicant
               ' PropertyChanged fires only when the value really changes. MarkAsModified, the
               ' Modified flags and PropertyModified below still run on every assignment, even
               ' when the new value equals the old one.
               If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then RaisePropertyChanged("TuitionApplicant")
               ItemModel.MarkAsModified()
               ' The collection flag is set only while Attached; a detached item marks just itself
               ' as modified.
               If Me.Attached Then ParentCollection.Modified = True
               Me.Modified = True
               PropertyModified("TuitionApplicant", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property TuitionApplicant_Label() As String
           Get
               Dim result As String = ""
               ' UserGetLabelDsc fills result through its ByRef argument and returns True when an
               ' override exists. Otherwise EnsembleViewModel.GetTextString supplies the text,
               ' keyed by the column name, with the quoted caption as its default.
               If Not UserGetLabelDsc("TuitionApplicant", result) Then result = EnsembleViewModel.GetTextString("TuitionApplicant", "Tuition Applicant")
               Return result
           End Get
       End Property

       Public ReadOnly Property TuitionApplicant_Visible() As Boolean
           Get
               ' UserCodeCheckVisibility decides first: Hidden gives False, Visible gives True,
               ' and any value outside the three listed cases is treated as hidden. Under
               ' UseDefault this non-nullable field is shown in every view mode.
               Select Case Me.UserCodeCheckVisibility("TuitionApplicant")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property

       Public ReadOnly Property TuitionApplicant_ToolTip() As String
           Get
               Dim result As String = Me.UserDefinedToolTip("TuitionApplicant")
               ' VB's = treats Nothing as equal to "", so a Nothing from UserDefinedToolTip also
               ' falls back to the default text. A tooltip made only of spaces is kept as it is.
               If result = "" Then result = "Enter TuitionApplicant"
               Return result
           End Get
       End Property

       <VSEditor("tblTuitionApplicant", "PupilID")>
       Public Property PupilID() As Guid
           Get
               Dim result As Guid
               If Bootstrapper.isDesignMode Then
                   result = Guid.Parse("00000000-0000-0000-0000-000000000000")
               ElseIf ItemModel IsNot Nothing Then
                   ' This is the same source order as TuitionApplicant, except that the lookup row
                   ' is read under the column's own name, PupilID.
                   result = ItemModel.PupilID
               ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                   result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid)("PupilID")
               Else
                   result = Nothing
               End If
               Return result
           End Get
           Set(ByVal value As Guid)
               ' Like every field setter here, this needs ItemModel to be set. A change to PupilID
               ' raises only its own notification; no dependent property is refreshed.
               Dim oldValue As Guid = ItemModel.PupilID
               If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then RaisePropertyChanged("PupilID")
               ItemModel.MarkAsModified()
               If Me.Attached Then ParentCollection.Modified = True
               Me.Modified = True
               PropertyModified("PupilID", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property PupilID_Label() As String
           Get
               Dim result As String = ""
               If Not UserGetLabelDsc("PupilID", result) Then result = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
               Return result
           End Get
       End Property

       Public ReadOnly Property PupilID_Visible() As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("PupilID")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property

       Public ReadOnly Property PupilID_ToolTip() As String
           Get
               Dim result As String = Me.UserDefinedToolTip("PupilID")
               If result = "" Then result = "Enter PupilID"
               Return result
           End Get
       End Property

       <VSEditor("tblTuitionApplicant", "Booker")>
       Public Property Booker() As Guid?
           Get
               Dim result As Guid?
               If Bootstrapper.isDesignMode Then
                   result = Guid.Parse("00000000-0000-0000-0000-000000000000")
               ElseIf ItemModel IsNot Nothing Then
                   ' Optional reference. When ItemModel has no Booker, or when no source exists at
                   ' all, the result is a Guid? without a value, and Booker_IsChecked and
                   ' Booker_Visible read that as not set.
                   If ItemModel.Booker.HasValue Then
                       result = ItemModel.Booker
                   Else
                       result = Nothing
                   End If
               ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                   result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("Booker")
               Else
                   result = Nothing
               End If
               Return result
           End Get
           Set(ByVal value As Guid?)
               ' Assigning Nothing clears the model's Booker. As with any assignment, the model
               ' and collection are still flagged as modified.
               Dim oldValue As Guid? = ItemModel.Booker
               If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then RaisePropertyChanged("Booker")
               ItemModel.MarkAsModified()
               If Me.Attached Then ParentCollection.Modified = True
               Me.Modified = True
               PropertyModified("Booker", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property Booker_Label() As String
           Get
               Dim result As String = ""
               If Not UserGetLabelDsc("Booker", result) Then result = EnsembleViewModel.GetTextString("Booker", "Booker")
               Return result
           End Get
       End Property

       ''' <summary>
       ''' Check-box view of whether Booker has a value. Setting it to False clears Booker through
       ''' the Booker setter, which marks the record modified. Setting it to True changes no data,
       ''' because a value only arrives by assigning Booker itself. Booker_Visible is raised again
       ''' because its View-mode result depends on HasValue.
       ''' </summary>
       Public Property Booker_IsChecked() As Boolean
           Get
               Return Booker.HasValue
           End Get
           Set(ByVal value As Boolean)
               ' The state is read before any clearing, so PropertyModified receives the prior
               ' checked state. For example, unchecking a set Booker reports True as the old
               ' value, and Booker then reads as empty.
               Dim oldValue As Boolean = Booker.HasValue
               If Not value Then
                   Booker = Nothing
               End If
               RaisePropertyChanged("Booker_IsChecked")
               RaisePropertyChanged("Booker_Visible")
               PropertyModified("Booker_IsChecked", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property Booker_Visible() As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("Booker")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       ' Under UseDefault an empty Booker is hidden only in View mode. Tracing the
                       ' cases: View mode with no Booker gives False, View mode with a Booker
                       ' gives True, and any other ViewMode gives True so the field can be filled
                       ' in.
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           If Not Booker.HasValue Then Return False
                           Return True
                       End If
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property

       Public ReadOnly Property Booker_ToolTip() As String
           Get
               Dim result As String = Me.UserDefinedToolTip("Booker")
               If result = "" Then result = "Enter Booker"
               Return result
           End Get
       End Property

       <VSEditor("tblTuitionApplicant", "ServiceType")>
       Public Property ServiceType() As Guid
           Get
               Dim result As Guid
               If Bootstrapper.isDesignMode Then
                   result = Guid.Parse("00000000-0000-0000-0000-000000000000")
               ElseIf ItemModel IsNot Nothing Then
                   ' ServiceType is a plain Guid, so it has no _IsChecked companion. Its _Visible
                   ' stays True under UseDefault whatever its value.
                   result = ItemModel.ServiceType
               ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                   result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid)("ServiceType")
               Else
                   result = Nothing
               End If
               Return result
           End Get
           Set(ByVal value As Guid)
               Dim oldValue As Guid = ItemModel.ServiceType
               If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")
               ItemModel.MarkAsModified()
               If Me.Attached Then ParentCollection.Modified = True
               Me.Modified = True
               PropertyModified("ServiceType", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property ServiceType_Label() As String
           Get
               Dim result As String = ""
               If Not UserGetLabelDsc("ServiceType", result) Then result = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
               Return result
           End Get
       End Property

       Public ReadOnly Property ServiceType_Visible() As Boolean
           Get
               ' Because the column cannot be empty, this visibility check has no HasValue test,
               ' unlike the nullable fields.
               Select Case Me.UserCodeCheckVisibility("ServiceType")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property

       Public ReadOnly Property ServiceType_ToolTip() As String
           Get
               Dim result As String = Me.UserDefinedToolTip("ServiceType")
               If result = "" Then result = "Enter ServiceType"
               Return result
           End Get
       End Property

       <VSEditor("tblTuitionApplicant", "VenueContactID")>
       Public Property VenueContactID() As Guid
           Get
               Dim result As Guid
               If Bootstrapper.isDesignMode Then
                   result = Guid.Parse("00000000-0000-0000-0000-000000000000")
               ElseIf ItemModel IsNot Nothing Then
                   ' VenueContactID follows the same non-nullable pattern. With no model and no
                   ' lookup row it reads as Guid.Empty.
                   result = ItemModel.VenueContactID
               ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                   result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid)("VenueContactID")
               Else
                   result = Nothing
               End If
               Return result
           End Get
           Set(ByVal value As Guid)
               Dim oldValue As Guid = ItemModel.VenueContactID
               If ChangePropertyValue(ItemModel.VenueContactID, value, "VenueContactID") Then RaisePropertyChanged("VenueContactID")
               ItemModel.MarkAsModified()
               If Me.Attached Then ParentCollection.Modified = True
               Me.Modified = True
               PropertyModified("VenueContactID", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property VenueContactID_Label() As String
           Get
               Dim result As String = ""
               ' With no label override, the default caption spaces the column name out as "Venue
               ' Contact ID".
               If Not UserGetLabelDsc("VenueContactID", result) Then result = EnsembleViewModel.GetTextString("VenueContactID", "Venue Contact ID")
               Return result
           End Get
       End Property

       Public ReadOnly Property VenueContactID_Visible() As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("VenueContactID")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property

       Public ReadOnly Property VenueContactID_ToolTip() As String
           Get
               Dim result As String = Me.UserDefinedToolTip("VenueContactID")
               If result = "" Then result = "Enter VenueContactID"
               Return result
           End Get
       End Property

       <VSEditor("tblTuitionApplicant", "Debtor")>
       Public Property Debtor() As Guid?
           Get
               Dim result As Guid?
               If Bootstrapper.isDesignMode Then
                   result = Guid.Parse("00000000-0000-0000-0000-000000000000")
               ElseIf ItemModel IsNot Nothing Then
                   ' Optional Guid handled the same way as Booker. A cleared Debtor unchecks
                   ' Debtor_IsChecked and, in View mode, hides the field.
                   If ItemModel.Debtor.HasValue Then
                       result = ItemModel.Debtor
                   Else
                       result = Nothing
                   End If
               ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                   result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("Debtor")
               Else
                   result = Nothing
               End If
               Return result
           End Get
           Set(ByVal value As Guid?)
               Dim oldValue As Guid? = ItemModel.Debtor
               If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor")
               ItemModel.MarkAsModified()
               If Me.Attached Then ParentCollection.Modified = True
               Me.Modified = True
               PropertyModified("Debtor", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property Debtor_Label() As String
           Get
               Dim result As String = ""
               If Not UserGetLabelDsc("Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
               Return result
           End Get
       End Property

       ''' <summary>
       ''' Unchecking clears Debtor through its setter. Checking leaves Debtor empty until a value
       ''' is assigned, so Debtor_IsChecked then still reads False.
       ''' </summary>
       Public Property Debtor_IsChecked() As Boolean
           Get
               Return Debtor.HasValue
           End Get
           Set(ByVal value As Boolean)
               Dim oldValue As Boolean = Debtor.HasValue
               If Not value Then
                   Debtor = Nothing
               End If
               RaisePropertyChanged("Debtor_IsChecked")
               RaisePropertyChanged("Debtor_Visible")
               PropertyModified("Debtor_IsChecked", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property Debtor_Visible() As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("Debtor")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode, a Debtor with no value is the only UseDefault case that
                           ' returns False.
                           If Not Debtor.HasValue Then Return False
                           Return True
                       End If
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property

       Public ReadOnly Property Debtor_ToolTip() As String
           Get
               Dim result As String = Me.UserDefinedToolTip("Debtor")
               If result = "" Then result = "Enter Debtor"
               Return result
           End Get
       End Property

       <VSEditor("tblTuitionApplicant", "InvoiceTransID")>
       Public Property InvoiceTransID() As Guid?
           Get
               Dim result As Guid?
               If Bootstrapper.isDesignMode Then
                   result = Guid.Parse("00000000-0000-0000-0000-000000000000")
               ElseIf ItemModel IsNot Nothing Then
                   ' Optional Guid with the same read path as Debtor. Only a value present in
                   ' ItemModel is returned as set.
                   If ItemModel.InvoiceTransID.HasValue Then
                       result = ItemModel.InvoiceTransID
                   Else
                       result = Nothing
                   End If
               ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                   result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("InvoiceTransID")
               Else
                   result = Nothing
               End If
               Return result
           End Get
           Set(ByVal value As Guid?)
               Dim oldValue As Guid? = ItemModel.InvoiceTransID
               If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then RaisePropertyChanged("InvoiceTransID")
               ItemModel.MarkAsModified()
               If Me.Attached Then ParentCollection.Modified = True
               Me.Modified = True
               PropertyModified("InvoiceTransID", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property InvoiceTransID_Label() As String
           Get
               Dim result As String = ""
               If Not UserGetLabelDsc("InvoiceTransID", result) Then result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
               Return result
           End Get
       End Property

       ''' <summary>
       ''' The getter reads HasValue rather than a stored flag. Raising InvoiceTransID_IsChecked
       ''' after a True assignment therefore lets a bound check box fall back to False when no
       ''' InvoiceTransID exists.
       ''' </summary>
       Public Property InvoiceTransID_IsChecked() As Boolean
           Get
               Return InvoiceTransID.HasValue
           End Get
           Set(ByVal value As Boolean)
               Dim oldValue As Boolean = InvoiceTransID.HasValue
               If Not value Then
                   InvoiceTransID = Nothing
               End If
               RaisePropertyChanged("InvoiceTransID_IsChecked")
               RaisePropertyChanged("InvoiceTransID_Visible")
               PropertyModified("InvoiceTransID_IsChecked", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property InvoiceTransID_Visible() As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("InvoiceTransID")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' An empty InvoiceTransID is hidden in View mode; under UseDefault
                           ' every other mode keeps the field visible.
                           If Not InvoiceTransID.HasValue Then Return False
                           Return True
                       End If
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property

       Public ReadOnly Property InvoiceTransID_ToolTip() As String
           Get
               Dim result As String = Me.UserDefinedToolTip("InvoiceTransID")
               If result = "" Then result = "Enter InvoiceTransID"
               Return result
           End Get
       End Property

       <VSEditor("tblTuitionApplicant", "ActivityPlan")>
       Public Property ActivityPlan() As Guid?
           Get
               Dim result As Guid?
               If Bootstrapper.isDesignMode Then
                   result = Guid.Parse("00000000-0000-0000-0000-000000000000")
               ElseIf ItemModel IsNot Nothing Then
                   ' ActivityPlan uses the same nullable path. The lookup row is read as Guid?
                   ' under the column name, so an empty column there stays without a value.
                   If ItemModel.ActivityPlan.HasValue Then
                       result = ItemModel.ActivityPlan
                   Else
                       result = Nothing
                   End If
               ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                   result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("ActivityPlan")
               Else
                   result = Nothing
               End If
               Return result
           End Get
           Set(ByVal value As Guid?)
               Dim oldValue As Guid? = ItemModel.ActivityPlan
               If ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") Then RaisePropertyChanged("ActivityPlan")
               ItemModel.MarkAsModified()
               If Me.Attached Then ParentCollection.Modified = True
               Me.Modified = True
               PropertyModified("ActivityPlan", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property ActivityPlan_Label() As String
           Get
               Dim result As String = ""
               If Not UserGetLabelDsc("ActivityPlan", result) Then result = EnsembleViewModel.GetTextString("ActivityPlan", "Activity Plan")
               Return result
           End Get
       End Property

       Public Property ActivityPlan_IsChecked() As Boolean
           Get
               Return ActivityPlan.HasValue
           End Get
           Set(ByVal value As Boolean)
               Dim oldValue As Boolean = ActivityPlan.HasValue
               If Not value Then
                   ' Clearing goes through the ActivityPlan setter, so the model, this view model
                   ' and an attached collection are all flagged, and ActivityPlan is notified if
                   ' it held a value.
                   ActivityPlan = Nothing
               End If
               RaisePropertyChanged("ActivityPlan_IsChecked")
               RaisePropertyChanged("ActivityPlan_Visible")
               PropertyModified("ActivityPlan_IsChecked", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property ActivityPlan_Visible() As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("ActivityPlan")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                       If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                           ' In View mode an ActivityPlan without a value returns False; in every
                           ' other mode UseDefault shows it.
                           If Not ActivityPlan.HasValue Then Return False
                           Return True
                       End If
                       Return True
                   Case Else
                       Return False
               End Select
           End Get
       End Property

       Public ReadOnly Property ActivityPlan_ToolTip() As String
           Get
               Dim result As String = Me.UserDefinedToolTip("ActivityPlan")
               If result = "" Then result = "Enter ActivityPlan"
               Return result
           End Get
       End Property

       Public ReadOnly Property ApplicationDateTime_Formatted() As String
           Get
               Dim result As String = ""
               ' UserGetFormattedValue may supply the text. Otherwise the value is written as a
               ' two-digit day, abbreviated month name and two-digit year joined by hyphens, with
               ' month names from the current UI culture. With no source the getter gives
               ' Date.MinValue, which is formatted like any other date.
               If Not UserGetFormattedValue("ApplicationDateTime", result) Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
               Return result
           End Get
       End Property

       <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
       Public Property ApplicationDateTime() As Date
           Get
               If Bootstrapper.isDesignMode Then
                   ' CDate parses the literal using the current culture's date settings, so design
                   ' mode shows a constant date and touches no data.
                   Return CDate("01-Jan-2000")
               ElseIf ItemModel IsNot Nothing Then
                   Return ItemModel.ApplicationDateTime
               ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                   ' The lookup row is read as Date. Without any source Date.MinValue is returned,
                   ' the same value VB gives for Nothing in a Date.
                   Return Me.LKTuitionApplicantViewModel.GetValue(Of Date)("ApplicationDateTime")
               Else
                   Return Date.MinValue
               End If
           End Get
           Set(ByVal value As Date)
               Dim oldValue As Date = ItemModel.ApplicationDateTime
               ' Both the raw and the _Formatted property are raised on a change, because the
               ' formatted text is computed from ApplicationDateTime and a bound display would
               ' otherwise keep the old text.
               If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                   RaisePropertyChanged("ApplicationDateTime")
                   RaisePropertyChanged("ApplicationDateTime_Formatted")
               End If
               ItemModel.MarkAsModified()
               If Me.Attached Then ParentCollection.Modified = True
               Me.Modified = True
               ' PropertyModified receives the Date captured before the write, so a handler can
               ' compare the previous and new application times.
               PropertyModified("ApplicationDateTime", oldValue, True)
           End Set
       End Property

       Public ReadOnly Property ApplicationDateTime_Label() As String
           Get
               Dim result As String = ""
               ' No _Visible or _ToolTip exists for ApplicationDateTime; only its caption uses the
               ' override and GetTextString fallback.
               If Not UserGetLabelDsc("ApplicationDateTime", result) Then result = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
               Return result
           End Get
       End Property

#End Region

   End Class
