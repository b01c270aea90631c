' Exposes the fields of one resource record to a data-bound form. Each field has a value property
' that reads from ItemModel, or, when no model is loaded, reads the same column by name from
' LKResourceViewModel. Its setter writes to the model, raises change notifications for the
' properties that depend on it, and reports to PropertyModified. Companion Label, ToolTip,
' Visible, Formatted and IsChecked properties ask the user-override hooks first and fall back to
' language strings or fixed formats. All of them share ItemModel and ViewMode, so changing the
' record or the mode changes every companion's result.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ResourceViewModel
    Inherits RecordCardBaseViewModel(Of ResourceModel)
    Implements IActivityServiceViewModel


#Region "Sub-ViewModels"

    Private _ParentExtractViewModel As ResourceViewModel


    ''' <summary>
    ''' Lookup lists, one per kind of related record, each holding view-models of its own lookup
    ''' type.
    ''' </summary>
    Private _ActivityRateLK As List(Of LKActivityRateViewModel)
    Private _ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Private _ResourceLocationLK As List(Of LKResourceLocationViewModel)
    Private _ResourceTypeLK As List(Of LKResourceTypeViewModel)
    Private _TeacherLK As List(Of LKTeacherViewModel)
    Private _ResourceCategoryLK As List(Of LKResourceCategoryViewModel)
    Private _RepairerLK As List(Of LKRepairerViewModel)


