' Exposes an application line's second-contact details, school, school start date and exam centre
' to a bound view, reading and writing each value through the wrapped ItemModel. Most fields
' follow one pattern: a value property whose setter writes into ItemModel through
' ChangePropertyValue, raises change notification, flags the model, this item and (when attached)
' the parent collection as modified, and passes the prior value to PropertyModified. Companion
' _Label, _Visible and _ToolTip properties first ask a user hook and fall back to built-in text or
' rules. Nullable fields add an _IsChecked flag that clears or seeds the value and re-raises the
' dependent notifications, and getters return placeholder values in design mode instead of
' touching ItemModel.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Imports System.Linq
Imports System.Threading
Imports System.Data.SqlClient
Imports System.ComponentModel


Partial Public Class ApplicationLineViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Primary ViewModel"

  ''' <summary>
  ''' The checked state is derived from Contact2RelationshipType.HasValue rather than stored, so it
  ''' cannot drift from the value. Unticking clears the value, but ticking assigns nothing, so the
  ''' getter keeps reporting unchecked until a value is set elsewhere.
  ''' </summary>
  Public Property Contact2RelationshipType_IsChecked() As Boolean
    Get
      Return Contact2RelationshipType.HasValue
    End Get
    Set(value As Boolean)

      ' The state is read before any change so that PropertyModified receives the checked state as
      ' it was before this assignment.
      Dim fieldVal As Boolean = Contact2RelationshipType.HasValue

      If Not value Then
        Contact2RelationshipType = Nothing
      Else
      End If

      RaisePropertyChanged("Contact2RelationshipType_IsChecked")
      ' Visibility is re-raised with the flag because, under Conditional rules in Standard view
      ' mode, the _Visible getter depends on the same HasValue test.
      RaisePropertyChanged("Contact2RelationshipType_Visible")
      PropertyModified(Of Boolean)("Contact2RelationshipType_IsChecked", fieldVal, True)

    End Set

  End Property


  ''' <summary>
  ''' The user hook decides first: Hidden and NotHidden are absolute, and any result the Select does
  ''' not list hides the field. Conditional depends on ViewMode.
  ''' </summary>
  Public ReadOnly Property Contact2RelationshipType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2RelationshipType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            ' In Standard view mode a conditional field shows only when it holds a value, so an
            ' unset relationship type is hidden there. Every other view mode shows it regardless.
            Return Contact2RelationshipType.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A user-defined tooltip wins when present. VB's = "" comparison is also true when the hook
  ''' returns Nothing, so either case falls back to the generated "Enter ..." text.
  ''' </summary>
  Public ReadOnly Property Contact2RelationshipType_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("Contact2RelationshipType")

      If tt = "" Then
        tt = "Enter Contact2RelationshipType"
      End If

      Return tt

    End Get
  End Property


  ''' <summary>
  ''' The attribute ties the property to its tblApplicationLine column and records a MaxLength of 10
  ''' for editors that read it.
  ''' </summary>
  <VSEditor("tblApplicationLine", "Contact2Title", MaxLength:=10)>
  Public Property Contact2Title() As String

    Get

      ' In the designer a fixed placeholder string is returned, so bound controls show something
      ' without a loaded ItemModel.
      If Bootstrapper.isDesignMode Then

        Return "(Contact2Title Value)"

      Else

        ' With no model attached the getter yields Nothing, and bound controls then show an empty
        ' field.
        If ItemModel IsNot Nothing Then
          Return ItemModel.Contact2Title
        Else
          Return Nothing
        End If

      End If

    End Get
    Set(value As String)

      ' A Nothing assignment is ignored entirely: nothing changes, no modified flag is set and
      ' PropertyModified is not called.
      If value IsNot Nothing Then

        ' The current value is captured before ChangePropertyValue runs, so the prior value
        ' reaches PropertyModified.
        Dim fieldVal As String = Me.ItemModel.Contact2Title

        ' Change notification is raised only when ChangePropertyValue returns True.
        If MyBase.ChangePropertyValue(ItemModel.Contact2Title, value, "Contact2Title") Then
          RaisePropertyChanged("Contact2Title")
        End If

        ' This and the flags below run whether or not the value actually differed, so assigning an
        ' equal non-Nothing string still marks the line modified.
        ItemModel.MarkAsModified()

        ' The parent collection is touched only while this item is Attached; the item's own
        ' Modified flag is set in either case.
        If Attached Then ParentCollection.Modified = True
        Modified = True

        ' The third argument is passed as True in every setter in this class.
        PropertyModified(Of String)("Contact2Title", fieldVal, True)

      End If

    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc may supply the label through result. When it returns False, GetTextString is
  ''' asked with the property key and a built-in default caption.
  ''' </summary>
  Public ReadOnly Property Contact2Title_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Contact2Title", result) Then
        result = EnsembleViewModel.GetTextString("Contact2Title", "Contact 2Title")
      End If

      Return result
    End Get
  End Property


  ''' <summary>
  ''' Under Conditional in Standard mode an empty title hides the field. Because VB treats Nothing
  ''' as equal to "", an unset title is hidden as well.
  ''' </summary>
  Public ReadOnly Property Contact2Title_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            If Contact2Title = "" Then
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
  ''' The same tooltip fallback applies, keyed by "Contact2Title".
  ''' </summary>
  Public ReadOnly Property Contact2Title_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("Contact2Title")

      If tt = "" Then
        tt = "Enter Contact2Title"
      End If

      Return tt

    End Get
  End Property


  ''' <summary>
  ''' MaxLength is 30 for this column.
  ''' </summary>
  <VSEditor("tblApplicationLine", "Contact2FirstName", MaxLength:=30)>
  Public Property Contact2FirstName() As String

    Get

      If Bootstrapper.isDesignMode Then

        Return "(Contact2FirstName Value)"

      Else

        If ItemModel IsNot Nothing Then
          Return ItemModel.Contact2FirstName
        Else
          Return Nothing
        End If

      End If

    End Get
    Set(value As String)

      ' Nothing is ignored here too, so a binding cannot clear the first name by pushing Nothing.
      If value IsNot Nothing Then

        Dim fieldVal As String = Me.ItemModel.Contact2FirstName

        If MyBase.ChangePropertyValue(ItemModel.Contact2FirstName, value, "Contact2FirstName") Then
          RaisePropertyChanged("Contact2FirstName")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("Contact2FirstName", fieldVal, True)

      End If

    End Set
  End Property

  ''' <summary>
  ''' Uses the same hook-then-GetTextString fallback as the other labels.
  ''' </summary>
  Public ReadOnly Property Contact2FirstName_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Contact2FirstName", result) Then
        result = EnsembleViewModel.GetTextString("Contact2FirstName", "Contact 2First Name")
      End If

      Return result
    End Get
  End Property


  ''' <summary>
  ''' Hidden in Standard mode when the first name is Nothing or empty; every other view mode shows
  ''' it.
  ''' </summary>
  Public ReadOnly Property Contact2FirstName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            If Contact2FirstName = "" Then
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

  Public ReadOnly Property Contact2FirstName_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("Contact2FirstName")

      If tt = "" Then
        tt = "Enter Contact2FirstName"
      End If

      Return tt

    End Get
  End Property


  ''' <summary>
  ''' MaxLength is 30 for this column.
  ''' </summary>
  <VSEditor("tblApplicationLine", "Contact2LastName", MaxLength:=30)>
  Public Property Contact2LastName() As String

    Get

      If Bootstrapper.isDesignMode Then

        Return "(Contact2LastName Value)"

      Else

        If ItemModel IsNot Nothing Then
          Return ItemModel.Contact2LastName
        Else
          Return Nothing
        End If

      End If

    End Get
    Set(value As String)

      ' A Nothing assignment leaves the last name and every modified flag untouched.
      If value IsNot Nothing Then

        Dim fieldVal As String = Me.ItemModel.Contact2LastName

        If MyBase.ChangePropertyValue(ItemModel.Contact2LastName, value, "Contact2LastName") Then
          RaisePropertyChanged("Contact2LastName")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("Contact2LastName", fieldVal, True)

      End If

    End Set
  End Property

  Public ReadOnly Property Contact2LastName_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Contact2LastName", result) Then
        result = EnsembleViewModel.GetTextString("Contact2LastName", "Contact 2Last Name")
      End If

      Return result
    End Get
  End Property


  ''' <summary>
  ''' Follows the same Conditional rule as the other string fields, keyed by "Contact2LastName".
  ''' </summary>
  Public ReadOnly Property Contact2LastName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            If Contact2LastName = "" Then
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

  Public ReadOnly Property Contact2LastName_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("Contact2LastName")

      If tt = "" Then
        tt = "Enter Contact2LastName"
      End If

      Return tt

    End Get
  End Property


  ''' <summary>
  ''' MaxLength is 20 for this column.
  ''' </summary>
  <VSEditor("tblApplicationLine", "Contact2LandLine", MaxLength:=20)>
  Public Property Contact2LandLine() As String

    Get

      If Bootstrapper.isDesignMode Then

        Return "(Contact2LandLine Value)"

      Else

        If ItemModel IsNot Nothing Then
          Return ItemModel.Contact2LandLine
        Else
          Return Nothing
        End If

      End If

    End Get
    Set(value As String)

      ' Only non-Nothing values are written; an empty string is still written and still marks the
      ' line modified.
      If value IsNot Nothing Then

        Dim fieldVal As String = Me.ItemModel.Contact2LandLine

        If MyBase.ChangePropertyValue(ItemModel.Contact2LandLine, value, "Contact2LandLine") Then
          RaisePropertyChanged("Contact2LandLine")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("Contact2LandLine", fieldVal, True)

      End If

    End Set
  End Property

  Public ReadOnly Property Contact2LandLine_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Contact2LandLine", result) Then
        result = EnsembleViewModel.GetTextString("Contact2LandLine", "Contact 2Land Line")
      End If

      Return result
    End Get
  End Property


  ''' <summary>
  ''' An unset land line is hidden in Standard mode under Conditional rules.
  ''' </summary>
  Public ReadOnly Property Contact2LandLine_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2LandLine")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            If Contact2LandLine = "" Then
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

  Public ReadOnly Property Contact2LandLine_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("Contact2LandLine")

      If tt = "" Then
        tt = "Enter Contact2LandLine"
      End If

      Return tt

    End Get
  End Property


  ''' <summary>
  ''' MaxLength is 20 for this column.
  ''' </summary>
  <VSEditor("tblApplicationLine", "Contact2Mobile", MaxLength:=20)>
  Public Property Contact2Mobile() As String

    Get

      If Bootstrapper.isDesignMode Then

        Return "(Contact2Mobile Value)"

      Else

        If ItemModel IsNot Nothing Then
          Return ItemModel.Contact2Mobile
        Else
          Return Nothing
        End If

      End If

    End Get
    Set(value As String)

      ' Same guarded write as the other contact strings.
      If value IsNot Nothing Then

        Dim fieldVal As String = Me.ItemModel.Contact2Mobile

        If MyBase.ChangePropertyValue(ItemModel.Contact2Mobile, value, "Contact2Mobile") Then
          RaisePropertyChanged("Contact2Mobile")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("Contact2Mobile", fieldVal, True)

      End If

    End Set
  End Property

  Public ReadOnly Property Contact2Mobile_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Contact2Mobile", result) Then
        result = EnsembleViewModel.GetTextString("Contact2Mobile", "Contact 2Mobile")
      End If

      Return result
    End Get
  End Property


  ''' <summary>
  ''' The hook result decides first; Conditional in Standard mode then tests Contact2Mobile against
  ''' "".
  ''' </summary>
  Public ReadOnly Property Contact2Mobile_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2Mobile")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            If Contact2Mobile = "" Then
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

  Public ReadOnly Property Contact2Mobile_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("Contact2Mobile")

      If tt = "" Then
        tt = "Enter Contact2Mobile"
      End If

      Return tt

    End Get
  End Property


  ''' <summary>
  ''' MaxLength is 100 for this column, the largest among the contact fields here.
  ''' </summary>
  <VSEditor("tblApplicationLine", "Contact2Email", MaxLength:=100)>
  Public Property Contact2Email() As String

    Get

      If Bootstrapper.isDesignMode Then

        Return "(Contact2Email Value)"

      Else

        If ItemModel IsNot Nothing Then
          Return ItemModel.Contact2Email
        Else
          Return Nothing
        End If

      End If

    End Get
    Set(value As String)

      ' Same guarded write; the value is stored as given, with no format check in this setter.
      If value IsNot Nothing Then

        Dim fieldVal As String = Me.ItemModel.Contact2Email

        If MyBase.ChangePropertyValue(ItemModel.Contact2Email, value, "Contact2Email") Then
          RaisePropertyChanged("Contact2Email")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("Contact2Email", fieldVal, True)

      End If

    End Set
  End Property

  Public ReadOnly Property Contact2Email_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Contact2Email", result) Then
        result = EnsembleViewModel.GetTextString("Contact2Email", "Contact 2Email")
      End If

      Return result
    End Get
  End Property


  ''' <summary>
  ''' An empty or unset email is hidden in Standard mode under Conditional rules.
  ''' </summary>
  Public ReadOnly Property Contact2Email_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            If Contact2Email = "" Then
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

  Public ReadOnly Property Contact2Email_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("Contact2Email")

      If tt = "" Then
        tt = "Enter Contact2Email"
      End If

      Return tt

    End Get
  End Property


  ''' <summary>
  ''' A nullable Guid column, so the attribute carries no MaxLength.
  ''' </summary>
  <VSEditor("tblApplicationLine", "SchoolID")>
  Public Property SchoolID() As Guid?

    Get
      ' In design mode a fixed parsed Guid is returned instead of reading ItemModel.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.SchoolID.HasValue Then
            Return ItemModel.SchoolID
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Guid?)
      ' Unlike the string setters there is no Nothing guard, because Nothing is how SchoolID is
      ' cleared; SchoolID_IsChecked relies on this.
      Dim fieldVal As Guid? = Me.ItemModel.SchoolID

      If MyBase.ChangePropertyValue(ItemModel.SchoolID, value, "SchoolID") Then
        RaisePropertyChanged("SchoolID")
      End If

      ItemModel.MarkAsModified()

      If Attached Then ParentCollection.Modified = True
      Modified = True

      ' The old Guid? is reported even when it was Nothing, letting listeners see a transition
      ' from unset to set.
      PropertyModified(Of Guid?)("SchoolID", fieldVal, True)

    End Set

  End Property

  Public ReadOnly Property SchoolID_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("SchoolID", result) Then
        result = EnsembleViewModel.GetTextString("SchoolID", "School ID")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' The flag mirrors SchoolID.HasValue. Unticking routes Nothing through the SchoolID setter,
  ''' which marks the line modified and raises "SchoolID". Ticking assigns nothing, so the box reads
  ''' unchecked until an ID is chosen elsewhere.
  ''' </summary>
  Public Property SchoolID_IsChecked() As Boolean
    Get
      Return SchoolID.HasValue
    End Get
    Set(value As Boolean)

      Dim fieldVal As Boolean = SchoolID.HasValue

      If Not value Then

        SchoolID = Nothing

      Else


      End If

      RaisePropertyChanged("SchoolID_IsChecked")
      RaisePropertyChanged("SchoolID_Visible")
      PropertyModified(Of Boolean)("SchoolID_IsChecked", fieldVal, True)

    End Set

  End Property


  ''' <summary>
  ''' Under Conditional rules in Standard mode the field shows only once an ID is set.
  ''' </summary>
  Public ReadOnly Property SchoolID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            Return SchoolID.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SchoolID_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("SchoolID")

      If tt = "" Then
        tt = "Enter SchoolID"
      End If

      Return tt

    End Get

  End Property


  ''' <summary>
  ''' MaxLength is 128 for this column.
  ''' </summary>
  <VSEditor("tblApplicationLine", "EducationEstablishment", MaxLength:=128)>
  Public Property EducationEstablishment() As String

    Get

      If Bootstrapper.isDesignMode Then

        Return "(EducationEstablishment Value)"

      Else

        If ItemModel IsNot Nothing Then
          Return ItemModel.EducationEstablishment
        Else
          Return Nothing
        End If

      End If

    End Get
    Set(value As String)

      ' Nothing is ignored; any other value is written and flags the line modified.
      If value IsNot Nothing Then

        Dim fieldVal As String = Me.ItemModel.EducationEstablishment

        If MyBase.ChangePropertyValue(ItemModel.EducationEstablishment, value, "EducationEstablishment") Then
          RaisePropertyChanged("EducationEstablishment")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of String)("EducationEstablishment", fieldVal, True)

      End If

    End Set
  End Property

  Public ReadOnly Property EducationEstablishment_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("EducationEstablishment", result) Then
        result = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
      End If

      Return result
    End Get
  End Property


  ''' <summary>
  ''' An empty or unset establishment is hidden in Standard mode under Conditional rules.
  ''' </summary>
  Public ReadOnly Property EducationEstablishment_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EducationEstablishment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            If EducationEstablishment = "" Then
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

  Public ReadOnly Property EducationEstablishment_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("EducationEstablishment")

      If tt = "" Then
        tt = "Enter EducationEstablishment"
      End If

      Return tt

    End Get
  End Property


  ''' <summary>
  ''' When UserGetFormattedValue returns True, its result is used as-is, even if empty. Otherwise
  ''' the date is formatted as a two-digit day, abbreviated month name and two-digit year in the
  ''' current UI culture, so the month text follows the UI language. With no date the result is "".
  ''' </summary>
  Public ReadOnly Property SchoolStartDate_Formatted() As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("SchoolStartDate", result) Then

      Else
        If SchoolStartDate.HasValue Then
          result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SchoolStartDate)
        End If
      End If
      Return result
    End Get
  End Property


  ''' <summary>
  ''' A nullable date column, so the attribute carries no MaxLength.
  ''' </summary>
  <VSEditor("tblApplicationLine", "SchoolStartDate")>
  Public Property SchoolStartDate() As Date?

    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.SchoolStartDate.HasValue Then
            Return ItemModel.SchoolStartDate
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Date?)
      ' The prior date is kept for PropertyModified before the model is changed.
      Dim fieldVal As Date? = Me.ItemModel.SchoolStartDate

      If MyBase.ChangePropertyValue(ItemModel.SchoolStartDate, value, "SchoolStartDate") Then
        RaisePropertyChanged("SchoolStartDate")
        ' _Formatted is derived from this value, so it is re-raised together with it on a real
        ' change.
        RaisePropertyChanged("SchoolStartDate_Formatted")
      End If

      ItemModel.MarkAsModified()

      If Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Date?)("SchoolStartDate", fieldVal, True)

    End Set

  End Property

  Public ReadOnly Property SchoolStartDate_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("SchoolStartDate", result) Then
        result = EnsembleViewModel.GetTextString("SchoolStartDate", "School Start Date")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' Ticking seeds today's date with its time part cleared, and unticking clears it. Both go
  ''' through the SchoolStartDate setter, so the model is marked modified and _Formatted refreshes.
  ''' Ticking while already checked overwrites the existing date with today.
  ''' </summary>
  Public Property SchoolStartDate_IsChecked() As Boolean
    Get
      Return SchoolStartDate.HasValue
    End Get
    Set(value As Boolean)

      Dim fieldVal As Boolean = SchoolStartDate.HasValue

      If Not value Then

        SchoolStartDate = Nothing

      Else

        SchoolStartDate = DateTime.Now.Date

      End If

      RaisePropertyChanged("SchoolStartDate_IsChecked")
      ' _Visible depends on HasValue under Conditional rules, so it changes together with the
      ' flag.
      RaisePropertyChanged("SchoolStartDate_Visible")
      PropertyModified(Of Boolean)("SchoolStartDate_IsChecked", fieldVal, True)

    End Set

  End Property


  ''' <summary>
  ''' Under Conditional rules in Standard mode the field shows only when a start date is set.
  ''' </summary>
  Public ReadOnly Property SchoolStartDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolStartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.NotHidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
            Return SchoolStartDate.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same tooltip fallback, keyed by "SchoolStartDate".
  ''' </summary>
  Public ReadOnly Property SchoolStartDate_ToolTip() As String
    Get
      Dim tt As String = UserDefinedToolTip("SchoolStartDate")

      If tt = "" Then
        tt = "Enter SchoolStartDate"
      End If

      Return tt

    End Get
  End Property


  ''' <summary>
  ''' Another nullable Guid column; its getter and setter follow the SchoolID pattern.
  ''' </summary>
  <VSEditor("tblApplicationLine", "ExamCentre")>
  Public Property ExamCentre() As Guid?

    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.ExamCentre.HasValue Then
            Return ItemModel.ExamCentre
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get

    Set(value As Guid?)
      Dim fieldVal As Guid? = Me.ItemModel.ExamCentre

      ' Nothing is accepted here as well, which is how ExamCentre_IsChecked clears the centre.
      If MyBase.ChangePropertyValue(ItemModel.ExamCentre, value, "ExamCentre") Then
        RaisePropertyChanged("ExamCentre")
      End If

      ItemModel.MarkAsModified()

      If Attached Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Guid?)("ExamCentre", fieldVal, True)

    End Set

  End Property

  Public ReadOnly Property ExamCentre_Label() As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("ExamCentre", result) Then
        result = EnsembleViewModel.GetTextString("ExamCentre", "Exam Centre")
      End If

      Return result
    End Get
  End Property

  ''' <summary>
  ''' The checked state is ExamCentre.HasValue. Unticking clears ExamCentre through its setter.
  ''' Ticking does not assign ExamCentre here; it selects the first entry of
  ''' AvailableExamBoardCentreLK into ExamCentre_ExamBoardCentreLK instead.
  ''' </summary>
  Public Property ExamCentre_IsChecked() As Boolean
    Get
      Return ExamCentre.HasValue
    End Get
    Set(value As Boolean)

      Dim fieldVal As Boolean = ExamCentre.HasValue

      If Not value Then

        ExamCentre = Nothing

      Else

        ' The Count check avoids indexing an empty list. When no entries exist, the user is told
        ' to define one and nothing is selected.
        If AvailableExamBoardCentreLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & ExamCentre_Label, _
                                  "No 'Exam Board Centres' found. " & _
                                  "Please close this form and define at least one 'Exam Board Centre' in order to select this option")
        Else

          ' The first available entry becomes the default choice, and its property change is
          ' raised so the lookup control shows it.
          ExamCentre_ExamBoardCentreLK = AvailableExamBoardCentreLK(0)
          RaisePropertyChanged("ExamCentre_ExamBoardCentreLK")

        End If

      End If

      ' These run on every path, including the empty-list message path. The checkbox therefore
      ' re-reads HasValue and shows unticked again if no centre ended up set.
      RaisePropertyChanged("ExamCentre_IsChecked")
      RaisePropertyChanged("ExamCentre_Visible")
      ' The checked state from before the change is reported, as with the other _IsChecked
      ' setters.
      PropertyModified(Of Boolean)("ExamCentre_IsChecked", fieldVal, True)

    End Set

  End Property


#End Region


End Class
