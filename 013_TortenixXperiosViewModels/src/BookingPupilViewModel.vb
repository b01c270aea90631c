' Exposes one tblBookingPupil row to a UI as bindable properties, wrapping the BookingPupilModel
' held in the base class's ItemModelBase. Each field has a value property plus _Label, _Visible
' and _ToolTip companions. The value getter reads the model, or a placeholder in design mode. The
' value setter writes through ChangePropertyValue, raises change notifications, and marks the
' model, this item and, when attached, the parent BookingPupilViewModelCollection as modified,
' then reports the old value through PropertyModified. Labels and tooltips prefer user-defined
' text before falling back to XperiosLanguage strings, and visibility defers first to
' UserCodeCheckVisibility, while nullable Guid fields add an _IsChecked flag that can clear the
' value.
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Microsoft.VisualBasic.CompilerServices
Partial Public Class BookingPupilViewModel
   Inherits ListModifyItemBaseViewModel

#Region "Lookup lists"

   'ALL Lookup Lists defined here
   Private m_GenderLK As List(Of LKGenderViewModel)
   Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
   Private m_Contact1ID_ContactLK As LKContactViewModel
   Private m_Contact2ID_ContactLK As LKContactViewModel
   Private m_Gender_GenderLK As LKGenderViewModel
   Private m_MedicalInformationForm_TortenixFormLK As LKTortenixFormViewModel

#End Region

#Region "Parent Class Instance"

   ''' <summary>
   ''' Typed view of the base class's ParentListCollection. DirectCast throws InvalidCastException
   ''' if the parent is some other collection type, and passes Nothing through as Nothing; the
   ''' setters below read it only after checking Attached.
   ''' </summary>
   Public ReadOnly Property ParentCollection As BookingPupilViewModelCollection
      Get
         Return DirectCast(ParentListCollection, BookingPupilViewModelCollection)
      End Get
   End Property

#End Region

#Region "Model definition"

   ''' <summary>
   ''' Instance of Model BookingPupilModel
   ''' </summary>
   Overloads Property ItemModel As Models.BookingPupilModel
      Get
         ' Overloads hides the base member by name while storage stays in ItemModelBase, so this
         ' getter throws if the base holds a different model type. It returns Nothing when no
         ' model is set, a case every getter and setter in this class checks before touching
         ' fields.
         Return DirectCast(ItemModelBase, Models.BookingPupilModel)
      End Get
      Set(value As Models.BookingPupilModel)
         ItemModelBase = value
      End Set
   End Property

#End Region


#Region "ClassViewMembers"