#End Region

    ''' <summary>
    ''' Single lookup entries for the related-record properties and the child collections of records
    ''' tied to this resource, held alongside the key values that live on ItemModel.
    ''' </summary>
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
    Private m_ResourceLocation_ResourceLocationLK As LKResourceLocationViewModel
    Private m_ResourceType_ResourceTypeLK As LKResourceTypeViewModel
    Private m_SchoolID_SchoolLK As LKSchoolViewModel
    Private m_TeacherID_TeacherLK As LKTeacherViewModel
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    Private _HiresLoaded As Boolean
    Private _AssignmentsLoaded As Boolean
    Private m_WithTeacher As Boolean
    Private m_WithSchool As Boolean
    Private m_ResourceCategory_ResourceCategoryLK As LKResourceCategoryViewModel
    Private m_ResourceRepairViewModelCollection As ResourceRepairViewModelCollection

    ''' <summary>
    ''' Builds a new query on each read that pairs every ResourceStatusEnum value with its display
    ''' text. It is sorted by that text rather than by the enum's numeric order, so a pick list
    ''' shows the statuses alphabetically.
    ''' </summary>
    Public ReadOnly Property ResourceStatusEnums As IEnumerable(Of KeyValuePair(Of ResourceModel.ResourceStatusEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of ResourceModel.ResourceStatusEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedResourceStatus As KeyValuePair(Of ResourceModel.ResourceStatusEnum, String)
        Get
            ' Finds the pair whose key matches the current ResourceStatus. If no pair matches,
            ' FirstOrDefault returns a default KeyValuePair: the enum's default value with Nothing
            ' as its text.
            Return ResourceStatusEnums.Where(Function(x) x.Key = Me.ResourceStatus).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of ResourceModel.ResourceStatusEnum, String))
            ' Only the key is stored, so the display text of the incoming pair is ignored; the
            ' getter rebuilds the pair from the list on the next read.
            Me.ResourceStatus = value.Key
        End Set
    End Property

#Region "Exposed Model Properties"

#Region "Accessories [String]"

    ''' <summary>
    ''' The attribute ties this property to the Accessories column of tblResource and declares a
    ''' 256-character limit.
    ''' </summary>
    <VSEditor("tblResource", "Accessories", maxLength:=256)>
    Public Property Accessories As String
        Get
            ' In design mode a fixed placeholder string is returned so the designer can show the
            ' field without a loaded model.
            If Bootstrapper.IsDesignMode Then
                Return "(Accessories Value)"
            Else
                ' A loaded ItemModel wins; otherwise the value is read by column name from the
                ' lookup view-model, and the null-conditional call yields Nothing when that
                ' view-model is also absent.
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Accessories
                Else
                    Return Me.LKResourceViewModel?.GetValue(Of String)("Accessories")
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: the stored value stays as it was and no
            ' notification or PropertyModified call happens.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim orgValue = Me.ItemModel.Accessories
                    ' The UI is notified only when ChangePropertyValue reports True, so
                    ' re-entering the same text raises no PropertyChanged.
                    If Me.ChangePropertyValue(Me.ItemModel.Accessories, value, NameOf(Accessories)) Then
                        RaisePropertyChanged(NameOf(Accessories))
                    End If
                    ' PropertyModified runs whether or not the value changed, and it receives the
                    ' value captured before the change.
                    PropertyModified(NameOf(Accessories), orgValue, True)
                End If
            End If
        End Set


    End Property

    Public ReadOnly Property Accessories_Label As String
        Get
            Dim tmpOutput As String = ""
            ' A user-defined label takes priority. Only when UserGetLabelDsc returns False is the
            ' language lookup used, keyed by the property name with "Accessories" as its default
            ' text.
            If Not UserGetLabelDsc(NameOf(Accessories), tmpOutput) Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(Accessories), "Accessories")
            End If

            Return tmpOutput
        End Get
    End Property

    Public ReadOnly Property Accessories_Visible As Boolean
        Get
            ' Visibility is resolved in order: an explicit Hide or Show from user code is final,
            ' and Notspecified falls through to the view-mode rules.
            Select Case Me.UserCodeCheckVisibility(NameOf(Accessories))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' In View mode an empty field is hidden. VB's string = operator treats
                            ' Nothing as "", so a Nothing value is hidden as well.
                            If Me.Accessories = "" Then
                                Return False
                            End If
                        Case Else 'Add / Edit / Html / Printing
                            'Do Nothing
                    End Select
                    Return True
            End Select

            ' Any other result from UserCodeCheckVisibility ends up here and hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property Accessories_ToolTip As String
        Get
            ' Because VB compares Nothing equal to "", a tooltip hook that returns either one
            ' falls back to the language string. That string is keyed by the _ToolTip name, not by
            ' the field name.
            Dim tmpOutput As String = UserDefinedToolTip(NameOf(Accessories))
            If tmpOutput = "" Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(Accessories_ToolTip), "Enter Accessories")
            End If

            Return tmpOutput
        End Get
    End Property

#End Region

#Region "ActivityRate [Guid]"

    <VSEditor("tblResource", "ActivityRate")>
    Public Property ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder so the designer has a non-null key to display.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.ActivityRate Is Nothing Then
                        Return Nothing
                    Else
                        Return Me.ItemModel.ActivityRate
                    End If
                Else
                    Return Me.LKResourceViewModel?.GetValue(Of Guid?)("ActivityRate")
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string properties, this setter accepts Nothing, which is how
            ' ActivityRate_IsChecked clears the rate.
            If Me.ItemModel IsNot Nothing Then
                Dim tmpOrgActivityRate = Me.ItemModel.ActivityRate
                If Me.ChangePropertyValue(Me.ItemModel.ActivityRate, value, NameOf(ActivityRate)) Then
                    ' The visibility and the selected lookup entry both depend on this key, so
                    ' bound controls for them are told to re-read too.
                    RaisePropertyChanged(NameOf(ActivityRate))
                    RaisePropertyChanged(NameOf(ActivityRate_Visible))
                    RaisePropertyChanged(NameOf(ActivityRate_ActivityRateLK))
                End If
                ' Called even when ChangePropertyValue reports no change, with the key held before
                ' the assignment.
                PropertyModified(NameOf(ActivityRate), tmpOrgActivityRate, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate), tmpOutput) Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(ActivityRate), "Activity Rate")
            End If

            Return tmpOutput
        End Get
    End Property

    ''' <summary>
    ''' The check box is ticked exactly when a rate key is present.
    ''' </summary>
    Public Property ActivityRate_IsChecked As Boolean
        Get
            Return Me.ActivityRate.HasValue
        End Get
        Set(value As Boolean)

            ' The old checked state is captured first, so PropertyModified can be given the state
            ' before any assignment below.
            Dim tmpCurrent As Boolean = Me.ActivityRate.HasValue

            ' Unticking clears the key. Ticking picks the first entry of AvailableActivityRateLK
            ' and assigns it to ActivityRate_ActivityRateLK. For example, with three rates listed,
            ' index 0 is chosen, whatever the user last had.
            If value = False Then
                Me.ActivityRate = Nothing
            Else
                If Me.AvailableActivityRateLK.Count = 0 Then
                    ' With no rates defined, a message is shown and ActivityRate stays Nothing, so
                    ' the check box cannot turn on.
                    DisplayMessage($"Select {Me.ActivityRate_Label}", "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    Me.ActivityRate_ActivityRateLK = Me.AvailableActivityRateLK(0)
                    RaisePropertyChanged(NameOf(ActivityRate_ActivityRateLK))
                End If

            End If


            ' Raising IsChecked after the attempt makes the binding re-read the getter. When no
            ' rate was found that getter still returns False, so the box falls back to unticked.
            RaisePropertyChanged(NameOf(ActivityRate_IsChecked))
            RaisePropertyChanged(NameOf(ActivityRate_Visible))
            ' Reports the previous checked state, not the key, to PropertyModified.
            PropertyModified(NameOf(ActivityRate_IsChecked), tmpCurrent, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' Same resolution order as the other fields; in View mode a missing rate hides the
            ' field.
            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            If Me.ActivityRate Is Nothing Then
                                Return False
                            End If
                        Case Else 'Add / Edit / Html / Printing
                            'Do Nothing
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim tmpOutput As String = UserDefinedToolTip(NameOf(ActivityRate))
            If tmpOutput = "" Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(ActivityRate_ToolTip), "Enter Activity Rate")
            End If

            Return tmpOutput
        End Get
    End Property

#End Region

#Region "AvailableForHire [Boolean]"

    <VSEditor("tblResource", "AvailableForHire")>
    Public Property AvailableForHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.AvailableForHire
                Else
                    ' Falls back to the lookup view-model's column when no ItemModel is loaded.
                    Return Me.LKResourceViewModel?.GetValue(Of Boolean)("AvailableForHire")
                End If
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim orgValue = Me.ItemModel.AvailableForHire
                ' Only a real change raises PropertyChanged, and only for the flag itself; no
                ' companion property depends on it.
                If Me.ChangePropertyValue(Me.ItemModel.AvailableForHire, value, NameOf(AvailableForHire)) Then
                    RaisePropertyChanged(NameOf(AvailableForHire))

                End If
                ' Logged on every assignment with the previous flag, even when the value is
                ' unchanged.
                PropertyModified(NameOf(AvailableForHire), orgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableForHire_Label As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetLabelDsc(NameOf(AvailableForHire), tmpOutput) Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(AvailableForHire), "Available For Hire")
            End If

            Return tmpOutput
        End Get
    End Property

    Public ReadOnly Property AvailableForHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(AvailableForHire))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The View branch has no empty test, so under Notspecified this flag is shown
                    ' in every view mode, whether it is True or False. Only user code can hide it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                        Case Else 'Add / Edit / Html / Printing
                            'Do Nothing
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property AvailableForHire_ToolTip As String
        Get
            ' The user tooltip comes first; the language lookup is keyed by the _ToolTip name with
            ' an "Enter" default text.
            Dim tmpOutput As String = UserDefinedToolTip(NameOf(AvailableForHire))
            If tmpOutput = "" Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(AvailableForHire_ToolTip), "Enter Available For Hire")
            End If

            Return tmpOutput
        End Get
    End Property

