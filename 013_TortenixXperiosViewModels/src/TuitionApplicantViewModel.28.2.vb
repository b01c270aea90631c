Option Explicit On
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.ViewModels.XperiosCoreEnums

Partial Public Class TuitionApplicantViewModel
 Inherits PupilActivityViewModel


#Region "ServiceType"

#Region "Hire - ServiceType"

#Region "Hire - ServiceType - DebtorContactName"

 Public ReadOnly Property HireID_DebtorContactName_Visible As Boolean
   Get
     ' Visibility rule shared by the fields below. Default and unknown settings hide the field,
     ' and Always shows it. NonEmpty hides it only in View mode when it has no value. In other
     ' modes it stays visible so an empty value can still be entered.
     Select Case Me.UserCodeCheckVisibility("HireID_DebtorContactName")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         If Me.ViewMode = ViewModeEnum.View Then
           ' In Visual Basic, comparing a string with "" is also True for Nothing, so a missing
           ' hire lookup counts as empty here.
           If Me.HireID_DebtorContactName = "" Then Return False
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - BlockAllCommunication"

 <VSEditor("tblContact", "DebtorBlockAllCommunication")>
 Public ReadOnly Property HireID_DebtorBlockAllCommunication As Boolean
   Get
     ' Design mode returns fixed placeholder values so the designer can render the field without
     ' a loaded hire.
     If Bootstrapper.IsDesignMode Then Return False
     ' Reads through the linked hire lookup. The ?. operator avoids a dereference when no hire is
     ' linked.
     Return Me.HireID_HireLK?.DebtorBlockAllCommunication
   End Get
 End Property

 Public ReadOnly Property HireID_DebtorBlockAllCommunication_Label As String
   Get
     Dim l_Label As String = ""
     ' A user-defined label keyed by the full property name wins. Otherwise the language string
     ' keyed by the bare column name is used, with the English text as its fallback.
     If Not UserGetLabelDsc("HireID_DebtorBlockAllCommunication", l_Label) Then
       l_Label = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
     End If
     Return l_Label
   End Get
 End Property

 Public ReadOnly Property HireID_DebtorBlockAllCommunication_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_DebtorBlockAllCommunication")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         ' A Boolean has no empty state, so NonEmpty behaves the same as Always for this field.
         If Me.ViewMode = ViewModeEnum.View Then
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - DebtorName"

#End Region

