' Presents one event availability record to the UI as bindable properties, each backed by a field
' of the Event_SelectOnLineAvailabilityModel that the base class keeps in ItemModelBase. Each
' field has a value property plus label, tooltip and visibility companions. Labels, tooltips and
' formatted text first ask user-customisation hooks and fall back to language strings or standard
' .NET formatting. Visibility asks UserCodeCheckVisibility and, when that gives no answer in
' AddFromZoom mode, hides fields that have no value. Value setters write through to the model,
' raise notifications when ChangePropertyValue reports a change, then flag the model, this item
' and, when attached, the parent collection as modified.
Option Explicit On
Option Strict On
Option Infer On
Imports System.IO
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client.SharedModule
Imports Tortenix.Xperios.Client.XperiosLanguage
Imports Tortenix.Xperios.Models
''' <summary>
''' The class keeps no field values of its own. Every getter reads the current ItemModel and every
''' setter writes to it, so assigning a different model changes what all bound properties return.
''' The VSEditor attributes pair each value property with a table and column name, and for text
''' fields with a MaxLength.
''' </summary>
Public Class Event_SelectOnLineAvailabilityViewModel
    Inherits ListItemBaseViewModel
'This file contains the template for the Event_SelectOnLineAvailabilityViewModel class. It is used to provide a base for the user customisable viewmodel definition
' Creator / Location
    Public Shadows ReadOnly Property ParentCollection As Event_SelectOnLineAvailabilityViewModelCollection
        Get
            ' CType returns Nothing when no collection has been stored, as happens for items built
            ' in design mode. It throws InvalidCastException if the base holds a collection of
            ' another type. Shadows hides the base member only for callers that see this type.
            Return CType(ParentListCollection, Event_SelectOnLineAvailabilityViewModelCollection)
        End Get
    End Property
' Model (Properties that come from the model)
    Public Shadows Property ItemModel As Event_SelectOnLineAvailabilityModel
        Get
            ' Same cast pattern for the model: Nothing when no model is set. Every value getter
            ' checks for that Nothing before reading a field.
            Return CType(ItemModelBase, Event_SelectOnLineAvailabilityModel)
        End Get
        Set(value As Event_SelectOnLineAvailabilityModel)
            ' Nothing is accepted here. Afterwards the getters take their Nothing branch and the
            ' setters ignore assignments until a model is set again.
            ItemModelBase = value
        End Set
    End Property
' ActivityLevel (GuidNN) (Property)
    <VSEditor("tblEvent", "ActivityLevel")>
    Public Property ActivityLevel As Nullable(Of Guid)
        Get
            ' In design mode the model is never consulted, so designers can render bound fields
            ' without loading data.
            If Bootstrapper.IsDesignMode Then
                Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches give the same result as returning ItemModel.ActivityLevel
                ' directly: its Guid when present, otherwise an empty Nullable.
                If ItemModel.ActivityLevel.HasValue Then
                    Return ItemModel.ActivityLevel
                Else
                    Return Nothing
                End If
            Else
                ' With no model the result is an empty Nullable, so ActivityLevel_IsChecked reads
                ' False and the AddFromZoom visibility default hides the field.
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            ' Without a model the assignment is dropped silently. No notification is raised and
            ' nothing is flagged modified.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified receives the value
                ' that was held before this assignment.
                Dim OldVal As Nullable(Of Guid) = ItemModel.ActivityLevel
                ' ActivityLevel_Visible is notified together with the value because in AddFromZoom
                ' mode its result depends on whether ActivityLevel has a value.
                If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") Then
                    RaisePropertyChanged("ActivityLevel")
                    RaisePropertyChanged("ActivityLevel_Visible")
                End If
                ' This and the following steps run whether or not ChangePropertyValue reported a
                ' change. Assigning the value already held still marks the model, the item and, if
                ' attached, the collection as modified, and still calls PropertyModified.
                ItemModel.MarkAsModified()
                ' Items constructed with Attach set to False do not raise the collection's
                ' Modified flag, even though their own Modified flag is set.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Receives the field name and the pre-assignment value from OldVal, not the new
                ' value.
                PropertyModified("ActivityLevel", OldVal, True)
            End If
        End Set
    End Property
