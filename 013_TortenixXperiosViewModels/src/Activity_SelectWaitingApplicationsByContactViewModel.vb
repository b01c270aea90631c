Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of the waiting-applications list for a contact. Each field has a value property that
''' reads from and writes to ItemModel, plus Label, Visible and ToolTip properties. Some fields also
''' have Formatted or IsChecked properties. Every public lookup passes the field name as a string
''' key, so renaming a property means renaming those keys too.
''' </summary>
Public Class Activity_SelectWaitingApplicationsByContactViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Reference to the parent  class if the property ItemModel
    ''' </summary>
    ''' <returns></returns>
    Public Shadows ReadOnly Property ParentCollection As Activity_SelectWaitingApplicationsByContactViewModelCollection
        Get
            ' DirectCast passes a Nothing ParentListCollection through as Nothing. A parent list
            ' of any other collection type throws InvalidCastException here.
            Return DirectCast(ParentListCollection, Activity_SelectWaitingApplicationsByContactViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Activity_SelectWaitingApplicationsByContactModel model
    ''' </summary>
    ''' <returns></returns>
    Public Overloads Property ItemModel As Models.Activity_SelectWaitingApplicationsByContactModel
        Get
            ' This returns the shared base storage typed as this row's model, so ItemModel and
            ' ItemModelBase always refer to the same object.
            Return MyBase.ItemModelBase
        End Get
        Set(value As Models.Activity_SelectWaitingApplicationsByContactModel)
            ' Replacing the model raises no change notification for the field properties here.
            ' Bound values refresh only when something raises PropertyChanged for them.
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        Get

            ' The design-mode check comes before the model check, so the designer shows
            ' placeholder text without needing a loaded model.
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"

            ' With no model loaded, the getter returns Nothing and the setter below does nothing,
            ' so edits to an unloaded row are dropped.
            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ActivityDsc
            End If

        End Get
        Set(value As String)

            ' A null assignment is ignored, so a binding that pushes Nothing cannot clear the
            ' field. Assign "" to clear it instead.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As String = ItemModel.ActivityDsc

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                    ' Changed
                    RaisePropertyChanged("ActivityDsc")
                End If

                ' This block runs whether or not ChangePropertyValue reported a change. Assigning
                ' the value the field already holds still marks the model, the parent list and
                ' this row as modified.
                ItemModel.MarkAsModified()
                ' Only attached rows flag the parent list. A detached row may still hold a
                ' ParentCollection, but its Modified flag is never touched from here.
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                ' modelfieldvalue was read before ChangePropertyValue ran, so PropertyModified
                ' receives the previous value. If the value did not change, the old and new values
                ' are equal.
                PropertyModified("ActivityDsc", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc gets the first chance to supply the caption through its ByRef
            ' argument. The language lookup keyed by the field name runs only when it returns
            ' False.
            If UserGetLabelDsc("ActivityDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get

            ' UserCodeCheckVisibility, keyed by the field name, decides which of the three rules
            ' applies to this field.
            Select Case UserCodeCheckVisibility("ActivityDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Outside SearchAddMode the field always shows under this rule. Only
                    ' search/add mode hides an empty value.
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' VB string comparison treats Nothing as equal to "". A null description and
                    ' an empty one both hide the field in SearchAddMode.
                    Return (ActivityDsc <> "")

                ' Any other result, including an unrecognised enum value, hides the field.
                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip is keyed by the field name, and its result is returned as the hint text.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ActivityDsc")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "ActivityID")>
    Public Property ActivityID As Guid
        Get

            ' Design mode returns Guid.Empty so the designer needs no model.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Guid is a value type, so Return Nothing yields Guid.Empty when no model is loaded.
            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ActivityID
            End If

        End Get
        Set(value As Guid)

            ' ActivityID takes no null check because Guid cannot be Nothing. Assigning Guid.Empty
            ' is stored like any other value.
            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As Guid = ItemModel.ActivityID

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ActivityID, value, "ActivityID") Then
                    ' Changed
                    RaisePropertyChanged("ActivityID")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("ActivityID", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ActivityID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ActivityID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityID")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property ActivityID_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ActivityID")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute declares a maximum length of 1 for this status field. The setter itself
    ''' does not enforce the length.
    ''' </summary>
    <VSEditor("", "ActivityStatus", MaxLength:=1)>
    Public Property ActivityStatus As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(ActivityStatus Value)"

            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ActivityStatus
            End If

        End Get
        Set(value As String)

            ' A null status is ignored. Only a non-null string reaches the model.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As String = ItemModel.ActivityStatus

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ActivityStatus, value, "ActivityStatus") Then
                    ' Changed
                    RaisePropertyChanged("ActivityStatus")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("ActivityStatus", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ActivityStatus_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ActivityStatus", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityStatus", "Activity Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityStatus_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityStatus")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' A null or empty status hides the field in SearchAddMode, using the same
                    ' Nothing-equals-"" rule as ActivityDsc.
                    Return (ActivityStatus <> "")

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property ActivityStatus_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ActivityStatus")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "ApplicantsRequireApproval")>
    Public Property ApplicantsRequireApproval As Integer
        Get

            ' Design mode shows 1 rather than 0, so the sample value also passes the non-zero
            ' visibility check.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Integer is a value type, so Return Nothing yields 0. An unloaded row and a stored 0
            ' look the same to callers.
            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ApplicantsRequireApproval
            End If

        End Get
        Set(value As Integer)

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As Integer = ItemModel.ApplicantsRequireApproval

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then
                    ' Changed
                    RaisePropertyChanged("ApplicantsRequireApproval")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("ApplicantsRequireApproval", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ApplicantsRequireApproval", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' Zero counts as empty for this field. Because an unloaded row also reads as
                    ' 0, it is hidden in SearchAddMode as well.
                    Return (ApplicantsRequireApproval <> 0)

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property ApplicantsRequireApproval_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ApplicantsRequireApproval")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue can supply the display text through its ByRef argument. The date
    ''' pattern is used only when it returns False.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Formatted() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetFormattedValue("ApplicationDateTime", LabelDsc) = False Then
                ' ApplicationDateTime cannot be null, so this always formats something. Without a
                ' model it formats Date.MinValue and never returns an empty string. The pattern is
                ' a two-digit day, the month abbreviation from the current UI culture and a
                ' two-digit year, joined by hyphens. The century is dropped.
                LabelDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            Return LabelDsc
        End Get
    End Property

    <VSEditor("", "ApplicationDateTime")>
    Public Property ApplicationDateTime As Date
        Get

            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' Date is a value type, so Return Nothing here yields Date.MinValue, not a null.
            ' ApplicationDateTime_Formatted formats that value as it stands.
            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ApplicationDateTime
            End If

        End Get
        Set(value As Date)

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As Date = ItemModel.ApplicationDateTime

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                    ' Changed
                    RaisePropertyChanged("ApplicationDateTime")
                    ' ApplicationDateTime_Formatted is derived from this value, so it is notified
                    ' together with it. Without this, bound text would keep showing the old date.
                    RaisePropertyChanged("ApplicationDateTime_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("ApplicationDateTime", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationDateTime_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ApplicationDateTime", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationDateTime")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    'Value is a Date
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' In VB, comparing a Date with Nothing compares it against Date.MinValue. A
                    ' row with no model reads as MinValue, so in SearchAddMode it counts as empty
                    ' and is hidden. Any real application date shows.
                    Return (ApplicationDateTime <> Nothing)

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ApplicationDateTime")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute declares a maximum length of 20. A longer string passed to the setter
    ''' is not truncated here.
    ''' </summary>
    <VSEditor("", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"

            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ApplicationRef
            End If

        End Get
        Set(value As String)

            ' A null reference is ignored, which keeps the model value at its last non-null
            ' string.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As String = ItemModel.ApplicationRef

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                    ' Changed
                    RaisePropertyChanged("ApplicationRef")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("ApplicationRef", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ApplicationRef", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationRef")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' An empty or null reference hides the field in SearchAddMode.
                    Return (ApplicationRef <> "")

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ApplicationRef")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "AssociatedHireID")>
    Public Property AssociatedHireID As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The inline If returns the model's nullable value as is, so a null stays null. It is
            ' Nothing only when the field is unset or no model is loaded.
            If ItemModel IsNot Nothing Then
                ' The value of the associated Model field
                Return If(ItemModel.AssociatedHireID Is Nothing, Nothing, ItemModel.AssociatedHireID)
            Else
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            End If

        End Get
        Set(value As System.Nullable(Of Guid))

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As System.Nullable(Of Guid) = ItemModel.AssociatedHireID

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.AssociatedHireID, value, "AssociatedHireID") Then
                    ' Changed
                    RaisePropertyChanged("AssociatedHireID")
                    ' The visibility rule for this field tests for null in SearchAddMode. A change
                    ' between null and a value can show or hide it, so AssociatedHireID_Visible is
                    ' notified with the value.
                    RaisePropertyChanged("AssociatedHireID_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("AssociatedHireID", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property AssociatedHireID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("AssociatedHireID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AssociatedHireID", "Associated Hire ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property AssociatedHireID_IsChecked As Boolean
        Get
            ' The box is checked whenever a hire ID is present. Guid.Empty also counts as present,
            ' because only null unchecks it.
            Return AssociatedHireID IsNot Nothing
        End Get
        Set(value As Boolean)

            ' The state is read before assignment, so PropertyModified below receives the previous
            ' checked state.
            Dim bCurrent As Boolean = AssociatedHireID IsNot Nothing

            If Not value Then AssociatedHireID = Nothing

            RaisePropertyChanged("AssociatedHireID_IsChecked")
            RaisePropertyChanged("AssociatedHireID_Visible")
            PropertyModified("AssociatedHireID_IsChecked", bCurrent, True)

        End Set
    End Property

    Public ReadOnly Property AssociatedHireID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AssociatedHireID")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is a Hire ID
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' Only null counts as empty here. Guid.Empty is treated as a value and stays
                    ' visible.
                    Return AssociatedHireID IsNot Nothing

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property AssociatedHireID_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("AssociatedHireID")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "Booker")>
    Public Property Booker As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing model and a null Booker both read as Nothing, so callers cannot tell them
            ' apart from this property.
            If ItemModel IsNot Nothing Then
                ' The value of the associated Model field
                Return If(ItemModel.Booker Is Nothing, Nothing, ItemModel.Booker)
            Else
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            End If

        End Get
        Set(value As System.Nullable(Of Guid))

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As System.Nullable(Of Guid) = ItemModel.Booker

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
                    ' Changed
                    RaisePropertyChanged("Booker")
                    ' Booker_Visible depends on whether Booker is null, so it is raised whenever
                    ' the value actually changes.
                    RaisePropertyChanged("Booker_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("Booker", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Booker_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Booker", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property Booker_IsChecked As Boolean
        Get
            ' Checked means Booker holds a value. Null means unchecked.
            Return Booker IsNot Nothing
        End Get
        Set(value As Boolean)

            Dim bCurrent As Boolean = Booker IsNot Nothing

            If Not value Then Booker = Nothing

            RaisePropertyChanged("Booker_IsChecked")
            RaisePropertyChanged("Booker_Visible")
            PropertyModified("Booker_IsChecked", bCurrent, True)

        End Set
    End Property

    Public ReadOnly Property Booker_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Booker")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is a Contact ID
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' In SearchAddMode a null Booker is hidden. Any ID, Guid.Empty included, is
                    ' shown.
                    Return Booker IsNot Nothing

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property Booker_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("Booker")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "Debtor")>
    Public Property Debtor As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                ' The value of the associated Model field
                Return If(ItemModel.Debtor Is Nothing, Nothing, ItemModel.Debtor)
            Else
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            End If

        End Get
        Set(value As System.Nullable(Of Guid))

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As System.Nullable(Of Guid) = ItemModel.Debtor

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    ' Changed
                    RaisePropertyChanged("Debtor")
                    ' Debtor_Visible tracks the null state of Debtor, so it is notified along with
                    ' the value.
                    RaisePropertyChanged("Debtor_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("Debtor", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Debtor", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property Debtor_IsChecked As Boolean
        Get
            ' Debtor_IsChecked is derived from Debtor on each read and stores nothing of its own.
            Return Debtor IsNot Nothing
        End Get
        Set(value As Boolean)

            Dim bCurrent As Boolean = Debtor IsNot Nothing

            If Not value Then Debtor = Nothing

            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", bCurrent, True)

        End Set
    End Property

    Public ReadOnly Property Debtor_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is a Contact ID
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' Only a null Debtor hides the field in SearchAddMode.
                    Return Debtor IsNot Nothing

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property Debtor_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("Debtor")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    Public ReadOnly Property EndDate_Formatted() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetFormattedValue("EndDate", LabelDsc) = False Then
                ' EndDate is nullable. A null date skips the format and leaves the result as an
                ' empty string.
                If EndDate IsNot Nothing Then
                    LabelDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
                End If
            End If
            Return LabelDsc
        End Get
    End Property

    <VSEditor("", "EndDate")>
    Public Property EndDate As System.Nullable(Of Date)
        Get

            ' CDate parses this placeholder text using the current culture. Only the designer
            ' reaches this line.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then
                ' The value of the associated Model field
                Return If(ItemModel.EndDate Is Nothing, Nothing, ItemModel.EndDate)
            Else
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            End If

        End Get
        Set(value As System.Nullable(Of Date))

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As System.Nullable(Of Date) = ItemModel.EndDate

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                    ' Changed
                    RaisePropertyChanged("EndDate")
                    ' Both the formatted text and the visibility depend on EndDate. Each is
                    ' notified whenever the date changes.
                    RaisePropertyChanged("EndDate_Formatted")
                    RaisePropertyChanged("EndDate_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("EndDate", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property EndDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("EndDate", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property EndDate_IsChecked As Boolean
        Get
            ' EndDate_IsChecked is true exactly when an end date is set.
            Return EndDate IsNot Nothing
        End Get
        Set(value As Boolean)

            Dim bCurrent As Boolean = EndDate IsNot Nothing

            ' Checking assigns today's date from the local clock with the time part removed.
            ' Unchecking assigns null. Both go through the EndDate setter, so the model, the list
            ' and the row are flagged.
            EndDate = If(value, DateTime.Now.Date, CType(Nothing, System.Nullable(Of Date)))

            RaisePropertyChanged("EndDate_IsChecked")
            RaisePropertyChanged("EndDate_Visible")
            ' bCurrent holds the checked state before the assignment, so PropertyModified sees the
            ' old and new states as a pair.
            PropertyModified("EndDate_IsChecked", bCurrent, True)

        End Set
    End Property

    Public ReadOnly Property EndDate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("EndDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is a Date
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' In SearchAddMode a null end date is hidden. Any date, however early, is
                    ' shown.
                    Return EndDate IsNot Nothing

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property EndDate_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("EndDate")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "HireAvailable")>
    Public Property HireAvailable As System.Nullable(Of Integer)
        Get

            ' Design mode returns 1, so the sample passes the non-zero visibility test.
            If Bootstrapper.IsDesignMode Then Return 1

            ' A null HireAvailable stays null through this getter. It is not converted to 0 here.
            If ItemModel IsNot Nothing Then
                ' The value of the associated Model field
                Return If(ItemModel.HireAvailable Is Nothing, Nothing, ItemModel.HireAvailable)
            Else
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            End If

        End Get
        Set(value As System.Nullable(Of Integer))

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As System.Nullable(Of Integer) = ItemModel.HireAvailable

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.HireAvailable, value, "HireAvailable") Then
                    ' Changed
                    RaisePropertyChanged("HireAvailable")
                    ' HireAvailable_Visible depends on the value, so it is notified with it.
                    RaisePropertyChanged("HireAvailable_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("HireAvailable", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property HireAvailable_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("HireAvailable", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property HireAvailable_IsChecked As Boolean
        Get
            ' A stored 0 counts as checked here, even though the visibility rule treats 0 as
            ' empty.
            Return HireAvailable IsNot Nothing
        End Get
        Set(value As Boolean)

            Dim bCurrent As Boolean = HireAvailable IsNot Nothing

            If Not value Then HireAvailable = Nothing

            RaisePropertyChanged("HireAvailable_IsChecked")
            RaisePropertyChanged("HireAvailable_Visible")
            PropertyModified("HireAvailable_IsChecked", bCurrent, True)

        End Set
    End Property

    Public ReadOnly Property HireAvailable_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireAvailable")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is an Integer
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' GetValueOrDefault turns null into 0, so a null HireAvailable and a stored 0
                    ' both count as empty and are hidden in SearchAddMode.
                    Return (HireAvailable.GetValueOrDefault() <> 0)

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property HireAvailable_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("HireAvailable")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "InvoiceTransID")>
    Public Property InvoiceTransID As System.Nullable(Of Integer)
        Get

            ' Design mode returns 1, a non-zero sample for the visibility check.
            If Bootstrapper.IsDesignMode Then Return 1

            If ItemModel IsNot Nothing Then
                ' The value of the associated Model field
                Return If(ItemModel.InvoiceTransID Is Nothing, Nothing, ItemModel.InvoiceTransID)
            Else
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            End If

        End Get
        Set(value As System.Nullable(Of Integer))

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As System.Nullable(Of Integer) = ItemModel.InvoiceTransID

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                    ' Changed
                    RaisePropertyChanged("InvoiceTransID")
                    ' InvoiceTransID_Visible depends on the value and is notified with it.
                    RaisePropertyChanged("InvoiceTransID_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("InvoiceTransID", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("InvoiceTransID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property InvoiceTransID_IsChecked As Boolean
        Get
            ' InvoiceTransID_IsChecked is true for any non-null ID, including 0.
            Return InvoiceTransID IsNot Nothing
        End Get
        Set(value As Boolean)

            Dim bCurrent As Boolean = InvoiceTransID IsNot Nothing

            If Not value Then InvoiceTransID = Nothing

            RaisePropertyChanged("InvoiceTransID_IsChecked")
            RaisePropertyChanged("InvoiceTransID_Visible")
            PropertyModified("InvoiceTransID_IsChecked", bCurrent, True)

        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is an Integer
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' Null and 0 are treated alike here. An InvoiceTransID of 0 is hidden in
                    ' SearchAddMode just as a missing one is.
                    Return (InvoiceTransID.GetValueOrDefault() <> 0)

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("InvoiceTransID")
            If sHintText = "" Then
                ' When no user tooltip is defined, this field falls back to the language string
                ' keyed "InvoiceTransID_ToolTip", whose default is empty.
                sHintText = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            End If
            Return sHintText
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute declares a maximum length of 1 for this field.
    ''' </summary>
    <VSEditor("", "LeaveReasonInfo", MaxLength:=1)>
    Public Property LeaveReasonInfo As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"

            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.LeaveReasonInfo
            End If

        End Get
        Set(value As String)

            ' A null value is ignored. Assign "" to clear the field.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As String = ItemModel.LeaveReasonInfo

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                    ' Changed
                    RaisePropertyChanged("LeaveReasonInfo")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("LeaveReasonInfo", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property LeaveReasonInfo_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("LeaveReasonInfo", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("LeaveReasonInfo")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' A null or empty value hides the field in SearchAddMode.
                    Return (LeaveReasonInfo <> "")

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property LeaveReasonInfo_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("LeaveReasonInfo")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "ParentArchive")>
    Public Property ParentArchive As Integer
        Get

            ' Design mode returns 1, so the sample is visible under the non-zero rule.
            If Bootstrapper.IsDesignMode Then Return 1

            ' An unloaded model reads as 0 here, because Integer cannot be Nothing.
            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ParentArchive
            End If

        End Get
        Set(value As Integer)

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As Integer = ItemModel.ParentArchive

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ParentArchive, value, "ParentArchive") Then
                    ' Changed
                    RaisePropertyChanged("ParentArchive")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("ParentArchive", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ParentArchive_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ParentArchive", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ParentArchive", "Parent Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ParentArchive_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ParentArchive")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is an Integer
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' Zero counts as empty, so in SearchAddMode ParentArchive shows only when it
                    ' is non-zero.
                    Return (ParentArchive <> 0)

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property ParentArchive_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ParentArchive")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute declares a maximum length of 1 for this status field.
    ''' </summary>
    <VSEditor("", "ParentStatus", MaxLength:=1)>
    Public Property ParentStatus As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(ParentStatus Value)"

            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ParentStatus
            End If

        End Get
        Set(value As String)

            ' A null ParentStatus is ignored, so the model keeps its last non-null value.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As String = ItemModel.ParentStatus

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ParentStatus, value, "ParentStatus") Then
                    ' Changed
                    RaisePropertyChanged("ParentStatus")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("ParentStatus", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ParentStatus_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ParentStatus", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ParentStatus", "Parent Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ParentStatus_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ParentStatus")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' A null or empty ParentStatus hides the field in SearchAddMode.
                    Return (ParentStatus <> "")

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property ParentStatus_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ParentStatus")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute declares a maximum length of 30. The setter passes longer strings on
    ''' unchanged.
    ''' </summary>
    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(PupilFirstName Value)"

            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.PupilFirstName
            End If

        End Get
        Set(value As String)

            ' A null first name is ignored. "" clears it.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As String = ItemModel.PupilFirstName

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                    ' Changed
                    RaisePropertyChanged("PupilFirstName")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("PupilFirstName", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("PupilFirstName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilFirstName")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' A null or empty first name hides the field in SearchAddMode.
                    Return (PupilFirstName <> "")

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("PupilFirstName")
            If sHintText = "" Then
                ' When no user tooltip is defined, the language string keyed
                ' "PupilFirstName_ToolTip" is used. Its default is empty.
                sHintText = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "")
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "PupilID")>
    Public Property PupilID As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' PupilID is nullable, and a null stays null through this getter.
            If ItemModel IsNot Nothing Then
                ' The value of the associated Model field
                Return If(ItemModel.PupilID Is Nothing, Nothing, ItemModel.PupilID)
            Else
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            End If

        End Get
        Set(value As System.Nullable(Of Guid))

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As System.Nullable(Of Guid) = ItemModel.PupilID

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                    ' Changed
                    RaisePropertyChanged("PupilID")
                    ' PupilID_Visible tests PupilID for null, so it is notified along with the
                    ' value.
                    RaisePropertyChanged("PupilID_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("PupilID", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("PupilID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property PupilID_IsChecked As Boolean
        Get
            ' PupilID_IsChecked is true whenever PupilID holds any Guid.
            Return PupilID IsNot Nothing
        End Get
        Set(value As Boolean)

            Dim bCurrent As Boolean = PupilID IsNot Nothing

            If Not value Then PupilID = Nothing

            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified("PupilID_IsChecked", bCurrent, True)

        End Set
    End Property

    Public ReadOnly Property PupilID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is a Pupil ID
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' Only a null PupilID hides the field in SearchAddMode.
                    Return PupilID IsNot Nothing

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property PupilID_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("PupilID")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute declares a maximum length of 30.
    ''' </summary>
    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(PupilLastName Value)"

            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.PupilLastName
            End If

        End Get
        Set(value As String)

            ' A null last name is ignored. "" clears it.
            If value Is Nothing Then
                Exit Property
            End If

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As String = ItemModel.PupilLastName

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
                    ' Changed
                    RaisePropertyChanged("PupilLastName")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("PupilLastName", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("PupilLastName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilLastName")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' A null or empty last name hides the field in SearchAddMode.
                    Return (PupilLastName <> "")

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property PupilLastName_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("PupilLastName")
            If sHintText = "" Then
                ' Without a user tooltip, the language string keyed "PupilLastName_ToolTip" is
                ' used, defaulting to empty.
                sHintText = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "")
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "ServiceType")>
    Public Property ServiceType As Guid
        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Guid cannot be Nothing, so an unloaded model yields Guid.Empty here.
            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ServiceType
            End If

        End Get
        Set(value As Guid)

            ' ServiceType is a non-nullable Guid, so there is no null check. Guid.Empty is stored
            ' as given.
            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As Guid = ItemModel.ServiceType

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                    ' Changed
                    RaisePropertyChanged("ServiceType")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("ServiceType", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is a Service Type ID
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property ServiceType_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ServiceType")
            If sHintText = "" Then
                ' Without a user tooltip, the language string keyed "ServiceType_ToolTip" is used,
                ' defaulting to empty.
                sHintText = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "")
            End If
            Return sHintText
        End Get
    End Property

    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Integer
        Get

            ' Design mode returns 1, a non-zero sample.
            If Bootstrapper.IsDesignMode Then Return 1

            ' An unloaded model reads as 0, the same as a stored category of 0.
            If ItemModel Is Nothing Then
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            Else
                ' The value of the associated Model field
                Return ItemModel.ServiceTypeCategory
            End If

        End Get
        Set(value As Integer)

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As Integer = ItemModel.ServiceTypeCategory

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    ' Changed
                    RaisePropertyChanged("ServiceTypeCategory")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("ServiceTypeCategory", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceTypeCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is an Integer
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' A category of 0 counts as empty and is hidden in SearchAddMode.
                    Return (ServiceTypeCategory <> 0)

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property ServiceTypeCategory_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("ServiceTypeCategory")
            If sHintText = "" Then
                ' Without a user tooltip, the language string keyed "ServiceTypeCategory_ToolTip"
                ' is used, defaulting to empty.
                sHintText = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "")
            End If
            Return sHintText
        End Get
    End Property

    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetFormattedValue("StartDate", LabelDsc) = False Then
                ' A null StartDate leaves the result empty. Without this check, String.Format
                ' would print an empty placeholder through a different path from the user
                ' override.
                If StartDate IsNot Nothing Then
                    LabelDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If
            End If
            Return LabelDsc
        End Get
    End Property

    <VSEditor("", "StartDate")>
    Public Property StartDate As System.Nullable(Of Date)
        Get

            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then
                ' The value of the associated Model field
                Return If(ItemModel.StartDate Is Nothing, Nothing, ItemModel.StartDate)
            Else
                ' The default value for a Model in the event of it being nothing
                ' within a ViewModel (IE when the Model is not loaded)
                Return Nothing
            End If

        End Get
        Set(value As System.Nullable(Of Date))

            If ItemModel IsNot Nothing Then
                ' Get the current value from the Model
                Dim modelfieldvalue As System.Nullable(Of Date) = ItemModel.StartDate

                ' Change the value in the Model
                ' and record if any change occurred
                If MyBase.ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                    ' Changed
                    RaisePropertyChanged("StartDate")
                    ' StartDate_Formatted and StartDate_Visible are derived from StartDate, so
                    ' both are notified when it changes.
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                MyBase.Modified = True

                PropertyModified("StartDate", modelfieldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("StartDate", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public Property StartDate_IsChecked As Boolean
        Get
            ' StartDate_IsChecked is true exactly when a start date is set.
            Return StartDate IsNot Nothing
        End Get
        Set(value As Boolean)

            Dim bCurrent As Boolean = StartDate IsNot Nothing

            ' Checking assigns today's date from the local clock with no time part. Unchecking
            ' clears to null. The StartDate setter does the flagging and change tracking.
            StartDate = If(value, DateTime.Now.Date, CType(Nothing, System.Nullable(Of Date)))

            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            ' bCurrent was captured before the assignment, so it is the previous checked state.
            PropertyModified("StartDate_IsChecked", bCurrent, True)

        End Set
    End Property

    Public ReadOnly Property StartDate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("StartDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.ShowFieldCheckIsEmpty
                    ' Value is a Date
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchAddMode Then Return True
                    ' In SearchAddMode only a null start date is hidden.
                    Return StartDate IsNot Nothing

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overloads ReadOnly Property StartDate_ToolTip() As String
        Get
            ' Set the default HintText value and then
            ' let the user modify with the method below
            Dim sHintText As String = UserDefinedToolTip("StartDate")
            If sHintText = "" Then
                sHintText = ""
            End If
            Return sHintText
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' This guard covers rows built in design mode, where ParentListCollection is never
            ' assigned.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' This row holds no link of its own to the updateable view model. It always asks
                ' the parent collection.
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' This is delegated to the parent collection in the same way as
                ' ParentUpdateableViewModel, and returns Nothing without one.
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection is the list this row belongs to. Attach decides whether the row joins that
    ''' list's VmList and whether later edits flag the list as modified.
    ''' </summary>
    Public Sub New(ParentCollection As Activity_SelectWaitingApplicationsByContactViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()

        ' In design mode no parent is assigned and Attached stays at its default. ParentCollection
        ' is then Nothing, and ParentUpdateableViewModel and ParentContainerViewModel return
        ' Nothing.
        If Not Bootstrapper.IsDesignMode Then

            ' Specifi the ViewModel collection to attach the instantiation to
            ' e.g. in the instance of Activity_SelectWaitingApplicationsByContactViewModel this would be
            ' usually be Activity_SelectWaitingApplicationsByContactViewModelCollection
            Me.ParentListCollection = ParentCollection

            ' Attached is fixed here and is read by every setter to decide whether the parent list
            ' is flagged.
            Me.Attached = Attach
            ' Only attached rows are added to the parent's VmList. Each construction adds exactly
            ' one entry. Constructing with Attach True for a row that is already listed would add
            ' a second entry for the same data.
            If Attach Then Me.ParentCollection.VmList.Add(Me)

        End If

        ' Specify the Object designation
        ItemTypeDsc = "Activity_SelectWaitingApplicationsByContacts"

        ' InitialiseViewModel runs after ParentListCollection, Attached and ItemTypeDsc have been
        ' set, and it runs in design mode as well. Code called during initialisation can rely on
        ' those values.
        InitialiseViewModel()


    End Sub

End Class