#Region "Hire - ServiceType - ResourceGroupDsc"

 <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
 Public ReadOnly Property HireID_ResourceGroupDsc As String
   Get
     ' The placeholder text lets the designer show the field with a visible value.
     If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
     ' Returns Nothing when no hire lookup is linked, which the NonEmpty rule treats as empty.
     Return Me.HireID_HireLK?.ResourceGroupDsc
   End Get
 End Property

 Public ReadOnly Property HireID_ResourceGroupDsc_Label As String
   Get
     Dim l_Label As String = ""
     If Not UserGetLabelDsc("HireID_ResourceGroupDsc", l_Label) Then
       l_Label = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
     End If
     Return l_Label
   End Get
 End Property

 Public ReadOnly Property HireID_ResourceGroupDsc_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_ResourceGroupDsc")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         If Me.ViewMode = ViewModeEnum.View Then
           ' Nothing and "" both hide the field in View mode under NonEmpty.
           If Me.HireID_ResourceGroupDsc = "" Then Return False
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - ServiceTypeDsc"

 <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
 Public ReadOnly Property HireID_ServiceTypeDsc As String
   Get
     If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
     Return Me.HireID_HireLK?.ServiceTypeDsc
   End Get
 End Property

 Public ReadOnly Property HireID_ServiceTypeDsc_Label As String
   Get
     Dim l_Label As String = ""
     If Not UserGetLabelDsc("HireID_ServiceTypeDsc", l_Label) Then
       l_Label = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
     End If
     Return l_Label
   End Get
 End Property

 Public ReadOnly Property HireID_ServiceTypeDsc_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_ServiceTypeDsc")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         If Me.ViewMode = ViewModeEnum.View Then
           If Me.HireID_ServiceTypeDsc = "" Then Return False
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - ServiceTypeCategory"

 <VSEditor("tblServiceType", "ServiceTypeCategory")>
 Public ReadOnly Property HireID_ServiceTypeCategory As Byte
   Get
     If Bootstrapper.IsDesignMode Then Return 1
     Return Me.HireID_HireLK?.ServiceTypeCategory
   End Get
 End Property

 Public ReadOnly Property HireID_ServiceTypeCategory_Label As String
   Get
     Dim l_Label As String = ""
     If Not UserGetLabelDsc("HireID_ServiceTypeCategory", l_Label) Then
       l_Label = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
     End If
     Return l_Label
   End Get
 End Property

 Public ReadOnly Property HireID_ServiceTypeCategory_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_ServiceTypeCategory")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         ' A Byte has no empty state, so NonEmpty behaves the same as Always for this field.
         If Me.ViewMode = ViewModeEnum.View Then
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - ProgressedTo"

 <VSEditor("tblHire", "ProgressedTo")>
 Public ReadOnly Property HireID_ProgressedTo As Guid?
   Get
     ' The design-mode value is non-null, so under NonEmpty the designer shows this field.
     If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
     Return Me.HireID_HireLK?.ProgressedTo
   End Get
 End Property

 Public ReadOnly Property HireID_ProgressedTo_Label As String
   Get
     Dim l_Label As String = ""
     If Not UserGetLabelDsc("HireID_ProgressedTo", l_Label) Then
       l_Label = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
     End If
     Return l_Label
   End Get
 End Property

 Public ReadOnly Property HireID_ProgressedTo_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_ProgressedTo")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         If Me.ViewMode = ViewModeEnum.View Then
           ' Only a missing hire or a null column hides this field under NonEmpty.
           If Me.HireID_ProgressedTo Is Nothing Then Return False
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - ProgressedFrom"

 <VSEditor("tblHire", "ProgressedFrom")>
 Public ReadOnly Property HireID_ProgressedFrom As Guid?
   Get
     If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
     Return Me.HireID_HireLK?.ProgressedFrom
   End Get
 End Property

 Public ReadOnly Property HireID_ProgressedFrom_Label As String
   Get
     Dim l_Label As String = ""
     If Not UserGetLabelDsc("HireID_ProgressedFrom", l_Label) Then
       l_Label = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
     End If
     Return l_Label
   End Get
 End Property

 Public ReadOnly Property HireID_ProgressedFrom_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_ProgressedFrom")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         If Me.ViewMode = ViewModeEnum.View Then
           ' Only a missing hire or a null column hides this field under NonEmpty.
           If Me.HireID_ProgressedFrom Is Nothing Then Return False
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - ProgressedNotification"

 <VSEditor("tblHire", "ProgressedNotification")>
 Public ReadOnly Property HireID_ProgressedNotification As Date?
   Get
     If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
     Return Me.HireID_HireLK?.ProgressedNotification
   End Get
 End Property

 Public ReadOnly Property HireID_ProgressedNotification_Formatted As String
   Get
     Dim l_Formatted As String = ""
     ' A user-supplied formatted value takes precedence. Without one, a null date formats as an
     ' empty string.
     If Not UserGetFormattedValue("HireID_ProgressedNotification", l_Formatted) Then
       If Me.HireID_ProgressedNotification IsNot Nothing Then
         ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year. The
         ' month name comes from the UI culture, not the formatting culture.
         l_Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.HireID_ProgressedNotification)
       End If
     End If
     Return l_Formatted
   End Get
 End Property

 Public ReadOnly Property HireID_ProgressedNotification_Label As String
   Get
     Dim l_Label As String = ""
     If Not UserGetLabelDsc("HireID_ProgressedNotification", l_Label) Then
       l_Label = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
     End If
     Return l_Label
   End Get
 End Property

 Public ReadOnly Property HireID_ProgressedNotification_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_ProgressedNotification")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         If Me.ViewMode = ViewModeEnum.View Then
           ' Only a missing hire or a null date hides this field under NonEmpty.
           If Me.HireID_ProgressedNotification Is Nothing Then Return False
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - TuitionStatus"

 ''' <summary>
 ''' The value is read from the hire lookup, although the editor metadata names the tuition
 ''' applicant table.
 ''' </summary>
 <VSEditor("tblTuitionApplicant", "TuitionStatus", MaxLength:=1)>
 Public ReadOnly Property HireID_TuitionStatus As String
   Get
     ' The design-mode code matches the first entry of the formatted mapping, so the designer
     ' shows a readable status.
     If Bootstrapper.IsDesignMode Then Return "A"
     Return Me.HireID_HireLK?.TuitionStatus
   End Get
 End Property

 Public ReadOnly Property HireID_TuitionStatus_Formatted As String
   Get
     Dim l_Formatted As String = ""
     ' A user-supplied formatted value takes precedence over the built-in mapping below. Both a
     ' null code and an unrecognised code give an empty string.
     If Not UserGetFormattedValue("HireID_TuitionStatus", l_Formatted) Then
       If Me.HireID_TuitionStatus Is Nothing Then Return ""
       ' Single-letter status codes, matching the one-character column. Each text is returned
       ' directly rather than through l_Formatted.
       Select Case Me.HireID_TuitionStatus
         Case "A"
           Return "Active"
         Case "C"
           Return "Cancelled Application"
         Case "D"
           Return "Offer Declined"
         Case "E"
           Return "Evaluating"
         Case "M"
           Return "Modification Requested"
         Case "O"
           Return "Offered"
         Case "R"
           Return "RequestedCancellation"
         Case "V"
           Return "Validation Required"
         Case "W"
           Return "Waiting List"
         Case Else
           Return ""
       End Select
     End If
     Return l_Formatted
   End Get
 End Property

 Public ReadOnly Property HireID_TuitionStatus_Label As String
   Get
     Dim l_Label As String = ""
     If Not UserGetLabelDsc("HireID_TuitionStatus", l_Label) Then
       l_Label = XperiosLanguage.GetLanguageString("TuitionStatus", "Tuition Status")
     End If
     Return l_Label
   End Get
 End Property

 Public ReadOnly Property HireID_TuitionStatus_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         If Me.ViewMode = ViewModeEnum.View Then
           ' A null code compares equal to "", so a missing hire hides the status in View mode
           ' under NonEmpty.
           If Me.HireID_TuitionStatus = "" Then Return False
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#Region "Drop Down Visibility"