' ActivityLevel_Label
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            ' Result starts empty and is returned as filled in by UserGetLabelDsc when that hook
            ' returns True.
            Dim Result As String = ""
            ' The language lookup runs only when no user label is supplied. The key is the
            ' property name and the second argument is the default text.
            If Not UserGetLabelDsc("ActivityLevel", Result) Then
                Result = GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return Result
        End Get
    End Property
' ActivityLevel_IsChecked
    Public Property ActivityLevel_IsChecked As Boolean
        Get
            ' The checkbox keeps no state of its own; it is derived on every read from whether
            ' ActivityLevel holds a Guid.
            Return ActivityLevel.HasValue
        End Get
        Set(value As Boolean)
            ' Read through the ActivityLevel getter, so in design mode this is always True because
            ' that getter returns a fixed value.
            Dim OldVal As Boolean = ActivityLevel.HasValue
            ' Only unchecking changes data: it clears ActivityLevel through its setter, which also
            ' flags modification. Ticking the box assigns nothing. For example, with ActivityLevel
            ' empty, setting True leaves it empty and the getter still returns False until a Guid
            ' is assigned.
            If value = False Then
                ActivityLevel = Nothing
            End If
            ' Raised on every assignment, including one that changes nothing, so the bound
            ' checkbox and visibility re-read the derived state.
            RaisePropertyChanged("ActivityLevel_IsChecked")
            RaisePropertyChanged("ActivityLevel_Visible")
            PropertyModified("ActivityLevel_IsChecked", OldVal, True)
        End Set
    End Property
' ActivityLevel_Visible
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            ' The user-code hook takes precedence: Hide and Show are final, and only Notspecified
            ' falls through to the built-in default.
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With no explicit answer, AddFromZoom mode hides a field that has no value,
                    ' and every other view mode shows it.
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        If ActivityLevel Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value not handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
' ActivityLevel_Tooltip
    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            ' UserDefinedToolTip returning "" means no override. Nothing also passes the check
            ' below, since VB string equality treats Nothing as equal to "".
            Dim Result As String = UserDefinedToolTip("ActivityLevel")
            If Result = "" Then
                Result = GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level")
            End If
            Return Result
        End Get
    End Property
' ActivitySection (GuidNN) (Property)
    <VSEditor("tblEvent", "ActivitySection")>
    Public Property ActivitySection As Nullable(Of Guid)
        Get
            ' Same design-mode, model and no-model branches as ActivityLevel, reading
            ' ItemModel.ActivitySection.
            If Bootstrapper.IsDesignMode Then
                Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivitySection.HasValue Then
                    Return ItemModel.ActivitySection
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim OldVal As Nullable(Of Guid) = ItemModel.ActivitySection
                ' As with ActivityLevel, the visibility companion is notified along with the value
                ' because its AddFromZoom default depends on ActivitySection being set.
                If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") Then
                    RaisePropertyChanged("ActivitySection")
                    RaisePropertyChanged("ActivitySection_Visible")
                End If
                ' Runs even when ChangePropertyValue reports no change, so re-assigning the same
                ' section still counts as a modification.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ActivitySection", OldVal, True)
            End If
        End Set
    End Property
' ActivitySection_Label
    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ActivitySection", Result) Then
                Result = GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return Result
        End Get
    End Property
' ActivitySection_IsChecked
    Public Property ActivitySection_IsChecked As Boolean
        Get
            ' Derived from ActivitySection on each read; there is no stored checkbox flag.
            Return ActivitySection.HasValue
        End Get
        Set(value As Boolean)
            Dim OldVal As Boolean = ActivitySection.HasValue
            ' Clearing goes through the ActivitySection setter, so unticking gets the same model
            ' write and modified flags as a direct assignment. Ticking leaves the value unchanged.
            If value = False Then
                ActivitySection = Nothing
            End If
            RaisePropertyChanged("ActivitySection_IsChecked")
            RaisePropertyChanged("ActivitySection_Visible")
            PropertyModified("ActivitySection_IsChecked", OldVal, True)
        End Set
    End Property
' ActivitySection_Visible
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            ' Same precedence as the other fields: the user-code hook first, then the AddFromZoom
            ' rule that hides an empty ActivitySection.
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        If ActivitySection Is Nothing Then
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
' ActivitySection_Tooltip
    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            ' The language key has the _ToolTip suffix, so tooltip text is looked up separately
            ' from the label text.
            Dim Result As String = UserDefinedToolTip("ActivitySection")
            If Result = "" Then
                Result = GetLanguageString("ActivitySection_ToolTip", "Enter Activity Section")
            End If
            Return Result
        End Get
    End Property
