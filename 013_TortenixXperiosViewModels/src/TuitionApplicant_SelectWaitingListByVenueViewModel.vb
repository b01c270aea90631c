' Wraps one TuitionApplicant_SelectWaitingListByVenueModel row so a list view can bind to it. Each
' data property reads from and writes to ItemModel, and its _Label, _ToolTip, _Visible, _Formatted
' and _IsChecked companions supply display text, visibility and checkbox state on top of that
' value. Every setter follows one sequence: capture the old value, ask ChangePropertyValue whether
' the value changed and raise notifications only then, mark the model and this item modified, flag
' the parent collection when attached, and finally report the old value through PropertyModified.
' The owning collection is held in the base ParentListCollection and reached through
' ParentCollection, which also leads to the parent updateable and container view models. In design
' mode the getters return fixed values and the constructor does not join a collection.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Declares no fields of its own: all row data lives in ItemModelBase and all flags in base
''' members, so replacing ItemModel changes every value, label test and visibility result the item
''' exposes.
''' </summary>
Public Class TuitionApplicant_SelectWaitingListByVenueViewModel
  Inherits ListItemBaseViewModel


#Region "Item Model"
  ''' <summary>
  ''' Narrows the base ParentListCollection to this list's collection type. DirectCast passes
  ''' Nothing through when no collection is set and throws InvalidCastException if a collection of
  ''' another type was stored. Because the member is Shadows, code holding a base-typed reference
  ''' still reaches the base member instead.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection() As TuitionApplicant_SelectWaitingListByVenueViewModelCollection
    Get
      Return (DirectCast(ParentListCollection, TuitionApplicant_SelectWaitingListByVenueViewModelCollection))
    End Get
  End Property

  ''' <summary>
  ''' Typed view over ItemModelBase. Reading throws InvalidCastException if a different model type
  ''' was stored in the base slot, and a Nothing model passes through, which is why every getter and
  ''' setter below checks for Nothing before using it.
  ''' </summary>
  Public Shadows Property ItemModel() As TuitionApplicant_SelectWaitingListByVenueModel
    Get
      Return (DirectCast(ItemModelBase, TuitionApplicant_SelectWaitingListByVenueModel))
    End Get
    Set(ByVal value As TuitionApplicant_SelectWaitingListByVenueModel)
      ' Only stores the model in the base slot; this setter raises no change notification and sets
      ' no modified flag itself.
      ItemModelBase = value
    End Set
  End Property
#End Region

#Region "Member Properties"
#Region "Activity"
  ''' <summary>
  ''' The attribute ties this property to the Activity column of tblActivity. Being a non-nullable
  ''' Guid, it has no empty state, which is why the visibility check further down never hides it for
  ''' lack of a value.
  ''' </summary>
  <VSEditor("tblActivity", "Activity")>
  Public Property Activity() As System.Guid
    Get
      ' Design mode is tested before the model, so a designer surface gets a value even though no
      ' model is ever attached there.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Activity
      Else
        ' A non-nullable Guid cannot hold Nothing, so with no model this returns the Guid type's
        ' default value rather than a null.
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Guid)
      ' With no model the assignment is dropped without any notification, modified flag or
      ' PropertyModified call.
      If ItemModel IsNot Nothing Then
        ' Captured before the write so the PropertyModified call at the end can report the value
        ' that was replaced.
        Dim PreviousValue As Guid = ItemModel.Activity
        ' ChangePropertyValue decides whether the value really changed; only a True result raises
        ' the notification, so assigning an equal value causes no rebinding.
        If ChangePropertyValue(Of Guid)(ItemModel.Activity, value, NameOf(Activity)) = True Then
          RaisePropertyChanged(NameOf(Activity))
        End If
        ' These modification steps sit outside the change test, so writing an identical value
        ' still marks the model, this item and, when attached, the collection as modified.
        ItemModel.MarkAsModified()
        ' Only an attached item flags its collection. Outside design mode a detached item still
        ' has ParentListCollection set, but it leaves the collection's Modified flag untouched.
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        ' Runs last, after ItemModel already holds the new value, so whatever handles
        ' PropertyModified sees the new value on the model and the old one in the argument.
        PropertyModified(Of Guid)(NameOf(ItemModel.Activity), PreviousValue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc fills TempString and returns True when a custom label exists for the key;
  ''' otherwise the language lookup for key Activity supplies the text, with Activity as its
  ''' fallback.
  ''' </summary>
  Public ReadOnly Property Activity_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(Activity), TempString) = False Then
        Return XperiosLanguage.GetLanguageString(NameOf(Activity), "Activity")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property Activity_Visible() As Boolean
    Get
      ' Hide and Show from UserCodeCheckVisibility override everything else; only UseDefault falls
      ' through to the field's own rule.
      Select Case UserCodeCheckVisibility(NameOf(Activity))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Under UseDefault this Guid field stays visible in every view mode, including View,
        ' because the mode test below has no body.
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

          End If
          Return True
        ' Any enum value other than the three handled ones hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Activity_ToolTip() As String
    Get
      ' A user-defined tooltip wins. Under VB string comparison Nothing equals "", so both a
      ' missing and an empty tooltip fall back to the fixed prompt.
      Dim TempString As String = UserDefinedToolTip(NameOf(Activity))
      If TempString = "" Then
        Return "Enter Activity"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "ActivityDsc"
  ''' <summary>
  ''' Maps to the ActivityDsc column of tblActivity; the attribute records a maximum length of 100.
  ''' </summary>
  <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
  Public Property ActivityDsc() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ActivityDsc
      End If
      ' With no model the getter returns Nothing, which the View-mode visibility test treats the
      ' same as an empty description.
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      ' Assigning Nothing is ignored completely, so this string can be set to "" but not to
      ' Nothing through the setter, and such an attempt marks nothing as modified.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.ActivityDsc
        ' Only ActivityDsc itself is announced on a change; this setter raises nothing for
        ' ActivityDsc_Visible.
        If ChangePropertyValue(Of String)(ItemModel.ActivityDsc, value, NameOf(ActivityDsc)) = True Then
          RaisePropertyChanged(NameOf(ActivityDsc))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.ActivityDsc), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ActivityDsc_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(ActivityDsc), TempString) = False Then
        ' The fallback text matches the Activity label, but the lookup key here is ActivityDsc, so
        ' the two labels can be localised independently.
        Return XperiosLanguage.GetLanguageString(NameOf(ActivityDsc), "Activity")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property ActivityDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an empty description hides the field. Because VB's = treats Nothing as
            ' equal to "", a missing model or an unset string hides it too, while every other view
            ' mode keeps it shown so it can be filled in.
            If ActivityDsc = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivityDsc_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(ActivityDsc))
      If TempString = "" Then
        ' The fallback prompt uses the raw property name, ActivityDsc, not the friendlier label
        ' text.
        Return "Enter ActivityDsc"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "ActivityRateDsc"
  ''' <summary>
  ''' Maps to tblActivityRate with a maximum length of 500 recorded on the attribute.
  ''' </summary>
  <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
  Public Property ActivityRateDsc() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityRateDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ActivityRateDsc
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.ActivityRateDsc
        If ChangePropertyValue(Of String)(ItemModel.ActivityRateDsc, value, NameOf(ActivityRateDsc)) = True Then
          RaisePropertyChanged(NameOf(ActivityRateDsc))
          ' A real change also announces ActivityRateDsc_Visible, because in View mode that value
          ' flips between hidden and shown as the rate text goes from empty to non-empty.
          RaisePropertyChanged(NameOf(ActivityRateDsc_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.ActivityRateDsc), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ActivityRateDsc_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(ActivityRateDsc), TempString) = False Then
        ' Default label text is Activity Rate, looked up under the key ActivityRateDsc.
        Return XperiosLanguage.GetLanguageString(NameOf(ActivityRateDsc), "Activity Rate")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property ActivityRateDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityRateDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Example in View mode: a rate of "" or Nothing hides the field, any other text shows
            ' it; outside View mode the field always shows under UseDefault.
            If ActivityRateDsc = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivityRateDsc_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(ActivityRateDsc))
      If TempString = "" Then
        Return "Enter ActivityRateDsc"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "Age"
  ''' <summary>
  ''' Nullable, so unlike the Guid and Int32 properties this one can report no age at all; the
  ''' attribute gives an empty table name.
  ''' </summary>
  <VSEditor("", "Age")>
  Public Property Age() As Integer?
    Get
      ' Design mode shows a fixed age of 1.
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        ' Both branches return the same as ItemModel.Age would directly: the stored number when
        ' present, otherwise Nothing.
        If ItemModel.Age.HasValue Then
          Return ItemModel.Age
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Integer?)
      ' The nullable setter accepts Nothing, which is how Age_IsChecked clears the age.
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Integer? = ItemModel.Age
        If ChangePropertyValue(Of Integer?)(ItemModel.Age, value, NameOf(Age)) = True Then
          RaisePropertyChanged(NameOf(Age))
          ' Age_Visible is announced with Age because its View-mode test depends on the stored
          ' number.
          RaisePropertyChanged(NameOf(Age_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Integer?)(NameOf(ItemModel.Age), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Age_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(Age), TempString) = False Then
        ' Fallback label Age, looked up under key Age.
        Return XperiosLanguage.GetLanguageString(NameOf(Age), "Age")
      End If
      Return TempString
    End Get
  End Property

  ''' <summary>
  ''' Checkbox state derived from the age: checked exactly when Age holds a value.
  ''' </summary>
  Public Property Age_IsChecked() As Boolean
    Get
      Return Age.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim PreviousValue As Boolean = Age.HasValue
      ' Unchecking clears Age through the Age setter, so the full modify-and-notify sequence runs.
      ' Checking leaves Age as it is, so while no age is stored the getter still reads False after
      ' being set to True.
      If value = False Then
        Age = Nothing
      End If
      ' These notifications and the PropertyModified call run on every write to the checkbox,
      ' whether or not its state changed.
      RaisePropertyChanged(NameOf(Age_IsChecked))
      RaisePropertyChanged(NameOf(Age_Visible))
      ' Reports the checkbox name and its state before the write, separately from the
      ' PropertyModified call the Age setter already made for the age itself.
      PropertyModified(Of Boolean)(NameOf(Age_IsChecked), PreviousValue, True)
    End Set
  End Property
  Public ReadOnly Property Age_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Age))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Age is Integer?, so with no value the comparison yields Nothing, which If treats as
            ' False. A missing age therefore stays visible in View mode; only a stored 0 hides it.
            ' Example: 0 hides, 7 shows, Nothing shows.
            If Age = 0 Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Age_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(Age))
      If TempString = "" Then
        ' Fallback prompt Enter Age when no user-defined tooltip is registered under key Age.
        Return "Enter Age"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "ApplicationDateTime"
  ''' <summary>
  ''' Read-only text form of ApplicationDateTime, re-announced by its setter whenever the date
  ''' changes.
  ''' </summary>
  Public ReadOnly Property ApplicationDateTime_Formatted() As String
    Get
      Dim TempString As String = ""
      ' UserGetFormattedValue can supply custom text; when it returns False the default pattern
      ' below is used.
      If UserGetFormattedValue(NameOf(ApplicationDateTime), TempString) = False Then
        ' Pattern dd-MMM-yy in the current UI culture gives a two-digit day, that culture's
        ' abbreviated month name and a two-digit year, with the time dropped. The property is not
        ' nullable, so with no model the DateTime default is formatted rather than an empty
        ' string.
        TempString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", ApplicationDateTime)
      End If
      Return TempString
    End Get
  End Property

  ''' <summary>
  ''' Maps to the ApplicationDateTime column of tblTuitionApplicant.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
  Public Property ApplicationDateTime() As System.DateTime
    Get
      If Bootstrapper.IsDesignMode Then
        ' CDate converts the literal using the current culture's date rules.
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationDateTime
      Else
        ' Nothing here becomes DateTime's default value, which is what ApplicationDateTime_Visible
        ' compares against.
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.DateTime)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As DateTime = ItemModel.ApplicationDateTime
        If ChangePropertyValue(Of DateTime)(ItemModel.ApplicationDateTime, value, NameOf(ApplicationDateTime)) = True Then
          RaisePropertyChanged(NameOf(ApplicationDateTime))
          ' A real change also announces ApplicationDateTime_Formatted, since that text is
          ' computed from this value and would otherwise keep showing the old date.
          RaisePropertyChanged(NameOf(ApplicationDateTime_Formatted))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of DateTime)(NameOf(ItemModel.ApplicationDateTime), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ApplicationDateTime_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(ApplicationDateTime), TempString) = False Then
        ' Fallback label Application Date Time for key ApplicationDateTime.
        Return XperiosLanguage.GetLanguageString(NameOf(ApplicationDateTime), "Application Date Time")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ApplicationDateTime))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Comparing a DateTime with Nothing compares it with the type's default value, so in
            ' View mode a date that was never set, or a missing model, hides the field.
            If ApplicationDateTime = Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ApplicationDateTime_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(ApplicationDateTime))
      If TempString = "" Then
        Return "Enter ApplicationDateTime"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "ContactName"
  ''' <summary>
  ''' Maps to ContactName in tblContact, maximum length 100 on the attribute.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public Property ContactName() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ContactName
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      ' Nothing is rejected here just as in the other string setters; "" is accepted and counts as
      ' a real value to store.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.ContactName
        If ChangePropertyValue(Of String)(ItemModel.ContactName, value, NameOf(ContactName)) = True Then
          ' Only ContactName is announced when the name changes; no visibility notification is
          ' raised here.
          RaisePropertyChanged(NameOf(ContactName))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.ContactName), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ContactName_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(ContactName), TempString) = False Then
        ' Fallback label Contact Name for key ContactName.
        Return XperiosLanguage.GetLanguageString(NameOf(ContactName), "Contact Name")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property ContactName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ContactName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an empty or missing contact name hides the field.
            If ContactName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ContactName_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(ContactName))
      If TempString = "" Then
        Return "Enter ContactName"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "CurrentLevel"
  ''' <summary>
  ''' Maps to CurrentLevel in tblTuitionApplicant, maximum length 500 on the attribute.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
  Public Property CurrentLevel() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(CurrentLevel Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.CurrentLevel
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.CurrentLevel
        If ChangePropertyValue(Of String)(ItemModel.CurrentLevel, value, NameOf(CurrentLevel)) = True Then
          ' Only CurrentLevel is announced on a real change.
          RaisePropertyChanged(NameOf(CurrentLevel))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.CurrentLevel), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property CurrentLevel_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(CurrentLevel), TempString) = False Then
        ' Fallback label Current Level for key CurrentLevel.
        Return XperiosLanguage.GetLanguageString(NameOf(CurrentLevel), "Current Level")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property CurrentLevel_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(CurrentLevel))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank level hides the field only in View mode; other modes keep it shown.
            If CurrentLevel = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property CurrentLevel_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(CurrentLevel))
      If TempString = "" Then
        Return "Enter CurrentLevel"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "DebtorEmail"
  ''' <summary>
  ''' Maps to DebtorEmail in tblContact, maximum length 100; the design-mode text uses the shorter
  ''' name Email.
  ''' </summary>
  <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
  Public Property DebtorEmail() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Email Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DebtorEmail
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.DebtorEmail
        If ChangePropertyValue(Of String)(ItemModel.DebtorEmail, value, NameOf(DebtorEmail)) = True Then
          ' A real change announces only DebtorEmail.
          RaisePropertyChanged(NameOf(DebtorEmail))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.DebtorEmail), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DebtorEmail_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(DebtorEmail), TempString) = False Then
        ' Fallback label Debtor Email for key DebtorEmail.
        Return XperiosLanguage.GetLanguageString(NameOf(DebtorEmail), "Debtor Email")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property DebtorEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(DebtorEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing email hides the field in View mode.
            If DebtorEmail = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DebtorEmail_ToolTip() As String
    Get
      ' The tooltip lookup key is the literal Email rather than NameOf(DebtorEmail), so a
      ' user-defined tooltip must be registered under Email, and the fallback prompt reads Enter
      ' Email.
      Dim TempString As String = UserDefinedToolTip("Email")
      If TempString = "" Then
        Return "Enter Email"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "DebtorLandline"
  ''' <summary>
  ''' Maps to DebtorLandline in tblContact, maximum length 20; the design-mode text uses the name
  ''' LandLine1.
  ''' </summary>
  <VSEditor("tblContact", "DebtorLandline", MaxLength:=20)>
  Public Property DebtorLandline() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LandLine1 Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DebtorLandline
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.DebtorLandline
        If ChangePropertyValue(Of String)(ItemModel.DebtorLandline, value, NameOf(DebtorLandline)) = True Then
          ' A real change announces only DebtorLandline.
          RaisePropertyChanged(NameOf(DebtorLandline))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.DebtorLandline), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DebtorLandline_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(DebtorLandline), TempString) = False Then
        ' Fallback label Debtor Landline for key DebtorLandline.
        Return XperiosLanguage.GetLanguageString(NameOf(DebtorLandline), "Debtor Landline")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property DebtorLandline_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(DebtorLandline))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing landline hides the field in View mode.
            If DebtorLandline = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DebtorLandline_ToolTip() As String
    Get
      ' Tooltip lookup uses key LandLine1, not the property name, and the fallback prompt is Enter
      ' LandLine1.
      Dim TempString As String = UserDefinedToolTip("LandLine1")
      If TempString = "" Then
        Return "Enter LandLine1"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "DebtorMobileNo"
  ''' <summary>
  ''' Maps to DebtorMobileNo in tblContact, maximum length 20; design mode shows text built on the
  ''' name Mobile1.
  ''' </summary>
  <VSEditor("tblContact", "DebtorMobileNo", MaxLength:=20)>
  Public Property DebtorMobileNo() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Mobile1 Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DebtorMobileNo
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.DebtorMobileNo
        If ChangePropertyValue(Of String)(ItemModel.DebtorMobileNo, value, NameOf(DebtorMobileNo)) = True Then
          ' A real change announces only DebtorMobileNo.
          RaisePropertyChanged(NameOf(DebtorMobileNo))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.DebtorMobileNo), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DebtorMobileNo_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(DebtorMobileNo), TempString) = False Then
        ' Fallback label Debtor Mobile No for key DebtorMobileNo.
        Return XperiosLanguage.GetLanguageString(NameOf(DebtorMobileNo), "Debtor Mobile No")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property DebtorMobileNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(DebtorMobileNo))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing mobile number hides the field in View mode.
            If DebtorMobileNo = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DebtorMobileNo_ToolTip() As String
    Get
      ' Tooltip lookup uses key Mobile1, so custom tooltip text must be registered under that
      ' name; the fallback prompt is Enter Mobile1.
      Dim TempString As String = UserDefinedToolTip("Mobile1")
      If TempString = "" Then
        Return "Enter Mobile1"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "DebtorName"
  ''' <summary>
  ''' The attribute gives an empty table name and a maximum length of 61 for this column.
  ''' </summary>
  <VSEditor("", "DebtorName", MaxLength:=61)>
  Public Property DebtorName() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DebtorName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DebtorName
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.DebtorName
        If ChangePropertyValue(Of String)(ItemModel.DebtorName, value, NameOf(DebtorName)) = True Then
          ' Only DebtorName is announced on a real change.
          RaisePropertyChanged(NameOf(DebtorName))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.DebtorName), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DebtorName_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(DebtorName), TempString) = False Then
        ' Fallback label Debtor Name for key DebtorName.
        Return XperiosLanguage.GetLanguageString(NameOf(DebtorName), "Debtor Name")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property DebtorName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(DebtorName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing debtor name hides the field in View mode.
            If DebtorName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DebtorName_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(DebtorName))
      If TempString = "" Then
        Return "Enter DebtorName"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "DescriptionDetail"
  ''' <summary>
  ''' Maps to DescriptionDetail in tblProspectusItemLanguage, with the largest length on this item,
  ''' 4000.
  ''' </summary>
  <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
  Public Property DescriptionDetail() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DescriptionDetail Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.DescriptionDetail
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.DescriptionDetail
        If ChangePropertyValue(Of String)(ItemModel.DescriptionDetail, value, NameOf(DescriptionDetail)) = True Then
          RaisePropertyChanged(NameOf(DescriptionDetail))
          ' DescriptionDetail_Visible is announced alongside the value because View-mode
          ' visibility depends on whether the detail is empty.
          RaisePropertyChanged(NameOf(DescriptionDetail_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.DescriptionDetail), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DescriptionDetail_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(DescriptionDetail), TempString) = False Then
        ' Fallback label Description Detail for key DescriptionDetail.
        Return XperiosLanguage.GetLanguageString(NameOf(DescriptionDetail), "Description Detail")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property DescriptionDetail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(DescriptionDetail))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an empty or missing detail hides the field.
            If DescriptionDetail = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DescriptionDetail_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(DescriptionDetail))
      If TempString = "" Then
        Return "Enter DescriptionDetail"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "Duration"
  ''' <summary>
  ''' Non-nullable Int32 with an empty table name on the attribute; design mode shows 1.
  ''' </summary>
  <VSEditor("", "Duration")>
  Public Property Duration() As System.Int32
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Duration
      Else
        ' Nothing converts to 0 for Int32, so with no model the duration reads 0 and, in View
        ' mode, is hidden.
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Int32)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Int32 = ItemModel.Duration
        ' A real change announces only Duration; Duration_Visible is not raised here.
        If ChangePropertyValue(Of Int32)(ItemModel.Duration, value, NameOf(Duration)) = True Then
          RaisePropertyChanged(NameOf(Duration))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Int32)(NameOf(ItemModel.Duration), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Duration_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(Duration), TempString) = False Then
        ' Fallback label Duration for key Duration.
        Return XperiosLanguage.GetLanguageString(NameOf(Duration), "Duration")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property Duration_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Duration))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Duration cannot be Nothing, so this plain test hides a zero duration in View mode.
            ' Example: 0 hides, 45 shows.
            If Duration = 0 Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Duration_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(Duration))
      If TempString = "" Then
        Return "Enter Duration"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "FirstName"
  ''' <summary>
  ''' Maps to FirstName in tblContact, maximum length 30.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property FirstName() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.FirstName
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.FirstName
        If ChangePropertyValue(Of String)(ItemModel.FirstName, value, NameOf(FirstName)) = True Then
          ' Only FirstName is announced on a real change.
          RaisePropertyChanged(NameOf(FirstName))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.FirstName), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property FirstName_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(FirstName), TempString) = False Then
        ' Fallback label First Name for key FirstName.
        Return XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property FirstName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(FirstName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing first name hides the field in View mode.
            If FirstName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FirstName_ToolTip() As String
    Get
      ' Key FirstName is also the key TeacherFirstName_ToolTip uses, so one user-defined tooltip
      ' serves both fields.
      Dim TempString As String = UserDefinedToolTip(NameOf(FirstName))
      If TempString = "" Then
        Return "Enter FirstName"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "HireRequired"
  ''' <summary>
  ''' Boolean column HireRequired in tblTuitionApplicant; design mode shows False.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "HireRequired")>
  Public Property HireRequired() As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.HireRequired
      Else
        ' Nothing converts to False for a Boolean, so with no model the flag reads unchecked.
        Return Nothing
      End If
    End Get
    Set(ByVal value As Boolean)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Boolean = ItemModel.HireRequired
        If ChangePropertyValue(Of Boolean)(ItemModel.HireRequired, value, NameOf(HireRequired)) = True Then
          ' A real change announces only HireRequired.
          RaisePropertyChanged(NameOf(HireRequired))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Boolean)(NameOf(ItemModel.HireRequired), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property HireRequired_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(HireRequired), TempString) = False Then
        ' Fallback label Hire Required for key HireRequired.
        Return XperiosLanguage.GetLanguageString(NameOf(HireRequired), "Hire Required")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property HireRequired_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(HireRequired))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Under UseDefault this Boolean stays visible in every view mode, so False is shown rather
        ' than hidden.
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property HireRequired_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(HireRequired))
      If TempString = "" Then
        Return "Enter HireRequired"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "Last Name"
  ''' <summary>
  ''' Maps to LastName in tblContact, maximum length 30.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property LastName() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.LastName
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.LastName
        If ChangePropertyValue(Of String)(ItemModel.LastName, value, NameOf(LastName)) = True Then
          ' Only LastName is announced on a real change.
          RaisePropertyChanged(NameOf(LastName))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.LastName), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LastName_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(LastName), TempString) = False Then
        ' Fallback label Last Name for key LastName.
        Return XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property LastName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LastName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing last name hides the field in View mode.
            If LastName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LastName_ToolTip() As String
    Get
      ' Key LastName is shared with TeacherLastName_ToolTip, so a custom tooltip registered under
      ' it appears on both.
      Dim TempString As String = UserDefinedToolTip(NameOf(LastName))
      If TempString = "" Then
        Return "Enter LastName"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "ProspectusItem"

  ''' <summary>
  ''' Nullable Guid column ProspectusItem in tblTuitionApplicant, so it can hold no value at all,
  ''' unlike Activity or ServiceType.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "ProspectusItem")>
  Public Property ProspectusItem() As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' Returns the stored Guid when present and Nothing otherwise, the same result as returning
        ' ItemModel.ProspectusItem directly.
        If ItemModel.ProspectusItem.HasValue Then
          Return ItemModel.ProspectusItem
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Guid?)
      ' Accepts Nothing, so the reference can be cleared through this setter, with the usual
      ' modified flags and PropertyModified call.
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Guid? = ItemModel.ProspectusItem
        If ChangePropertyValue(Of Guid?)(ItemModel.ProspectusItem, value, NameOf(ProspectusItem)) = True Then
          RaisePropertyChanged(NameOf(ProspectusItem))
          ' ProspectusItem_Visible is announced with the value because its View-mode test is
          ' whether a value is present.
          RaisePropertyChanged(NameOf(ProspectusItem_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Guid?)(NameOf(ItemModel.ProspectusItem), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ProspectusItem_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(ProspectusItem), TempString) = False Then
        ' Fallback label Prospectus Item for key ProspectusItem.
        Return XperiosLanguage.GetLanguageString(NameOf(ProspectusItem), "Prospectus Item")
      End If
      Return TempString
    End Get
  End Property

  Public Property ProspectusItem_IsChecked() As Boolean
    Get
      ' Checked exactly when a prospectus item is stored.
      Return ProspectusItem.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim PreviousValue As Boolean = ProspectusItem.HasValue
      If value = False Then
        ProspectusItem = Nothing
      Else
        ProspectusItem = Nothing
      End If
      ' The checkbox and visibility notifications and the PropertyModified call for
      ' ProspectusItem_IsChecked run on every write, with the state captured before it.
      RaisePropertyChanged(NameOf(ProspectusItem_IsChecked))
      RaisePropertyChanged(NameOf(ProspectusItem_Visible))
      PropertyModified(Of Boolean)(NameOf(ProspectusItem_IsChecked), PreviousValue, True)
    End Set
  End Property
  Public ReadOnly Property ProspectusItem_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ProspectusItem))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a missing prospectus item hides the field; other modes keep it shown.
            If Not ProspectusItem.HasValue Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ProspectusItem_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(ProspectusItem))
      If TempString = "" Then
        Return "Enter ProspectusItem"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "PupilID"

  ''' <summary>
  ''' Nullable Guid column PupilID in tblTuitionApplicant.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "PupilID")>
  Public Property PupilID() As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' Returns the stored Guid or Nothing, matching ItemModel.PupilID.
        If ItemModel.PupilID.HasValue Then
          Return ItemModel.PupilID
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Guid?)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Guid? = ItemModel.PupilID
        If ChangePropertyValue(Of Guid?)(ItemModel.PupilID, value, NameOf(PupilID)) = True Then
          RaisePropertyChanged(NameOf(PupilID))
          ' PupilID_Visible depends on HasValue, so it is announced with every real change of the
          ' ID.
          RaisePropertyChanged(NameOf(PupilID_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Guid?)(NameOf(ItemModel.PupilID), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilID_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(PupilID), TempString) = False Then
        ' Fallback label Pupil ID for key PupilID.
        Return XperiosLanguage.GetLanguageString(NameOf(PupilID), "Pupil ID")
      End If
      Return TempString
    End Get
  End Property

  Public Property PupilID_IsChecked() As Boolean
    Get
      ' Checked exactly when a pupil ID is stored.
      Return PupilID.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim PreviousValue As Boolean = PupilID.HasValue
      If value = False Then
        PupilID = Nothing
      Else
        PupilID = Nothing
      End If
      ' Notifications and PropertyModified for the checkbox run on every write, reporting the
      ' HasValue state captured before the assignment.
      RaisePropertyChanged(NameOf(PupilID_IsChecked))
      RaisePropertyChanged(NameOf(PupilID_Visible))
      PropertyModified(Of Boolean)(NameOf(PupilID_IsChecked), PreviousValue, True)
    End Set
  End Property
  Public ReadOnly Property PupilID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilID))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a missing pupil ID hides the field.
            If Not PupilID.HasValue Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilID_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(PupilID))
      If TempString = "" Then
        Return "Enter PupilID"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "PupilSchoolYear"

  ''' <summary>
  ''' Nullable integer with an empty table name on the attribute; design mode shows 1.
  ''' </summary>
  <VSEditor("", "PupilSchoolYear")>
  Public Property PupilSchoolYear() As Integer?
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        ' Returns the stored year or Nothing, matching ItemModel.PupilSchoolYear.
        If ItemModel.PupilSchoolYear.HasValue Then
          Return ItemModel.PupilSchoolYear
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Integer?)
      ' Accepts Nothing, which is how PupilSchoolYear_IsChecked clears the year.
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Integer? = ItemModel.PupilSchoolYear
        If ChangePropertyValue(Of Integer?)(ItemModel.PupilSchoolYear, value, NameOf(PupilSchoolYear)) = True Then
          RaisePropertyChanged(NameOf(PupilSchoolYear))
          RaisePropertyChanged(NameOf(PupilSchoolYear_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Integer?)(NameOf(ItemModel.PupilSchoolYear), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilSchoolYear_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(PupilSchoolYear), TempString) = False Then
        ' Fallback text Pupil School Year, the same wording PupilSchoolYearDsc uses under its own
        ' key.
        Return XperiosLanguage.GetLanguageString(NameOf(PupilSchoolYear), "Pupil School Year")
      End If
      Return TempString
    End Get
  End Property

  Public Property PupilSchoolYear_IsChecked() As Boolean
    Get
      ' Checked exactly when a school year is stored.
      Return PupilSchoolYear.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim PreviousValue As Boolean = PupilSchoolYear.HasValue
      ' Unchecking clears the year through the PupilSchoolYear setter; checking leaves it
      ' unchanged, so with no year stored the box still reads unchecked afterwards.
      If value = False Then
        PupilSchoolYear = Nothing
      End If
      RaisePropertyChanged(NameOf(PupilSchoolYear_IsChecked))
      RaisePropertyChanged(NameOf(PupilSchoolYear_Visible))
      PropertyModified(Of Boolean)(NameOf(PupilSchoolYear_IsChecked), PreviousValue, True)
    End Set
  End Property
  Public ReadOnly Property PupilSchoolYear_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilSchoolYear))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' As with Age, a missing year makes this comparison Nothing, which If treats as False,
            ' so only a stored 0 hides the field in View mode. Example: 0 hides, 3 shows, Nothing
            ' shows.
            If PupilSchoolYear = 0 Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilSchoolYear_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(PupilSchoolYear))
      If TempString = "" Then
        Return "Enter PupilSchoolYear"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "PupilSchoolYearDsc"

  ''' <summary>
  ''' Text form of the school year with an empty table name on the attribute and a maximum length of
  ''' 20.
  ''' </summary>
  <VSEditor("", "PupilSchoolYearDsc", MaxLength:=20)>
  Public Property PupilSchoolYearDsc() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilSchoolYearDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilSchoolYearDsc
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.PupilSchoolYearDsc
        If ChangePropertyValue(Of String)(ItemModel.PupilSchoolYearDsc, value, NameOf(PupilSchoolYearDsc)) = True Then
          RaisePropertyChanged(NameOf(PupilSchoolYearDsc))
          ' PupilSchoolYearDsc_Visible is announced with the text because its View-mode test
          ' depends on emptiness.
          RaisePropertyChanged(NameOf(PupilSchoolYearDsc_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.PupilSchoolYearDsc), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilSchoolYearDsc_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(PupilSchoolYearDsc), TempString) = False Then
        ' Fallback label Pupil School Year, identical to the PupilSchoolYear label, though the
        ' lookup key is PupilSchoolYearDsc.
        Return XperiosLanguage.GetLanguageString(NameOf(PupilSchoolYearDsc), "Pupil School Year")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property PupilSchoolYearDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilSchoolYearDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing text hides the field in View mode.
            If PupilSchoolYearDsc = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilSchoolYearDsc_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(PupilSchoolYearDsc))
      If TempString = "" Then
        Return "Enter PupilSchoolYearDsc"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "RemissionDsc"
  ''' <summary>
  ''' Maps to RemissionDsc in tblRemission, maximum length 50.
  ''' </summary>
  <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
  Public Property RemissionDsc() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(RemissionDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.RemissionDsc
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.RemissionDsc
        If ChangePropertyValue(Of String)(ItemModel.RemissionDsc, value, NameOf(RemissionDsc)) = True Then
          RaisePropertyChanged(NameOf(RemissionDsc))
          ' RemissionDsc_Visible is re-announced because the field hides in View mode when this
          ' text is empty.
          RaisePropertyChanged(NameOf(RemissionDsc_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.RemissionDsc), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property RemissionDsc_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(RemissionDsc), TempString) = False Then
        ' Fallback label Remission for key RemissionDsc.
        Return XperiosLanguage.GetLanguageString(NameOf(RemissionDsc), "Remission")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property RemissionDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(RemissionDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing remission text hides the field in View mode.
            If RemissionDsc = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RemissionDsc_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(RemissionDsc))
      If TempString = "" Then
        Return "Enter RemissionDsc"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "ServiceType"

  ''' <summary>
  ''' Non-nullable Guid column ServiceType in tblTuitionApplicant.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "ServiceType")>
  Public Property ServiceType() As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ServiceType
      Else
        ' With no model the Guid type's default value is returned, since a non-nullable Guid
        ' cannot be Nothing.
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Guid)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Guid = ItemModel.ServiceType
        If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, NameOf(ServiceType)) = True Then
          ' Only ServiceType is announced on a real change.
          RaisePropertyChanged(NameOf(ServiceType))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Guid)(NameOf(ItemModel.ServiceType), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ServiceType_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(ServiceType), TempString) = False Then
        ' Fallback label Service Type for key ServiceType.
        Return XperiosLanguage.GetLanguageString(NameOf(ServiceType), "Service Type")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property ServiceType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ServiceType))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Under UseDefault the service type is shown in every view mode.
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ServiceType_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(ServiceType))
      If TempString = "" Then
        Return "Enter ServiceType"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "StartDate"
  ''' <summary>
  ''' Text form of StartDate, re-announced by the StartDate setter on each real change.
  ''' </summary>
  Public ReadOnly Property StartDate_Formatted() As String
    Get
      Dim TempString As String = ""
      If UserGetFormattedValue(NameOf(StartDate), TempString) = False Then
        ' When there is no start date and no custom formatting, the result stays "", unlike
        ' ApplicationDateTime_Formatted, which always formats a date.
        If StartDate.HasValue Then
          ' Uses the same dd-MMM-yy pattern and current UI culture as the application date, so
          ' both dates render alike.
          TempString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", StartDate)
        End If
      End If
      Return TempString
    End Get
  End Property

  ''' <summary>
  ''' Nullable Date column StartDate in tblTuitionApplicant.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "StartDate")>
  Public Property StartDate() As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        ' Returns the stored date or Nothing, matching ItemModel.StartDate.
        If ItemModel.StartDate.HasValue Then
          Return ItemModel.StartDate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Date?)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Date? = ItemModel.StartDate
        If ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, NameOf(StartDate)) = True Then
          RaisePropertyChanged(NameOf(StartDate))
          RaisePropertyChanged(NameOf(StartDate_Formatted))
          ' A real change announces the value, its formatted text and its visibility, since all
          ' three are derived from the stored date.
          RaisePropertyChanged(NameOf(StartDate_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Date?)(NameOf(ItemModel.StartDate), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property StartDate_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(StartDate), TempString) = False Then
        ' Fallback label Start Date for key StartDate.
        Return XperiosLanguage.GetLanguageString(NameOf(StartDate), "Start Date")
      End If
      Return TempString
    End Get
  End Property

  Public Property StartDate_IsChecked() As Boolean
    Get
      ' Checked exactly when a start date is stored.
      Return StartDate.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim PreviousValue As Boolean = StartDate.HasValue
      If value = False Then
        ' Unchecking clears the date through the StartDate setter, so Formatted becomes "" and the
        ' field hides in View mode.
        StartDate = Nothing
      Else
        ' Checking stores today's local date at midnight through the StartDate setter, so the box
        ' reads back checked and any earlier start date is replaced, even when one was already
        ' stored.
        StartDate = Date.Now.Date
      End If
      ' The checkbox notifications and PropertyModified call run after the StartDate setter has
      ' already done its own, so a single checkbox write produces both sets.
      RaisePropertyChanged(NameOf(StartDate_IsChecked))
      RaisePropertyChanged(NameOf(StartDate_Visible))
      PropertyModified(Of Boolean)(NameOf(StartDate_IsChecked), PreviousValue, True)
    End Set
  End Property
  Public ReadOnly Property StartDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(StartDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a missing start date hides the field.
            If Not StartDate.HasValue Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StartDate_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(StartDate))
      If TempString = "" Then
        Return "Enter StartDate"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "Status"
  ''' <summary>
  ''' Maps to Status in tblTuitionApplicant; the attribute records a maximum length of 1.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
  Public Property Status() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Status Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Status
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.Status
        If ChangePropertyValue(Of String)(ItemModel.Status, value, NameOf(Status)) = True Then
          ' Only Status is announced on a real change.
          RaisePropertyChanged(NameOf(Status))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.Status), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Status_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(Status), TempString) = False Then
        ' Fallback label Status for key Status.
        Return XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property Status_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Status))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing status hides the field in View mode.
            If Status = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Status_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(Status))
      If TempString = "" Then
        Return "Enter Status"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "Subject"

  ''' <summary>
  ''' Nullable Guid column Subject in tblTuitionApplicant.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "Subject")>
  Public Property Subject() As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' Returns the stored Guid or Nothing, matching ItemModel.Subject.
        If ItemModel.Subject.HasValue Then
          Return ItemModel.Subject
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Guid?)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Guid? = ItemModel.Subject
        If ChangePropertyValue(Of Guid?)(ItemModel.Subject, value, NameOf(Subject)) = True Then
          RaisePropertyChanged(NameOf(Subject))
          ' Subject_Visible depends on HasValue, so it is announced with every real change of the
          ' subject.
          RaisePropertyChanged(NameOf(Subject_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Guid?)(NameOf(ItemModel.Subject), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Subject_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(Subject), TempString) = False Then
        ' Fallback label Subject for key Subject; SubjectDsc uses the same wording under its own
        ' key.
        Return XperiosLanguage.GetLanguageString(NameOf(Subject), "Subject")
      End If
      Return TempString
    End Get
  End Property

  Public Property Subject_IsChecked() As Boolean
    Get
      ' Checked exactly when a subject is stored.
      Return Subject.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim PreviousValue As Boolean = Subject.HasValue
      If value = False Then
        Subject = Nothing
      Else
        Subject = Nothing
      End If
      ' Checkbox notifications and PropertyModified run on every write, reporting the HasValue
      ' state captured before the assignment.
      RaisePropertyChanged(NameOf(Subject_IsChecked))
      RaisePropertyChanged(NameOf(Subject_Visible))
      PropertyModified(Of Boolean)(NameOf(Subject_IsChecked), PreviousValue, True)
    End Set
  End Property
  Public ReadOnly Property Subject_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Subject))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a missing subject hides the field.
            If Not Subject.HasValue Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Subject_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(Subject))
      If TempString = "" Then
        Return "Enter Subject"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "SubjectDsc"
  ''' <summary>
  ''' Maps to SubjectDsc in tblSubject, maximum length 30.
  ''' </summary>
  <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
  Public Property SubjectDsc() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SubjectDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.SubjectDsc
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.SubjectDsc
        If ChangePropertyValue(Of String)(ItemModel.SubjectDsc, value, NameOf(SubjectDsc)) = True Then
          RaisePropertyChanged(NameOf(SubjectDsc))
          ' SubjectDsc_Visible is announced with the text because its View-mode test depends on
          ' emptiness.
          RaisePropertyChanged(NameOf(SubjectDsc_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.SubjectDsc), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property SubjectDsc_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(SubjectDsc), TempString) = False Then
        ' Fallback label Subject, the same text as the Subject label, looked up under key
        ' SubjectDsc.
        Return XperiosLanguage.GetLanguageString(NameOf(SubjectDsc), "Subject")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property SubjectDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(SubjectDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing subject text hides the field in View mode.
            If SubjectDsc = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SubjectDsc_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(SubjectDsc))
      If TempString = "" Then
        Return "Enter SubjectDsc"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "TeacherFirstName"
  ''' <summary>
  ''' Maps to TeacherFirstName in tblContact, maximum length 30; design mode shows the same text as
  ''' FirstName.
  ''' </summary>
  <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
  Public Property TeacherFirstName() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TeacherFirstName
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.TeacherFirstName
        If ChangePropertyValue(Of String)(ItemModel.TeacherFirstName, value, NameOf(TeacherFirstName)) = True Then
          RaisePropertyChanged(NameOf(TeacherFirstName))
          ' TeacherFirstName_Visible is announced along with the value, since View mode hides an
          ' empty name.
          RaisePropertyChanged(NameOf(TeacherFirstName_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.TeacherFirstName), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherFirstName_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(TeacherFirstName), TempString) = False Then
        ' Fallback label Teacher First Name for key TeacherFirstName.
        Return XperiosLanguage.GetLanguageString(NameOf(TeacherFirstName), "Teacher First Name")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property TeacherFirstName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TeacherFirstName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing teacher first name hides the field in View mode.
            If TeacherFirstName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherFirstName_ToolTip() As String
    Get
      ' Tooltip lookup uses key FirstName, so it shares its custom tooltip and its Enter FirstName
      ' prompt with the FirstName field.
      Dim TempString As String = UserDefinedToolTip("FirstName")
      If TempString = "" Then
        Return "Enter FirstName"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "TeacherLastName"
  ''' <summary>
  ''' Maps to TeacherLastName in tblContact, maximum length 30; design mode shows the same text as
  ''' LastName.
  ''' </summary>
  <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
  Public Property TeacherLastName() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TeacherLastName
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.TeacherLastName
        If ChangePropertyValue(Of String)(ItemModel.TeacherLastName, value, NameOf(TeacherLastName)) = True Then
          RaisePropertyChanged(NameOf(TeacherLastName))
          ' TeacherLastName_Visible is announced along with the value, since View mode hides an
          ' empty name.
          RaisePropertyChanged(NameOf(TeacherLastName_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.TeacherLastName), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherLastName_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(TeacherLastName), TempString) = False Then
        ' Fallback label Teacher Last Name for key TeacherLastName.
        Return XperiosLanguage.GetLanguageString(NameOf(TeacherLastName), "Teacher Last Name")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property TeacherLastName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TeacherLastName))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing teacher last name hides the field in View mode.
            If TeacherLastName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherLastName_ToolTip() As String
    Get
      ' Tooltip lookup uses key LastName, so it shares its custom tooltip and its Enter LastName
      ' prompt with the LastName field.
      Dim TempString As String = UserDefinedToolTip("LastName")
      If TempString = "" Then
        Return "Enter LastName"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "Title"
  ''' <summary>
  ''' Maps to Title in tblProspectusItemLanguage, maximum length 200.
  ''' </summary>
  <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
  Public Property Title() As System.String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Title Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Title
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim PreviousValue As String = ItemModel.Title
        If ChangePropertyValue(Of String)(ItemModel.Title, value, NameOf(Title)) = True Then
          RaisePropertyChanged(NameOf(Title))
          ' Title_Visible is announced with the title because View mode hides an empty one.
          RaisePropertyChanged(NameOf(Title_Visible))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)(NameOf(ItemModel.Title), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Title_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(Title), TempString) = False Then
        ' Fallback label Title for key Title.
        Return XperiosLanguage.GetLanguageString(NameOf(Title), "Title")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property Title_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Title))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing title hides the field in View mode.
            If Title = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Title_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(Title))
      If TempString = "" Then
        Return "Enter Title"
      End If
      Return TempString
    End Get
  End Property