#Region "Hire - ServiceType - TuitionStatus - Active"

 ''' <summary>
 ''' These options have no value of their own to test, so NonEmpty shows them just as Always does.
 ''' Only Default or an unrecognised setting removes the option from the status drop-down.
 ''' </summary>
 Public ReadOnly Property HireID_TuitionStatus_Active_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus_Active")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - TuitionStatus - Cancelled"

 Public ReadOnly Property HireID_TuitionStatus_Cancelled_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus_Cancelled")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - TuitionStatus - Offer Declined (D)"

 Public ReadOnly Property HireID_TuitionStatus_OfferDeclined_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus_OfferDeclined")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - TuitionStatus - Evaluating"

 Public ReadOnly Property HireID_TuitionStatus_Evaluating_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus_Evaluating")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - TuitionStatus - ModificationRequested"

 Public ReadOnly Property HireID_TuitionStatus_ModificationRequested_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus_ModificationRequested")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - TuitionStatus - Offered"

 Public ReadOnly Property HireID_TuitionStatus_Offered_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus_Offered")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - TuitionStatus - RequestedCancellation"

 Public ReadOnly Property HireID_TuitionStatus_RequestedCancellation_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus_RequestedCancellation")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - TuitionStatus - ValidationRequired"

 Public ReadOnly Property HireID_TuitionStatus_ValidationRequired_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus_ValidationRequired")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "Hire - ServiceType - TuitionStatus - Waiting"

 Public ReadOnly Property HireID_TuitionStatus_Waiting_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("HireID_TuitionStatus_Waiting")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#End Region

#End Region

#End Region

#End Region


#Region "InterestSource"