' AgeFrom (ByteNN) (Property)
    <VSEditor("tblEvent", "AgeFrom")>
    Public Property AgeFrom As Byte
        Get
            ' Design mode returns 1 for this byte field rather than reading a model.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AgeFrom
            Else
                ' Return Nothing on a Byte yields 0, so a missing model reads as age 0.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Byte = ItemModel.AgeFrom
                ' Only AgeFrom is notified, because AgeFrom_Visible does not depend on the value.
                If ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") Then
                    RaisePropertyChanged("AgeFrom")
                End If
                ' Runs whether or not the value changed, so writing the same age still flags the
                ' model, item and attached collection.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AgeFrom", OldVal, True)
            End If
        End Set
    End Property
' AgeFrom_Label
    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AgeFrom", Result) Then
                Result = GetLanguageString("AgeFrom", "Age From")
            End If
            Return Result
        End Get
    End Property
' AgeFrom_Visible
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so outside a user-code decision AgeFrom is shown
                    ' in every view mode, including when it is 0.
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
' AgeFrom_Tooltip
    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            ' Falls back to the language string when the user hook returns "".
            Dim Result As String = UserDefinedToolTip("AgeFrom")
            If Result = "" Then
                Result = GetLanguageString("AgeFrom_ToolTip", "Enter Age From")
            End If
            Return Result
        End Get
    End Property
' AgeTo (ByteNN) (Property)
    <VSEditor("tblEvent", "AgeTo")>
    Public Property AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Read independently of AgeFrom. Nothing in this class relates the two ages.
                Return ItemModel.AgeTo
            Else
                ' Byte default of 0 when there is no model.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Byte = ItemModel.AgeTo
                ' Compares only against the previous AgeTo; no other field is read or notified.
                If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") Then
                    RaisePropertyChanged("AgeTo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AgeTo", OldVal, True)
            End If
        End Set
    End Property
' AgeTo_Label
    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AgeTo", Result) Then
                Result = GetLanguageString("AgeTo", "Age To")
            End If
            Return Result
        End Get
    End Property
' AgeTo_Visible
    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeTo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with AgeFrom, both branches show the field, so view mode has no effect
                    ' here.
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
' AgeTo_Tooltip
    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("AgeTo")
            If Result = "" Then
                Result = GetLanguageString("AgeTo_ToolTip", "Enter Age To")
            End If
            Return Result
        End Get
    End Property
' Audience (String) (Property)
    <VSEditor("tblEvent", "Audience", MaxLength:=10000)>
    Public Property Audience As String
        Get
            ' Design mode returns a fixed sample text so the field is not blank in designers.
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Audience
            Else
                ' With no model this returns Nothing. Audience_Visible treats that as empty
                ' because of VB string equality.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no model write and no modified flag. To clear
            ' the text, assign "" instead. The 10000 MaxLength appears only on the attribute; this
            ' setter neither truncates nor checks length.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldVal As String = ItemModel.Audience
                    ' Only Audience is notified, even though Audience_Visible depends on the text
                    ' in AddFromZoom mode.
                    If ChangePropertyValue(ItemModel.Audience, value, "Audience") Then
                        RaisePropertyChanged("Audience")
                    End If
                    ' Reached for any non-Nothing value, so assigning identical text still marks
                    ' everything modified.
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Audience", OldVal, True)
                End If
            End If
        End Set
    End Property
' Audience_Label
    Public ReadOnly Property Audience_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Audience", Result) Then
                Result = GetLanguageString("Audience", "Audience")
            End If
            Return Result
        End Get
    End Property
' Audience_Visible
    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audience")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' True both for "" and for Nothing under VB string comparison, so either
                        ' hides the field in AddFromZoom mode.
                        If Audience = "" Then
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
' Audience_Tooltip
    Public ReadOnly Property Audience_ToolTip As String
        Get
            ' An empty result from the user hook means no custom tooltip was defined for Audience.
            Dim Result As String = UserDefinedToolTip("Audience")
            If Result = "" Then
                Result = GetLanguageString("Audience_ToolTip", "Enter Audience")
            End If
            Return Result
        End Get
    End Property