#End Region

#Region "TuitionApplicant"
  ''' <summary>
  ''' Non-nullable Guid column TuitionApplicant in tblTuitionApplicant.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
  Public Property TuitionApplicant() As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TuitionApplicant
      Else
        ' With no model the Guid type's default value is returned, since the property cannot be
        ' Nothing.
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Guid)
      If ItemModel IsNot Nothing Then
        Dim PreviousValue As Guid = ItemModel.TuitionApplicant
        If ChangePropertyValue(Of Guid)(ItemModel.TuitionApplicant, value, NameOf(TuitionApplicant)) = True Then
          ' Only TuitionApplicant is announced on a real change.
          RaisePropertyChanged(NameOf(TuitionApplicant))
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Guid)(NameOf(ItemModel.TuitionApplicant), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TuitionApplicant_Label() As String
    Get
      Dim TempString As String = ""
      If UserGetLabelDsc(NameOf(TuitionApplicant), TempString) = False Then
        ' Fallback label Tuition Applicant for key TuitionApplicant.
        Return XperiosLanguage.GetLanguageString(NameOf(TuitionApplicant), "Tuition Applicant")
      End If
      Return TempString
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Under UseDefault this Guid stays visible in every view mode.
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ToolTip() As String
    Get
      Dim TempString As String = UserDefinedToolTip(NameOf(TuitionApplicant))
      If TempString = "" Then
        Return "Enter TuitionApplicant"
      End If
      Return TempString
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Passes through to the owning collection's updateable view model, giving Nothing when there is
  ''' no collection. The ParentCollection cast still throws if the stored collection is of another
  ''' type.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same pass-through as ParentUpdateableViewModel, but for the collection's container view model;
  ''' also Nothing when no collection is set.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If

    End Get
  End Property
#End Region

#Region "Define Child ViewModels"

#End Region

#Region "DAL"

#End Region

#Region "Constructor"
  ''' <summary>
  ''' ParentCollection is the list this item belongs to, and Attach decides whether the item joins
  ''' that list's VmList and flags it when properties change.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As TuitionApplicant_SelectWaitingListByVenueViewModelCollection, ByVal Attach As Boolean)
    MyBase.New()
    ' In design mode no collection is stored and nothing is attached, so Attached keeps its base
    ' value and ParentCollection stays whatever the base provides.
    If Bootstrapper.IsDesignMode = False Then

      ' The collection is stored even when Attach is False, so ParentCollection and the two parent
      ' view-model properties still work for a detached item.
      ParentListCollection = ParentCollection
      Me.Attached = Attach

      ' Only an attached item adds itself to VmList; the constructor performs no duplicate check,
      ' so constructing twice with the same collection adds two entries.
      If Attach = True Then
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If

    ' Set before InitialiseViewModel and DefineMenuToolBar run, so both see this type description;
    ' these three steps run in design mode too.
    Me.ItemTypeDsc = "TuitionApplicant_SelectWaitingListByVenues"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Builds a stand-alone item for designer previews around a fresh collection and a fresh, empty
  ''' model.
  ''' </summary>
  Public Shared ReadOnly Property TuitionApplicant_SelectWaitingListByVenueViewModel_DesignMode As TuitionApplicant_SelectWaitingListByVenueViewModel
    Get
      ' Passes Attach True, but when called in design mode the constructor skips attaching;
      ' outside design mode the item joins the VmList of this throwaway collection.
      Dim TempVM As New TuitionApplicant_SelectWaitingListByVenueViewModel(New TuitionApplicant_SelectWaitingListByVenueViewModelCollection, True)
      Dim TempModel As New Models.TuitionApplicant_SelectWaitingListByVenueModel()
      ' The model is placed straight into ItemModelBase, so none of the property setters run and
      ' nothing is marked modified.
      TempVM.ItemModelBase = TempModel
      Return TempVM
    End Get
  End Property

#End Region


End Class