#End Region

#Region "AvailableForSale [Boolean]"

    <VSEditor("tblResource", "AvailableForSale")>
    Public Property AvailableForSale As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.AvailableForSale
                Else
                    Return Me.LKResourceViewModel?.GetValue(Of Boolean)("AvailableForSale")
                End If
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim orgValue = Me.ItemModel.AvailableForSale
                ' Mirrors AvailableForHire: the write goes through ChangePropertyValue and
                ' PropertyChanged is raised only on a real change.
                If Me.ChangePropertyValue(Me.ItemModel.AvailableForSale, value, NameOf(AvailableForSale)) Then
                    RaisePropertyChanged(NameOf(AvailableForSale))

                End If
                PropertyModified(NameOf(AvailableForSale), orgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableForSale_Label As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetLabelDsc(NameOf(AvailableForSale), tmpOutput) Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(AvailableForSale), "Available For Sale")
            End If

            Return tmpOutput
        End Get
    End Property

    Public ReadOnly Property AvailableForSale_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(AvailableForSale))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with AvailableForHire, View mode does not hide a False value;
                    ' Notspecified always yields True.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                        Case Else 'Add / Edit / Html / Printing
                            'Do Nothing
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property AvailableForSale_ToolTip As String
        Get
            Dim tmpOutput As String = UserDefinedToolTip(NameOf(AvailableForSale))
            If tmpOutput = "" Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(AvailableForSale_ToolTip), "Enter Available For Sale")
            End If

            Return tmpOutput
        End Get
    End Property

