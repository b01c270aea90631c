Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of a contact's received secure e-mail and text message list. Each field has a value
''' property that writes to ItemModel and flags the row as changed. Each also has _Label, _Visible
''' and _ToolTip companions, where user code gets the first say.
''' </summary>
Public Class ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel
  Inherits ListItemBaseViewModel

  Public ReadOnly Property ParentCollection As ContactActivity_SelectEmailTextSecureMessagesReceivedViewModelCollection
    Get
      ' DirectCast returns Nothing when no parent list is set. It throws InvalidCastException if
      ' the base holds a list of another type.
      Return DirectCast(ParentListCollection, ContactActivity_SelectEmailTextSecureMessagesReceivedViewModelCollection)
    End Get
  End Property

  Public Property ItemModel As ContactActivity_SelectEmailTextSecureMessagesReceivedModel
    Get
      ' This is a typed view of the base model; reading it throws InvalidCastException if
      ' ItemModelBase holds a different model type.
      Return DirectCast(ItemModelBase, ContactActivity_SelectEmailTextSecureMessagesReceivedModel)
    End Get
    Set(value As ContactActivity_SelectEmailTextSecureMessagesReceivedModel)
      ItemModelBase = DirectCast(value, IBaseModel)
    End Set
  End Property
#Region "Bindable Properties and Methods"

  ''' <summary>
  ''' This section is for any properties that will be of use to a View via 
  ''' Data Binding or Commands.
  ''' </summary>
  ''' <remarks></remarks>

  ''' <summary>
  ''' ContactActivity : ContactActivity
  ''' </summary>
  ''' <value>Returns/sets a System.Guid value</value>
  ''' <returns>System.Guid</returns>
  ''' <remarks></remarks>
  <VSEditor("tblContactActivity", "ContactActivity")>
  Public Property ContactActivity As Guid
    Get
      If IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
      ' Return Nothing from a Guid property yields Guid.Empty, the same value design mode returns,
      ' so a missing model and an empty key look alike to callers.
      If (ItemModel Is Nothing) Then Return Nothing
      Return ItemModel.ContactActivity
    End Get
    Set(value As Guid)
      If (ItemModel Is Nothing) Then Exit Property
      ' The old value is read before ChangePropertyValue writes to the model, so PropertyModified
      ' receives the value being replaced.
      Dim _OldValue = ItemModel.ContactActivity
      If ChangePropertyValue(ItemModel.ContactActivity, value, "ContactActivity") Then RaisePropertyChanged("ContactActivity")
      ' These steps run whether or not ChangePropertyValue reported a change. Assigning the same
      ' value still marks the model, this row and, when attached, the parent list as modified.
      ItemModel.MarkAsModified()
      ' Only an attached row flags its parent collection. A detached row still holds its parent
      ' reference, but its edits do not mark the list.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ContactActivity", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the label for the property: ContactActivity
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ContactActivity_Label As String
    Get
      Dim _Val As String = ""
      ' A user-defined label wins. Otherwise the language table supplies it, with the English text
      ' as the fallback.
      If Not UserGetLabelDsc("ContactActivity", _Val) Then
        _Val = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility for the property: ContactActivity
  ''' </summary>
  ''' <value>Returns a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ContactActivity_Visible As Boolean
    Get
      ' User code decides first, and the view mode applies only when user code does not override.
      ' Any result outside these three cases falls through to False.
      Select Case UserCodeCheckVisibility("ContactActivity")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_Not_Overridden
          ' Both branches return True, so this field shows in every view mode unless user code
          ' hides it.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the tooltip for the property: ContactActivity
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ContactActivity_ToolTip As String
    Get
      ' When no user tooltip is set, the fallback is fixed English text rather than a
      ' language-table lookup.
      Dim _Val As String = UserDefinedToolTip("ContactActivity")
      If (_Val = "") Then _Val = "Enter ContactActivity"
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' ContactActivityItem : ContactActivityItem
  ''' </summary>
  ''' <value>Returns/sets a System.Guid value</value>
  ''' <returns>System.Guid</returns>
  ''' <remarks></remarks>
  <VSEditor("tblContactActivityItem", "ContactActivityItem")>
  Public Property ContactActivityItem As Guid
    Get
      If IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If (ItemModel Is Nothing) Then Return Nothing
      Return ItemModel.ContactActivityItem
    End Get
    Set(value As Guid)
      If (ItemModel Is Nothing) Then Exit Property
      Dim _OldValue = ItemModel.ContactActivityItem
      If ChangePropertyValue(ItemModel.ContactActivityItem, value, "ContactActivityItem") Then RaisePropertyChanged("ContactActivityItem")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ContactActivityItem", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the label for the property: ContactActivityItem
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ContactActivityItem_Label As String
    Get
      Dim _Val As String = ""
      If Not UserGetLabelDsc("ContactActivityItem", _Val) Then
        _Val = XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility for the property: ContactActivityItem
  ''' </summary>
  ''' <value>Returns a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ContactActivityItem_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_Not_Overridden
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the tooltip for the property: ContactActivityItem
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ContactActivityItem_ToolTip As String
    Get
      Dim _Val As String = UserDefinedToolTip("ContactActivityItem")
      If (_Val = "") Then _Val = "Enter ContactActivityItem"
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' ContactActivityType : ContactActivityType
  ''' </summary>
  ''' <value>Returns/sets an Integer value</value>
  ''' <returns>Integer</returns>
  ''' <remarks></remarks>
  <VSEditor("tblContactActivity", "ContactActivityType")>
  Public Property ContactActivityType As Integer
    Get
      If IsDesignMode Then Return 1
      ' Return Nothing here yields 0, which ContactActivityType_Visible treats as unset and hides
      ' in View mode.
      If (ItemModel Is Nothing) Then Return Nothing
      Return ItemModel.ContactActivityType
    End Get
    Set(value As Integer)
      If (ItemModel Is Nothing) Then Exit Property
      Dim _OldValue = ItemModel.ContactActivityType
      If ChangePropertyValue(ItemModel.ContactActivityType, value, "ContactActivityType") Then RaisePropertyChanged("ContactActivityType")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ContactActivityType", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the label for the property: ContactActivityType
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ContactActivityType_Label As String
    Get
      Dim _Val As String = ""
      If Not UserGetLabelDsc("ContactActivityType", _Val) Then
        _Val = XperiosLanguage.GetLanguageString("ContactActivityType", "Contact Activity Type")
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility for the property: ContactActivityType
  ''' </summary>
  ''' <value>Returns a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ContactActivityType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityType")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_Not_Overridden
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a type of 0 is hidden. In any other view mode the field always shows
            ' unless user code overrides it.
            If (ContactActivityType = 0) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the tooltip for the property: ContactActivityType
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ContactActivityType_ToolTip As String
    Get
      Dim _Val As String = UserDefinedToolTip("ContactActivityType")
      If (_Val = "") Then _Val = "Enter ContactActivityType"
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Formatted version of property : DateStamp
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property DateStamp_Formatted As String
    Get
      Dim _Val As String = ""
      ' The dd-MMM-yy format gives a two-digit day, the current UI culture's month abbreviation
      ' and a two-digit year. With no model the getter supplies Date's default, which renders as
      ' 01-Jan-01 under an English UI culture.
      If Not UserGetFormattedValue("DateStamp", _Val) Then _Val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateStamp)
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' DateStamp : DateStamp
  ''' </summary>
  ''' <value>Returns/sets a System.DateTime value</value>
  ''' <returns>System.DateTime</returns>
  ''' <remarks></remarks>
  <VSEditor("tblContactActivity", "DateStamp")>
  Public Property DateStamp As Date
    Get
      If IsDesignMode Then Return CDate("01-Jan-2000")
      If (ItemModel Is Nothing) Then Return Nothing
      Return ItemModel.DateStamp
    End Get
    Set(value As Date)
      If (ItemModel Is Nothing) Then Exit Property
      Dim _OldValue = ItemModel.DateStamp
      ' DateStamp_Formatted is derived from DateStamp, so bound views need both notifications to
      ' refresh.
      If ChangePropertyValue(ItemModel.DateStamp, value, "DateStamp") Then
        RaisePropertyChanged("DateStamp")
        RaisePropertyChanged("DateStamp_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("DateStamp", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the label for the property: DateStamp
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property DateStamp_Label As String
    Get
      Dim _Val As String = ""
      If Not UserGetLabelDsc("DateStamp", _Val) Then
        _Val = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility for the property: DateStamp
  ''' </summary>
  ''' <value>Returns a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property DateStamp_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateStamp")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_Not_Overridden
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' CDate(Nothing) is Date's default value, so a date stamp that was never set, or a row
            ' with no model, is hidden in View mode.
            If (DateStamp = CDate(Nothing)) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the tooltip for the property: DateStamp
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property DateStamp_ToolTip As String
    Get
      Dim _Val As String = UserDefinedToolTip("DateStamp")
      If (_Val = "") Then _Val = "Enter DateStamp"
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' FirstName : FirstName
  ''' </summary>
  ''' <value>Returns/sets a String value</value>
  ''' <returns>String</returns>
  ''' <remarks></remarks>
  <VSEditor("tblcontact", "FirstName", MaxLength:=30)>
  Public Property FirstName As String
    Get
      If IsDesignMode Then Return "(FirstName Value)"
      If (ItemModel Is Nothing) Then Return Nothing
      Return ItemModel.FirstName
    End Get
    Set(value As String)
      If (ItemModel Is Nothing) Then Exit Property
      ' A Nothing assignment is ignored and marks nothing, so the name can only be emptied by
      ' assigning "". The getter can still return Nothing when the model holds it.
      If (value Is Nothing) Then Exit Property
      Dim _OldValue = ItemModel.FirstName
      If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then RaisePropertyChanged("FirstName")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("FirstName", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the label for the property: FirstName
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property FirstName_Label As String
    Get
      Dim _Val As String = ""
      If Not UserGetLabelDsc("FirstName", _Val) Then
        _Val = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility for the property: FirstName
  ''' </summary>
  ''' <value>Returns a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_Not_Overridden
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string "=" treats Nothing as equal to "", so a first name that is missing or
            ' empty is hidden in View mode.
            If (FirstName = "") Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the tooltip for the property: FirstName
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property FirstName_ToolTip As String
    Get
      Dim _Val As String = UserDefinedToolTip("FirstName")
      If (_Val = "") Then _Val = "Enter FirstName"
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' FromContactID : ContactID
  ''' </summary>
  ''' <value>Returns/sets a System.Guid value</value>
  ''' <returns>System.Guid</returns>
  ''' <remarks></remarks>
  <VSEditor("tblcontact", "FromContactID")>
  Public Property FromContactID As Guid
    Get
      If IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If (ItemModel Is Nothing) Then Return Nothing
      Return ItemModel.FromContactID
    End Get
    Set(value As Guid)
      If (ItemModel Is Nothing) Then Exit Property
      Dim _OldValue = ItemModel.FromContactID
      If ChangePropertyValue(ItemModel.FromContactID, value, "FromContactID") Then RaisePropertyChanged("FromContactID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("FromContactID", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the label for the property: FromContactID
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property FromContactID_Label As String
    Get
      Dim _Val As String = ""
      If Not UserGetLabelDsc("FromContactID", _Val) Then
        _Val = XperiosLanguage.GetLanguageString("FromContactID", "From Contact ID")
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility for the property: FromContactID
  ''' </summary>
  ''' <value>Returns a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property FromContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FromContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_Not_Overridden
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the tooltip for the property: FromContactID
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property FromContactID_ToolTip As String
    Get
      ' The tooltip is looked up under the ContactID key, matching the ContactID mapping in the
      ' summary above, not under FromContactID.
      Dim _Val As String = UserDefinedToolTip("ContactID")
      If (_Val = "") Then _Val = "Enter ContactID"
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' LastName : LastName
  ''' </summary>
  ''' <value>Returns/sets a String value</value>
  ''' <returns>String</returns>
  ''' <remarks></remarks>
  <VSEditor("tblcontact", "LastName", MaxLength:=30)>
  Public Property LastName As String
    Get
      If IsDesignMode Then Return "(LastName Value)"
      If (ItemModel Is Nothing) Then Return Nothing
      Return ItemModel.LastName
    End Get
    Set(value As String)
      If (ItemModel Is Nothing) Then Exit Property
      If (value Is Nothing) Then Exit Property
      Dim _OldValue = ItemModel.LastName
      If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then RaisePropertyChanged("LastName")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("LastName", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the label for the property: LastName
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property LastName_Label As String
    Get
      Dim _Val As String = ""
      If Not UserGetLabelDsc("LastName", _Val) Then
        _Val = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility for the property: LastName
  ''' </summary>
  ''' <value>Returns a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_Not_Overridden
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If (LastName = "") Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the tooltip for the property: LastName
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property LastName_ToolTip As String
    Get
      Dim _Val As String = UserDefinedToolTip("LastName")
      If (_Val = "") Then _Val = "Enter LastName"
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Subject : Subject
  ''' </summary>
  ''' <value>Returns/sets a String value</value>
  ''' <returns>String</returns>
  ''' <remarks></remarks>
  <VSEditor("tblContactActivity", "Subject", MaxLength:=150)>
  Public Property Subject As String
    Get
      If IsDesignMode Then Return "(Subject Value)"
      If (ItemModel Is Nothing) Then Return Nothing
      Return ItemModel.Subject
    End Get
    Set(value As String)
      If (ItemModel Is Nothing) Then Exit Property
      If (value Is Nothing) Then Exit Property
      Dim _OldValue = ItemModel.Subject
      If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then RaisePropertyChanged("Subject")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Subject", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the label for the property: Subject
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property Subject_Label As String
    Get
      Dim _Val As String = ""
      If Not UserGetLabelDsc("Subject", _Val) Then
        _Val = XperiosLanguage.GetLanguageString("Subject", "Subject")
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility for the property: Subject
  ''' </summary>
  ''' <value>Returns a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_Not_Overridden
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If (Subject = "") Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the tooltip for the property: Subject
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim _Val As String = UserDefinedToolTip("Subject")
      If (_Val = "") Then _Val = "Enter Subject"
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Formatted version of property : ViewedDate
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ViewedDate_Formatted As String
    Get
      Dim _Val As String = ""
      If Not UserGetFormattedValue("ViewedDate", _Val) Then
        ' With no viewed date the result stays "", so an unviewed message shows a blank cell
        ' rather than a default date.
        If ViewedDate.HasValue Then _Val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ViewedDate)
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' ViewedDate : ViewedDate
  ''' </summary>
  ''' <value>Returns/sets a System.Nullable(Of DateTime) value</value>
  ''' <returns>System.Nullable(Of DateTime)</returns>
  ''' <remarks></remarks>
  <VSEditor("tblContactActivityItem", "ViewedDate")>
  Public Property ViewedDate As DateTime?
    Get
      ' Design mode shows a sample date so the Formatted and Visible companions have something to
      ' display.
      If IsDesignMode Then Return CDate("01-Jan-2000")
      If (ItemModel Is Nothing) Then Return Nothing
      If ItemModel.ViewedDate.HasValue Then
        Return ItemModel.ViewedDate
      End If
      Return Nothing
    End Get
    Set(value As DateTime?)
      If (ItemModel Is Nothing) Then Exit Property
      Dim _OldValue = ItemModel.ViewedDate
      ' ViewedDate_Visible depends on HasValue, so it is raised together with the value and its
      ' formatted text whenever the date changes.
      If ChangePropertyValue(ItemModel.ViewedDate, value, "ViewedDate") Then
        RaisePropertyChanged("ViewedDate")
        RaisePropertyChanged("ViewedDate_Formatted")
        RaisePropertyChanged("ViewedDate_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ViewedDate", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the label for the property: ViewedDate
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ViewedDate_Label As String
    Get
      Dim _Val As String = ""
      If Not UserGetLabelDsc("ViewedDate", _Val) Then
        _Val = XperiosLanguage.GetLanguageString("ViewedDate", "Viewed Date")
      End If
      Return _Val
    End Get
  End Property

  ''' <summary>
  ''' Handles the additional class aspects for a datetime property that's use for event management
  ''' </summary>
  ''' <value>Returns/sets a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  Public Property ViewedDate_IsChecked As Boolean
    Get
      ' Checked simply means a viewed date exists; no separate flag is stored.
      Return ViewedDate.HasValue
    End Get
    Set(value As Boolean)
      ' The old state recorded here is the checked flag, not the date, so PropertyModified
      ' receives a Boolean for this entry.
      Dim _OldValue = ViewedDate.HasValue
      ' This goes through the ViewedDate setter, so the model and the modified flags are updated
      ' there. With no model that setter exits, but the notifications below still fire.
      If Not (value) Then
        ViewedDate = Nothing
      Else
        ' Checking sets today's local date with the time cleared. It replaces any date already
        ' present, even when the box was already checked.
        ViewedDate = DateTime.Now.Date
      End If
      RaisePropertyChanged("ViewedDate_IsChecked")
      RaisePropertyChanged("ViewedDate_Visible")
      PropertyModified("ViewedDate_IsChecked", _OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Returns the visibility for the property: ViewedDate
  ''' </summary>
  ''' <value>Returns a Boolean value</value>
  ''' <returns>System.Boolean</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ViewedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ViewedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UserCode_Not_Overridden
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not (ViewedDate.HasValue) Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Returns the tooltip for the property: ViewedDate
  ''' </summary>
  ''' <value>Returns a String value</value>
  ''' <returns>System.String</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ViewedDate_ToolTip As String
    Get
      Dim _Val As String = UserDefinedToolTip("ViewedDate")
      If (_Val = "") Then _Val = "Enter ViewedDate"
      Return _Val
    End Get
  End Property
#End Region

  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' Returns Nothing for an item with no parent collection, as in design mode, instead of
      ' throwing.
      If (ParentCollection Is Nothing) Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If (ParentCollection Is Nothing) Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  ''' <summary>
  ''' Outside design mode the item is linked to its collection and is added to VmList only when
  ''' Attach is True. Passing Attach as True with a Nothing collection throws at the Add.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As ContactActivity_SelectEmailTextSecureMessagesReceivedViewModelCollection, ByVal Attach As Boolean)
    If Not IsDesignMode Then
      MyBase.ParentListCollection = ParentCollection
      Attached = Attach
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    ' The item type description is set before the initialisation calls below run.
    MyBase.ItemTypeDsc = "ContactActivity_SelectEmailTextSecureMessagesReceiveds"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Shared ReadOnly Property ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel_DesignMode As ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel
    Get
      ' Each read builds a new instance with its own empty collection and model, so design-time
      ' uses share nothing.
      Dim _newViewModel As New ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel(New ContactActivity_SelectEmailTextSecureMessagesReceivedViewModelCollection, True)
      Dim _newModel As New ContactActivity_SelectEmailTextSecureMessagesReceivedModel
      _newViewModel.ItemModelBase = _newModel
      Return _newViewModel
    End Get
  End Property

End Class