#Region "InterestSource - InterestSourceDsc"

 Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
   Get
     ' With no InterestSource ID there is nothing to match, so no lookup list is searched and the
     ' cache is not consulted.
     If Me.InterestSource Is Nothing Then Return Nothing
     ' Lookup resolution order: if the owning view model is exactly an InterestSourceViewModel (a
     ' subclass does not match this type test), its own lookup is used. Otherwise the cached
     ' entry is used, then the parent collection's list, then this item's own list.
     If DirectCast(Me.ParentCollection, Object) IsNot Nothing AndAlso DirectCast(Me.ParentCollection.ParentUpdateableViewModel, Object) IsNot Nothing AndAlso DirectCast(Me.ParentCollection.ParentUpdateableViewModel, Object).GetType Is GetType(InterestSourceViewModel) Then
       Return CType(Me.ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
     End If
     ' When the list that would be searched is missing, Nothing is returned here rather than
     ' letting the For Each below run over a null list.
     If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.InterestSourceLK Is Nothing Then Return Nothing
     If Me.ParentCollection Is Nothing AndAlso Me.InterestSourceLK Is Nothing Then Return Nothing
     'Test current iteration of child object
     If m_InterestSource_InterestSourceLK IsNot Nothing Then
       ' The cached entry can go stale when InterestSource is changed directly, so it is only
       ' reused while its ID still matches; otherwise the lists are searched again.
       If m_InterestSource_InterestSourceLK.ID <> Me.InterestSource Then GoTo FindLookup
       Return m_InterestSource_InterestSourceLK
     End If
FindLookup:
     ' An item in a collection searches the collection's shared list, and a standalone item
     ' searches its own list, matching the checks on the two lines above.
     If Me.ParentCollection IsNot Nothing Then
       For Each loopLK In Me.ParentCollection.InterestSourceLK
         If loopLK.ID = Me.InterestSource Then
           m_InterestSource_InterestSourceLK = loopLK
           Exit For
         End If
       Next
     Else
       For Each loopLK In Me.InterestSourceLK
         If loopLK.ID = Me.InterestSource Then
           m_InterestSource_InterestSourceLK = loopLK
           Exit For
         End If
       Next
     End If
     Return m_InterestSource_InterestSourceLK
   End Get
   Set(value As LKInterestSourceViewModel)
     m_InterestSource_InterestSourceLK = value
     ' On its own, the <> comparison yields Nothing when InterestSource is Nothing, and If treats
     ' that as False. The explicit Is Nothing test makes assigning a lookup to an item with no
     ' source still write the ID. Assigning Nothing only clears the cache and leaves
     ' InterestSource as it is.
     If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso (Me.InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse Me.InterestSource Is Nothing) Then
       Me.InterestSource = m_InterestSource_InterestSourceLK.ID
       ' An attached item reports the change through its parent collection, and a detached item
       ' flags itself, so the owner that saves the data sees the edit. The flag is only raised
       ' when the ID actually changes.
       If Me.Attached Then
         Me.ParentCollection.Modified = True
       Else
         Me.Modified = True
       End If
     End If
   End Set
 End Property

 ''' <summary>
 ''' Both this and the description below resolve through the lookup property above, so each read
 ''' may search the lookup lists when the cache is stale.
 ''' </summary>
 Public ReadOnly Property InterestSource_DisplayName As String
   Get
     If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
     ' Nothing when the source is unset or no matching lookup entry is found.
     Return Me.InterestSource_InterestSourceLK?.DisplayName
   End Get
 End Property

 <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
 Public ReadOnly Property InterestSource_InterestSourceDsc As String
   Get
     If Bootstrapper.IsDesignMode Then Return "(InterestSourceDsc Value)"
     Return Me.InterestSource_InterestSourceLK?.InterestSourceDsc
   End Get
 End Property

 Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
   Get
     Dim l_Label As String = ""
     If Not UserGetLabelDsc("InterestSource_InterestSourceDsc", l_Label) Then
       l_Label = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
     End If
     Return l_Label
   End Get
 End Property

 Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
   Get
     Select Case Me.UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
       Case CheckVisibilityEnum.Default
         Return False
       Case CheckVisibilityEnum.Always
         Return True
       Case CheckVisibilityEnum.NonEmpty
         If Me.ViewMode = ViewModeEnum.View Then
           ' A source ID that does not resolve to a lookup entry also reads as empty and hides
           ' the field in View mode.
           If Me.InterestSource_InterestSourceDsc = "" Then Return False
         End If
         Return True
       Case Else
         Return False
     End Select
   End Get
 End Property

#End Region

#Region "InterestSource - Archive"

 <VSEditor("tblInterestSource", "Archive")>
 Public ReadOnly Property InterestSource_Archive As Boolean
   Get
     If Bootstrapper.IsDesignMode Then Return False
     Return Me.InterestSource_InterestSourceLK?.Archive
   End Get
 End Property

#End Region

#End Region


End Class
