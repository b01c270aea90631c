' Presents one signup-request record to data-bound UI by wrapping a SignupRequestModel stored in
' the base's ItemModelBase. Each field getter reads from a fixed design-time value, then the
' model, then, when no model is attached, the lookup view model. Each setter writes through to the
' model, raises notifications for the field and the properties that depend on it, flags the model,
' the item and (when attached) the parent collection as modified, and reports the old value
' through PropertyModified. Every field has Label, Visible and ToolTip companions that ask
' user-code hooks first and fall back to language strings or the view mode. Interest-source and
' signup-option choice lists are shared from the parent collection, and contact details are read
' through a contact lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SignupRequestViewModel
    Inherits ListModifyItemBaseViewModel

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Typed view of the base ParentListCollection. DirectCast passes Nothing through, so this is
    ''' Nothing for an item built without a collection, and it throws InvalidCastException if the
    ''' base holds a different collection type.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As SignupRequestViewModelCollection
        Get
            Return DirectCast(ParentListCollection, SignupRequestViewModelCollection)
        End Get
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Typed view over ItemModelBase. Both names refer to one stored reference, so setting either
    ''' one changes what every field getter below reads. A model of any other type makes the getter
    ''' throw on DirectCast.
    ''' </summary>
    Public Property ItemModel() As SignupRequestModel
        Get
            Return DirectCast(ItemModelBase, SignupRequestModel)
        End Get
        Set(value As SignupRequestModel)
            ItemModelBase = value
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
    ''' <summary>
    ''' VSEditor ties the property to the tblSignupRequest.BusinessName column with a 128-character
    ''' editor limit. The getter tries its sources in a fixed order: design mode, then the attached
    ''' model, then the lookup view model read by column name. It returns Nothing when none of these
    ''' is present.
    ''' </summary>
    <VSEditor("tblSignupRequest", "BusinessName", MaxLength:=128)>
    Public Property BusinessName() As String
#Enable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BusinessName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.BusinessName
            ElseIf LKSignupRequestViewModel IsNot Nothing Then
                Return LKSignupRequestViewModel.GetValue(Of String)("BusinessName")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is dropped, and so is any write while no model is attached. An empty
            ' string still goes through, so this setter can blank the field but never set it to
            ' Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue so that PropertyModified receives the value held
                ' before this assignment.
                Dim OldValue = ItemModel.BusinessName
                ' Notifications fire only when ChangePropertyValue reports a change. The steps
                ' after this block run on every accepted write, so assigning the same text again
                ' still marks the model and item modified and still calls PropertyModified.
                If ChangePropertyValue(Of String)(ItemModel.BusinessName, value, "BusinessName") Then
                    RaisePropertyChanged("BusinessName")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item was added to the collection's VmList by the constructor,
                ' so only then is the collection flagged. A detached item keeps its modified state
                ' to itself.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("BusinessName", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label by filling ReturnValue and returning True. Otherwise the
    ''' language table is asked for the key BusinessName, with "Business Name" as the fallback text.
    ''' </summary>
    Public ReadOnly Property BusinessName_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("BusinessName", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' User code decides first, and Hide or Show is final. With Notspecified, a listing hides the
    ''' column when the value is empty, and every other view mode shows it. Any other enum value
    ''' falls through to the closing Return False.
    ''' </summary>
    Public ReadOnly Property BusinessName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' VB string equality treats Nothing as equal to "". Both a missing model
                        ' and an empty name therefore hide the field in listings.
                        Case DataViewModeEnumeration.Listing : If BusinessName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip wins. An empty or Nothing result, which VB's = treats alike, falls
    ''' back to the language key BusinessName_ToolTip.
    ''' </summary>
    Public ReadOnly Property BusinessName_ToolTip() As String
        Get
            Dim Return_Value As String
            Return_Value = UserDefinedToolTip("BusinessName")
            If Return_Value = "" Then Return_Value = XperiosLanguage.GetLanguageString("BusinessName_ToolTip", "Enter Business Name")
            Return Return_Value
        End Get
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Non-nullable Guid column. When design mode is off and neither a model nor a lookup view
    ''' model is present, the getter ends without a Return and yields the Guid type's default, which
    ''' is why warning BC42105 is silenced around it.
    ''' </summary>
    <VSEditor("tblSignupRequest", "ContactID")>
    Public Property ContactID() As Guid
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            ElseIf LKSignupRequestViewModel IsNot Nothing Then
                Return LKSignupRequestViewModel.GetValue(Of Guid)("ContactID")
            End If
        End Get
        Set(value As Guid)
            ' Without a model the write is discarded. Unlike BusinessName, every incoming value is
            ' accepted here, because a Guid cannot be Nothing.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ContactID
                ' ContactID_ContactIDLK is notified as well, so bindings on the related contact
                ' lookup refresh whenever the key changes.
                If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                    RaisePropertyChanged("ContactID_ContactIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ContactID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ContactID", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True. Under Notspecified this column therefore shows in every
    ''' mode, and only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModeEnumeration.Listing : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim Return_Value As String
            Return_Value = UserDefinedToolTip("ContactID")
            If Return_Value = "" Then Return_Value = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            Return Return_Value
        End Get
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Nullable key. A value is returned from the model only when it has one. A model holding
    ''' Nothing lets the getter fall off the end, which returns Nothing for Guid?. The lookup branch
    ''' is reached only when no model is attached at all.
    ''' </summary>
    <VSEditor("tblSignupRequest", "CustomerID")>
    Public Property CustomerID() As Guid?
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.CustomerID IsNot Nothing Then Return ItemModel.CustomerID
            ElseIf LKSignupRequestViewModel IsNot Nothing Then
                Return LKSignupRequestViewModel.GetValue(Of Guid?)("CustomerID")
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.CustomerID
                ' CustomerID_Visible is notified because in listings it depends on whether a value
                ' is present. CustomerID_CustomerIDLK is notified for the related lookup.
                If ChangePropertyValue(Of Guid?)(ItemModel.CustomerID, value, "CustomerID") Then
                    RaisePropertyChanged("CustomerID")
                    RaisePropertyChanged("CustomerID_Visible")
                    RaisePropertyChanged("CustomerID_CustomerIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("CustomerID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("CustomerID", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Checkbox-style view of whether CustomerID has a value. Setting False assigns Nothing through
    ''' the CustomerID setter. Setting True assigns no Guid, so the getter keeps reporting whatever
    ''' CustomerID holds. Either way, both notifications and a PropertyModified carrying the prior
    ''' Boolean are raised.
    ''' </summary>
    Public Property CustomerID_IsChecked() As Boolean
        Get
            Dim Temp As Guid?
            Temp = CustomerID
            Return Temp.HasValue
        End Get
        Set(value As Boolean)
            Dim Old_Value As Boolean
            Dim Temp As Guid?
            Temp = CustomerID
            Old_Value = Temp.HasValue
            If value = False Then
                Temp = Nothing
                ' Goes through the CustomerID setter rather than the model so that change tracking
                ' and notifications happen. With no model attached, the clear is ignored.
                CustomerID = Temp
            End If
            RaisePropertyChanged("CustomerID_IsChecked")
            RaisePropertyChanged("CustomerID_Visible")
            PropertyModified("CustomerID_IsChecked", Old_Value, True)
        End Set
    End Property
    Public ReadOnly Property CustomerID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Nothing key hides the column in listings. For example, a request with
                        ' no customer yet hides it, while one with a key shows it.
                        Case DataViewModeEnumeration.Listing : If CustomerID Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property CustomerID_ToolTip() As String
        Get
            Dim Return_Value As String
            Return_Value = UserDefinedToolTip("CustomerID")
            If Return_Value = "" Then Return_Value = XperiosLanguage.GetLanguageString("CustomerID_ToolTip", "Enter Customer ID")
            Return Return_Value
        End Get
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Same source order and write path as ContactID. A change also notifies
    ''' InterestSource_InterestSourceLK. The choices for this key come from InterestSourceLK and
    ''' AvailableInterestSourceLK below.
    ''' </summary>
    <VSEditor("tblSignupRequest", "InterestSource")>
    Public Property InterestSource() As Guid

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InterestSource
            ElseIf LKSignupRequestViewModel IsNot Nothing Then
                Return LKSignupRequestViewModel.GetValue(Of Guid)("InterestSource")
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.InterestSource
                If ChangePropertyValue(Of Guid)(ItemModel.InterestSource, value, "InterestSource") Then
                    RaisePropertyChanged("InterestSource")
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("InterestSource", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InterestSource_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("InterestSource", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property InterestSource_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModeEnumeration.Listing : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property InterestSource_ToolTip() As String
        Get
            Dim Return_Value As String
            Return_Value = UserDefinedToolTip("InterestSource")
            If Return_Value = "" Then Return_Value = XperiosLanguage.GetLanguageString("InterestSource_ToolTip", "Enter Interest Source")
            Return Return_Value
        End Get
    End Property
    ''' <summary>
    ''' User code may supply the display text through UserGetFormattedValue. Otherwise the date is
    ''' formatted with the pattern dd-MMM-yy in the current UI culture: a two-digit day, that
    ''' culture's abbreviated month name and a two-digit year, joined by hyphens. The RequestDate
    ''' setter notifies this property so the text follows edits.
    ''' </summary>
    Public ReadOnly Property RequestDate_Formatted() As String
        Get
            Dim ReturnString As String = ""
            If UserGetFormattedValue("RequestDate", ReturnString) Then Return ReturnString
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDate)
        End Get
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Date is a value type, so when no source is present the getter returns Date's default value.
    ''' That is the same value Nothing converts to, and RequestDate_Visible treats it as empty.
    ''' </summary>
    <VSEditor("tblSignupRequest", "RequestDate")>
    Public Property RequestDate() As Date
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RequestDate
            ElseIf LKSignupRequestViewModel IsNot Nothing Then
                Return LKSignupRequestViewModel.GetValue(Of Date)("RequestDate")
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.RequestDate
                If ChangePropertyValue(Of Date)(ItemModel.RequestDate, value, "RequestDate") Then
                    RaisePropertyChanged("RequestDate")
                    RaisePropertyChanged("RequestDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("RequestDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestDate_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("RequestDate", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property RequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Comparing a Date with Nothing compares it with the type's default value,
                        ' so only an unset date hides the field in listings.
                        Case DataViewModeEnumeration.Listing : If RequestDate = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RequestDate_ToolTip() As String
        Get
            Dim Return_Value As String
            Return_Value = UserDefinedToolTip("RequestDate")
            If Return_Value = "" Then Return_Value = XperiosLanguage.GetLanguageString("RequestDate_ToolTip", "Enter Request Date")
            Return Return_Value
        End Get
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Same read and write pattern as InterestSource. A change also notifies
    ''' SignupOption_SignupOptionLK, and the SignupOptionLK lists below supply the choices.
    ''' </summary>
    <VSEditor("tblSignupRequest", "SignupOption")>
    Public Property SignupOption() As Guid

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SignupOption
            ElseIf LKSignupRequestViewModel IsNot Nothing Then
                Return LKSignupRequestViewModel.GetValue(Of Guid)("SignupOption")
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.SignupOption
                If ChangePropertyValue(Of Guid)(ItemModel.SignupOption, value, "SignupOption") Then
                    RaisePropertyChanged("SignupOption")
                    RaisePropertyChanged("SignupOption_SignupOptionLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SignupOption", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SignupOption_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("SignupOption", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("SignupOption", "Signup Option")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property SignupOption_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignupOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModeEnumeration.Listing : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SignupOption_ToolTip() As String
        Get
            Dim Return_Value As String
            Return_Value = UserDefinedToolTip("SignupOption")
            If Return_Value = "" Then Return_Value = XperiosLanguage.GetLanguageString("SignupOption_ToolTip", "Enter Signup Option")
            Return Return_Value
        End Get
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' The record's own key. The model exposes it as SignupRequest, but the lookup view model is
    ''' read through the field named "ID".
    ''' </summary>
    <VSEditor("tblSignupRequest", "SignupRequest")>
    Public Property SignupRequest() As Guid
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SignupRequest
            ElseIf LKSignupRequestViewModel IsNot Nothing Then
                Return LKSignupRequestViewModel.GetValue(Of Guid)("ID")
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.SignupRequest
                ' Only SignupRequest itself is notified, because no dependent lookup property is
                ' raised for this key.
                If ChangePropertyValue(Of Guid)(ItemModel.SignupRequest, value, "SignupRequest") Then
                    RaisePropertyChanged("SignupRequest")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SignupRequest", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SignupRequest_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("SignupRequest", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("SignupRequest", "Signup Request")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property SignupRequest_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignupRequest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModeEnumeration.Listing : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SignupRequest_ToolTip() As String
        Get
            Dim Return_Value As String
            Return_Value = UserDefinedToolTip("SignupRequest")
            If Return_Value = "" Then Return_Value = XperiosLanguage.GetLanguageString("SignupRequest_ToolTip", "Enter Signup Request")
            Return Return_Value
        End Get
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Typed view of the base LKViewModel, used as the fallback source by every field getter.
    ''' DirectCast yields Nothing when no lookup is set and throws if a different lookup type was
    ''' assigned.
    ''' </summary>
    Public ReadOnly Property LKSignupRequestViewModel() As LKSignupRequestViewModel
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            Return DirectCast(LKViewModel, LKSignupRequestViewModel)
        End Get
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Found by going up through the parent collection. An item with no collection has no root and
    ''' returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property
    ''' <summary>
    ''' All references are assigned before the item is attached and before InitialiseViewModel runs.
    ''' Passing Attach as True requires a non-Nothing collection, because the item is then added to
    ''' that collection's VmList.
    ''' </summary>
    Public Sub New(ParentCollection As SignupRequestViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The parent view model is taken from the collection, so an item and its collection share
        ' the same parent. An item with no collection gets Nothing.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "SignupRequests"
        ' Runs last so that it works on an item whose collection, model, lookup, attachment flag
        ' and item description are already set.
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Replaces LKViewModel with a new lookup that wraps an empty LKSignupRequestModel. Any lookup
    ''' held before this runs is replaced.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim newLKViewModel As New LKSignupRequestViewModel With {.LKSignupRequestModel = New LKSignupRequestModel}
        LKViewModel = newLKViewModel
    End Sub

    ''' <summary>
    ''' Local list, returned by the getter only when the item has no parent collection.
    ''' </summary>
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' The getter prefers the parent collection's list, so every item in a collection sees one
    ''' shared list. The setter writes only the local field, so a value set here is returned only by
    ''' an item without a collection. A change notifies InterestSource so bound selectors
    ''' re-evaluate against the new list.
    ''' </summary>
    Public Property InterestSourceLK() As List(Of LKInterestSourceViewModel)
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.InterestSourceLK
            Return m_InterestSourceLK
        End Get
        Set(ByVal value As List(Of LKInterestSourceViewModel))
            If ChangePropertyValue(Of List(Of LKInterestSourceViewModel))(m_InterestSourceLK, value, "") Then
                RaisePropertyChanged("InterestSource")
            End If
        End Set
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Resolution order: first a user override from GetAvailableLK, copied into a new list by
    ''' ToList. Next, InterestSourceLK passed through FilterLookup for the InterestSource field.
    ''' Finally, Nothing when no list is loaded.
    ''' </summary>
    Public ReadOnly Property AvailableInterestSourceLK() As List(Of LKInterestSourceViewModel)
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            Dim OverrideAvailableLK = GetAvailableLK(Of LKInterestSourceViewModel)()
            If OverrideAvailableLK IsNot Nothing Then Return OverrideAvailableLK.ToList
            If InterestSourceLK IsNot Nothing Then
                Return FilterLookup(Of LKInterestSourceViewModel)("InterestSource", InterestSourceLK)
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Local list, returned only when the item has no parent collection.
    ''' </summary>
    Private m_SignupOptionLK As List(Of LKSignupOptionViewModel)
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Same sharing rule as InterestSourceLK: the collection's list wins whenever there is a
    ''' collection. A change notifies SignupOption.
    ''' </summary>
    Public Property SignupOptionLK() As List(Of LKSignupOptionViewModel)
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.SignupOptionLK
            Return m_SignupOptionLK
        End Get
        Set(ByVal value As List(Of LKSignupOptionViewModel))
            If ChangePropertyValue(Of List(Of LKSignupOptionViewModel))(m_SignupOptionLK, value, "") Then
                RaisePropertyChanged("SignupOption")
            End If
        End Set
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Same resolution order as AvailableInterestSourceLK: user override copied by ToList, then the
    ''' filtered SignupOptionLK, then Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableSignupOptionLK() As List(Of LKSignupOptionViewModel)
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            Dim OverrideAvailableLK = GetAvailableLK(Of LKSignupOptionViewModel)()
            If OverrideAvailableLK IsNot Nothing Then Return OverrideAvailableLK.ToList
            If SignupOptionLK IsNot Nothing Then
                Return FilterLookup(Of LKSignupOptionViewModel)("SignupOption", SignupOptionLK)
            End If
            Return Nothing
        End Get
    End Property
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_CustomerID_CustomerLK As LKCustomerViewModel
    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel
    Private m_SignupOption_SignupOptionLK As LKSignupOptionViewModel
#Disable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Read-only detail of the linked contact, taken from ContactID_ContactLK with a 100-character
    ''' editor limit. The null-conditional returns Nothing when no contact lookup is loaded, and the
    ''' matching Visible property treats that as empty.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                Return ContactID_ContactLK?.ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' User code is asked with the prefixed name ContactID_ContactName, but the language fallback
    ''' uses the bare key ContactName.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ContactID_ContactName", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Nothing and "" compare equal here, so a contact with no name, or no
                        ' contact lookup at all, hides the column in listings.
                        Case DataViewModeEnumeration.Listing : If ContactID_ContactName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Boolean flag of the linked contact. If(..., False) turns a missing lookup into False. Design
    ''' mode returns Nothing, which VB converts to False for a Boolean.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual() As Boolean
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Return If(ContactID_ContactLK?.Individual, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Individual_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ContactID_Individual", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' A Boolean always has a value, so there is no empty check. Under Notspecified the field shows
    ''' in every mode.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModeEnumeration.Listing : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#Disable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Same pattern as ContactName, with a 10-character editor limit. It returns Nothing when no
    ''' contact lookup is loaded.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Return ContactID_ContactLK?.Title
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Title_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ContactID_Title", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ContactID_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An empty or missing title hides the column in listings only. Other view
                        ' modes show it.
                        Case DataViewModeEnumeration.Listing : If ContactID_Title = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#Disable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Same pattern as ContactName, with a 30-character editor limit.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return ContactID_ContactLK?.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_FirstName_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ContactID_FirstName", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ContactID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModeEnumeration.Listing : If ContactID_FirstName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#Disable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Same pattern as ContactName, with a 30-character editor limit. Its Visible property hides it
    ''' in listings when it is empty.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                Return ContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_MiddleName_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ContactID_MiddleName", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property ContactID_MiddleName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case DataViewModeEnumeration.Listing : If ContactID_MiddleName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#Disable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Same pattern as ContactName, with a 30-character editor limit.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42356 ' This function has a return type that is not supported in Xaml, therefore it cannot be used as a Data Object property
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return ContactID_ContactLK?.LastName
            End If
        End Get
    End Property
    ''' <summary>
    ''' User code is asked with ContactID_LastName, and the language fallback uses the bare key
    ''' LastName with "Last Name" as its default text.
    ''' </summary>
    Public ReadOnly Property ContactID_LastName_Label() As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("ContactID_LastName", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return ReturnValue
        End Get
    End Property

End Class