#End Region

#Region "Barcode [String]"

    ''' <summary>
    ''' Declared against the Barcode column with a 20-character limit.
    ''' </summary>
    <VSEditor("tblResource", "Barcode", maxLength:=20)>
    Public Property Barcode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Barcode Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Barcode
                Else
                    Return Me.LKResourceViewModel?.GetValue(Of String)("Barcode")
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the barcode cannot be cleared to Nothing through this setter,
            ' only set to another string such as "".
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim orgValue = Me.ItemModel.Barcode
                    If Me.ChangePropertyValue(Me.ItemModel.Barcode, value, NameOf(Barcode)) Then
                        RaisePropertyChanged(NameOf(Barcode))
                    End If
                    PropertyModified(NameOf(Barcode), orgValue, True)
                End If
            End If
        End Set


    End Property

    Public ReadOnly Property Barcode_Label As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetLabelDsc(NameOf(Barcode), tmpOutput) Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(Barcode), "Barcode")
            End If

            Return tmpOutput
        End Get
    End Property

    Public ReadOnly Property Barcode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Barcode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' Hidden in View mode when the barcode is "" or Nothing. In every
                            ' other view mode it is shown under Notspecified.
                            If Me.Barcode = "" Then
                                Return False
                            End If
                        Case Else 'Add / Edit / Html / Printing
                            'Do Nothing
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Barcode_ToolTip As String
        Get
            Dim tmpOutput As String = UserDefinedToolTip(NameOf(Barcode))
            If tmpOutput = "" Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(Barcode_ToolTip), "Enter Barcode")
            End If

            Return tmpOutput
        End Get
    End Property

#End Region

#Region "CurrentValue [Decimal]"

    ''' <summary>
    ''' Companion text for CurrentValue that bound read-only displays use instead of the raw
    ''' decimal.
    ''' </summary>
    Public ReadOnly Property CurrentValue_Formatted As String
        Get
            Dim tmpOutput As String = ""
            ' A user formatter takes priority. Otherwise "{0:c}" formats the value as currency
            ' with the current culture; under en-GB, for example, 1234.5 becomes "£1,234.50".
            If Not UserGetFormattedValue(NameOf(CurrentValue), tmpOutput) Then
                tmpOutput = String.Format("{0:c}", Me.CurrentValue)
            End If

            Return tmpOutput
        End Get
    End Property

    ''' <summary>
    ''' Decimal field; in design mode it returns 1 so the formatted companion has something to show.
    ''' </summary>
    <VSEditor("tblResource", "CurrentValue")>
    Public Property CurrentValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.CurrentValue
                Else
                    ' Reads the column from the lookup view-model when no ItemModel is loaded.
                    Return Me.LKResourceViewModel?.GetValue(Of Decimal)("CurrentValue")
                End If
            End If
        End Get
        Set(value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim OrgValue = Me.ItemModel.CurrentValue
                ' The formatted text is derived from this value, so both names are raised together
                ' when the amount changes.
                If Me.ChangePropertyValue(Me.ItemModel.CurrentValue, value, NameOf(CurrentValue)) Then
                    RaisePropertyChanged(NameOf(CurrentValue))
                    RaisePropertyChanged(NameOf(CurrentValue_Formatted))
                End If
                PropertyModified(NameOf(CurrentValue), OrgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentValue_Label As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetLabelDsc(NameOf(CurrentValue), tmpOutput) Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(CurrentValue), "Current Value")
            End If

            Return tmpOutput
        End Get
    End Property

    Public ReadOnly Property CurrentValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CurrentValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' In View mode a value of exactly zero counts as empty and hides the
                            ' field. A value of 0.01 is still shown.
                            If Me.CurrentValue = 0D Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property CurrentValue_ToolTip As String
        Get
            Dim tmpOutput As String = UserDefinedToolTip(NameOf(CurrentValue))
            If tmpOutput = "" Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(CurrentValue_ToolTip), "Enter Current Value")
            End If

            Return tmpOutput
        End Get
    End Property

#End Region