' ContactName (String) (Property)
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            ' Unlike the other fields, its VSEditor attribute names tblContact rather than
            ' tblEvent, while the value is still read from the same model object.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here as for the other text fields; only a non-Nothing string,
            ' including "", reaches the model.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldVal As String = ItemModel.ContactName
                    ' The 100-character MaxLength on the attribute is not applied here, so longer
                    ' text passes straight to ChangePropertyValue.
                    If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then
                        RaisePropertyChanged("ContactName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("ContactName", OldVal, True)
                End If
            End If
        End Set
    End Property
' ContactName_Label
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ContactName", Result) Then
                Result = GetLanguageString("ContactName", "Contact Name")
            End If
            Return Result
        End Get
    End Property
' ContactName_Visible
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' An unset or empty contact name hides the field in AddFromZoom mode when
                        ' the user hook gives no decision.
                        If ContactName = "" Then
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
' ContactName_Tooltip
    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ContactName")
            If Result = "" Then
                Result = GetLanguageString("ContactName_ToolTip", "Enter Contact Name")
            End If
            Return Result
        End Get
    End Property
' Cost (Decimal) (Property)
    Public ReadOnly Property Cost_Formatted As String
        Get
            ' Empty unless UserGetFormattedValue supplies custom text and returns True.
            Dim Result As String = ""
            If Not UserGetFormattedValue("Cost", Result) Then
                ' String.Format without a provider uses the current culture's currency format. For
                ' example, a Cost of 12.5 becomes "$12.50" under en-US.
                Result = String.Format("{0:c}", Cost)
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblEvent", "Cost")>
    Public Property Cost As Decimal
        Get
            ' Design mode returns 1, which formats as a one-unit currency amount in
            ' Cost_Formatted.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            Else
                ' Return Nothing on a Decimal yields 0, which Cost_Visible treats the same as a
                ' real zero cost.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Decimal = ItemModel.Cost
                If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                    ' Cost_Formatted is derived from Cost, so both are notified together.
                    RaisePropertyChanged("Cost")
                    RaisePropertyChanged("Cost_Formatted")
                End If
                ' Performed even when ChangePropertyValue reports no change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Cost", OldVal, True)
            End If
        End Set
    End Property
' Cost_Label
    Public ReadOnly Property Cost_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Cost", Result) Then
                Result = GetLanguageString("Cost", "Cost")
            End If
            Return Result
        End Get
    End Property
' Cost_Visible
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' A genuine cost of 0 is indistinguishable from an unset one here, so both
                        ' are hidden in AddFromZoom mode.
                        If Cost = 0 Then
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
' Cost_Tooltip
    Public ReadOnly Property Cost_ToolTip As String
        Get
            ' User-defined tooltip first; the language string with key Cost_ToolTip is the
            ' fallback.
            Dim Result As String = UserDefinedToolTip("Cost")
            If Result = "" Then
                Result = GetLanguageString("Cost_ToolTip", "Enter Cost")
            End If
            Return Result
        End Get
    End Property
' Deposit (Decimal) (Property)
    Public ReadOnly Property Deposit_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("Deposit", Result) Then
                ' Same currency formatting as Cost_Formatted, using the current culture, applied
                ' when no user-formatted value is supplied.
                Result = String.Format("{0:c}", Deposit)
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblEvent", "Deposit")>
    Public Property Deposit As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Deposit
            Else
                ' Decimal default of 0 when no model is set.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Decimal = ItemModel.Deposit
                If ChangePropertyValue(ItemModel.Deposit, value, "Deposit") Then
                    ' The formatted companion is notified with the value because it is computed
                    ' from Deposit on each read.
                    RaisePropertyChanged("Deposit")
                    RaisePropertyChanged("Deposit_Formatted")
                End If
                ' Runs whether or not Deposit changed, so the modified flags do not show that the
                ' amount actually differs.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Deposit", OldVal, True)
            End If
        End Set
    End Property
' Deposit_Label
    Public ReadOnly Property Deposit_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Deposit", Result) Then
                Result = GetLanguageString("Deposit", "Deposit")
            End If
            Return Result
        End Get
    End Property
' Deposit_Visible
    Public ReadOnly Property Deposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Deposit")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' A zero deposit hides the field in AddFromZoom mode, matching the rule
                        ' used for Cost.
                        If Deposit = 0 Then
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
' Deposit_Tooltip
    Public ReadOnly Property Deposit_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Deposit")
            If Result = "" Then
                Result = GetLanguageString("Deposit_ToolTip", "Enter Deposit")
            End If
            Return Result
        End Get
    End Property
' EndDate (Date) (Property)
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("EndDate", Result) Then
                ' Uses CurrentUICulture rather than the current culture used for the currency
                ' fields, so month abbreviations follow the UI language. The dd-MMM-yy pattern
                ' renders the fifth day of March as 05-Mar followed by a two-digit year under an
                ' English UI culture.
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblEvent", "EndDate")>
    Public Property EndDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EndDate
            Else
                ' Return Nothing on a DateTime yields DateTime.MinValue, which EndDate_Visible
                ' treats as unset.
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim OldVal As DateTime = ItemModel.EndDate
                If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                    ' EndDate_Formatted is recomputed from EndDate, so it is notified alongside
                    ' it.
                    RaisePropertyChanged("EndDate")
                    RaisePropertyChanged("EndDate_Formatted")
                End If
                ' Executed even for an unchanged date, so flags are raised on any assignment while
                ' a model is present.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("EndDate", OldVal, True)
            End If
        End Set
    End Property
' EndDate_Label
    Public ReadOnly Property EndDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EndDate", Result) Then
                Result = GetLanguageString("EndDate", "End Date")
            End If
            Return Result
        End Get
    End Property
' EndDate_Visible
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' Comparing with Nothing tests for DateTime.MinValue, the value returned
                        ' when there is no model or the model holds the default date.
                        If EndDate = Nothing Then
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
' EndDate_Tooltip
    Public ReadOnly Property EndDate_ToolTip As String
        Get
            ' No user override gives the language string keyed EndDate_ToolTip.
            Dim Result As String = UserDefinedToolTip("EndDate")
            If Result = "" Then
                Result = GetLanguageString("EndDate_ToolTip", "Enter End Date")
            End If
            Return Result
        End Get
    End Property
' EventCode (String) (Property)
    <VSEditor("tblEvent", "EventCode", MaxLength:=30)>
    Public Property EventCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EventCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventCode
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; the 30-character limit on the attribute is not checked in this
            ' setter.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldVal As String = ItemModel.EventCode
                    ' Only EventCode is notified, not EventCode_Visible.
                    If ChangePropertyValue(ItemModel.EventCode, value, "EventCode") Then
                        RaisePropertyChanged("EventCode")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("EventCode", OldVal, True)
                End If
            End If
        End Set
    End Property
' EventCode_Label
    Public ReadOnly Property EventCode_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventCode", Result) Then
                Result = GetLanguageString("EventCode", "Event Code")
            End If
            Return Result
        End Get
    End Property
' EventCode_Visible
    Public ReadOnly Property EventCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' An empty or Nothing code hides the field only in AddFromZoom mode
                        ' without a user-code decision.
                        If EventCode = "" Then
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
' EventCode_Tooltip
    Public ReadOnly Property EventCode_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("EventCode")
            If Result = "" Then
                Result = GetLanguageString("EventCode_ToolTip", "Enter Event Code")
            End If
            Return Result
        End Get
    End Property
' EventDsc (String) (Property)
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public Property EventDsc As String
        Get
            ' Design mode returns a fixed sample text.
            If Bootstrapper.IsDesignMode Then
                Return "(EventDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the model and all modified flags untouched.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldVal As String = ItemModel.EventDsc
                    If ChangePropertyValue(ItemModel.EventDsc, value, "EventDsc") Then
                        RaisePropertyChanged("EventDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("EventDsc", OldVal, True)
                End If
            End If
        End Set
    End Property
' EventDsc_Label
    Public ReadOnly Property EventDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventDsc", Result) Then
                ' The default label text differs from the property name, and only this fallback
                ' applies when UserGetLabelDsc supplies nothing.
                Result = GetLanguageString("EventDsc", "Event")
            End If
            Return Result
        End Get
    End Property
' EventDsc_Visible
    Public ReadOnly Property EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' Hidden in AddFromZoom mode when empty, following the rule used for the
                        ' other text fields.
                        If EventDsc = "" Then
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
' EventDsc_Tooltip
    Public ReadOnly Property EventDsc_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("EventDsc")
            If Result = "" Then
                ' Default tooltip text mirrors the shortened label rather than the property name.
                Result = GetLanguageString("EventDsc_ToolTip", "Enter Event")
            End If
            Return Result
        End Get
    End Property
' EventID (Guid) (Property)
    <VSEditor("tblEvent", "EventID")>
    Public Property EventID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EventID
            Else
                ' Guid is not nullable here, so Return Nothing yields the Guid type's default
                ' rather than an empty value.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Guid = ItemModel.EventID
                ' The identifier goes through the same setter path as any other field, with no
                ' extra guard, so assigning it marks the record modified.
                If ChangePropertyValue(ItemModel.EventID, value, "EventID") Then
                    RaisePropertyChanged("EventID")
                End If
                ' Runs even when the identifier is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("EventID", OldVal, True)
            End If
        End Set
    End Property
' EventID_Label
    Public ReadOnly Property EventID_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventID", Result) Then
                Result = GetLanguageString("EventID", "Event ID")
            End If
            Return Result
        End Get
    End Property
' EventID_Visible
    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches show the field, so EventID is always visible unless the user
                    ' hook hides it, and no value test applies.
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        Return True

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
' EventID_Tooltip
    Public ReadOnly Property EventID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("EventID")
            If Result = "" Then
                Result = GetLanguageString("EventID_ToolTip", "Enter Event ID")
            End If
            Return Result
        End Get
    End Property
' FullDsc (String) (Property)
    <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
    Public Property FullDsc As String
        Get
            ' Design mode returns a fixed sample text.
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FullDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are skipped; text of any length, up to whatever the model
            ' accepts, is passed on.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldVal As String = ItemModel.FullDsc
                    ' Only FullDsc is notified when ChangePropertyValue reports a change.
                    If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") Then
                        RaisePropertyChanged("FullDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("FullDsc", OldVal, True)
                End If
            End If
        End Set
    End Property
' FullDsc_Label
    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("FullDsc", Result) Then
                ' The fallback label is shorter than the property name.
                Result = GetLanguageString("FullDsc", "Full")
            End If
            Return Result
        End Get
    End Property
' FullDsc_Visible
    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FullDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' Empty or Nothing text hides this field in AddFromZoom mode.
                        If FullDsc = "" Then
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
' FullDsc_Tooltip
    Public ReadOnly Property FullDsc_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("FullDsc")
            If Result = "" Then
                Result = GetLanguageString("FullDsc_ToolTip", "Enter Full")
            End If
            Return Result
        End Get
    End Property
' MinimumRequirements (String) (Property)
    <VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
    Public Property MinimumRequirements As String
        Get
            ' Design mode returns a fixed sample text.
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MinimumRequirements
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so clearing requires assigning "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldVal As String = ItemModel.MinimumRequirements
                    ' ChangePropertyValue's result decides only whether MinimumRequirements is
                    ' notified. The modified bookkeeping below runs regardless.
                    If ChangePropertyValue(ItemModel.MinimumRequirements, value, "MinimumRequirements") Then
                        RaisePropertyChanged("MinimumRequirements")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("MinimumRequirements", OldVal, True)
                End If
            End If
        End Set
    End Property
' MinimumRequirements_Label
    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("MinimumRequirements", Result) Then
                Result = GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return Result
        End Get
    End Property
' MinimumRequirements_Visible
    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumRequirements")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' Hidden in AddFromZoom mode when empty and the user hook has no opinion.
                        If MinimumRequirements = "" Then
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
' MinimumRequirements_Tooltip
    Public ReadOnly Property MinimumRequirements_ToolTip As String
        Get
            ' The tooltip comes from the user hook when it is non-empty, otherwise from the
            ' language string.
            Dim Result As String = UserDefinedToolTip("MinimumRequirements")
            If Result = "" Then
                Result = GetLanguageString("MinimumRequirements_ToolTip", "Enter Minimum Requirements")
            End If
            Return Result
        End Get
    End Property
' ServiceType (Guid) (Property)
    <VSEditor("tblEvent", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            Else
                ' Non-nullable Guid, so a missing model yields the type default. There is no
                ' IsChecked companion, unlike the nullable ActivityLevel and ActivitySection.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Guid = ItemModel.ServiceType
                ' Notifies only ServiceType, since ServiceType_Visible does not depend on it.
                If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                End If
                ' Runs regardless of whether the Guid changed.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ServiceType", OldVal, True)
            End If
        End Set
    End Property
' ServiceType_Label
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType", Result) Then
                Result = GetLanguageString("ServiceType", "Service Type")
            End If
            Return Result
        End Get
    End Property
' ServiceType_Visible
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so ServiceType is shown in every view mode unless
                    ' user code hides it.
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        Return True

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
' ServiceType_Tooltip
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ServiceType")
            If Result = "" Then
                Result = GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return Result
        End Get
    End Property
' StartDate (Date) (Property)
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("StartDate", Result) Then
                ' Formatted with CurrentUICulture and the same dd-MMM-yy pattern as EndDate,
                ' giving, for example, 05-Mar plus a two-digit year in English.
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return Result
        End Get
    End Property
    <VSEditor("tblEvent", "StartDate")>
    Public Property StartDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            Else
                ' Yields DateTime.MinValue when there is no model.
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim OldVal As DateTime = ItemModel.StartDate
                If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                    ' The formatted text is derived from StartDate, so both names are notified.
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                End If
                ' Runs even when the date is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("StartDate", OldVal, True)
            End If
        End Set
    End Property
' StartDate_Label
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("StartDate", Result) Then
                Result = GetLanguageString("StartDate", "Start Date")
            End If
            Return Result
        End Get
    End Property
' StartDate_Visible
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' DateTime.MinValue counts as unset and hides the field in AddFromZoom
                        ' mode.
                        If StartDate = Nothing Then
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
' StartDate_Tooltip
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("StartDate")
            If Result = "" Then
                Result = GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return Result
        End Get
    End Property
' VenueDsc (String) (Property)
    <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
    Public Property VenueDsc As String
        Get
            ' Design mode returns a fixed sample text.
            If Bootstrapper.IsDesignMode Then
                Return "(VenueDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VenueDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; the 255 MaxLength on the attribute is not enforced here.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldVal As String = ItemModel.VenueDsc
                    ' Only VenueDsc is notified; the visibility companion is not.
                    If ChangePropertyValue(ItemModel.VenueDsc, value, "VenueDsc") Then
                        RaisePropertyChanged("VenueDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("VenueDsc", OldVal, True)
                End If
            End If
        End Set
    End Property
' VenueDsc_Label
    Public ReadOnly Property VenueDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VenueDsc", Result) Then
                Result = GetLanguageString("VenueDsc", "Venue")
            End If
            Return Result
        End Get
    End Property
' VenueDsc_Visible
    Public ReadOnly Property VenueDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlShowMode.AddFromZoom Then
                        ' Empty or Nothing venue text hides the field in AddFromZoom mode.
                        If VenueDsc = "" Then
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
' VenueDsc_Tooltip
    Public ReadOnly Property VenueDsc_ToolTip As String
        Get
            ' Falls back to the language string keyed VenueDsc_ToolTip.
            Dim Result As String = UserDefinedToolTip("VenueDsc")
            If Result = "" Then
                Result = GetLanguageString("VenueDsc_ToolTip", "Enter Venue")
            End If
            Return Result
        End Get
    End Property
' RootViewModel
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Without a parent collection, as for items built in design mode, there is no root.
            ' Otherwise the collection's root is returned, so every item in one collection reports
            ' the same root.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' The parameter shares its name with the ParentCollection property, so inside this constructor
    ''' the unqualified name means the argument and Me.ParentCollection means the property.
    ''' </summary>
    Public Sub New(ParentCollection As Event_SelectOnLineAvailabilityViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode no parent is stored and the item is never added, so ParentCollection and
        ' RootViewModel return Nothing and Attached keeps its default.
        If Not (Bootstrapper.IsDesignMode) Then
            ' Stored in the base field that the ParentCollection property casts back.
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attach set to True needs a non-Nothing collection, because VmList is read through
            ' the property just assigned. The item is then both listed and marked Attached, which
            ' later lets setters flag the collection as modified.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Coll defined user viewmodel list name
        ItemTypeDsc = "Event_SelectOnLineAvailabilitys"
        ' Runs after ItemTypeDsc has been assigned, so initialisation already sees the item type
        ' text, and it runs in design mode as well.
        InitialiseViewModel()
    End Sub
End Class