#Region "Adult"

   ''' <summary>
   ''' VSEditor ties the property to the tblBookingPupil column of the same name; each value
   ''' property below carries the same attribute for its own column.
   ''' </summary>
   <VSEditor("tblBookingPupil", "Adult")>
   Public Property Adult As Boolean
      Get
         ' Design mode is tested before the model, so a designer sees a fixed value even when no
         ' model has been loaded.
         If IsDesignMode Then
            Return False
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.Adult
         Else
            ' For a Boolean, Nothing converts to False, so a missing model reads back the same as
            ' an unset flag.
            Return Nothing
         End If
      End Get
      Set(value As Boolean)
         If ItemModel IsNot Nothing Then
            ' The old value is captured before ChangePropertyValue writes, because
            ' PropertyModified at the end of the setter needs the pre-change value.
            Dim savedValue = ItemModel.Adult
            ' ChangePropertyValue reports whether the stored value actually changed;
            ' PropertyChanged is raised only in that case, so reassigning the same value sends no
            ' notification.
            If ChangePropertyValue(Of Boolean)(ItemModel.Adult, value, "Adult") Then RaisePropertyChanged("Adult")
            ' These bookkeeping steps run whether or not the value changed, so assigning the
            ' current value again still flags the model, this item and an attached parent as
            ' modified.
            ItemModel.MarkAsModified()
            ' Only items Attached to a collection push the Modified flag up to it; a detached item
            ' marks just itself and its model.
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            ' Reports the property name, the value before the write and True to the base class's
            ' change tracking; this runs last, after all modified flags are set.
            PropertyModified("Adult", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property Adult_Label As String
      Get
         Dim dscLabel As String = ""
         ' UserGetLabelDsc fills dscLabel and returns True when user configuration supplies a
         ' label for this property; otherwise the localized string keyed "Adult" is used, with
         ' "Adult" as the fallback text.
         If UserGetLabelDsc(NameOf(Adult), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("Adult", "Adult")
         End If
      End Get
   End Property

   Public ReadOnly Property Adult_Visible As Boolean
      Get
         ' Visibility is decided in order: an explicit Hide or Show from UserCodeCheckVisibility
         ' wins, Notspecified falls through to the default rule, and any other enum value hides
         ' the field.
         Select Case UserCodeCheckVisibility(NameOf(Adult))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Dim varMode As viewMode = Me.ViewMode
               ' This field has no mode-dependent default, so with no user rule it shows in every
               ' view mode.
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property Adult_ToolTip As String
      Get
         ' An empty user tooltip triggers the localized fallback; since VB string equality treats
         ' Nothing as equal to "", a Nothing result falls back as well.
         Dim tooltip As String = UserDefinedToolTip(NameOf(Adult))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("Adult_ToolTip", "Enter Adult")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "BeenInCare"

   ''' <summary>
   ''' MaxLength:=1 is carried as attribute metadata for whatever reads VSEditor; the setter below
   ''' applies no length check of its own.
   ''' </summary>
   <VSEditor("tblBookingPupil", "BeenInCare", MaxLength:=1)>
   Public Property BeenInCare As String
      Get
         If IsDesignMode Then
            ' Design mode returns readable placeholder text so bound controls show which field
            ' they are bound to.
            Return "(BeenInCare Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.BeenInCare
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' A Nothing value is ignored without touching the model or any modified flag, so this
         ' string can be set to "" but cannot be cleared to Nothing through the property.
         If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.BeenInCare
            If ChangePropertyValue(Of String)(ItemModel.BeenInCare, value, "BeenInCare") Then RaisePropertyChanged("BeenInCare")
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("BeenInCare", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property BeenInCare_Label As String
      Get
         Dim dscLabel As String = ""
         ' Same label lookup as the other fields, keyed by this property's name, with "Been In
         ' Care" as the default text.
         If UserGetLabelDsc(NameOf(BeenInCare), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
         End If
      End Get
   End Property

   Public ReadOnly Property BeenInCare_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(BeenInCare))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ' In EditMode with no user rule, an empty value hides the field. For example,
               ' BeenInCare = "" in EditMode gives False, while the same empty value in any other
               ' mode gives True. Because VB compares Nothing equal to "", a Nothing value from
               ' the model is also hidden in EditMode.
               Dim varMode As viewMode = Me.ViewMode
               Select Case varMode
                  Case viewMode.EditMode
                     If BeenInCare = "" Then
                        Return False
                     End If
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property BeenInCare_ToolTip As String
      Get
         Dim tooltip As String = UserDefinedToolTip(NameOf(BeenInCare))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("BeenInCare_ToolTip", "Enter Been In Care")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "BookerIsJnrPupil"

   ''' <summary>
   ''' A Boolean flag handled exactly like Adult: setting it always reaches the model, since a
   ''' Boolean value can never be Nothing.
   ''' </summary>
   <VSEditor("tblBookingPupil", "BookerIsJnrPupil")>
   Public Property BookerIsJnrPupil As Boolean
      Get
         If IsDesignMode Then
            Return False
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.BookerIsJnrPupil
         Else
            Return Nothing
         End If
      End Get
      Set(value As Boolean)
         If ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.BookerIsJnrPupil
            ' Only a real change raises PropertyChanged for this flag, but the modified marking
            ' below still runs on every assignment.
            If ChangePropertyValue(Of Boolean)(ItemModel.BookerIsJnrPupil, value, "BookerIsJnrPupil") Then RaisePropertyChanged("BookerIsJnrPupil")
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("BookerIsJnrPupil", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property BookerIsJnrPupil_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(BookerIsJnrPupil), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("BookerIsJnrPupil", "Booker Is Jnr Pupil")
         End If
      End Get
   End Property

   ''' <summary>
   ''' Like Adult, this flag has no EditMode rule, so Notspecified always shows it.
   ''' </summary>
   Public ReadOnly Property BookerIsJnrPupil_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(BookerIsJnrPupil))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Dim varMode As viewMode = Me.ViewMode
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property BookerIsJnrPupil_ToolTip As String
      Get
         Dim tooltip As String = UserDefinedToolTip(NameOf(BookerIsJnrPupil))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("BookerIsJnrPupil_ToolTip", "Enter Booker Is Jnr Pupil")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "BookingID"

   <VSEditor("tblBookingPupil", "BookingID")>
   Public Property BookingID As Guid
      Get
         If IsDesignMode Then
            ' Design mode returns a fixed parsed Guid rather than reading the model, so no model
            ' is needed at design time.
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.BookingID
         Else
            ' For a non-nullable Guid, Nothing yields the type's default value, so callers cannot
            ' tell a missing model from an unset key by value alone.
            Return Nothing
         End If
      End Get
      Set(value As Guid)
         If ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.BookingID
            ' A changed BookingID also notifies BookingID_BookingIDLK, so anything bound under
            ' that name re-reads after the key changes; neither notification is raised when the
            ' value is unchanged.
            If ChangePropertyValue(Of Guid)(ItemModel.BookingID, value, "BookingID") Then
               RaisePropertyChanged("BookingID")
               RaisePropertyChanged("BookingID_BookingIDLK")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("BookingID", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property BookingID_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(BookingID), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("BookingID", "Booking ID")
         End If
      End Get
   End Property

   Public ReadOnly Property BookingID_Visible As Boolean
      Get
         ' BookingID has no EditMode rule, so without a user rule it stays visible even when the
         ' key is unset.
         Select Case UserCodeCheckVisibility(NameOf(BookingID))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Dim varMode As viewMode = Me.ViewMode
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property BookingID_ToolTip As String
      Get
         Dim tooltip As String = UserDefinedToolTip(NameOf(BookingID))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("BookingID_ToolTip", "Enter Booking ID")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "BookingPupil"

   <VSEditor("tblBookingPupil", "BookingPupil")>
   Public Property BookingPupil As Guid
      Get
         If IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.BookingPupil
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid)
         If ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.BookingPupil
            ' Unlike BookingID, a change here notifies only this property's own name.
            If ChangePropertyValue(Of Guid)(ItemModel.BookingPupil, value, "BookingPupil") Then RaisePropertyChanged("BookingPupil")
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("BookingPupil", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property BookingPupil_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(BookingPupil), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("BookingPupil", "Booking Pupil")
         End If
      End Get
   End Property

   Public ReadOnly Property BookingPupil_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(BookingPupil))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Dim varMode As viewMode = Me.ViewMode
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property BookingPupil_ToolTip As String
      Get
         Dim tooltip As String = UserDefinedToolTip(NameOf(BookingPupil))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("BookingPupil_ToolTip", "Enter Booking Pupil")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "Contact1Email"

   ''' <summary>
   ''' MaxLength:=100 is metadata only; the setter stores longer strings as given.
   ''' </summary>
   <VSEditor("tblBookingPupil", "Contact1Email", MaxLength:=100)>
   Public Property Contact1Email As String
      Get
         If IsDesignMode Then
            Return "(Contact1Email Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.Contact1Email
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' As with the other strings, a Nothing assignment is dropped entirely, so no notification
         ' or modified flag results from it.
         If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.Contact1Email
            If ChangePropertyValue(Of String)(ItemModel.Contact1Email, value, "Contact1Email") Then RaisePropertyChanged("Contact1Email")
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Contact1Email", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property Contact1Email_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(Contact1Email), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("Contact1Email", "Contact 1 Email")
         End If
      End Get
   End Property

   Public ReadOnly Property Contact1Email_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(Contact1Email))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ' In EditMode with no user rule, an empty Contact1Email hides the field. For
               ' example, "" or Nothing in EditMode returns False, "a@b" returns True, and any
               ' value in other modes returns True.
               Dim varMode As viewMode = Me.ViewMode
               Select Case varMode
                  Case viewMode.EditMode
                     If Contact1Email = "" Then
                        Return False
                     End If
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property Contact1Email_ToolTip As String
      Get
         Dim tooltip As String = UserDefinedToolTip(NameOf(Contact1Email))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("Contact1Email_ToolTip", "Enter Contact 1 Email")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "Contact1FirstName"

   ''' <summary>
   ''' MaxLength:=30 is attribute metadata; the setter stores whatever non-Nothing string it
   ''' receives.
   ''' </summary>
   <VSEditor("tblBookingPupil", "Contact1FirstName", MaxLength:=30)>
   Public Property Contact1FirstName As String
      Get
         If IsDesignMode Then
            Return "(Contact1FirstName Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.Contact1FirstName
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.Contact1FirstName
            If ChangePropertyValue(Of String)(ItemModel.Contact1FirstName, value, "Contact1FirstName") Then RaisePropertyChanged("Contact1FirstName")
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Contact1FirstName", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property Contact1FirstName_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(Contact1FirstName), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("Contact1FirstName", "Contact 1 First Name")
         End If
      End Get
   End Property

   Public ReadOnly Property Contact1FirstName_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(Contact1FirstName))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Dim varMode As viewMode = Me.ViewMode
               Select Case varMode
                  Case viewMode.EditMode
                     ' Same EditMode rule as the other contact text fields: empty or Nothing
                     ' hides, any text shows.
                     If Contact1FirstName = "" Then
                        Return False
                     End If
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property Contact1FirstName_ToolTip As String
      Get
         Dim tooltip As String = UserDefinedToolTip(NameOf(Contact1FirstName))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("Contact1FirstName_ToolTip", "Enter Contact 1 First Name")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "Contact1ID"

   <VSEditor("tblBookingPupil", "Contact1ID")>
   Public Property Contact1ID As Guid?
      Get
         ' Design mode returns a fixed Guid, so the _IsChecked and _Visible companions see
         ' HasValue True at design time.
         If IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            ' The model's nullable value is returned as is when present; otherwise the property
            ' returns a Guid? with no value.
            If ItemModel.Contact1ID.HasValue Then
               Return ItemModel.Contact1ID
            Else
               Return Nothing
            End If
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid?)
         ' Unlike the string setters, Nothing is accepted here and clears the key, which is how
         ' Contact1ID_IsChecked removes it.
         If ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.Contact1ID
            ' On a real change, Contact1ID_Visible and Contact1ID_ContactLK are notified too,
            ' because the EditMode visibility rule depends on whether this key is set, and the
            ' lookup is named after it.
            If ChangePropertyValue(Of Guid?)(ItemModel.Contact1ID, value, "Contact1ID") Then
               RaisePropertyChanged("Contact1ID")
               RaisePropertyChanged("Contact1ID_Visible")
               RaisePropertyChanged("Contact1ID_ContactLK")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Contact1ID", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property Contact1ID_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(Contact1ID), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
         End If
      End Get
   End Property

   ''' <summary>
   ''' A checkbox-style view of Contact1ID: it reads True exactly when Contact1ID has a value.
   ''' </summary>
   Public Property Contact1ID_IsChecked As Boolean
      Get
         Return Contact1ID.HasValue
      End Get
      Set(value As Boolean)
         Dim savedValue As Boolean = Contact1ID.HasValue
         ' Unchecking clears Contact1ID through its own setter, so the full modify path runs:
         ' model marked, notifications raised, and PropertyModified recorded for Contact1ID.
         ' Checking leaves the value untouched, so with Contact1ID unset, assigning True still
         ' reads back False until a Guid is assigned.
         If Not value Then Contact1ID = Nothing
         RaisePropertyChanged("Contact1ID_IsChecked")
         RaisePropertyChanged("Contact1ID_Visible")
         ' Records the previous HasValue under this flag's own name; when unchecking, this comes
         ' after the PropertyModified call made inside the Contact1ID setter.
         PropertyModified("Contact1ID_IsChecked", savedValue, True)
      End Set
   End Property


   Public ReadOnly Property Contact1ID_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(Contact1ID))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Dim varMode As viewMode = Me.ViewMode
               Select Case varMode
                  Case viewMode.EditMode
                     ' In EditMode with no user rule, an unset Contact1ID hides the field. For
                     ' example, Nothing in EditMode returns False, any Guid returns True, and
                     ' either returns True in other modes.
                     If Contact1ID.HasValue = False Then
                        Return False
                     End If
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property Contact1ID_ToolTip As String
      Get
         ' Tooltip resolution mirrors the other fields: user text first, then the localized key
         ' "Contact1ID_ToolTip".
         Dim tooltip As String = UserDefinedToolTip(NameOf(Contact1ID))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("Contact1ID_ToolTip", "Enter Contact 1 ID")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "Contact1LandLine"

   ''' <summary>
   ''' MaxLength:=20 is carried as attribute metadata only.
   ''' </summary>
   <VSEditor("tblBookingPupil", "Contact1LandLine", MaxLength:=20)>
   Public Property Contact1LandLine As String
      Get
         If IsDesignMode Then
            Return "(Contact1LandLine Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.Contact1LandLine
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' A Nothing assignment is ignored, so the land line can be emptied with "" but never set
         ' back to Nothing here.
         If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.Contact1LandLine
            If ChangePropertyValue(Of String)(ItemModel.Contact1LandLine, value, "Contact1LandLine") Then RaisePropertyChanged("Contact1LandLine")
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Contact1LandLine", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property Contact1LandLine_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(Contact1LandLine), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("Contact1LandLine", "Contact 1 Land Line")
         End If
      End Get
   End Property

   Public ReadOnly Property Contact1LandLine_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(Contact1LandLine))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Dim varMode As viewMode = Me.ViewMode
               Select Case varMode
                  Case viewMode.EditMode
                     ' Empty or Nothing hides this field in EditMode when no user rule applies;
                     ' any other mode shows it.
                     If Contact1LandLine = "" Then
                        Return False
                     End If
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property Contact1LandLine_ToolTip As String
      Get
         Dim tooltip As String = UserDefinedToolTip(NameOf(Contact1LandLine))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("Contact1LandLine_ToolTip", "Enter Contact 1 Land Line")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "Contact1LastName"

   <VSEditor("tblBookingPupil", "Contact1LastName", MaxLength:=30)>
   Public Property Contact1LastName As String
      Get
         If IsDesignMode Then
            Return "(Contact1LastName Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.Contact1LastName
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' Same guard as the other strings: both a non-Nothing value and a loaded model are
         ' required before anything is written or flagged.
         If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.Contact1LastName
            If ChangePropertyValue(Of String)(ItemModel.Contact1LastName, value, "Contact1LastName") Then RaisePropertyChanged("Contact1LastName")
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Contact1LastName", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property Contact1LastName_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(Contact1LastName), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("Contact1LastName", "Contact 1 Last Name")
         End If
      End Get
   End Property

   Public ReadOnly Property Contact1LastName_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(Contact1LastName))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Dim varMode As viewMode = Me.ViewMode
               Select Case varMode
                  Case viewMode.EditMode
                     ' The EditMode empty-value rule applies here too, so a blank last name is
                     ' hidden while editing.
                     If Contact1LastName = "" Then
                        Return False
                     End If
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property Contact1LastName_ToolTip As String
      Get
         Dim tooltip As String = UserDefinedToolTip(NameOf(Contact1LastName))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("Contact1LastName_ToolTip", "Enter Contact 1 Last Name")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "Contact1Mobile"

   <VSEditor("tblBookingPupil", "Contact1Mobile", MaxLength:=20)>
   Public Property Contact1Mobile As String
      Get
         If IsDesignMode Then
            Return "(Contact1Mobile Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.Contact1Mobile
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' Nothing is dropped without notification, matching the other contact text setters.
         If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.Contact1Mobile
            If ChangePropertyValue(Of String)(ItemModel.Contact1Mobile, value, "Contact1Mobile") Then RaisePropertyChanged("Contact1Mobile")
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Contact1Mobile", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property Contact1Mobile_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(Contact1Mobile), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("Contact1Mobile", "Contact 1 Mobile")
         End If
      End Get
   End Property

   Public ReadOnly Property Contact1Mobile_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(Contact1Mobile))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Dim varMode As viewMode = Me.ViewMode
               Select Case varMode
                  Case viewMode.EditMode
                     ' With no user rule, an empty mobile number is hidden in EditMode and shown
                     ' in every other mode.
                     If Contact1Mobile = "" Then
                        Return False
                     End If
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property Contact1Mobile_ToolTip As String
      Get
         Dim tooltip As String = UserDefinedToolTip(NameOf(Contact1Mobile))
         If tooltip = "" Then
            tooltip = XperiosLanguage.GetLanguageString("Contact1Mobile_ToolTip", "Enter Contact 1 Mobile")
         End If
         Return tooltip
      End Get
   End Property