#Region "DateLastStockTake [DateTime?]"

    ''' <summary>
    ''' Returns "" when there is no date or a user formatter handles it.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_Formatted As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetFormattedValue(NameOf(DateLastStockTake), tmpOutput) Then
                If Me.DateLastStockTake IsNot Nothing Then
                    ' The "dd-MMM-yy" pattern gives a two-digit day, the culture's abbreviated
                    ' month name and a two-digit year. Using CurrentUICulture makes the month
                    ' abbreviation follow the interface language.
                    tmpOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateLastStockTake)
                End If
            End If

            Return tmpOutput
        End Get
    End Property

    ''' <summary>
    ''' Nullable date; in design mode it returns a fixed placeholder date.
    ''' </summary>
    <VSEditor("tblResource", "DateLastStockTake")>
    Public Property DateLastStockTake As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.DateLastStockTake Is Nothing Then
                        Return Nothing
                    Else
                        Return Me.ItemModel.DateLastStockTake
                    End If
                Else
                    Return Me.LKResourceViewModel?.GetValue(Of Date?)("DateLastStockTake")
                End If
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim orgValue = Me.ItemModel.DateLastStockTake
                ' The formatted text and the View-mode visibility both depend on whether a date is
                ' present, so both are re-raised with the value.
                If Me.ChangePropertyValue(Me.ItemModel.DateLastStockTake, value, NameOf(DateLastStockTake)) Then
                    RaisePropertyChanged(NameOf(DateLastStockTake))
                    RaisePropertyChanged(NameOf(DateLastStockTake_Formatted))
                    RaisePropertyChanged(NameOf(DateLastStockTake_Visible))
                End If
                ' Called with the date captured before assignment, whether or not it changed.
                PropertyModified(NameOf(DateLastStockTake), orgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateLastStockTake_Label As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetLabelDsc(NameOf(DateLastStockTake), tmpOutput) Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(DateLastStockTake), "Date Last Stock Take")
            End If

            Return tmpOutput
        End Get
    End Property

    ''' <summary>
    ''' The check box reflects only whether a date exists, not which date it is.
    ''' </summary>
    Public Property DateLastStockTake_IsChecked As Boolean
        Get
            Return Me.DateLastStockTake.HasValue
        End Get
        Set(value As Boolean)
            Dim tmpCurrentValue As Boolean = Me.DateLastStockTake.HasValue
            ' Ticking stamps today's date with the time cut to midnight. Ticking again when a date
            ' is already set replaces it with today, and unticking clears it to Nothing.
            Me.DateLastStockTake = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged(NameOf(DateLastStockTake_IsChecked))
            RaisePropertyChanged(NameOf(DateLastStockTake_Visible))
            ' Records the previous checked state; the date change itself goes through the
            ' DateLastStockTake setter above.
            PropertyModified(NameOf(DateLastStockTake_IsChecked), tmpCurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property DateLastStockTake_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DateLastStockTake))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' In View mode a missing stock-take date hides the field; the other
                            ' modes show it.
                            If Me.DateLastStockTake Is Nothing Then
                                Return False
                            End If
                        Case Else 'Add / Edit / Html / Printing
                            'Do Nothing
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property DateLastStockTake_ToolTip As String
        Get
            Dim tmpOutput As String = UserDefinedToolTip(NameOf(DateLastStockTake))
            If tmpOutput = "" Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(DateLastStockTake_ToolTip), "Enter Date Last Stock Take")
            End If

            Return tmpOutput
        End Get
    End Property

#End Region

