Option Strict Off
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class StudyMember_SelectReInvitesViewModel
  Inherits ListItemBaseViewModel


#Region " 4. Display Items: "


#Region "    ParentCollection:"

  ''' <summary>
  ''' Parent Collection (strongly typed to ParentCollection)
  ''' </summary>
  Public ReadOnly Property ParentCollection As StudyMember_SelectReInvitesViewModelCollection
    Get
      ' This is narrowed implicitly under Option Strict Off, so it fails at run time if
      ' ParentListCollection holds any other collection type.
      Return Me.ParentListCollection
    End Get
  End Property

#End Region

#Region "    ItemModel:"

  ''' <summary>
  ''' Child Model (strongly typed to ItemModel)
  ''' </summary>
  Public Property ItemModel As StudyMember_SelectReInvitesModel
    Get
      ' The same implicit narrowing applies here: ItemModelBase must hold a
      ' StudyMember_SelectReInvitesModel or Nothing.
      Return Me.ItemModelBase
    End Get
    Set(value As StudyMember_SelectReInvitesModel)
      Me.ItemModelBase = value
    End Set
  End Property

#End Region

#End Region

#Region " 5. StudyMember_SelectReInvites Property Setters: "


#Region "    Debtor: "

  <VSEditor("tblStudyMember", "Debtor")>
  Public Property Debtor As Guid?
    Get
      ' In design mode the model is never read, so the designer needs no loaded data.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          If ItemModel.Debtor.HasValue Then
            Return ItemModel.Debtor
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As Guid?)

      ' With no model the assignment is dropped silently, and no modified flag is set.
      If ItemModel Is Nothing Then
        ' Do nothing....
      Else
        ' This is captured before ChangePropertyValue so that PropertyModified receives the
        ' value from before the edit.
        Dim msCurrentValue As Guid? = ItemModel.Debtor
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("Debtor")
          ' Debtor_Visible depends on HasValue under ShowHideIfEmpty, so it has to be re-read
          ' whenever the value changes.
          RaisePropertyChanged("Debtor_Visible")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' This and the flags below run even when ChangePropertyValue reports no change, so
        ' assigning the same value still marks the model, row and parent as modified. Only
        ' attached rows flag the parent.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("Debtor", msCurrentValue, True)
      End If

    End Set

  End Property

  Public ReadOnly Property Debtor_Label As String
    Get
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("Debtor", msUserDsc) Then
        ' A label set by the user always wins over the localised default looked up by field
        ' name.
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Check State Property - If non-null or non-empty then returns true"
  ''' </summary>
  Public Property Debtor_IsChecked As Boolean
    Get
      ' This is true whenever Debtor holds a value, so setting it to False clears Debtor.
      Return Me.Debtor.HasValue
    End Get

    Set(ByVal value As Boolean)

      ' The checked state is read before the assignment below so that PropertyModified gets the
      ' state from before the edit.
      Dim mbCurrentValue As Boolean

      'Keep a Copy of the Old value for raising events later
      mbCurrentValue = Debtor.HasValue

      If value = False Then
        'Set Debtor to Null
        Debtor = Nothing
      Else
        Debtor = Nothing
      End If
      'Raise any 'Listener' Events here ...
      RaisePropertyChanged("Debtor_IsChecked")
      ' These are raised on every set, even when Debtor did not change.
      RaisePropertyChanged("Debtor_Visible")

      'Set Property Value to the Model " "
      PropertyModified("Debtor_IsChecked", mbCurrentValue, True)

    End Set

  End Property

  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      ' The user's visibility setting for this field decides. ShowHideIfEmpty hides an empty
      ' value only in View mode, so the field stays editable in every other mode.
      Select Case UserCodeCheckVisibility("Debtor")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any setting not listed above hides the field.
        Case Else
          Return False

      End Select

    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property Debtor_ToolTip As String
    Get
      'Get the custom User defined Tooltip for Debtor - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("Debtor")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter Debtor"

      ' The tooltip = "" test above also catches Nothing, because VB treats Nothing as an empty
      ' string in that comparison.
      Return tooltip

    End Get
  End Property


#End Region

#Region "    Email: "

  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public Property Email As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Email Value)"
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.Email
        End If
      End If
    End Get
    Set(value As String)

      ' Nothing is ignored rather than written, so a string field has to be cleared by assigning
      ' "".
      If value Is Nothing Then
        ' Do nothing....

      ElseIf ItemModel Is Nothing Then
        ' Do nothing....

      Else
        'Keep a Copy of the Old value for raising events later
        Dim msCurrentValue As String = ItemModel.Email
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.Email, value, "Email") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("Email")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' This runs even when the value is unchanged, and only attached rows flag the parent
        ' collection.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("Email", msCurrentValue, True)


      End If

    End Set

  End Property

  ''' <summary>
  ''' PropertyDsc: "The  description"
  ''' FieldName: "Email",  Source Table: "tblContact"
  ''' </summary>
  Public ReadOnly Property Email_Label As String
    Get
      '  Check if the predefined Label has been overridden by the User and use that instead
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("Email", msUserDsc) Then
        ' The user's label takes precedence over the localised default.
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("Email", "Email")
      End If
    End Get
  End Property

  Public ReadOnly Property Email_Visible As Boolean
    Get
      ' ShowHideIfEmpty hides the field only in View mode when Email is empty, and shows it in
      ' every other mode so it can be filled in.
      Select Case UserCodeCheckVisibility("Email")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing and "" both count as empty here under VB string comparison.
            If Email = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any unrecognised setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property Email_ToolTip As String
    Get
      'Get the custom User defined Tooltip for Email - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("Email")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter Email"

      ' An empty or missing user tooltip falls back to the fixed "Enter" text.
      Return tooltip

    End Get
  End Property


#End Region

#Region "    EnquiryTelNo: "

  <VSEditor("", "EnquiryTelNo", MaxLength:=30)>
  Public Property EnquiryTelNo As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(EnquiryTelNo Value)"
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.EnquiryTelNo
        End If
      End If
    End Get
    Set(value As String)

      ' A Nothing value never reaches the model; assign "" to clear the number.
      If value Is Nothing Then
        ' Do nothing....

      ElseIf ItemModel Is Nothing Then
        ' Do nothing....

      Else
        'Keep a Copy of the Old value for raising events later
        Dim msCurrentValue As String = ItemModel.EnquiryTelNo
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.EnquiryTelNo, value, "EnquiryTelNo") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("EnquiryTelNo")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' Repeating the same value still marks the row modified, and attached rows also flag the
        ' parent.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("EnquiryTelNo", msCurrentValue, True)


      End If

    End Set

  End Property

  ''' <summary>
  ''' PropertyDsc: "The  description"
  ''' FieldName: "EnquiryTelNo",  Source Table: ""
  ''' </summary>
  Public ReadOnly Property EnquiryTelNo_Label As String
    Get
      '  Check if the predefined Label has been overridden by the User and use that instead
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("EnquiryTelNo", msUserDsc) Then
        ' The user override is returned only when UserGetLabelDsc reports one.
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
      End If
    End Get
  End Property

  Public ReadOnly Property EnquiryTelNo_Visible As Boolean
    Get
      ' ShowHideIfEmpty hides the field only in View mode when the number is empty or Nothing.
      Select Case UserCodeCheckVisibility("EnquiryTelNo")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If EnquiryTelNo = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Settings outside the three handled cases hide the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property EnquiryTelNo_ToolTip As String
    Get
      'Get the custom User defined Tooltip for EnquiryTelNo - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("EnquiryTelNo")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter EnquiryTelNo"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    FirstName: "

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.FirstName
        End If
      End If
    End Get
    Set(value As String)

      ' A Nothing value is ignored, and an empty string is the way to clear the name.
      If value Is Nothing Then
        ' Do nothing....

      ElseIf ItemModel Is Nothing Then
        ' Do nothing....

      Else
        'Keep a Copy of the Old value for raising events later
        Dim msCurrentValue As String = ItemModel.FirstName
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("FirstName")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' Modified flags are set whether or not the name actually changed.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("FirstName", msCurrentValue, True)


      End If

    End Set

  End Property

  ''' <summary>
  ''' PropertyDsc: "Student First Name"
  ''' FieldName: "FirstName",  Source Table: "tblContact"
  ''' </summary>
  Public ReadOnly Property FirstName_Label As String
    Get
      '  Check if the predefined Label has been overridden by the User and use that instead
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("FirstName", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
    End Get
  End Property

  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      ' An empty first name is hidden only in View mode under ShowHideIfEmpty, and is visible
      ' elsewhere for entry.
      Select Case UserCodeCheckVisibility("FirstName")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing compares equal to "" here, so a missing name counts as empty.
            If FirstName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any unknown setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property FirstName_ToolTip As String
    Get
      'Get the custom User defined Tooltip for FirstName - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("FirstName")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter FirstName"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    FromEmail: "

  <VSEditor("", "FromEmail", MaxLength:=128)>
  Public Property FromEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FromEmail Value)"
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.FromEmail
        End If
      End If
    End Get
    Set(value As String)

      ' A Nothing value leaves the model untouched, so clear the address by assigning "".
      If value Is Nothing Then
        ' Do nothing....

      ElseIf ItemModel Is Nothing Then
        ' Do nothing....

      Else
        'Keep a Copy of the Old value for raising events later
        Dim msCurrentValue As String = ItemModel.FromEmail
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.FromEmail, value, "FromEmail") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("FromEmail")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' This runs even when the address is unchanged, and only attached rows propagate the
        ' flag to the parent.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("FromEmail", msCurrentValue, True)


      End If

    End Set

  End Property

  ''' <summary>
  ''' PropertyDsc: "The  description"
  ''' FieldName: "FromEmail",  Source Table: ""
  ''' </summary>
  Public ReadOnly Property FromEmail_Label As String
    Get
      '  Check if the predefined Label has been overridden by the User and use that instead
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("FromEmail", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("FromEmail", "From Email")
      End If
    End Get
  End Property

  Public ReadOnly Property FromEmail_Visible As Boolean
    Get
      ' ShowHideIfEmpty hides an empty sender address only in View mode.
      Select Case UserCodeCheckVisibility("FromEmail")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If FromEmail = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any unlisted setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property FromEmail_ToolTip As String
    Get
      'Get the custom User defined Tooltip for FromEmail - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("FromEmail")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter FromEmail"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    LastName: "

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property LastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.LastName
        End If
      End If
    End Get
    Set(value As String)

      ' A Nothing value is skipped entirely, and no modified flag is set for it.
      If value Is Nothing Then
        ' Do nothing....

      ElseIf ItemModel Is Nothing Then
        ' Do nothing....

      Else
        'Keep a Copy of the Old value for raising events later
        Dim msCurrentValue As String = ItemModel.LastName
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("LastName")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' The row and the attached parent are flagged even when the name is the same as before.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("LastName", msCurrentValue, True)


      End If

    End Set

  End Property

  ''' <summary>
  ''' PropertyDsc: "Student Last Name"
  ''' FieldName: "LastName",  Source Table: "tblContact"
  ''' </summary>
  Public ReadOnly Property LastName_Label As String
    Get
      '  Check if the predefined Label has been overridden by the User and use that instead
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("LastName", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
    End Get
  End Property

  Public ReadOnly Property LastName_Visible As Boolean
    Get
      ' ShowHideIfEmpty hides an empty last name only in View mode.
      Select Case UserCodeCheckVisibility("LastName")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If LastName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any unrecognised setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property LastName_ToolTip As String
    Get
      'Get the custom User defined Tooltip for LastName - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("LastName")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter LastName"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    PupilFirstName: "

  <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
  Public Property PupilFirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.PupilFirstName
        End If
      End If
    End Get
    Set(value As String)

      ' A Nothing value is ignored, so assign "" to clear the pupil's first name.
      If value Is Nothing Then
        ' Do nothing....

      ElseIf ItemModel Is Nothing Then
        ' Do nothing....

      Else
        'Keep a Copy of the Old value for raising events later
        Dim msCurrentValue As String = ItemModel.PupilFirstName
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("PupilFirstName")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' Flags are set on every non-Nothing assignment, whether or not it changed anything.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("PupilFirstName", msCurrentValue, True)


      End If

    End Set

  End Property

  ''' <summary>
  ''' PropertyDsc: "Student Pupil First Name"
  ''' FieldName: "PupilFirstName",  Source Table: "tblContact"
  ''' </summary>
  Public ReadOnly Property PupilFirstName_Label As String
    Get
      '  Check if the predefined Label has been overridden by the User and use that instead
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("PupilFirstName", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
      End If
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_Visible As Boolean
    Get
      ' Visibility uses the PupilFirstName setting; an empty value is hidden only in View mode.
      Select Case UserCodeCheckVisibility("PupilFirstName")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilFirstName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any other setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property PupilFirstName_ToolTip As String
    Get
      'Get the custom User defined Tooltip for PupilFirstName - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("PupilFirstName")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter PupilFirstName"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    PupilID: "

  <VSEditor("tblStudyMember", "PupilID")>
  Public Property PupilID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          If ItemModel.PupilID.HasValue Then
            Return ItemModel.PupilID
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As Guid?)

      ' Without a model the assignment is dropped, and no event or flag is raised.
      If ItemModel Is Nothing Then
        ' Do nothing....
      Else
        ' This keeps the value from before the edit for PropertyModified.
        Dim msCurrentValue As Guid? = ItemModel.PupilID
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("PupilID")
          ' PupilID_Visible depends on HasValue, so it is refreshed together with the value.
          RaisePropertyChanged("PupilID_Visible")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' This runs even when ChangePropertyValue reports no change.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("PupilID", msCurrentValue, True)
      End If

    End Set

  End Property

  Public ReadOnly Property PupilID_Label As String
    Get
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("PupilID", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Check State Property - If non-null or non-empty then returns true"
  ''' </summary>
  Public Property PupilID_IsChecked As Boolean
    Get
      ' This is true only while PupilID holds a value.
      Return Me.PupilID.HasValue
    End Get

    Set(ByVal value As Boolean)

      ' This holds the checked state from before the assignment, for PropertyModified.
      Dim mbCurrentValue As Boolean

      'Keep a Copy of the Old value for raising events later
      mbCurrentValue = PupilID.HasValue

      If value = False Then
        'Set PupilID to Null
        PupilID = Nothing
      Else
        PupilID = Nothing
      End If
      'Raise any 'Listener' Events here ...
      RaisePropertyChanged("PupilID_IsChecked")
      ' Raised on every set, whether or not PupilID changed.
      RaisePropertyChanged("PupilID_Visible")

      'Set Property Value to the Model " "
      PropertyModified("PupilID_IsChecked", mbCurrentValue, True)

    End Set

  End Property

  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      ' ShowHideIfEmpty hides a PupilID without a value only in View mode.
      Select Case UserCodeCheckVisibility("PupilID")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any unhandled setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property PupilID_ToolTip As String
    Get
      'Get the custom User defined Tooltip for PupilID - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("PupilID")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter PupilID"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    ReplyEmail: "

  <VSEditor("", "ReplyEmail", MaxLength:=128)>
  Public Property ReplyEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ReplyEmail Value)"
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.ReplyEmail
        End If
      End If
    End Get
    Set(value As String)

      ' A Nothing value never reaches the model, so clear the reply address with "".
      If value Is Nothing Then
        ' Do nothing....

      ElseIf ItemModel Is Nothing Then
        ' Do nothing....

      Else
        'Keep a Copy of the Old value for raising events later
        Dim msCurrentValue As String = ItemModel.ReplyEmail
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.ReplyEmail, value, "ReplyEmail") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("ReplyEmail")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' Assigning the same address still marks the row, and an attached parent, as modified.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("ReplyEmail", msCurrentValue, True)


      End If

    End Set

  End Property

  ''' <summary>
  ''' PropertyDsc: "The  description"
  ''' FieldName: "ReplyEmail",  Source Table: ""
  ''' </summary>
  Public ReadOnly Property ReplyEmail_Label As String
    Get
      '  Check if the predefined Label has been overridden by the User and use that instead
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("ReplyEmail", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
      End If
    End Get
  End Property

  Public ReadOnly Property ReplyEmail_Visible As Boolean
    Get
      ' ShowHideIfEmpty hides an empty reply address only in View mode.
      Select Case UserCodeCheckVisibility("ReplyEmail")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ReplyEmail = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any setting outside the handled cases hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property ReplyEmail_ToolTip As String
    Get
      'Get the custom User defined Tooltip for ReplyEmail - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("ReplyEmail")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter ReplyEmail"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    ZendevioContactID: "

  <VSEditor("tblContact", "ZendevioContactID")>
  Public Property ZendevioContactID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          If ItemModel.ZendevioContactID.HasValue Then
            Return ItemModel.ZendevioContactID
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As Guid?)

      ' Without a model the assignment is discarded silently.
      If ItemModel Is Nothing Then
        ' Do nothing....
      Else
        ' The value from before the edit is kept here for PropertyModified.
        Dim msCurrentValue As Guid? = ItemModel.ZendevioContactID
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.ZendevioContactID, value, "ZendevioContactID") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("ZendevioContactID")
          ' ZendevioContactID_Visible depends on HasValue, so it is re-read on every change.
          RaisePropertyChanged("ZendevioContactID_Visible")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' Flags are set even when the value is unchanged.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("ZendevioContactID", msCurrentValue, True)
      End If

    End Set

  End Property

  Public ReadOnly Property ZendevioContactID_Label As String
    Get
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("ZendevioContactID", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Check State Property - If non-null or non-empty then returns true"
  ''' </summary>
  Public Property ZendevioContactID_IsChecked As Boolean
    Get
      ' This is true whenever ZendevioContactID holds a value.
      Return Me.ZendevioContactID.HasValue
    End Get

    Set(ByVal value As Boolean)

      ' This holds the checked state from before the assignment below.
      Dim mbCurrentValue As Boolean

      'Keep a Copy of the Old value for raising events later
      mbCurrentValue = ZendevioContactID.HasValue

      If value = False Then
        'Set ZendevioContactID to Null
        ZendevioContactID = Nothing
      Else
        ZendevioContactID = Nothing
      End If
      'Raise any 'Listener' Events here ...
      RaisePropertyChanged("ZendevioContactID_IsChecked")
      ' Raised unconditionally on every set.
      RaisePropertyChanged("ZendevioContactID_Visible")

      'Set Property Value to the Model " "
      PropertyModified("ZendevioContactID_IsChecked", mbCurrentValue, True)

    End Set

  End Property

  Public ReadOnly Property ZendevioContactID_Visible As Boolean
    Get
      ' ShowHideIfEmpty hides a ZendevioContactID without a value only in View mode.
      Select Case UserCodeCheckVisibility("ZendevioContactID")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ZendevioContactID.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any unhandled setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property ZendevioContactID_ToolTip As String
    Get
      'Get the custom User defined Tooltip for ZendevioContactID - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("ZendevioContactID")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter ZendevioContactID"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    Study: "

  <VSEditor("tblStudyMember", "Study")>
  Public Property Study As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.Study
        End If
      End If
    End Get
    Set(value As Guid)

      ' Without a model the assignment is ignored.
      If ItemModel Is Nothing Then
        ' Do nothing....
      Else
        ' The value from before the edit is kept for PropertyModified.
        Dim msCurrentValue As Guid = ItemModel.Study
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.Study, value, "Study") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("Study")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' Study_Visible does not depend on the value, so only Study is raised above. The flags
        ' here are set even when nothing changed.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("Study", msCurrentValue, True)
      End If

    End Set

  End Property

  Public ReadOnly Property Study_Label As String
    Get
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("Study", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("Study", "Study")
      End If
    End Get
  End Property

  Public ReadOnly Property Study_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Study")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
          ' Study is a non-nullable Guid, so no empty check is made and ShowHideIfEmpty shows it
          ' in every view mode.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select

        ' Any unlisted setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property Study_ToolTip As String
    Get
      'Get the custom User defined Tooltip for Study - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("Study")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter Study"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    StudyDsc: "

  <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
  Public Property StudyDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(StudyDsc Value)"
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.StudyDsc
        End If
      End If
    End Get
    Set(value As String)

      ' A Nothing value is ignored, so clear the description by assigning "".
      If value Is Nothing Then
        ' Do nothing....

      ElseIf ItemModel Is Nothing Then
        ' Do nothing....

      Else
        'Keep a Copy of the Old value for raising events later
        Dim msCurrentValue As String = ItemModel.StudyDsc
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.StudyDsc, value, "StudyDsc") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("StudyDsc")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' The row, and an attached parent, are flagged even when the description is unchanged.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("StudyDsc", msCurrentValue, True)


      End If

    End Set

  End Property

  ''' <summary>
  ''' PropertyDsc: "Study Description"
  ''' FieldName: "StudyDsc",  Source Table: "tblStudy"
  ''' </summary>
  Public ReadOnly Property StudyDsc_Label As String
    Get
      '  Check if the predefined Label has been overridden by the User and use that instead
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("StudyDsc", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("StudyDsc", "Study")
      End If
    End Get
  End Property

  Public ReadOnly Property StudyDsc_Visible As Boolean
    Get
      ' ShowHideIfEmpty hides an empty description only in View mode.
      Select Case UserCodeCheckVisibility("StudyDsc")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If StudyDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any unrecognised setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property StudyDsc_ToolTip As String
    Get
      'Get the custom User defined Tooltip for StudyDsc - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("StudyDsc")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter StudyDsc"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    StudyMember: "

  <VSEditor("tblStudyMember", "StudyMember")>
  Public Property StudyMember As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.StudyMember
        End If
      End If
    End Get
    Set(value As Guid)

      ' Without a model the assignment is dropped.
      If ItemModel Is Nothing Then
        ' Do nothing....
      Else
        ' The value from before the edit is kept for PropertyModified.
        Dim msCurrentValue As Guid = ItemModel.StudyMember
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.StudyMember, value, "StudyMember") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("StudyMember")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' StudyMember_Visible ignores the value, so only StudyMember is raised. Flags are set
        ' even when nothing changed.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("StudyMember", msCurrentValue, True)
      End If

    End Set

  End Property

  Public ReadOnly Property StudyMember_Label As String
    Get
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("StudyMember", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
      End If
    End Get
  End Property

  Public ReadOnly Property StudyMember_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StudyMember")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
          ' StudyMember is a non-nullable Guid, so it is never treated as empty and
          ' ShowHideIfEmpty always shows it.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select

        ' Any other setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property StudyMember_ToolTip As String
    Get
      'Get the custom User defined Tooltip for StudyMember - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("StudyMember")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter StudyMember"

      Return tooltip

    End Get
  End Property


#End Region

#Region "    Title: "

  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public Property Title As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Title Value)"
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          'Get Property Value from the Model " "
          Return ItemModel.Title
        End If
      End If
    End Get
    Set(value As String)

      ' A Nothing value is ignored, so clear the title with "".
      If value Is Nothing Then
        ' Do nothing....

      ElseIf ItemModel Is Nothing Then
        ' Do nothing....

      Else
        'Keep a Copy of the Old value for raising events later
        Dim msCurrentValue As String = ItemModel.Title
        'Get Property Value from the Model " "
        If ChangePropertyValue(ItemModel.Title, value, "Title") Then
          'Changed so Raise the appropriate events
          RaisePropertyChanged("Title")
        End If

        'Do any extra modifications (eg, concatenations etc.) - " "
        ItemModel.MarkAsModified()  ' Read 

        ' The flags are set whether or not the title changed.
        If Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True
        'Set Property Value to the Model " "
        PropertyModified("Title", msCurrentValue, True)


      End If

    End Set

  End Property

  ''' <summary>
  ''' PropertyDsc: "The Title of the Member"
  ''' FieldName: "Title",  Source Table: "tblContact"
  ''' </summary>
  Public ReadOnly Property Title_Label As String
    Get
      '  Check if the predefined Label has been overridden by the User and use that instead
      Dim msUserDsc = ""
      'Check if User has changed the default Label
      If UserGetLabelDsc("Title", msUserDsc) Then
        Return msUserDsc
      Else
        'Return the Table localised Field Default Label
        Return XperiosLanguage.GetLanguageString("Title", "Title")
      End If
    End Get
  End Property

  Public ReadOnly Property Title_Visible As Boolean
    Get
      ' ShowHideIfEmpty hides an empty title only in View mode.
      Select Case UserCodeCheckVisibility("Title")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHideIfEmpty
#Disable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Title = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
#Enable Warning BC42016 ' Conversion from 'ShowHideIfEmptyEnum' to 'ViewModeEnum' implied by assignment to 'Status'. Use 'Option Strict Off' statement to suppress.

        ' Any unlisted setting hides the field.
        Case Else
          Return False

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Get the ToolTip from the VSEditor Code
  ''' </summary>
  Public ReadOnly Property Title_ToolTip As String
    Get
      'Get the custom User defined Tooltip for Title - defined in VS Editor
      Dim tooltip As String = UserDefinedToolTip("Title")

      'If there is no custom Tooltip defined then get the default message
      If tooltip = "" Then tooltip = "Enter Title"

      Return tooltip

    End Get
  End Property


#End Region


#End Region

#Region " 6.    ParentCollection Properties: "

  Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
    Get
      ' ParentCollection is Nothing for design-mode rows, so both parent lookups return Nothing
      ' and callers must allow for that.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
    Get
      ' This uses the same Nothing fallback as ParentUpdateableViewModel.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property


#End Region


End Class
