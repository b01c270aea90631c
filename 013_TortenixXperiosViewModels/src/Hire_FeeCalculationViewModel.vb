' Wraps one fee-calculation record as a bindable list item. Each scalar property reads from and
' writes to the model exposed by ItemModel, and each has _Label, _ToolTip and _Visible companions;
' the money, rate and discount values also get _Formatted text, and every nullable value gets an
' _IsChecked flag. A setter passes the new value to ChangePropertyValue and raises change
' notification only when that call reports a change. Then, whenever a model is present and, for
' strings, the value is not Nothing, it marks the model, this item and, when attached, the parent
' collection as modified, and logs PropertyModified with the old value. Labels, tooltips and
' formatted text ask user code first and fall back to XperiosLanguage strings or standard .NET
' formatting, while visibility asks UserCodeCheckVisibility before consulting ViewMode. The
' constructor links the item to its parent collection and optionally appends it to VmList, then
' sets ItemTypeDsc before calling InitialiseViewModel.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports System.Text.Json.Nodes
Imports System.Text.Json

''' <summary>
''' ChangePropertyValue, PropertyModified, IsDesignMode, ViewMode, Modified, Attached and the
''' UserGet hooks are used here without being declared in this class, and RootViewModel is the only
''' member that overrides anything.
''' </summary>
Public Class Hire_FeeCalculationViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Held by reference only; the property below swaps the whole collection object and never edits
    ''' its items.
    ''' </summary>
    Private m_Hire_FeeCalculation_TermNoViewModelCollection As Hire_FeeCalculation_TermNoViewModelCollection
    ''' <summary>
    ''' Backing store for the sibling-activity child collection, written only through its property
    ''' setter in this class.
    ''' </summary>
    Private m_Hire_FeeCalculation_SiblingActivityViewModelCollection As Hire_FeeCalculation_SiblingActivityViewModelCollection
    ''' <summary>
    ''' Backing store for the activity-number child collection; nothing in this class reads its
    ''' contents.
    ''' </summary>
    Private m_Hire_FeeCalculation_ActivityNoViewModelCollection As Hire_FeeCalculation_ActivityNoViewModelCollection
    ''' <summary>
    ''' Backing store for the payment-schedule child collection, replaced as a whole through its
    ''' property.
    ''' </summary>
    Private m_Hire_FeeCalculation_PaymentScheduleViewModelCollection As Hire_FeeCalculation_PaymentScheduleViewModelCollection
    ''' <summary>
    ''' Backing store for the service-type-category child collection; like the other four, it is not
    ''' created by the constructor shown.
    ''' </summary>
    Private m_Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection As Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection

    ''' <summary>
    ''' Because the five child collections are settable properties, a caller can replace a whole
    ''' list in one assignment. The constructor does not create any of them, so each stays Nothing
    ''' until something assigns it.
    ''' </summary>
    Public Property Hire_FeeCalculation_TermNoViewModelCollection As Hire_FeeCalculation_TermNoViewModelCollection
        Get
            Return m_Hire_FeeCalculation_TermNoViewModelCollection
        End Get
        Set(value As Hire_FeeCalculation_TermNoViewModelCollection)
            ' Swapping a child collection raises change notification only. Unlike the scalar
            ' fields, it does not mark the model, the parent list or this item as modified.
            If ChangePropertyValue(m_Hire_FeeCalculation_TermNoViewModelCollection, value, "") Then
                ' The event carries the public property name even though ChangePropertyValue was
                ' given an empty name, so it is this string that refreshes bindings on the
                ' collection.
                RaisePropertyChanged("Hire_FeeCalculation_TermNoViewModelCollection")
            End If
        End Set
    End Property

    Public Property Hire_FeeCalculation_SiblingActivityViewModelCollection As Hire_FeeCalculation_SiblingActivityViewModelCollection
        Get
            Return m_Hire_FeeCalculation_SiblingActivityViewModelCollection
        End Get
        Set(value As Hire_FeeCalculation_SiblingActivityViewModelCollection)
            ' Notification is raised only when ChangePropertyValue reports a different
            ' collection; no dirty flag is touched.
            If ChangePropertyValue(m_Hire_FeeCalculation_SiblingActivityViewModelCollection, value, "") Then
                ' The name is a string literal rather than NameOf. Renaming the property without
                ' editing this text would raise an event no binding listens for, and the compiler
                ' would not catch it.
                RaisePropertyChanged("Hire_FeeCalculation_SiblingActivityViewModelCollection")
            End If
        End Set
    End Property

    Public Property Hire_FeeCalculation_ActivityNoViewModelCollection As Hire_FeeCalculation_ActivityNoViewModelCollection
        Get
            Return m_Hire_FeeCalculation_ActivityNoViewModelCollection
        End Get
        Set(value As Hire_FeeCalculation_ActivityNoViewModelCollection)
            ' Replacing this collection does not flag the record as modified.
            If ChangePropertyValue(m_Hire_FeeCalculation_ActivityNoViewModelCollection, value, "") Then
                ' Only a change of collection reference passes through here. Adding or removing
                ' items inside the current collection never reaches this setter.
                RaisePropertyChanged("Hire_FeeCalculation_ActivityNoViewModelCollection")
            End If
        End Set
    End Property

    Public Property Hire_FeeCalculation_PaymentScheduleViewModelCollection As Hire_FeeCalculation_PaymentScheduleViewModelCollection
        Get
            Return m_Hire_FeeCalculation_PaymentScheduleViewModelCollection
        End Get
        Set(value As Hire_FeeCalculation_PaymentScheduleViewModelCollection)
            ' Only the property-changed event follows a real change; the payment schedule swap
            ' is not logged through PropertyModified.
            If ChangePropertyValue(m_Hire_FeeCalculation_PaymentScheduleViewModelCollection, value, "") Then
                ' No formatted or visibility companion exists for the payment schedule, so this
                ' single event is all that follows a swap.
                RaisePropertyChanged("Hire_FeeCalculation_PaymentScheduleViewModelCollection")
            End If
        End Set
    End Property

    Public Property Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection As Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection
        Get
            Return m_Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection
        End Get
        Set(value As Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection)
            ' As with the other child collections, assignment raises notification without
            ' touching any modified flag.
            If ChangePropertyValue(m_Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection, value, "") Then
                ' There is no null guard, so Nothing is handed to ChangePropertyValue like any
                ' other collection reference.
                RaisePropertyChanged("Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every item in one list reports the root that its collection reports, because the lookup is
    ''' delegated rather than stored on the item.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing while the item has no parent collection, as in design mode.
            ' Callers must handle that before using the root.
            If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' The attached branch of every scalar setter writes Modified through this typed view. For an
    ''' item built in design mode it is Nothing, because the constructor never sets
    ''' ParentListCollection there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Hire_FeeCalculationViewModelCollection
        Get
            ' ParentListCollection is held by the base class; this returns it as the typed
            ' collection.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' All scalar getters and setters go through this property. Swapping the model therefore
    ''' changes what every field reads at once, and with no model each setter changes nothing.
    ''' </summary>
    Public Property ItemModel As Hire_FeeCalculationModel
        Get
            ' The conversion succeeds only while ItemModelBase holds a
            ' Hire_FeeCalculationModel or Nothing.
            Return ItemModelBase
        End Get
        Set(value As Hire_FeeCalculationModel)
            ' The value goes straight to ItemModelBase. This accessor itself raises no
            ' notification for the many properties that read the model, so any refresh after a
            ' model swap has to come from ItemModelBase or the caller.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The two strings in the attribute are metadata for editors. Nothing in this property's getter
    ''' or setter reads them.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' Design mode returns a fixed placeholder without reading ItemModel. At run time a
            ' missing model yields the default Guid.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return If(ItemModel Is Nothing, Nothing, ItemModel.AcademicYear)
        End Get
        Set(value As Guid)
            ' Captured before ChangePropertyValue writes the new value, so PropertyModified
            ' receives the value as it was before this assignment.
            Dim PreviousValue As Guid = ItemModel?.AcademicYear

            ' AndAlso keeps ChangePropertyValue from running without a model. Its result decides
            ' only whether the AcademicYear event is raised, not whether the modified flags below
            ' are set.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.AcademicYear, value, NameOf(ItemModel.AcademicYear)) Then
                ' AcademicYear has no formatted or value-dependent visibility companion, so this
                ' single event is enough to refresh its bindings.
                RaisePropertyChanged(NameOf(AcademicYear))

            End If

            ' This block runs whenever a model is present, even when ChangePropertyValue
            ' reported no change. Re-assigning the current value therefore still marks the
            ' model, the parent list and this item as modified, and still logs
            ' PropertyModified.
            If ItemModel IsNot Nothing Then
                ' The flags are set from the innermost record outward: first the model, then the
                ' parent list, then this item, and only after that is the change logged.
                ItemModel.MarkAsModified()
                ' Only an attached item pushes the dirty flag up to its list. An item
                ' constructed with Attach False leaves ParentCollection.Modified untouched.
                If Attached Then ParentCollection.Modified = True
                ' Set whether or not the item is attached, so a detached item still tracks its own
                ' dirty state even though its list is left alone.
                Modified = True
                ' The Guid passed second is the one read from the model before ChangePropertyValue
                ' ran. With a real change, the log therefore receives the value being replaced.
                PropertyModified(NameOf(AcademicYear), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label is recomputed on each read, and no change notification is raised for it in this
    ''' class, so bindings pick up new user text only when they re-read.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            ' DefText starts empty and is handed to UserGetLabelDsc. Whatever it holds after that
            ' call becomes the label if the call returns True.
            Dim DefText As String = ""
            ' A user-defined label wins. Otherwise the language string keyed by the property
            ' name is used, with the English text as its fallback.
            If Not UserGetLabelDsc(NameOf(AcademicYear), DefText) Then
                ' The key is the bare property name, so the label and the tooltip for AcademicYear
                ' are looked up under different keys.
                Return XperiosLanguage.GetLanguageString(NameOf(AcademicYear), "Academic Year")
            Else
                ' A True result with DefText still empty returns an empty label, because no
                ' further fallback is tried on this branch.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' As with the label, visibility is evaluated fresh on each read, and this getter keeps no
    ''' cached result.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code overrides the view mode. Notspecified
            ' falls through to the mode check, and any other result hides the field.
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear))
                ' An explicit Hide from user code is decided here, before ViewMode is ever read.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' An explicit Show returns True even in View mode, whatever the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only this answer lets ViewMode take part in the decision.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' AcademicYear is visible in every view mode unless user code hides it.
                    Select Case ViewMode
                        ' The inner Select has only a Case Else, so ViewMode is read but has no
                        ' effect on the result.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Computed on every read; the lookup runs again each time a binding asks.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' User-defined tooltips are looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(AcademicYear))

            ' Visual Basic treats Nothing as equal to "", so a null user tooltip also falls
            ' back. The fallback key is the _ToolTip name, not the property name.
            If toolTipText = "" Then
                ' The English default reads "Enter Academic Year", so a missing translation still
                ' yields an instruction-style tooltip.
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(AcademicYear_ToolTip), "Enter Academic Year")
            End If

            ' A user tooltip is returned as given. Otherwise the result is whatever
            ' GetLanguageString returns for the AcademicYear_ToolTip key.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer property with no _Formatted companion, so bindings show the raw number.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo As Integer
        Get
            ' Design mode shows 1. With no model, the getter returns 0.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.AcademicYearNo)
        End Get
        Set(value As Integer)
            ' The old number is captured before the write so PropertyModified can report it.
            Dim PreviousValue As Integer = ItemModel?.AcademicYearNo

            ' A True result means the model now holds the new number and the bindings for
            ' AcademicYearNo must refresh.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.AcademicYearNo, value, NameOf(ItemModel.AcademicYearNo)) Then
                ' AcademicYearNo_Visible also reads this value in View mode, but it is not raised
                ' together with this event.
                RaisePropertyChanged(NameOf(AcademicYearNo))

            End If

            ' This block is reached for any assignment made while a model is present, whether or
            ' not the number changed.
            If ItemModel IsNot Nothing Then
                ' The model is marked before the view-model flags, the same order that each scalar
                ' setter in this class follows.
                ItemModel.MarkAsModified()
                ' ParentCollection is dereferenced only when Attached is True. The constructor is
                ' what pairs Attached with a parent link.
                If Attached Then ParentCollection.Modified = True
                ' This is the item-level dirty flag, which is distinct from the model's own mark
                ' and from the list's flag.
                Modified = True
                ' Example: changing 3 to 4 logs AcademicYearNo with 3, and assigning 4 again still
                ' logs it, this time with 4.
                PropertyModified(NameOf(AcademicYearNo), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same label pattern as AcademicYear, keyed by NameOf so a rename keeps the key in step
    ''' with the property.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            ' Starts empty; UserGetLabelDsc decides whether this text or the language string is
            ' used.
            Dim DefText As String = ""
            ' The user hook is asked with the property name itself, not with the _Label name.
            If Not UserGetLabelDsc(NameOf(AcademicYearNo), DefText) Then
                ' "Academic Year No" is the English default given to GetLanguageString, used only
                ' when no user label is supplied.
                Return XperiosLanguage.GetLanguageString(NameOf(AcademicYearNo), "Academic Year No")
            Else
                ' A user label is returned exactly as given, even when it is empty.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike AcademicYear, this field's visibility depends on its value, but only in View mode.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            ' User code decides first. A Hide or Show answer makes the value irrelevant.
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearNo))
                ' Hidden in every ViewMode when user code asks for it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown in every ViewMode when user code asks for it, including a 0 in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only here does the value of AcademicYearNo have any effect on visibility.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the number; every other ViewMode falls to Case Else
                        ' and shows the field.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing for an Integer is 0, so a zero year number hides the
                            ' field in View mode.
                            If AcademicYearNo = Nothing Then Return False Else Return True
                        ' Example: in any mode other than View, a year number of 0 is still shown.
                        Case Else : Return True
                    End Select
                ' Any answer that is not Hide, Show or Notspecified hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip is rebuilt on each read, so there is no cached text to invalidate.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            ' The user tooltip is keyed by the property name, while the language fallback below
            ' uses the _ToolTip name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(AcademicYearNo))

            ' Both Nothing and "" count as no user tooltip.
            If toolTipText = "" Then
                ' The English default passed here reads "Enter Academic Year No".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(AcademicYearNo_ToolTip), "Enter Academic Year No")
            End If

            ' Returns either the user text or the language fallback, never a mix of the two.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 is carried only by the editor attribute. The setter itself does not check
    ''' length.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public Property ActivityRateChargeBasis As String
        Get
            ' Design mode returns a descriptive placeholder string. With no model, the getter
            ' returns Nothing.
            If IsDesignMode Then Return "(ActivityRateChargeBasis Value)" Else Return If(ItemModel Is Nothing, Nothing, ItemModel.ActivityRateChargeBasis)
        End Get
        Set(value As String)
            ' A Nothing assignment returns before any flag is set. Binding a null here neither
            ' clears the stored value nor marks anything modified; assigning "" is the way to
            ' empty it.
            If value Is Nothing Then Exit Property

            ' Read only after the null check, so a Nothing assignment never reaches this point.
            Dim PreviousValue As String = ItemModel?.ActivityRateChargeBasis

            ' An empty string is a real value here and can replace a stored code.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.ActivityRateChargeBasis, value, NameOf(ItemModel.ActivityRateChargeBasis)) Then
                ' Only the value event is raised. ActivityRateChargeBasis_Visible, which tests for
                ' an empty string in View mode, is not raised with it.
                RaisePropertyChanged(NameOf(ActivityRateChargeBasis))

            End If

            ' Reached only for a non-null value with a model present, whether or not the text
            ' actually changed.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty even when the same text is assigned again.
                ItemModel.MarkAsModified()

                ' The parent list is flagged only for an attached item.
                If Attached Then ParentCollection.Modified = True
                ' The item-level flag is set for attached and detached items alike.
                Modified = True

                ' The old text is logged; it may itself be Nothing if the model never held a
                ' basis.
                PropertyModified(NameOf(ActivityRateChargeBasis), PreviousValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label follows the same user-first, language-second lookup as the other fields.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_Label As String
        Get
            ' Starts empty; filled, or not, by the user label hook.
            Dim DefText As String = ""
            ' A False answer from UserGetLabelDsc sends the lookup to the language table.
            If Not UserGetLabelDsc(NameOf(ActivityRateChargeBasis), DefText) Then
                ' "Activity Rate Charge Basis" is only the English default for the language
                ' lookup.
                Return XperiosLanguage.GetLanguageString(NameOf(ActivityRateChargeBasis), "Activity Rate Charge Basis")
            Else
                ' A user label wins even when it is an empty string.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility is value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_Visible As Boolean
        Get
            ' The user hook is asked by the property name; its answer overrides ViewMode.
            Select Case UserCodeCheckVisibility(NameOf(ActivityRateChargeBasis))
                ' Hidden in all modes on an explicit Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown in all modes on an explicit Show, even when the basis is empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls through to ViewMode and, in View mode, to the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: in View mode, a basis of "" hides the field and a one-character
                        ' code shows it.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' String comparison with "" is also True for Nothing, so an empty
                            ' or unset basis hides the field in View mode.
                            If ActivityRateChargeBasis = "" Then Return False Else Return True
                        ' Every non-View mode returns True without looking at the text.
                        Case Else : Return True
                    End Select
                ' An unrecognised visibility answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_ToolTip As String
        Get
            ' The user tooltip is asked for by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(ActivityRateChargeBasis))

            ' An unset or empty user tooltip triggers the language fallback.
            If toolTipText = "" Then
                ' The fallback key adds _ToolTip to the name, so it differs from the label key.
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(ActivityRateChargeBasis_ToolTip), "Enter Activity Rate Charge Basis")
            End If

            ' Returns the user text or the translated fallback.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Boolean field whose attribute carries an empty first string, unlike most fields in this
    ''' class.
    ''' </summary>
    <VSEditor("", "Adult")>
    Public Property Adult As Boolean
        Get
            ' A missing model reads as False, the same as an explicit False.
            If IsDesignMode Then Return False Else Return If(ItemModel Is Nothing, Nothing, ItemModel.Adult)
        End Get
        Set(value As Boolean)
            ' Captured before the write so the log receives the flag as it was.
            Dim PreviousValue As Boolean = ItemModel?.Adult

            ' Example: a stored False with a new True is a change, so the Adult event is raised
            ' below.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.Adult, value, NameOf(ItemModel.Adult)) Then
                ' Adult has no companion property that reads its value, so this single event is
                ' all that is raised.
                RaisePropertyChanged(NameOf(Adult))

            End If

            ' Runs whenever a model exists, even when the same flag is assigned again.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty before any view-model flag.
                ItemModel.MarkAsModified()
                ' Only an attached item pushes the dirty state up to its list.
                If Attached Then ParentCollection.Modified = True
                ' The item is marked whether attached or not.
                Modified = True
                ' Logs the flag as it was before this assignment.
                PropertyModified(NameOf(Adult), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label is computed per read with the usual user-first lookup.
    ''' </summary>
    Public ReadOnly Property Adult_Label As String
        Get
            ' Starts empty and is used only if the user hook returns True.
            Dim DefText As String = ""
            ' The user hook takes precedence over the language table.
            If Not UserGetLabelDsc(NameOf(Adult), DefText) Then
                ' The English default is the plain word "Adult", matching the property name.
                Return XperiosLanguage.GetLanguageString(NameOf(Adult), "Adult")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Adult's visibility never depends on its value.
    ''' </summary>
    Public ReadOnly Property Adult_Visible As Boolean
        Get
            ' User code is consulted under the name "Adult"; its answer is checked before ViewMode
            ' is read.
            Select Case UserCodeCheckVisibility(NameOf(Adult))
                ' Hidden in every mode on an explicit Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown in every mode on an explicit Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to a ViewMode switch that has only a Case Else.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Adult stays visible in every mode, so False is shown rather than
                        ' hidden.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides Adult even though every ViewMode would show it.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip is rebuilt on each read.
    ''' </summary>
    Public ReadOnly Property Adult_ToolTip As String
        Get
            ' Asked by the property name "Adult".
            Dim toolTipText As String = UserDefinedToolTip(NameOf(Adult))

            ' Both Nothing and "" fall back to the language string.
            If toolTipText = "" Then
                ' The English default reads "Enter Adult".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(Adult_ToolTip), "Enter Adult")
            End If

            ' Returns the user text or the fallback.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Boolean field with the standard setter sequence and no value-dependent companions.
    ''' </summary>
    <VSEditor("tblConfiguration", "ApplySiblingDiscountToFirstSibling")>
    Public Property ApplySiblingDiscountToFirstSibling As Boolean
        Get
            ' Returns False without a model, so bindings see an unticked box.
            If IsDesignMode Then Return False Else Return If(ItemModel Is Nothing, Nothing, ItemModel.ApplySiblingDiscountToFirstSibling)
        End Get
        Set(value As Boolean)
            ' The old flag is kept for the change log.
            Dim PreviousValue As Boolean = ItemModel?.ApplySiblingDiscountToFirstSibling

            ' AndAlso keeps ChangePropertyValue from running without a model.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.ApplySiblingDiscountToFirstSibling, value, NameOf(ItemModel.ApplySiblingDiscountToFirstSibling)) Then
                ' Only the value event is raised, because no companion property reads this flag.
                RaisePropertyChanged(NameOf(ApplySiblingDiscountToFirstSibling))

            End If

            ' The dirty marking runs for every assignment made with a model present.
            If ItemModel IsNot Nothing Then
                ' The model is marked first.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is always set in this branch.
                Modified = True
                ' The change is logged with the previous flag.
                PropertyModified(NameOf(ApplySiblingDiscountToFirstSibling), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the usual user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' A True answer means DefText is returned as the label.
            If Not UserGetLabelDsc(NameOf(ApplySiblingDiscountToFirstSibling), DefText) Then
                ' "Apply Sibling Discount To First Sibling" is the English default for the
                ' language lookup.
                Return XperiosLanguage.GetLanguageString(NameOf(ApplySiblingDiscountToFirstSibling), "Apply Sibling Discount To First Sibling")
            Else
                ' A user label is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for this flag never looks at its value.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(ApplySiblingDiscountToFirstSibling))
                ' Hidden everywhere on an explicit Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on an explicit Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode, which here always shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Shown in all view modes regardless of value, unless user code hides
                        ' it.
                        Case Else : Return True
                    End Select
                ' Any other answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(ApplySiblingDiscountToFirstSibling))

            ' An empty or null user tooltip falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Apply Sibling Discount To First Sibling".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(ApplySiblingDiscountToFirstSibling_ToolTip), "Enter Apply Sibling Discount To First Sibling")
            End If

            ' Returns the chosen tooltip text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the break-start charge; user formatting is asked for first.
    ''' </summary>
    Public ReadOnly Property BreakStartCharge_Formatted As String
        Get
            ' Filled by UserGetFormattedValue when user code supplies its own text for
            ' BreakStartCharge.
            Dim DefText As String = ""
            ' Only a False answer from user code falls back to currency formatting.
            If Not UserGetFormattedValue(NameOf(BreakStartCharge), DefText) Then
                ' The c format uses the thread's current culture, not the CultureCode
                ' property. Example under en-GB: 12.5 gives "£12.50". An unset charge
                ' interpolates as an empty string.
                Return $"{BreakStartCharge:c}"
            Else
                ' User-formatted text is returned as given, with no currency symbol added.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' A nullable amount, so Nothing is a distinct state from 0 for the checkbox, formatting and
    ''' visibility.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "BreakStartCharge")>
    Public Property BreakStartCharge As Decimal?
        Get
            ' OrElse short-circuits, so ItemModel is only read when present. Either way the
            ' result is Nothing.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing OrElse ItemModel.BreakStartCharge Is Nothing, Nothing, ItemModel.BreakStartCharge)
        End Get
        Set(value As Decimal?)
            ' Nothing when there is no model or no stored charge. PropertyModified receives
            ' that Nothing as the old value.
            Dim PreviousValue As Decimal? = ItemModel?.BreakStartCharge

            ' Nothing is accepted here and passed to ChangePropertyValue like any other amount.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.BreakStartCharge, value, NameOf(ItemModel.BreakStartCharge)) Then
                ' _Formatted and _Visible are raised with the value because both are computed
                ' from it.
                RaisePropertyChanged(NameOf(BreakStartCharge))
                RaisePropertyChanged(NameOf(BreakStartCharge_Formatted))
                ' Re-raising visibility matters in View mode, where a move between 0 and any other
                ' amount, or between 0 and Nothing, flips the result.
                RaisePropertyChanged(NameOf(BreakStartCharge_Visible))

            End If

            ' Runs for any assignment made with a model present, including Nothing.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item-level flag is set.
                Modified = True
                ' Logs the old amount, which is Nothing if no charge was stored.
                PropertyModified(NameOf(BreakStartCharge), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the usual user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property BreakStartCharge_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' The user hook is asked by the property name.
            If Not UserGetLabelDsc(NameOf(BreakStartCharge), DefText) Then
                ' "Break Start Charge" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(BreakStartCharge), "Break Start Charge")
            Else
                ' A user label is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes the default Public access of a class property. Unlike
    ''' Debtor_IsChecked, setting it never writes the charge.
    ''' </summary>
    Property BreakStartCharge_IsChecked As Boolean
        Get
            ' The checkbox state is derived from whether a charge is stored. No separate flag
            ' holds it, so it follows BreakStartCharge whenever that is read.
            Return BreakStartCharge.HasValue
        End Get
        Set(value As Boolean)
            ' Records the HasValue state before the notifications. This setter does not change
            ' BreakStartCharge itself, so the getter still reports the stored charge's
            ' HasValue afterwards.
            Dim PreviousValue As Boolean = BreakStartCharge.HasValue
            ' Raised whether or not the new value differs from the current state.
            RaisePropertyChanged(NameOf(BreakStartCharge_IsChecked))
            ' Visibility is re-raised too, so bound views re-read it with the checkbox.
            RaisePropertyChanged(NameOf(BreakStartCharge_Visible))

            ' Only _IsChecked setters pass the third argument True; the value setters call
            ' PropertyModified with two arguments. This setter sets no modified flags of its own.
            PropertyModified(NameOf(BreakStartCharge_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility depends on the stored charge only in View mode.
    ''' </summary>
    Public ReadOnly Property BreakStartCharge_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(BreakStartCharge))
                ' Hidden everywhere on an explicit Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on an explicit Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode checks the amount.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' BreakStartCharge = 0 gives a Nothing Boolean when no charge is
                            ' stored, and If treats Nothing as False. So in View mode an unset
                            ' charge stays visible and only an explicit zero hides it.
                            ' Example: Nothing shows, 0 hides, 12.50 shows.
                            If BreakStartCharge = 0 Then Return False Else Return True
                        ' Every other mode shows the field whatever the amount.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property BreakStartCharge_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(BreakStartCharge))

            ' An empty or null user tooltip falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Break Start Charge".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(BreakStartCharge_ToolTip), "Enter Break Start Charge")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer property; there is no formatted companion, so bindings show the raw number.
    ''' </summary>
    <VSEditor("tblConfiguration", "CalculationOrder")>
    Public Property CalculationOrder As Integer
        Get
            ' No model gives 0. In View mode that hides the field through
            ' CalculationOrder_Visible.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.CalculationOrder)
        End Get
        Set(value As Integer)
            ' The old order number is captured for the log.
            Dim PreviousValue As Integer = ItemModel?.CalculationOrder

            ' The event below is raised only when ChangePropertyValue reports a change.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.CalculationOrder, value, NameOf(ItemModel.CalculationOrder)) Then
                ' CalculationOrder_Visible reads this value in View mode but is not raised
                ' together with it.
                RaisePropertyChanged(NameOf(CalculationOrder))

            End If

            ' Runs whenever a model exists, changed or not.
            If ItemModel IsNot Nothing Then
                ' The model is marked first.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Example: changing 2 to 5 logs CalculationOrder with 2.
                PropertyModified(NameOf(CalculationOrder), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property CalculationOrder_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(CalculationOrder), DefText) Then
                ' "Calculation Order" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(CalculationOrder), "Calculation Order")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property CalculationOrder_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(CalculationOrder))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show, including an order of 0 in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the number.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Zero hides the field in View mode; any other order, including a
                            ' negative one, shows it.
                            If CalculationOrder = Nothing Then Return False Else Return True
                        ' Other modes show the field even when the order is 0.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property CalculationOrder_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(CalculationOrder))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Calculation Order".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(CalculationOrder_ToolTip), "Enter Calculation Order")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' The same user-first, currency-fallback formatting as the other charges.
    ''' </summary>
    Public ReadOnly Property Charge_Formatted As String
        Get
            ' Filled by UserGetFormattedValue if user code formats Charge.
            Dim DefText As String = ""
            ' The user hook is asked with Charge's name, not the _Formatted name.
            If Not UserGetFormattedValue(NameOf(Charge), DefText) Then
                ' Currency text follows the current culture. A Charge of Nothing formats as ""
                ' and 0 formats as a zero amount, such as "£0.00" under en-GB.
                Return $"{Charge:c}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' A nullable amount, so Nothing and 0 are distinct: Nothing unticks Charge_IsChecked, while 0
    ''' stays ticked.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "Charge")>
    Public Property Charge As Decimal?
        Get
            ' Design mode reports 1, so the designer shows a set charge and a ticked
            ' Charge_IsChecked.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing OrElse ItemModel.Charge Is Nothing, Nothing, ItemModel.Charge)
        End Get
        Set(value As Decimal?)
            ' Holds the stored amount, or Nothing when none was stored or no model exists.
            Dim PreviousValue As Decimal? = ItemModel?.Charge

            ' Passing Nothing clears the charge. Unlike the string fields, the nullable
            ' setters have no null guard.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.Charge, value, NameOf(ItemModel.Charge)) Then
                ' Raised first so the value refreshes before its dependants.
                RaisePropertyChanged(NameOf(Charge))
                ' Charge_Formatted and Charge_Visible depend on Charge, so they are re-raised
                ' with it.
                RaisePropertyChanged(NameOf(Charge_Formatted))
                ' Example: in View mode, changing 0 to 25 flips Charge_Visible from False to True,
                ' which is why it is raised here.
                RaisePropertyChanged(NameOf(Charge_Visible))

            End If

            ' Runs for any assignment made with a model present.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the amount as it was before the assignment.
                PropertyModified(NameOf(Charge), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property Charge_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(Charge), DefText) Then
                ' "Charge" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(Charge), "Charge")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes default Public access. Reading it goes through the
    ''' Charge getter, including its design-mode value.
    ''' </summary>
    Property Charge_IsChecked As Boolean
        Get
            ' Checked exactly when Charge holds a value. Clearing Charge through its own
            ' setter is what unchecks it.
            Return Charge.HasValue
        End Get
        Set(value As Boolean)
            ' Captures the prior HasValue state for PropertyModified. Charge itself is left as
            ' stored by this setter.
            Dim PreviousValue As Boolean = Charge.HasValue
            ' Raised unconditionally, even if value matches the current state.
            RaisePropertyChanged(NameOf(Charge_IsChecked))
            ' Visibility is re-raised with the checkbox.
            RaisePropertyChanged(NameOf(Charge_Visible))

            ' The True third argument marks this as an _IsChecked log entry; no modified flag is
            ' set here.
            PropertyModified(NameOf(Charge_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility depends on the stored charge only in View mode.
    ''' </summary>
    Public ReadOnly Property Charge_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(Charge))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode checks the amount.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same lifted comparison as BreakStartCharge. A Charge of Nothing
                            ' falls to the Else branch and stays visible in View mode. Only a
                            ' stored 0 hides the field.
                            If Charge = 0 Then Return False Else Return True
                        ' Every other mode shows the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property Charge_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(Charge))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Charge".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(Charge_ToolTip), "Enter Charge")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute caps this at 20 characters; the setter itself does not check
    ''' length.
    ''' </summary>
    <VSEditor("tblConfiguration", "CultureCode", MaxLength:=20)>
    Public Property CultureCode As String
        Get
            ' Returns the stored text as is. No member of this class applies it as a culture; the
            ' currency text elsewhere in the class follows the thread's current culture.
            If IsDesignMode Then Return "(CultureCode Value)" Else Return If(ItemModel Is Nothing, Nothing, ItemModel.CultureCode)
        End Get
        Set(value As String)
            ' Nothing is ignored outright, so CultureCode keeps its previous text and no
            ' modified flag is raised. Assign "" to empty it.
            If value Is Nothing Then Exit Property

            ' Read only after the null check, so this is always a non-null assignment.
            Dim PreviousValue As String = ItemModel?.CultureCode

            ' "" is a real value here and can replace a stored code.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.CultureCode, value, NameOf(ItemModel.CultureCode)) Then
                ' Only the value event is raised. CultureCode_Visible, which tests for "" in View
                ' mode, is not raised with it.
                RaisePropertyChanged(NameOf(CultureCode))

            End If

            ' Runs for a non-null value when a model exists, changed or not.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()

                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True

                ' Logs the old text, which may be Nothing.
                PropertyModified(NameOf(CultureCode), PreviousValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property CultureCode_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(CultureCode), DefText) Then
                ' "Culture Code" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(CultureCode), "Culture Code")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property CultureCode_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(CultureCode))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show, even with an empty code.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the text.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or Nothing hides CultureCode in View mode.
                            If CultureCode = "" Then Return False Else Return True
                        ' Other modes show the field whatever the text.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property CultureCode_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(CultureCode))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Culture Code".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(CultureCode_ToolTip), "Enter Culture Code")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte holds only 0 to 255.
    ''' </summary>
    <VSEditor("tblConfiguration", "DDDayOfMonth")>
    Public Property DDDayOfMonth As Byte
        Get
            ' A model-less read gives 0, and in design mode it gives 1.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.DDDayOfMonth)
        End Get
        Set(value As Byte)
            ' The old day is captured for the log.
            Dim PreviousValue As Byte = ItemModel?.DDDayOfMonth

            ' The event below is raised only when ChangePropertyValue reports a change.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DDDayOfMonth, value, NameOf(ItemModel.DDDayOfMonth)) Then
                ' No companion property reads this value, so this single event is enough.
                RaisePropertyChanged(NameOf(DDDayOfMonth))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked first.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Example: changing 15 to 1 logs DDDayOfMonth with 15.
                PropertyModified(NameOf(DDDayOfMonth), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DDDayOfMonth_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DDDayOfMonth), DefText) Then
                ' The English default keeps the leading capitals joined and reads "DDDay Of
                ' Month".
                Return XperiosLanguage.GetLanguageString(NameOf(DDDayOfMonth), "DDDay Of Month")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' This field's visibility never depends on its value.
    ''' </summary>
    Public ReadOnly Property DDDayOfMonth_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DDDayOfMonth))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to a ViewMode switch whose only branch shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' DDDayOfMonth is always visible, so a stored 0 is still shown in View
                        ' mode.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DDDayOfMonth_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DDDayOfMonth))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter DDDay Of Month".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DDDayOfMonth_ToolTip), "Enter DDDay Of Month")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte range 0 to 255.
    ''' </summary>
    <VSEditor("tblConfiguration", "DDFirstMonth")>
    Public Property DDFirstMonth As Byte
        Get
            ' A model-less read gives 0, and in design mode it gives 1.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.DDFirstMonth)
        End Get
        Set(value As Byte)
            ' The old month is captured for the log.
            Dim PreviousValue As Byte = ItemModel?.DDFirstMonth

            ' The event below is raised only on a reported change.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DDFirstMonth, value, NameOf(ItemModel.DDFirstMonth)) Then
                ' Nothing else depends on this value, so only the value event is raised.
                RaisePropertyChanged(NameOf(DDFirstMonth))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked first.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the month as it was before the assignment.
                PropertyModified(NameOf(DDFirstMonth), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DDFirstMonth_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DDFirstMonth), DefText) Then
                ' The English default reads "DDFirst Month".
                Return XperiosLanguage.GetLanguageString(NameOf(DDFirstMonth), "DDFirst Month")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-independent visibility.
    ''' </summary>
    Public ReadOnly Property DDFirstMonth_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DDFirstMonth))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode, whose only branch shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' DDFirstMonth is visible in every mode whatever its value.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DDFirstMonth_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DDFirstMonth))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter DDFirst Month".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DDFirstMonth_ToolTip), "Enter DDFirst Month")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid, so Nothing means no debtor is linked, and Debtor_IsChecked and View-mode
    ''' visibility both follow that.
    ''' </summary>
    <VSEditor("", "Debtor")>
    Public Property Debtor As Guid?
        Get
            ' Design mode shows a fixed Guid. At run time, no model or no stored Debtor both
            ' give Nothing.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return If(ItemModel Is Nothing OrElse ItemModel.Debtor Is Nothing, Nothing, ItemModel.Debtor)
        End Get
        Set(value As Guid?)
            ' Holds the stored Guid, or Nothing when none was stored or no model exists.
            Dim PreviousValue As Guid? = ItemModel?.Debtor

            ' Nothing clears Debtor and is recorded as a change when a value was stored.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.Debtor, value, NameOf(ItemModel.Debtor)) Then
                ' Raised only when ChangePropertyValue reports that the stored Guid changed.
                RaisePropertyChanged(NameOf(Debtor))
                ' Debtor_Visible depends on whether a Debtor is set, so it is re-raised with
                ' the value.
                RaisePropertyChanged(NameOf(Debtor_Visible))

            End If

            ' Runs whenever a model exists, including when Nothing is assigned over Nothing.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the Guid as it was before the assignment.
                PropertyModified(NameOf(Debtor), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(Debtor), DefText) Then
                ' "Debtor" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes default Public access. Unlike the amount checkboxes,
    ''' setting it to False clears the linked value.
    ''' </summary>
    Property Debtor_IsChecked As Boolean
        Get
            ' Checked exactly when a Debtor Guid is stored.
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            ' Read before any change, so it reflects the state before unticking.
            Dim PreviousValue As Boolean = Debtor.HasValue
            ' Unticking goes through the Debtor setter, so with a model present it clears Debtor,
            ' raises Debtor and Debtor_Visible when a change is reported, and marks model, list
            ' and item modified. Ticking writes nothing, so Debtor stays Nothing until a Guid is
            ' assigned.
            If value = False Then Debtor = Nothing
            ' Raised for both True and False, whether or not the state changed.
            RaisePropertyChanged(NameOf(Debtor_IsChecked))
            ' Example: in View mode, unticking a set Debtor makes Debtor_Visible turn False.
            RaisePropertyChanged(NameOf(Debtor_Visible))

            ' Logged after the clear, so the log receives the Debtor entry from the setter first
            ' and this entry second.
            PropertyModified(NameOf(Debtor_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(Debtor))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show, even with no Debtor.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests whether a Debtor is set.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Unlike the nullable amounts, Is Nothing tests for a missing
                            ' value directly, so an unset Debtor hides the field in View mode.
                            If Debtor Is Nothing Then Return False Else Return True
                        ' Other modes show the field whether or not a Debtor is set.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(Debtor))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Debtor".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(Debtor_ToolTip), "Enter Debtor")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the delivery charge, unless user code supplies its own.
    ''' </summary>
    Public ReadOnly Property DeliveryCharge_Formatted As String
        Get
            ' Filled by UserGetFormattedValue when user code formats DeliveryCharge.
            Dim DefText As String = ""
            ' User formatting is asked first; currency formatting is the fallback.
            If Not UserGetFormattedValue(NameOf(DeliveryCharge), DefText) Then
                ' Nothing becomes "" in the interpolated string. Any stored amount, including
                ' 0, is rendered in the current culture's currency format.
                Return $"{DeliveryCharge:c}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' A nullable amount, so Nothing and 0 are distinct states.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "DeliveryCharge")>
    Public Property DeliveryCharge As Decimal?
        Get
            ' OrElse keeps ItemModel from being read when absent. The result is Nothing in
            ' both cases.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing OrElse ItemModel.DeliveryCharge Is Nothing, Nothing, ItemModel.DeliveryCharge)
        End Get
        Set(value As Decimal?)
            ' Holds the stored amount, or Nothing when none exists.
            Dim PreviousValue As Decimal? = ItemModel?.DeliveryCharge

            ' Nothing is accepted and passed on like any other amount.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DeliveryCharge, value, NameOf(ItemModel.DeliveryCharge)) Then
                ' Formatted text and View-mode visibility both derive from DeliveryCharge, so
                ' all three notifications go together.
                RaisePropertyChanged(NameOf(DeliveryCharge))
                ' Example: a change from 10 to 12.5 re-renders the text, giving "$12.50" under
                ' en-US.
                RaisePropertyChanged(NameOf(DeliveryCharge_Formatted))
                ' Visibility changes only in View mode, and only when the amount moves to or from
                ' 0.
                RaisePropertyChanged(NameOf(DeliveryCharge_Visible))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old amount, possibly Nothing.
                PropertyModified(NameOf(DeliveryCharge), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DeliveryCharge_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DeliveryCharge), DefText) Then
                ' "Delivery Charge" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(DeliveryCharge), "Delivery Charge")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes default Public access. Its setter never writes the
    ''' amount, unlike the Debtor and ProgressedFrom checkboxes.
    ''' </summary>
    Property DeliveryCharge_IsChecked As Boolean
        Get
            ' Reflects DeliveryCharge.HasValue, so a stored 0 still counts as checked while
            ' Nothing does not.
            Return DeliveryCharge.HasValue
        End Get
        Set(value As Boolean)
            ' Only notifications and the change log run here; DeliveryCharge keeps its stored
            ' value.
            Dim PreviousValue As Boolean = DeliveryCharge.HasValue
            ' Raised whether or not value differs from the current state.
            RaisePropertyChanged(NameOf(DeliveryCharge_IsChecked))
            ' Visibility is refreshed with the checkbox.
            RaisePropertyChanged(NameOf(DeliveryCharge_Visible))

            ' No modified flag is set by this setter; only the log entry is made.
            PropertyModified(NameOf(DeliveryCharge_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property DeliveryCharge_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DeliveryCharge))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode checks the amount.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unset DeliveryCharge makes this comparison Nothing, so the
                            ' field stays visible. A stored 0 hides it in View mode.
                            If DeliveryCharge = 0 Then Return False Else Return True
                        ' Every other mode shows the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DeliveryCharge_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DeliveryCharge))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Delivery Charge".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DeliveryCharge_ToolTip), "Enter Delivery Charge")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the deposit, unless user code formats it.
    ''' </summary>
    Public ReadOnly Property DepositCharge_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' The user hook is asked with DepositCharge's name.
            If Not UserGetFormattedValue(NameOf(DepositCharge), DefText) Then
                ' Uses the current culture's currency pattern. Example under en-GB: 150 gives
                ' "£150.00", and an unset deposit gives "".
                Return $"{DepositCharge:c}"
            Else
                ' User text is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' A nullable amount, so Nothing and 0 lead to different checkbox and visibility results.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "DepositCharge")>
    Public Property DepositCharge As Decimal?
        Get
            ' Returns Nothing when no model or no deposit is stored. Design mode returns 1.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing OrElse ItemModel.DepositCharge Is Nothing, Nothing, ItemModel.DepositCharge)
        End Get
        Set(value As Decimal?)
            ' Holds the old deposit, or Nothing.
            Dim PreviousValue As Decimal? = ItemModel?.DepositCharge

            ' Nothing is accepted here with no null guard.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DepositCharge, value, NameOf(ItemModel.DepositCharge)) Then
                ' Re-raises the formatted and visibility properties because both are computed
                ' from DepositCharge.
                RaisePropertyChanged(NameOf(DepositCharge))
                ' Example: a change from 150 to Nothing turns the text from "$150.00" under en-US
                ' into "".
                RaisePropertyChanged(NameOf(DepositCharge_Formatted))
                ' Visibility may flip in View mode, so it is re-raised.
                RaisePropertyChanged(NameOf(DepositCharge_Visible))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old deposit.
                PropertyModified(NameOf(DepositCharge), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DepositCharge_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DepositCharge), DefText) Then
                ' "Deposit Charge" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(DepositCharge), "Deposit Charge")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes default Public access; it is driven entirely by whether
    ''' a deposit is stored.
    ''' </summary>
    Property DepositCharge_IsChecked As Boolean
        Get
            ' A DepositCharge of 0 reads as checked; only Nothing reads as unchecked.
            Return DepositCharge.HasValue
        End Get
        Set(value As Boolean)
            ' The old HasValue state goes to PropertyModified. The deposit amount is not
            ' written by this setter.
            Dim PreviousValue As Boolean = DepositCharge.HasValue
            ' Raised unconditionally.
            RaisePropertyChanged(NameOf(DepositCharge_IsChecked))
            ' Visibility is re-raised with the checkbox.
            RaisePropertyChanged(NameOf(DepositCharge_Visible))

            ' Only a log entry is made; no modified flag changes here.
            PropertyModified(NameOf(DepositCharge_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property DepositCharge_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DepositCharge))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode checks the deposit.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unset DepositCharge is shown in View mode and a stored 0 is
                            ' hidden. The nullable comparison yields Nothing for the unset
                            ' case, and If treats that as False.
                            If DepositCharge = 0 Then Return False Else Return True
                        ' Every other mode shows the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DepositCharge_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DepositCharge))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Deposit Charge".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DepositCharge_ToolTip), "Enter Deposit Charge")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' The one-character cap comes from the attribute only.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public Property DiscountCodeType As String
        Get
            ' Returns the model's text as stored, or Nothing without a model, or a placeholder in
            ' design mode.
            If IsDesignMode Then Return "(DiscountCodeType Value)" Else Return If(ItemModel Is Nothing, Nothing, ItemModel.DiscountCodeType)
        End Get
        Set(value As String)
            ' A null DiscountCodeType is dropped before ChangePropertyValue. The stored code,
            ' DiscountCodeType_Visible and the modified flags all stay as they were.
            If value Is Nothing Then Exit Property

            ' Read only for a non-null assignment.
            Dim PreviousValue As String = ItemModel?.DiscountCodeType

            ' "" counts as a value and can replace a stored code.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DiscountCodeType, value, NameOf(ItemModel.DiscountCodeType)) Then
                ' Raised only when a change is reported.
                RaisePropertyChanged(NameOf(DiscountCodeType))
                ' DiscountCodeType_Visible depends on the code being empty, so it is refreshed
                ' on change.
                RaisePropertyChanged(NameOf(DiscountCodeType_Visible))

            End If

            ' Runs for a non-null value with a model present, changed or not.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()

                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True

                ' Logs the old code, possibly Nothing.
                PropertyModified(NameOf(DiscountCodeType), PreviousValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DiscountCodeType_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DiscountCodeType), DefText) Then
                ' "Discount Code Type" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(DiscountCodeType), "Discount Code Type")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property DiscountCodeType_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeType))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the code.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty or unset code type hides the field in View mode.
                            If DiscountCodeType = "" Then Return False Else Return True
                        ' Other modes show the field even when the code is empty.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DiscountCodeType_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DiscountCodeType))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Discount Code Type".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeType_ToolTip), "Enter Discount Code Type")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain-number text for the discount code value, unless user code formats it.
    ''' </summary>
    Public ReadOnly Property DiscountCodeValue_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' The user hook is asked with DiscountCodeValue's name.
            If Not UserGetFormattedValue(NameOf(DiscountCodeValue), DefText) Then
                ' No format specifier, so the Single prints in the current culture's default
                ' form. Example: 2.5 gives "2.5" under en-GB and "2,5" under de-DE; Nothing
                ' gives "".
                Return $"{DiscountCodeValue}"
            Else
                ' User text is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Single, so Nothing is distinct from 0 for the checkbox and for View-mode
    ''' visibility.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public Property DiscountCodeValue As Single?
        Get
            ' Design mode reports 1, so DiscountCodeValue_IsChecked reads as ticked in the
            ' designer; OrElse stops the stored value from being read on a missing model.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing OrElse ItemModel.DiscountCodeValue Is Nothing, Nothing, ItemModel.DiscountCodeValue)
        End Get
        Set(value As Single?)
            ' Holds the old value, or Nothing.
            Dim PreviousValue As Single? = ItemModel?.DiscountCodeValue

            ' Nothing clears the discount value; there is no null guard on nullable fields.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DiscountCodeValue, value, NameOf(ItemModel.DiscountCodeValue)) Then
                ' Raised first so the value refreshes before its dependants.
                RaisePropertyChanged(NameOf(DiscountCodeValue))
                ' The formatted text and visibility are recomputed from DiscountCodeValue, so
                ' they are raised with it.
                RaisePropertyChanged(NameOf(DiscountCodeValue_Formatted))
                RaisePropertyChanged(NameOf(DiscountCodeValue_Visible))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old value.
                PropertyModified(NameOf(DiscountCodeValue), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DiscountCodeValue_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DiscountCodeValue), DefText) Then
                ' "Discount Code Value" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(DiscountCodeValue), "Discount Code Value")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes default Public access; its setter never writes
    ''' DiscountCodeValue.
    ''' </summary>
    Property DiscountCodeValue_IsChecked As Boolean
        Get
            ' Checked whenever DiscountCodeValue has a value, including 0.
            Return DiscountCodeValue.HasValue
        End Get
        Set(value As Boolean)
            ' DiscountCodeValue is not modified here; the notifications make bound views
            ' re-read both the checkbox and the visibility.
            Dim PreviousValue As Boolean = DiscountCodeValue.HasValue
            ' Raised unconditionally.
            RaisePropertyChanged(NameOf(DiscountCodeValue_IsChecked))
            ' Visibility is re-raised with the checkbox.
            RaisePropertyChanged(NameOf(DiscountCodeValue_Visible))

            ' Only the log entry is made; no modified flag is set.
            PropertyModified(NameOf(DiscountCodeValue_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property DiscountCodeValue_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeValue))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode checks the value.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' DiscountCodeValue is Single?, so Nothing compares to Nothing
                            ' rather than True and the field stays visible when unset. A value
                            ' of exactly 0 hides it.
                            If DiscountCodeValue = 0 Then Return False Else Return True
                        ' Every other mode shows the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DiscountCodeValue_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DiscountCodeValue))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Discount Code Value".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeValue_ToolTip), "Enter Discount Code Value")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Text for the centre-tuition discount, user-formatted if user code provides it.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInCentreTuition_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' The user hook is asked with the value property's name.
            If Not UserGetFormattedValue(NameOf(DiscountIfPupilInCentreTuition), DefText) Then
                ' Plain number formatting, not currency or percent. Example: 0.1 gives "0.1"
                ' under en-GB.
                Return $"{DiscountIfPupilInCentreTuition}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Single; it has no _IsChecked companion.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public Property DiscountIfPupilInCentreTuition As Single
        Get
            ' Non-nullable Single: a missing model reads as 0.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.DiscountIfPupilInCentreTuition)
        End Get
        Set(value As Single)
            ' The old discount is captured for the log.
            Dim PreviousValue As Single = ItemModel?.DiscountIfPupilInCentreTuition

            ' Raised events below follow a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DiscountIfPupilInCentreTuition, value, NameOf(ItemModel.DiscountIfPupilInCentreTuition)) Then
                ' Only _Formatted is re-raised alongside the value.
                RaisePropertyChanged(NameOf(DiscountIfPupilInCentreTuition))
                ' The formatted text is refreshed because it is computed from this value on every
                ' read.
                RaisePropertyChanged(NameOf(DiscountIfPupilInCentreTuition_Formatted))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old discount.
                PropertyModified(NameOf(DiscountIfPupilInCentreTuition), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInCentreTuition_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DiscountIfPupilInCentreTuition), DefText) Then
                ' "Discount If Pupil In Centre Tuition" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(DiscountIfPupilInCentreTuition), "Discount If Pupil In Centre Tuition")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode, and not raised by the setter.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DiscountIfPupilInCentreTuition))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the discount.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing for a Single is 0, so a zero discount hides the field in
                            ' View mode.
                            If DiscountIfPupilInCentreTuition = Nothing Then Return False Else Return True
                        ' Other modes show a zero discount too.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInCentreTuition_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DiscountIfPupilInCentreTuition))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Discount If Pupil In Centre Tuition".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DiscountIfPupilInCentreTuition_ToolTip), "Enter Discount If Pupil In Centre Tuition")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Text for the direct-school-tuition discount.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' User formatting is asked first.
            If Not UserGetFormattedValue(NameOf(DiscountIfPupilInDirectSchoolTuition), DefText) Then
                ' Formatted as a plain Single in the current culture. A user-defined format,
                ' when present, takes precedence over it.
                Return $"{DiscountIfPupilInDirectSchoolTuition}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Single with a _Formatted companion and no checkbox.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public Property DiscountIfPupilInDirectSchoolTuition As Single
        Get
            ' Returns 0 without a model and 1 in design mode.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.DiscountIfPupilInDirectSchoolTuition)
        End Get
        Set(value As Single)
            ' The old discount is captured for the log.
            Dim PreviousValue As Single = ItemModel?.DiscountIfPupilInDirectSchoolTuition

            ' The events below follow a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DiscountIfPupilInDirectSchoolTuition, value, NameOf(ItemModel.DiscountIfPupilInDirectSchoolTuition)) Then
                ' Raised first, before the formatted text.
                RaisePropertyChanged(NameOf(DiscountIfPupilInDirectSchoolTuition))
                ' Example: 0.15 re-renders as "0.15" under en-GB.
                RaisePropertyChanged(NameOf(DiscountIfPupilInDirectSchoolTuition_Formatted))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old discount.
                PropertyModified(NameOf(DiscountIfPupilInDirectSchoolTuition), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DiscountIfPupilInDirectSchoolTuition), DefText) Then
                ' "Discount If Pupil In Direct School Tuition" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(DiscountIfPupilInDirectSchoolTuition), "Discount If Pupil In Direct School Tuition")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DiscountIfPupilInDirectSchoolTuition))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the discount.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A 0 discount hides this field in View mode; any non-zero rate
                            ' shows it.
                            If DiscountIfPupilInDirectSchoolTuition = Nothing Then Return False Else Return True
                        ' Other modes show the field whatever the discount.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DiscountIfPupilInDirectSchoolTuition))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Discount If Pupil In Direct School Tuition".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DiscountIfPupilInDirectSchoolTuition_ToolTip), "Enter Discount If Pupil In Direct School Tuition")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Text for the group discount.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInGroup_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' The user hook is asked with the value property's name.
            If Not UserGetFormattedValue(NameOf(DiscountIfPupilInGroup), DefText) Then
                ' Printed as the bare number, so 5 gives "5" with no unit or percent sign.
                Return $"{DiscountIfPupilInGroup}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Single with a _Formatted companion.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public Property DiscountIfPupilInGroup As Single
        Get
            ' Returns 0 when there is no model.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.DiscountIfPupilInGroup)
        End Get
        Set(value As Single)
            ' The old discount is captured for the log.
            Dim PreviousValue As Single = ItemModel?.DiscountIfPupilInGroup

            ' The events below follow a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DiscountIfPupilInGroup, value, NameOf(ItemModel.DiscountIfPupilInGroup)) Then
                ' The value event is raised first.
                RaisePropertyChanged(NameOf(DiscountIfPupilInGroup))
                ' The formatted text is re-read because it depends on this value.
                RaisePropertyChanged(NameOf(DiscountIfPupilInGroup_Formatted))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old discount.
                PropertyModified(NameOf(DiscountIfPupilInGroup), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInGroup_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DiscountIfPupilInGroup), DefText) Then
                ' "Discount If Pupil In Group" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(DiscountIfPupilInGroup), "Discount If Pupil In Group")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInGroup_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DiscountIfPupilInGroup))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the discount.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Zero hides the group discount in View mode.
                            If DiscountIfPupilInGroup = Nothing Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInGroup_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DiscountIfPupilInGroup))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Discount If Pupil In Group".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DiscountIfPupilInGroup_ToolTip), "Enter Discount If Pupil In Group")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Text for the indirect-school-tuition discount.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' User formatting is asked first.
            If Not UserGetFormattedValue(NameOf(DiscountIfPupilInIndirectSchoolTuition), DefText) Then
                ' The current culture's default Single text is used unless user code supplies
                ' a formatted value.
                Return $"{DiscountIfPupilInIndirectSchoolTuition}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Single; the last of the four pupil discounts, all following the same pattern.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public Property DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            ' No model reads as 0.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.DiscountIfPupilInIndirectSchoolTuition)
        End Get
        Set(value As Single)
            ' The old discount is captured for the log.
            Dim PreviousValue As Single = ItemModel?.DiscountIfPupilInIndirectSchoolTuition

            ' The events below follow a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.DiscountIfPupilInIndirectSchoolTuition, value, NameOf(ItemModel.DiscountIfPupilInIndirectSchoolTuition)) Then
                ' The value event is raised first.
                RaisePropertyChanged(NameOf(DiscountIfPupilInIndirectSchoolTuition))
                ' Example: a change from 0 to 7.5 re-renders the text as "7.5" under en-GB.
                RaisePropertyChanged(NameOf(DiscountIfPupilInIndirectSchoolTuition_Formatted))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old discount.
                PropertyModified(NameOf(DiscountIfPupilInIndirectSchoolTuition), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(DiscountIfPupilInIndirectSchoolTuition), DefText) Then
                ' "Discount If Pupil In Indirect School Tuition" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(DiscountIfPupilInIndirectSchoolTuition), "Discount If Pupil In Indirect School Tuition")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(DiscountIfPupilInIndirectSchoolTuition))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the discount.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A 0 discount hides the field in View mode.
                            If DiscountIfPupilInIndirectSchoolTuition = Nothing Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(DiscountIfPupilInIndirectSchoolTuition))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Discount If Pupil In Indirect School Tuition".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(DiscountIfPupilInIndirectSchoolTuition_ToolTip), "Enter Discount If Pupil In Indirect School Tuition")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer with no formatted companion; bindings show the raw number.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public Property Duration As Integer
        Get
            ' No model gives a Duration of 0.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.Duration)
        End Get
        Set(value As Integer)
            ' The old duration is captured for the log.
            Dim PreviousValue As Integer = ItemModel?.Duration

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.Duration, value, NameOf(ItemModel.Duration)) Then
                ' Duration_Visible reads this value in View mode but is not raised together with
                ' it.
                RaisePropertyChanged(NameOf(Duration))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Example: changing 60 to 45 logs Duration with 60.
                PropertyModified(NameOf(Duration), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property Duration_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(Duration), DefText) Then
                ' "Duration" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(Duration), "Duration")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(Duration))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the duration.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A Duration of 0 hides the field in View mode.
                            If Duration = Nothing Then Return False Else Return True
                        ' Other modes show a zero duration too.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property Duration_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(Duration))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Duration".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(Duration_ToolTip), "Enter Duration")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer with no formatted companion.
    ''' </summary>
    <VSEditor("tblConfiguration", "FinalInstallmentDue")>
    Public Property FinalInstallmentDue As Integer
        Get
            ' 0 when no model is present.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.FinalInstallmentDue)
        End Get
        Set(value As Integer)
            ' The old value is captured for the log.
            Dim PreviousValue As Integer = ItemModel?.FinalInstallmentDue

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.FinalInstallmentDue, value, NameOf(ItemModel.FinalInstallmentDue)) Then
                ' Only the value event is raised.
                RaisePropertyChanged(NameOf(FinalInstallmentDue))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old value.
                PropertyModified(NameOf(FinalInstallmentDue), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property FinalInstallmentDue_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(FinalInstallmentDue), DefText) Then
                ' "Final Installment Due" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(FinalInstallmentDue), "Final Installment Due")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property FinalInstallmentDue_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(FinalInstallmentDue))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the value.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Zero hides FinalInstallmentDue in View mode.
                            If FinalInstallmentDue = Nothing Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property FinalInstallmentDue_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(FinalInstallmentDue))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Final Installment Due".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(FinalInstallmentDue_ToolTip), "Enter Final Installment Due")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits FreePeriods to one character; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public Property FreePeriods As String
        Get
            ' The model's text, Nothing without a model, or a placeholder in design mode.
            If IsDesignMode Then Return "(FreePeriods Value)" Else Return If(ItemModel Is Nothing, Nothing, ItemModel.FreePeriods)
        End Get
        Set(value As String)
            ' Nothing cannot clear FreePeriods. The setter exits before touching the model or
            ' any dirty flag.
            If value Is Nothing Then Exit Property

            ' Read only for a non-null assignment.
            Dim PreviousValue As String = ItemModel?.FreePeriods

            ' "" can replace a stored value.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.FreePeriods, value, NameOf(ItemModel.FreePeriods)) Then
                ' FreePeriods_Visible tests for "" in View mode but is not raised together with
                ' this event.
                RaisePropertyChanged(NameOf(FreePeriods))

            End If

            ' Runs for a non-null value with a model present.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()

                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True

                ' Logs the old text, possibly Nothing.
                PropertyModified(NameOf(FreePeriods), PreviousValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property FreePeriods_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(FreePeriods), DefText) Then
                ' "Free Periods" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(FreePeriods), "Free Periods")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property FreePeriods_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(FreePeriods))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the text.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or Nothing hides FreePeriods in View mode.
                            If FreePeriods = "" Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property FreePeriods_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(FreePeriods))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Free Periods".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(FreePeriods_ToolTip), "Enter Free Periods")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 is declared on the attribute only.
    ''' </summary>
    <VSEditor("", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption As String
        Get
            ' The model's text, Nothing without a model, or a placeholder in design mode.
            If IsDesignMode Then Return "(InstallmentOption Value)" Else Return If(ItemModel Is Nothing, Nothing, ItemModel.InstallmentOption)
        End Get
        Set(value As String)
            ' A null InstallmentOption is discarded here, so the model value and the modified
            ' state are unchanged.
            If value Is Nothing Then Exit Property

            ' Read only for a non-null assignment.
            Dim PreviousValue As String = ItemModel?.InstallmentOption

            ' "" can replace a stored option.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.InstallmentOption, value, NameOf(ItemModel.InstallmentOption)) Then
                ' Only the value event is raised.
                RaisePropertyChanged(NameOf(InstallmentOption))

            End If

            ' Runs for a non-null value with a model present.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()

                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True

                ' Logs the old option.
                PropertyModified(NameOf(InstallmentOption), PreviousValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(InstallmentOption), DefText) Then
                ' "Installment Option" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(InstallmentOption), "Installment Option")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(InstallmentOption))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the text.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty option hides the field in View mode.
                            If InstallmentOption = "" Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(InstallmentOption))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Installment Option".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(InstallmentOption_ToolTip), "Enter Installment Option")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer with an empty first attribute string and no formatted companion.
    ''' </summary>
    <VSEditor("", "InvoiceType")>
    Public Property InvoiceType As Integer
        Get
            ' A model-less read gives 0, and in design mode it gives 1.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.InvoiceType)
        End Get
        Set(value As Integer)
            ' The old value is captured for the log.
            Dim PreviousValue As Integer = ItemModel?.InvoiceType

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.InvoiceType, value, NameOf(ItemModel.InvoiceType)) Then
                ' Only the value event is raised.
                RaisePropertyChanged(NameOf(InvoiceType))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old value.
                PropertyModified(NameOf(InvoiceType), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property InvoiceType_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(InvoiceType), DefText) Then
                ' "Invoice Type" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(InvoiceType), "Invoice Type")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property InvoiceType_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(InvoiceType))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the value.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An InvoiceType of 0 hides the field in View mode.
                            If InvoiceType = Nothing Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property InvoiceType_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(InvoiceType))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Invoice Type".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(InvoiceType_ToolTip), "Enter Invoice Type")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte holds 0 to 255 only.
    ''' </summary>
    <VSEditor("tblConfiguration", "MaxNumberOfMonthlyInstallments")>
    Public Property MaxNumberOfMonthlyInstallments As Byte
        Get
            ' A model-less read gives 0, and in design mode it gives 1.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.MaxNumberOfMonthlyInstallments)
        End Get
        Set(value As Byte)
            ' The old count is captured for the log.
            Dim PreviousValue As Byte = ItemModel?.MaxNumberOfMonthlyInstallments

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.MaxNumberOfMonthlyInstallments, value, NameOf(ItemModel.MaxNumberOfMonthlyInstallments)) Then
                ' No companion reads this value, so this single event is enough.
                RaisePropertyChanged(NameOf(MaxNumberOfMonthlyInstallments))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Example: changing 10 to 12 logs the field with 10.
                PropertyModified(NameOf(MaxNumberOfMonthlyInstallments), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property MaxNumberOfMonthlyInstallments_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(MaxNumberOfMonthlyInstallments), DefText) Then
                ' "Max Number Of Monthly Installments" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(MaxNumberOfMonthlyInstallments), "Max Number Of Monthly Installments")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-independent visibility.
    ''' </summary>
    Public ReadOnly Property MaxNumberOfMonthlyInstallments_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(MaxNumberOfMonthlyInstallments))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode, whose only branch shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Always visible, so 0 installments is still shown.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property MaxNumberOfMonthlyInstallments_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(MaxNumberOfMonthlyInstallments))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Max Number Of Monthly Installments".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(MaxNumberOfMonthlyInstallments_ToolTip), "Enter Max Number Of Monthly Installments")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte holds 0 to 255 only.
    ''' </summary>
    <VSEditor("tblConfiguration", "MonthlyAdvancePaymentDays")>
    Public Property MonthlyAdvancePaymentDays As Byte
        Get
            ' A model-less read gives 0, and in design mode it gives 1.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.MonthlyAdvancePaymentDays)
        End Get
        Set(value As Byte)
            ' The old day count is captured for the log.
            Dim PreviousValue As Byte = ItemModel?.MonthlyAdvancePaymentDays

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.MonthlyAdvancePaymentDays, value, NameOf(ItemModel.MonthlyAdvancePaymentDays)) Then
                ' Only the value event is raised.
                RaisePropertyChanged(NameOf(MonthlyAdvancePaymentDays))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old day count.
                PropertyModified(NameOf(MonthlyAdvancePaymentDays), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property MonthlyAdvancePaymentDays_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(MonthlyAdvancePaymentDays), DefText) Then
                ' "Monthly Advance Payment Days" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(MonthlyAdvancePaymentDays), "Monthly Advance Payment Days")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-independent visibility.
    ''' </summary>
    Public ReadOnly Property MonthlyAdvancePaymentDays_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(MonthlyAdvancePaymentDays))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode, whose only branch shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Shown in every mode regardless of value.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property MonthlyAdvancePaymentDays_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(MonthlyAdvancePaymentDays))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Monthly Advance Payment Days".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(MonthlyAdvancePaymentDays_ToolTip), "Enter Monthly Advance Payment Days")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer with an empty first attribute string.
    ''' </summary>
    <VSEditor("", "OfferInstallments")>
    Public Property OfferInstallments As Integer
        Get
            ' A model-less read gives 0, and in design mode it gives 1.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.OfferInstallments)
        End Get
        Set(value As Integer)
            ' The old value is captured for the log.
            Dim PreviousValue As Integer = ItemModel?.OfferInstallments

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.OfferInstallments, value, NameOf(ItemModel.OfferInstallments)) Then
                ' OfferInstallments_Visible reads this value in View mode but is not raised
                ' together with it.
                RaisePropertyChanged(NameOf(OfferInstallments))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old value.
                PropertyModified(NameOf(OfferInstallments), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property OfferInstallments_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(OfferInstallments), DefText) Then
                ' "Offer Installments" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(OfferInstallments), "Offer Installments")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(OfferInstallments))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the value.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' 0 hides OfferInstallments in View mode.
                            If OfferInstallments = Nothing Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property OfferInstallments_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(OfferInstallments))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Offer Installments".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(OfferInstallments_ToolTip), "Enter Offer Installments")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public Property OfferTermBreakStart As Boolean
        Get
            ' Returns False both in design mode and when there is no model, so neither state can
            ' be told apart from a stored False.
            If IsDesignMode Then Return False Else Return If(ItemModel Is Nothing, Nothing, ItemModel.OfferTermBreakStart)
        End Get
        Set(value As Boolean)
            ' The old flag is captured for the log.
            Dim PreviousValue As Boolean = ItemModel?.OfferTermBreakStart

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.OfferTermBreakStart, value, NameOf(ItemModel.OfferTermBreakStart)) Then
                ' No companion reads this flag, so only the value event is raised.
                RaisePropertyChanged(NameOf(OfferTermBreakStart))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old flag.
                PropertyModified(NameOf(OfferTermBreakStart), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property OfferTermBreakStart_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(OfferTermBreakStart), DefText) Then
                ' "Offer Term Break Start" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(OfferTermBreakStart), "Offer Term Break Start")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-independent visibility.
    ''' </summary>
    Public ReadOnly Property OfferTermBreakStart_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(OfferTermBreakStart))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode, whose only branch shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' OfferTermBreakStart is visible in all modes, including when False.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property OfferTermBreakStart_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(OfferTermBreakStart))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Offer Term Break Start".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(OfferTermBreakStart_ToolTip), "Enter Offer Term Break Start")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the outstanding debt.
    ''' </summary>
    Public ReadOnly Property OutstandingDebt_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' User formatting is asked first.
            If Not UserGetFormattedValue(NameOf(OutstandingDebt), DefText) Then
                ' OutstandingDebt is a plain Decimal, so this never yields "". A missing model
                ' reads as 0 and formats as a zero amount.
                Return $"{OutstandingDebt:c}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Decimal, so unlike the charges it has no _IsChecked companion and cannot be
    ''' cleared to Nothing.
    ''' </summary>
    <VSEditor("", "OutstandingDebt")>
    Public Property OutstandingDebt As Decimal
        Get
            ' Returns 0 without a model, 1 in design mode.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.OutstandingDebt)
        End Get
        Set(value As Decimal)
            ' The old debt is captured for the log.
            Dim PreviousValue As Decimal = ItemModel?.OutstandingDebt

            ' The events below follow a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.OutstandingDebt, value, NameOf(ItemModel.OutstandingDebt)) Then
                ' OutstandingDebt_Formatted is recomputed from this value.
                RaisePropertyChanged(NameOf(OutstandingDebt))
                ' Example: a change from 0 to 42.5 re-renders the text as "$42.50" under en-US.
                RaisePropertyChanged(NameOf(OutstandingDebt_Formatted))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old debt.
                PropertyModified(NameOf(OutstandingDebt), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property OutstandingDebt_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(OutstandingDebt), DefText) Then
                ' "Outstanding Debt" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(OutstandingDebt), "Outstanding Debt")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode, and not raised by the setter.
    ''' </summary>
    Public ReadOnly Property OutstandingDebt_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(OutstandingDebt))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the debt.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A debt of 0 hides the field in View mode.
                            If OutstandingDebt = Nothing Then Return False Else Return True
                        ' Other modes show a zero debt too.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property OutstandingDebt_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(OutstandingDebt))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Outstanding Debt".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(OutstandingDebt_ToolTip), "Enter Outstanding Debt")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid, so Nothing means no link, and the checkbox and View-mode visibility follow
    ''' that.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedFrom")>
    Public Property ProgressedFrom As Guid?
        Get
            ' No model or no stored ProgressedFrom both give Nothing.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return If(ItemModel Is Nothing OrElse ItemModel.ProgressedFrom Is Nothing, Nothing, ItemModel.ProgressedFrom)
        End Get
        Set(value As Guid?)
            ' Holds the old Guid, or Nothing.
            Dim PreviousValue As Guid? = ItemModel?.ProgressedFrom

            ' Nothing clears the link; there is no null guard here.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.ProgressedFrom, value, NameOf(ItemModel.ProgressedFrom)) Then
                ' Raised only on a reported change.
                RaisePropertyChanged(NameOf(ProgressedFrom))
                ' Visibility depends on whether a value is set, so it is refreshed with it.
                RaisePropertyChanged(NameOf(ProgressedFrom_Visible))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old Guid.
                PropertyModified(NameOf(ProgressedFrom), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(ProgressedFrom), DefText) Then
                ' "Progressed From" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(ProgressedFrom), "Progressed From")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes default Public access. Like Debtor_IsChecked, its
    ''' setter clears the linked value on False.
    ''' </summary>
    Property ProgressedFrom_IsChecked As Boolean
        Get
            ' Checked exactly when a ProgressedFrom Guid is stored.
            Return ProgressedFrom.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the clear, so it reflects the prior state.
            Dim PreviousValue As Boolean = ProgressedFrom.HasValue
            ' Unticking runs the full ProgressedFrom setter, marking model, list and item modified
            ' when a model exists. Ticking leaves ProgressedFrom as it is.
            If value = False Then ProgressedFrom = Nothing
            ' Raised whether or not the state changed.
            RaisePropertyChanged(NameOf(ProgressedFrom_IsChecked))
            ' Example: in View mode, unticking a set link turns ProgressedFrom_Visible False.
            RaisePropertyChanged(NameOf(ProgressedFrom_Visible))

            ' Logged after any clear, so the ProgressedFrom entry precedes this one.
            PropertyModified(NameOf(ProgressedFrom_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests for a link.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unset ProgressedFrom hides the field in View mode, because Is
                            ' Nothing gives a plain True rather than a lifted comparison.
                            If ProgressedFrom Is Nothing Then Return False Else Return True
                        ' Other modes show the field with or without a link.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(ProgressedFrom))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Progressed From".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(ProgressedFrom_ToolTip), "Enter Progressed From")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' The one-character limit exists only on the attribute; the setter stores any non-null string
    ''' it is given.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public Property RemissionType As String
        Get
            ' The model's text, Nothing without a model, or a placeholder in design mode.
            If IsDesignMode Then Return "(RemissionType Value)" Else Return If(ItemModel Is Nothing, Nothing, ItemModel.RemissionType)
        End Get
        Set(value As String)
            ' Nothing is rejected before the change check. RemissionType keeps its old code
            ' and RemissionType_Visible is not re-raised.
            If value Is Nothing Then Exit Property

            ' Read only for a non-null assignment.
            Dim PreviousValue As String = ItemModel?.RemissionType

            ' "" can replace a stored type.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.RemissionType, value, NameOf(ItemModel.RemissionType)) Then
                ' Raised only on a reported change.
                RaisePropertyChanged(NameOf(RemissionType))
                ' RemissionType_Visible depends on the type being empty, so it is re-raised on
                ' change.
                RaisePropertyChanged(NameOf(RemissionType_Visible))

            End If

            ' Runs for a non-null value with a model present.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()

                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True

                ' Logs the old type, possibly Nothing.
                PropertyModified(NameOf(RemissionType), PreviousValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property RemissionType_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(RemissionType), DefText) Then
                ' "Remission Type" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(RemissionType), "Remission Type")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property RemissionType_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(RemissionType))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the text.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty or unset type hides the field in View mode.
                            If RemissionType = "" Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property RemissionType_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(RemissionType))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Remission Type".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(RemissionType_ToolTip), "Enter Remission Type")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain-number text for the remission value.
    ''' </summary>
    Public ReadOnly Property RemissionValue_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' User formatting is asked first.
            If Not UserGetFormattedValue(NameOf(RemissionValue), DefText) Then
                ' An unset RemissionValue interpolates as "". A stored value prints as a plain
                ' number.
                Return $"{RemissionValue}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Single; Nothing and 0 lead to different checkbox and visibility results.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public Property RemissionValue As Single?
        Get
            ' Design mode reports 1, so the checkbox reads as ticked there; OrElse guards the
            ' stored read.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing OrElse ItemModel.RemissionValue Is Nothing, Nothing, ItemModel.RemissionValue)
        End Get
        Set(value As Single?)
            ' Holds the old value, or Nothing.
            Dim PreviousValue As Single? = ItemModel?.RemissionValue

            ' Assigning Nothing clears RemissionValue and records the change.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.RemissionValue, value, NameOf(ItemModel.RemissionValue)) Then
                ' Raised first, before the dependants.
                RaisePropertyChanged(NameOf(RemissionValue))
                ' The formatted text is refreshed because it is built from this value on every
                ' read.
                RaisePropertyChanged(NameOf(RemissionValue_Formatted))
                ' Visibility may flip in View mode when the value moves to or from 0.
                RaisePropertyChanged(NameOf(RemissionValue_Visible))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old value.
                PropertyModified(NameOf(RemissionValue), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property RemissionValue_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(RemissionValue), DefText) Then
                ' "Remission Value" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(RemissionValue), "Remission Value")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes default Public access; its setter never writes
    ''' RemissionValue.
    ''' </summary>
    Property RemissionValue_IsChecked As Boolean
        Get
            ' Follows RemissionValue.HasValue, so the checkbox and the stored value cannot
            ' disagree.
            Return RemissionValue.HasValue
        End Get
        Set(value As Boolean)
            ' Passes the prior HasValue state to PropertyModified without changing
            ' RemissionValue.
            Dim PreviousValue As Boolean = RemissionValue.HasValue
            ' Raised unconditionally.
            RaisePropertyChanged(NameOf(RemissionValue_IsChecked))
            ' Visibility is re-raised with the checkbox.
            RaisePropertyChanged(NameOf(RemissionValue_Visible))

            ' Only the log entry is made; no modified flag is set.
            PropertyModified(NameOf(RemissionValue_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property RemissionValue_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(RemissionValue))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode checks the value.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' When RemissionValue is unset this comparison is Nothing and the
                            ' field remains visible in View mode. Only a stored 0 hides it.
                            If RemissionValue = 0 Then Return False Else Return True
                        ' Every other mode shows the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property RemissionValue_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(RemissionValue))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Remission Value".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(RemissionValue_ToolTip), "Enter Remission Value")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain-number text for the sibling discount.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' User formatting is asked first.
            If Not UserGetFormattedValue(NameOf(SiblingDiscount), DefText) Then
                ' SiblingDiscount is non-nullable, so a missing model shows "0".
                Return $"{SiblingDiscount}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Single with a _Formatted companion and no checkbox.
    ''' </summary>
    <VSEditor("tblConfiguration", "SiblingDiscount")>
    Public Property SiblingDiscount As Single
        Get
            ' Non-nullable: no model reads as 0.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.SiblingDiscount)
        End Get
        Set(value As Single)
            ' The old discount is captured for the log.
            Dim PreviousValue As Single = ItemModel?.SiblingDiscount

            ' The events below follow a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.SiblingDiscount, value, NameOf(ItemModel.SiblingDiscount)) Then
                ' The value event is raised first.
                RaisePropertyChanged(NameOf(SiblingDiscount))
                ' The formatted text is refreshed because it derives from this value.
                RaisePropertyChanged(NameOf(SiblingDiscount_Formatted))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old discount.
                PropertyModified(NameOf(SiblingDiscount), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(SiblingDiscount), DefText) Then
                ' "Sibling Discount" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(SiblingDiscount), "Sibling Discount")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode, and not raised by the setter.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(SiblingDiscount))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the discount.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A 0 sibling discount hides the field in View mode.
                            If SiblingDiscount = Nothing Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(SiblingDiscount))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Sibling Discount".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscount_ToolTip), "Enter Sibling Discount")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' The one-character limit exists only on the attribute; the setter does not check length.
    ''' </summary>
    <VSEditor("tblConfiguration", "SiblingDiscountType", MaxLength:=1)>
    Public Property SiblingDiscountType As String
        Get
            ' The model's text, Nothing without a model, or a placeholder in design mode.
            If IsDesignMode Then Return "(SiblingDiscountType Value)" Else Return If(ItemModel Is Nothing, Nothing, ItemModel.SiblingDiscountType)
        End Get
        Set(value As String)
            ' A null SiblingDiscountType leaves the stored value and all modified flags
            ' untouched. Only a non-null string, including "", reaches the model.
            If value Is Nothing Then Exit Property

            ' Read only for a non-null assignment.
            Dim PreviousValue As String = ItemModel?.SiblingDiscountType

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.SiblingDiscountType, value, NameOf(ItemModel.SiblingDiscountType)) Then
                ' SiblingDiscountType_Visible tests for "" in View mode but is not raised together
                ' with this event.
                RaisePropertyChanged(NameOf(SiblingDiscountType))

            End If

            ' Runs for a non-null value with a model present.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()

                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True

                ' Logs the old type.
                PropertyModified(NameOf(SiblingDiscountType), PreviousValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(SiblingDiscountType), DefText) Then
                ' "Sibling Discount Type" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountType), "Sibling Discount Type")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(SiblingDiscountType))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the text.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or Nothing hides SiblingDiscountType in View mode.
                            If SiblingDiscountType = "" Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(SiblingDiscountType))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Sibling Discount Type".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountType_ToolTip), "Enter Sibling Discount Type")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer with no formatted companion.
    ''' </summary>
    <VSEditor("tblConfiguration", "StartAcademicYearMonth")>
    Public Property StartAcademicYearMonth As Integer
        Get
            ' No model gives 0.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.StartAcademicYearMonth)
        End Get
        Set(value As Integer)
            ' The old month is captured for the log.
            Dim PreviousValue As Integer = ItemModel?.StartAcademicYearMonth

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.StartAcademicYearMonth, value, NameOf(ItemModel.StartAcademicYearMonth)) Then
                ' StartAcademicYearMonth_Visible reads this value in View mode but is not raised
                ' together with it.
                RaisePropertyChanged(NameOf(StartAcademicYearMonth))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Example: changing 9 to 8 logs the field with 9.
                PropertyModified(NameOf(StartAcademicYearMonth), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(StartAcademicYearMonth), DefText) Then
                ' "Start Academic Year Month" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(StartAcademicYearMonth), "Start Academic Year Month")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(StartAcademicYearMonth))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the month.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A month of 0 hides the field in View mode.
                            If StartAcademicYearMonth = Nothing Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(StartAcademicYearMonth))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Start Academic Year Month".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(StartAcademicYearMonth_ToolTip), "Enter Start Academic Year Month")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' The one-character limit exists only on the attribute.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public Property SubsidyType As String
        Get
            ' The model's text, Nothing without a model, or a placeholder in design mode.
            If IsDesignMode Then Return "(SubsidyType Value)" Else Return If(ItemModel Is Nothing, Nothing, ItemModel.SubsidyType)
        End Get
        Set(value As String)
            ' Exits on Nothing, so SubsidyType can only be emptied with "". A null leaves the
            ' field and its visibility as they were.
            If value Is Nothing Then Exit Property

            ' Read only for a non-null assignment.
            Dim PreviousValue As String = ItemModel?.SubsidyType

            ' "" can replace a stored type.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.SubsidyType, value, NameOf(ItemModel.SubsidyType)) Then
                ' Raised only on a reported change.
                RaisePropertyChanged(NameOf(SubsidyType))
                ' SubsidyType_Visible is refreshed because it depends on the type being empty.
                RaisePropertyChanged(NameOf(SubsidyType_Visible))

            End If

            ' Runs for a non-null value with a model present.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()

                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True

                ' Logs the old type.
                PropertyModified(NameOf(SubsidyType), PreviousValue)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property SubsidyType_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(SubsidyType), DefText) Then
                ' "Subsidy Type" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(SubsidyType), "Subsidy Type")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property SubsidyType_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(SubsidyType))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode tests the text.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty subsidy type hides the field in View mode.
                            If SubsidyType = "" Then Return False Else Return True
                        ' Other modes show the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property SubsidyType_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(SubsidyType))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Subsidy Type".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(SubsidyType_ToolTip), "Enter Subsidy Type")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain-number text for the subsidy value.
    ''' </summary>
    Public ReadOnly Property SubsidyValue_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' User formatting is asked first.
            If Not UserGetFormattedValue(NameOf(SubsidyValue), DefText) Then
                ' Nothing prints as "". Otherwise this is the culture's default Single text,
                ' for example 12.5 gives "12.5" under en-GB.
                Return $"{SubsidyValue}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Single; Nothing and 0 lead to different checkbox and visibility results.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public Property SubsidyValue As Single?
        Get
            ' Design mode reports 1, so SubsidyValue_IsChecked reads as ticked there.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing OrElse ItemModel.SubsidyValue Is Nothing, Nothing, ItemModel.SubsidyValue)
        End Get
        Set(value As Single?)
            ' Holds the old value, or Nothing.
            Dim PreviousValue As Single? = ItemModel?.SubsidyValue

            ' Nothing clears SubsidyValue; nullable setters accept it.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.SubsidyValue, value, NameOf(ItemModel.SubsidyValue)) Then
                ' Raised first, before the dependants.
                RaisePropertyChanged(NameOf(SubsidyValue))
                ' The formatted text is refreshed with the value.
                RaisePropertyChanged(NameOf(SubsidyValue_Formatted))
                ' Visibility may flip in View mode.
                RaisePropertyChanged(NameOf(SubsidyValue_Visible))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old value.
                PropertyModified(NameOf(SubsidyValue), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property SubsidyValue_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(SubsidyValue), DefText) Then
                ' "Subsidy Value" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(SubsidyValue), "Subsidy Value")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes default Public access; its setter never writes
    ''' SubsidyValue.
    ''' </summary>
    Property SubsidyValue_IsChecked As Boolean
        Get
            ' Checked state is read from SubsidyValue.HasValue each time.
            Return SubsidyValue.HasValue
        End Get
        Set(value As Boolean)
            ' SubsidyValue is left as stored; only notifications and the change log happen
            ' here.
            Dim PreviousValue As Boolean = SubsidyValue.HasValue
            ' Raised unconditionally.
            RaisePropertyChanged(NameOf(SubsidyValue_IsChecked))
            ' Visibility is re-raised with the checkbox.
            RaisePropertyChanged(NameOf(SubsidyValue_Visible))

            ' Only the log entry is made; no modified flag is set.
            PropertyModified(NameOf(SubsidyValue_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property SubsidyValue_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(SubsidyValue))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode checks the value.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unset SubsidyValue keeps the field visible in View mode. A
                            ' stored 0 hides it, because only then is the lifted comparison
                            ' True.
                            If SubsidyValue = 0 Then Return False Else Return True
                        ' Every other mode shows the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property SubsidyValue_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(SubsidyValue))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Subsidy Value".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(SubsidyValue_ToolTip), "Enter Subsidy Value")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte range 0 to 255.
    ''' </summary>
    <VSEditor("tblConfiguration", "TermlyAdvancePaymentDays")>
    Public Property TermlyAdvancePaymentDays As Byte
        Get
            ' A model-less read gives 0, and in design mode it gives 1.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing, Nothing, ItemModel.TermlyAdvancePaymentDays)
        End Get
        Set(value As Byte)
            ' The old day count is captured for the log.
            Dim PreviousValue As Byte = ItemModel?.TermlyAdvancePaymentDays

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.TermlyAdvancePaymentDays, value, NameOf(ItemModel.TermlyAdvancePaymentDays)) Then
                ' No companion reads this value, so only the value event is raised.
                RaisePropertyChanged(NameOf(TermlyAdvancePaymentDays))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old day count.
                PropertyModified(NameOf(TermlyAdvancePaymentDays), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property TermlyAdvancePaymentDays_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(TermlyAdvancePaymentDays), DefText) Then
                ' "Termly Advance Payment Days" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(TermlyAdvancePaymentDays), "Termly Advance Payment Days")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-independent visibility.
    ''' </summary>
    Public ReadOnly Property TermlyAdvancePaymentDays_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(TermlyAdvancePaymentDays))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode, whose only branch shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Always visible, so 0 is still shown.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property TermlyAdvancePaymentDays_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(TermlyAdvancePaymentDays))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Termly Advance Payment Days".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(TermlyAdvancePaymentDays_ToolTip), "Enter Termly Advance Payment Days")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag; nothing in this class reads it when building VATRate text or visibility.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseVAT")>
    Public Property UseVAT As Boolean
        Get
            ' Returns False without a model.
            If IsDesignMode Then Return False Else Return If(ItemModel Is Nothing, Nothing, ItemModel.UseVAT)
        End Get
        Set(value As Boolean)
            ' The old flag is captured for the log.
            Dim PreviousValue As Boolean = ItemModel?.UseVAT

            ' The event below follows a reported change only.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.UseVAT, value, NameOf(ItemModel.UseVAT)) Then
                ' Only the value event is raised; VATRate's properties are not refreshed by it.
                RaisePropertyChanged(NameOf(UseVAT))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old flag.
                PropertyModified(NameOf(UseVAT), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property UseVAT_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(UseVAT), DefText) Then
                ' "Use VAT" is the English default.
                Return XperiosLanguage.GetLanguageString(NameOf(UseVAT), "Use VAT")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Value-independent visibility.
    ''' </summary>
    Public ReadOnly Property UseVAT_Visible As Boolean
        Get
            ' User code is asked first, by the property name.
            Select Case UserCodeCheckVisibility(NameOf(UseVAT))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode, whose only branch shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' UseVAT is visible in every mode whether ticked or not.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property UseVAT_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(UseVAT))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter Use VAT".
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(UseVAT_ToolTip), "Enter Use VAT")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain-number text for the VAT rate.
    ''' </summary>
    Public ReadOnly Property VATRate_Formatted As String
        Get
            ' Filled by the user formatting hook when it returns True.
            Dim DefText As String = ""
            ' User formatting is asked first.
            If Not UserGetFormattedValue(NameOf(VATRate), DefText) Then
                ' Printed as the raw rate, so 20 gives "20", not "20%", unless user code
                ' formats it.
                Return $"{VATRate}"
            Else
                ' User text is returned unchanged.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nullable Single, so an unset rate and a zero rate behave differently for the checkbox and in
    ''' View mode.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public Property VATRate As Single?
        Get
            ' Nothing when there is no model or no rate; 1 in design mode.
            If IsDesignMode Then Return 1 Else Return If(ItemModel Is Nothing OrElse ItemModel.VATRate Is Nothing, Nothing, ItemModel.VATRate)
        End Get
        Set(value As Single?)
            ' Holds the old rate, or Nothing.
            Dim PreviousValue As Single? = ItemModel?.VATRate

            ' Nothing clears the rate and marks the record modified like any other change.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.VATRate, value, NameOf(ItemModel.VATRate)) Then
                ' Raised first, before the dependants.
                RaisePropertyChanged(NameOf(VATRate))
                ' Example: a change from 20 to 5 re-renders the text from "20" to "5".
                RaisePropertyChanged(NameOf(VATRate_Formatted))
                ' Visibility may flip in View mode when the rate moves to or from 0.
                RaisePropertyChanged(NameOf(VATRate_Visible))

            End If

            ' Runs whenever a model exists.
            If ItemModel IsNot Nothing Then
                ' The model is marked dirty.
                ItemModel.MarkAsModified()
                ' The list is flagged only when attached.
                If Attached Then ParentCollection.Modified = True
                ' The item flag is set.
                Modified = True
                ' Logs the old rate.
                PropertyModified(NameOf(VATRate), PreviousValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-then-language lookup.
    ''' </summary>
    Public ReadOnly Property VATRate_Label As String
        Get
            ' Starts empty.
            Dim DefText As String = ""
            ' User text takes precedence.
            If Not UserGetLabelDsc(NameOf(VATRate), DefText) Then
                ' The fallback label text has no space, unlike the other labels.
                Return XperiosLanguage.GetLanguageString(NameOf(VATRate), "VATRate")
            Else
                ' A user label is returned as given.
                Return DefText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without Public, so it takes default Public access; its setter never writes VATRate.
    ''' </summary>
    Property VATRate_IsChecked As Boolean
        Get
            ' Checked whenever a VATRate is stored, including a zero rate.
            Return VATRate.HasValue
        End Get
        Set(value As Boolean)
            ' The prior HasValue state is logged. VATRate itself is not written by this
            ' setter.
            Dim PreviousValue As Boolean = VATRate.HasValue
            ' Raised unconditionally.
            RaisePropertyChanged(NameOf(VATRate_IsChecked))
            ' Visibility is re-raised with the checkbox.
            RaisePropertyChanged(NameOf(VATRate_Visible))

            ' Only the log entry is made; no modified flag is set.
            PropertyModified(NameOf(VATRate_IsChecked), PreviousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Value-sensitive only in View mode.
    ''' </summary>
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            ' User code can force the rate shown or hidden. Notspecified leaves the decision
            ' to the value in View mode.
            Select Case UserCodeCheckVisibility(NameOf(VATRate))
                ' Hidden everywhere on Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Shown everywhere on Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Falls to ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only View mode checks the rate.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VATRate is Single?. Nothing keeps the field visible and a stored
                            ' 0 hides it in View mode. Example: Nothing shows, 0 hides, 20
                            ' shows.
                            If VATRate = 0 Then Return False Else Return True
                        ' Every other mode shows the field.
                        Case Else : Return True
                    End Select
                ' An unrecognised answer hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read.
    ''' </summary>
    Public ReadOnly Property VATRate_ToolTip As String
        Get
            ' Looked up by the property name.
            Dim toolTipText As String = UserDefinedToolTip(NameOf(VATRate))

            ' Nothing or "" falls back.
            If toolTipText = "" Then
                ' The English default reads "Enter VATRate", matching the spacing of the label
                ' default.
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(VATRate_ToolTip), "Enter VATRate")
            End If

            ' Returns the chosen text.
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' In design mode no parent is wired. ParentCollection and RootViewModel then return
    ''' Nothing, the item is never added to a list, and Attached is not set here.
    ''' </summary>
    Public Sub New(ParentCollection As Hire_FeeCalculationViewModelCollection, Attach As Boolean)
        ' Outside design mode the parent link and Attached are set first, so the
        ' Me.ParentCollection read that follows sees the collection just passed in.
        If Not IsDesignMode Then

            ' The parameter shares its name with the ParentCollection property. Me. writes the
            ' base field here, and the later Me.ParentCollection reads it back through the typed
            ' property.
            Me.ParentListCollection = ParentCollection
            ' Attached is what each value setter tests before touching ParentCollection.Modified,
            ' so an item built with Attach False never marks its list dirty.
            Me.Attached = Attach

            ' Attaching appends this item to the parent's VmList during construction. Each
            ' attached construction adds one more entry.
            If Attach Then Me.ParentCollection.VmList.Add(Me)

        End If

        ' Assigned in both design and run mode, before InitialiseViewModel runs.
        ItemTypeDsc = "Hire_FeeCalculations"

        ' Runs after ItemTypeDsc and, outside design mode, after the parent link and Attached
        ' are set.
        InitialiseViewModel()

    End Sub

End Class