#Region "DateLastTested [DateTime?]"

    ''' <summary>
    ''' Same formatting rules as DateLastStockTake_Formatted: "" when the date is absent, otherwise
    ''' a "dd-MMM-yy" pattern in the UI culture.
    ''' </summary>
    Public ReadOnly Property DateLastTested_Formatted As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetFormattedValue(NameOf(DateLastTested), tmpOutput) Then
                If Me.DateLastTested IsNot Nothing Then
                    tmpOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateLastTested)
                End If
            End If

            Return tmpOutput
        End Get
    End Property

    ''' <summary>
    ''' Nullable test date; the design-mode placeholder keeps the designer from showing an empty
    ''' field.
    ''' </summary>
    <VSEditor("tblResource", "DateLastTested")>
    Public Property DateLastTested As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.DateLastTested Is Nothing Then
                        Return Nothing
                    Else
                        Return Me.ItemModel.DateLastTested
                    End If
                Else
                    Return Me.LKResourceViewModel?.GetValue(Of Date?)("DateLastTested")
                End If
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim orgValue = Me.ItemModel.DateLastTested
                ' A real change re-raises the value, its formatted text and its visibility, since
                ' the last two are computed from it.
                If Me.ChangePropertyValue(Me.ItemModel.DateLastTested, value, NameOf(DateLastTested)) Then
                    RaisePropertyChanged(NameOf(DateLastTested))
                    RaisePropertyChanged(NameOf(DateLastTested_Formatted))
                    RaisePropertyChanged(NameOf(DateLastTested_Visible))
                End If
                ' Records the date held before the assignment, even when the new value is the
                ' same.
                PropertyModified(NameOf(DateLastTested), orgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateLastTested_Label As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetLabelDsc(NameOf(DateLastTested), tmpOutput) Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(DateLastTested), "Date Last Tested")
            End If

            Return tmpOutput
        End Get
    End Property

    ''' <summary>
    ''' Drives a check box that adds or removes the test date rather than editing it directly.
    ''' </summary>
    Public Property DateLastTested_IsChecked As Boolean
        Get
            Return Me.DateLastTested.HasValue
        End Get
        Set(value As Boolean)
            Dim tmpCurrentValue As Boolean = Me.DateLastTested.HasValue
            ' Checking sets today at midnight, overwriting any earlier test date; unchecking
            ' clears it. The setter above then raises the date's own notifications.
            Me.DateLastTested = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged(NameOf(DateLastTested_IsChecked))
            RaisePropertyChanged(NameOf(DateLastTested_Visible))
            PropertyModified(NameOf(DateLastTested_IsChecked), tmpCurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property DateLastTested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DateLastTested))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' Hidden in View mode only when no test date is recorded.
                            If Me.DateLastTested Is Nothing Then
                                Return False
                            End If
                        Case Else 'Add / Edit / Html / Printing
                            'Do Nothing
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property DateLastTested_ToolTip As String
        Get
            ' Tooltip lookup follows the same user-first, language-second order as the other
            ' fields.
            Dim tmpOutput As String = UserDefinedToolTip(NameOf(DateLastTested))
            If tmpOutput = "" Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(DateLastTested_ToolTip), "Enter Date Last Tested")
            End If

            Return tmpOutput
        End Get
    End Property

#End Region

#Region "DisposedOfDate [DateTime?]"

    ''' <summary>
    ''' Disposal date text: "" when there is no date or a user formatter handles it, otherwise
    ''' "dd-MMM-yy" in the UI culture.
    ''' </summary>
    Public ReadOnly Property DisposedOfDate_Formatted As String
        Get
            Dim tmpOutput As String = ""
            If Not UserGetFormattedValue(NameOf(DisposedOfDate), tmpOutput) Then
                If Me.DisposedOfDate IsNot Nothing Then
                    tmpOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DisposedOfDate)
                End If
            End If

            Return tmpOutput
        End Get
    End Property

    ''' <summary>
    ''' Nullable disposal date, backed by the tblResource column of the same name.
    ''' </summary>
    <VSEditor("tblResource", "DisposedOfDate")>
    Public Property DisposedOfDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.DisposedOfDate Is Nothing Then
                        Return Nothing
                    Else
                        Return Me.ItemModel.DisposedOfDate
                    End If
                Else
                    ' With no ItemModel, the date comes from the lookup view-model by column name,
                    ' or is Nothing if that view-model is also absent.
                    Return Me.LKResourceViewModel?.GetValue(Of Date?)("DisposedOfDate")
                End If
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim orgValue = Me.ItemModel.DisposedOfDate
                ' On a real change the date, its formatted text and its visibility are re-raised
                ' together.
                If Me.ChangePropertyValue(Me.ItemModel.DisposedOfDate, value, NameOf(DisposedOfDate)) Then
                    RaisePropertyChanged(NameOf(DisposedOfDate))
                    RaisePropertyChanged(NameOf(DisposedOfDate_Formatted))
                    RaisePropertyChanged(NameOf(DisposedOfDate_Visible))
                End If
                ' Logged on every assignment with the date held before it.
                PropertyModified(NameOf(DisposedOfDate), orgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DisposedOfDate_Label As String
        Get
            Dim tmpOutput As String = ""
            ' When no user label exists, the text comes from the language lookup keyed by the
            ' property name, with "Disposed Of Date" as the default.
            If Not UserGetLabelDsc(NameOf(DisposedOfDate), tmpOutput) Then
                tmpOutput = XperiosLanguage.GetLanguageString(NameOf(DisposedOfDate), "Disposed Of Date")
            End If

            Return tmpOutput
        End Get
    End Property

#End Region

#End Region


End Class