#End Region

#Region "Contact1RelationshipType"

   <VSEditor("tblBookingPupil", "Contact1RelationshipType")>
   Public Property Contact1RelationshipType As Guid?
      Get
         If IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            ' The getter returns the model's nullable value when present, otherwise a Guid? with
            ' no value; design mode returns a fixed Guid instead.
            If ItemModel.Contact1RelationshipType.HasValue Then
               Return ItemModel.Contact1RelationshipType
            Else
               Return Nothing
            End If
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid?)
         If ItemModel IsNot Nothing Then
            Dim savedValue = ItemModel.Contact1RelationshipType
            ' On a real change, Contact1RelationshipType_Visible is notified alongside the value,
            ' so any binding on that name re-evaluates when the key is set or cleared.
            If ChangePropertyValue(Of Guid?)(ItemModel.Contact1RelationshipType, value, "Contact1RelationshipType") Then
               RaisePropertyChanged("Contact1RelationshipType")
               RaisePropertyChanged("Contact1RelationshipType_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Contact1RelationshipType", savedValue, True)
         End If

      End Set
   End Property

   Public ReadOnly Property Contact1RelationshipType_Label As String
      Get
         Dim dscLabel As String = ""
         If UserGetLabelDsc(NameOf(Contact1RelationshipType), dscLabel) Then
            Return dscLabel
         Else
            Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
         End If
      End Get
   End Property

   ''' <summary>
   ''' Reads True exactly when Contact1RelationshipType has a value.
   ''' </summary>
   Public Property Contact1RelationshipType_IsChecked As Boolean
      Get
         Return Contact1RelationshipType.HasValue
      End Get
      Set(value As Boolean)
         Dim savedValue As Boolean = Contact1RelationshipType.HasValue
         ' Unchecking clears the value through the Contact1RelationshipType setter, so that
         ' setter's notifications and modified flags all run; checking leaves the value unchanged,
         ' so the flag reads False until a Guid is assigned.
         If Not value Then Contact1RelationshipType = Nothing
         RaisePropertyChanged("Contact1RelationshipType_IsChecked")
         RaisePropertyChanged("Contact1RelationshipType_Visible")
         ' Records the previous HasValue under this flag's own name, separately from the value's
         ' own PropertyModified entry.
         PropertyModified("Contact1RelationshipType_IsChecked", savedValue, True)
      End Set
   End Property


#End Region

#End Region

End Class
