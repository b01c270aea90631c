' Wraps one activity-rate-charge record for data binding. Each column is exposed as a value
' property with companion label, tooltip and visibility properties, plus a formatted string for
' money and date columns. Each companion first asks a user-code hook and otherwise falls back to
' the language table or a default format. Getters read from the loaded full model, else from the
' lookup view model by column name. Setters write only to the full model, then flag the model,
' this item and an attached parent collection as modified and raise change notifications. Loading
' goes through GetItemAsync and the ActivityRateChargeProxy fetch, and SaveDataAsync chains hooks,
' the proxy update and a sync update. Academic-year lookups come from the parent collection when
' there is one.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Every column repeats one pattern: a value property, a _Label, a _ToolTip, a _Visible flag and,
''' for currency and date columns, a _Formatted string. Adding or renaming a column means keeping
''' all of these in step, together with the string names passed to RaisePropertyChanged,
''' UserGetLabelDsc, UserCodeCheckVisibility and UserDefinedToolTip.
''' </summary>
Public Class ActivityRateChargeViewModel
    Inherits ListModifyItemBaseViewModel

#Region "CollectionBackReference"
    ' Automatically created code to handle data binding between the view and the model
    Public ReadOnly Property ParentCollection As ActivityRateChargeViewModelCollection
        Get
            ' DirectCast rather than TryCast, so a parent list of any other type raises
            ' InvalidCastException instead of yielding Nothing. A Nothing parent gives Nothing,
            ' which RootViewModel, AcademicYearLK and GetItemAsync test for.
            Return DirectCast(ParentListCollection, ActivityRateChargeViewModelCollection)
        End Get
    End Property
#End Region

#Region "AcademicYear Column "

    ' Automatically created code to handle data binding between the view and the model
    Public Shadows Property ItemModel As Tortenix.Xperios.Models.ActivityRateChargeModel
        Get
            ' The typed record is the base ItemModelBase cast back to ActivityRateChargeModel.
            ' Shadows hides the base member by name, so code that holds this object through the
            ' base type reaches the base member instead. Setting Nothing makes every column getter
            ' fall through to the lookup view model.
            Return DirectCast(Me.ItemModelBase, Tortenix.Xperios.Models.ActivityRateChargeModel)
        End Get
        Set(value As Tortenix.Xperios.Models.ActivityRateChargeModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute pairs this property with a table and column name. The getter and setter below
    ''' are the read and write pattern every column property in this class repeats.
    ''' </summary>
    <VSEditor("tblActivityRateCharge", "AcademicYear")>
    Public Property AcademicYear As Global.System.Guid
        Get
            ' Order matters. Design mode returns a fixed literal before any model is touched, a
            ' loaded full model wins over the lookup row, and the lookup row is read by column
            ' name.
            If Bootstrapper.IsDesignMode Then Return Global.System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYear
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Guid)("AcademicYear")
            ' With neither source loaded, Nothing converts to the Guid type's default value
            ' instead of raising an error.
            Return Nothing
        End Get
        Set(value As Global.System.Guid)
            ' Writes go only to the full model. When only the lookup view model is present, the
            ' assignment is dropped with no notification and no modified flag.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue so that PropertyModified receives the value as
                ' it stood before this assignment.
                Dim oldValue As System.Guid = ItemModel.AcademicYear
                ' Notifications fire only when ChangePropertyValue returns True. The related
                ' lookup-column name is raised too, so bindings to AcademicYear_AcademicYearLK
                ' re-read.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' The flags below are set whether or not ChangePropertyValue reported a change.
                ' Assigning the same value again still marks the model, this item and, if
                ' attached, the parent collection as modified.
                ItemModel.MarkAsModified()
                ' Detached items leave the parent collection's Modified flag alone, even when a
                ' parent collection was passed to the constructor.
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified runs after the flags, so it already sees Modified as True.
                PropertyModified("AcademicYear", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim strOut As String = ""
            ' UserGetLabelDsc fills strOut and returns True when user code supplies a label.
            ' Otherwise the language table is asked by key, with the English text as its fallback.
            If UserGetLabelDsc("AcademicYear", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' User code decides first: Hide or Show is final, Notspecified falls to the view-mode
            ' rules, and any other result hides the column.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    ' For this column both branches return True, so with user code silent the
                    ' column shows in every view mode.
                    Select Case ViewMode
                        Case EditViewModeEnum.Create, EditViewModeEnum.Detail, EditViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' VB string equality treats Nothing as equal to "", so a Nothing tip from user code
            ' also falls back to the language table.
            Dim tip As String = UserDefinedToolTip("AcademicYear")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            Return tip
        End Get
    End Property

#End Region

#Region "ActivityRate Column "

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "ActivityRate")>
    Public Property ActivityRate As Global.System.Guid
        Get
            ' Same read order as AcademicYear: design literal, then full model, then the lookup
            ' row under the ActivityRate key, then the Guid default.
            If Bootstrapper.IsDesignMode Then Return Global.System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityRate
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Guid)("ActivityRate")
            Return Nothing
        End Get
        Set(value As Global.System.Guid)
            ' The setter mirrors AcademicYear: model-only write, notifications gated on a reported
            ' change, and modified flags set unconditionally.
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Guid = ItemModel.ActivityRate
                If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    ' The related lookup-column name is raised alongside the value, matching the
                    ' AcademicYear setter.
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ActivityRate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("ActivityRate", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        ' Create, Detail and Edit, and every other mode, all return True here, so
                        ' only user code can hide this key column.
                        Case EditViewModeEnum.Create, EditViewModeEnum.Detail, EditViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ActivityRate")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            Return tip
        End Get
    End Property

#End Region

#Region "ActivityRateCharge Column "

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "ActivityRateCharge")>
    Public Property ActivityRateCharge As Global.System.Guid
        Get
            ' The lookup row is read under the key "ID" rather than the column name. With no full
            ' model this property therefore yields the record's ID, which the parameterless
            ' GetItemAsync passes to the fetch.
            If Bootstrapper.IsDesignMode Then Return Global.System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityRateCharge
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Guid)("ID")
            Return Nothing
        End Get
        Set(value As Global.System.Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Guid = ItemModel.ActivityRateCharge
                ' Unlike the two Guid columns above, no lookup-column notification is raised here,
                ' only the value itself.
                If ChangePropertyValue(ItemModel.ActivityRateCharge, value, "ActivityRateCharge") Then
                    RaisePropertyChanged("ActivityRateCharge")
                End If
                ItemModel.MarkAsModified()
                ' Same flag sequence as the other setters; ParentCollection is only dereferenced
                ' for attached items.
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ActivityRateCharge", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityRateCharge_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("ActivityRateCharge", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRateCharge", "Activity Rate Charge")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property ActivityRateCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateCharge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Create, EditViewModeEnum.Detail, EditViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ActivityRateCharge_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ActivityRateCharge")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("ActivityRateCharge_ToolTip", "Enter Activity Rate Charge")
            Return tip
        End Get
    End Property

#End Region

#Region "Band1UpperLimit Column "

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "Band1UpperLimit")>
    Public Property Band1UpperLimit As Global.System.Int32
        Get
            ' Design mode returns 1; outside it the read order matches the Guid columns.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Band1UpperLimit
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Int32)("Band1UpperLimit")
            ' Return Nothing from an Int32 property gives 0, so a row with no sources reads as a
            ' limit of 0.
            Return Nothing
        End Get
        Set(value As Global.System.Int32)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Int32 = ItemModel.Band1UpperLimit
                ' No formatted twin exists for the integer limits, so only the value name is
                ' raised.
                If ChangePropertyValue(ItemModel.Band1UpperLimit, value, "Band1UpperLimit") Then
                    RaisePropertyChanged("Band1UpperLimit")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Band1UpperLimit", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Band1UpperLimit_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("Band1UpperLimit", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("Band1UpperLimit", "Band 1 Upper Limit")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property Band1UpperLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band1UpperLimit")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Only Detail view inspects the value. Create, Edit and every other mode show
                    ' the field regardless.
                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' Nothing compared with an Int32 means 0. A Band1UpperLimit of 0 hides
                            ' the field in Detail view, while 5 shows it.
                            If Band1UpperLimit = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Band1UpperLimit_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Band1UpperLimit")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("Band1UpperLimit_ToolTip", "Enter Band 1 Upper Limit")
            Return tip
        End Get
    End Property

#End Region

#Region "Band2Charge Column "

    Public ReadOnly Property Band2Charge_Formatted As String
        Get
            Dim strOut As String = ""
            ' User formatting wins. Otherwise "{0:c}" uses the current culture's currency
            ' settings, so 12.5 becomes "£12.50" under en-GB.
            If UserGetFormattedValue("Band2Charge", strOut) = False Then
                Return String.Format("{0:c}", Band2Charge)
            End If
            Return strOut
        End Get
    End Property

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "Band2Charge")>
    Public Property Band2Charge As Global.System.Decimal
        Get
            ' Design mode returns 1, which Band2Charge_Formatted then renders as one currency
            ' unit.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Band2Charge
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Decimal)("Band2Charge")
            Return Nothing
        End Get
        Set(value As Global.System.Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Decimal = ItemModel.Band2Charge
                ' Both the value and Band2Charge_Formatted are raised, because the formatted
                ' string is computed from this value and has no setter of its own.
                If ChangePropertyValue(ItemModel.Band2Charge, value, "Band2Charge") Then
                    RaisePropertyChanged("Band2Charge")
                    RaisePropertyChanged("Band2Charge_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Band2Charge", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Band2Charge_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("Band2Charge", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("Band2Charge", "Band 2 Charge")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property Band2Charge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band2Charge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' Decimal compared with Nothing means 0D. A charge of 0.00 hides the
                            ' field in Detail view, while 0.01 shows it.
                            If Band2Charge = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Band2Charge_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Band2Charge")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("Band2Charge_ToolTip", "Enter Band 2 Charge")
            Return tip
        End Get
    End Property

#End Region

#Region "Band2UpperLimit Column "

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "Band2UpperLimit")>
    Public Property Band2UpperLimit As Global.System.Int32
        Get
            ' Same read order and Int32 default of 0 as Band1UpperLimit.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Band2UpperLimit
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Int32)("Band2UpperLimit")
            Return Nothing
        End Get
        Set(value As Global.System.Int32)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Int32 = ItemModel.Band2UpperLimit
                ' Only the value name is raised, since integer limits have no formatted twin.
                If ChangePropertyValue(ItemModel.Band2UpperLimit, value, "Band2UpperLimit") Then
                    RaisePropertyChanged("Band2UpperLimit")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Band2UpperLimit", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Band2UpperLimit_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("Band2UpperLimit", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("Band2UpperLimit", "Band 2 Upper Limit")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property Band2UpperLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band2UpperLimit")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' As with Band1UpperLimit, a limit of 0 hides the field in Detail view
                            ' and any non-zero limit shows it.
                            If Band2UpperLimit = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Band2UpperLimit_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Band2UpperLimit")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("Band2UpperLimit_ToolTip", "Enter Band 2 Upper Limit")
            Return tip
        End Get
    End Property

#End Region

#Region "Band3Charge Column "

    Public ReadOnly Property Band3Charge_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("Band3Charge", strOut) = False Then
                ' Falls back to culture currency formatting of Band3Charge when user code supplies
                ' no formatted text.
                Return String.Format("{0:c}", Band3Charge)
            End If
            Return strOut
        End Get
    End Property

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "Band3Charge")>
    Public Property Band3Charge As Global.System.Decimal
        Get
            ' Same read order as Band2Charge; a missing source returns 0D.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Band3Charge
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Decimal)("Band3Charge")
            Return Nothing
        End Get
        Set(value As Global.System.Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Decimal = ItemModel.Band3Charge
                ' The formatted twin is raised together with the value so a bound currency display
                ' refreshes.
                If ChangePropertyValue(ItemModel.Band3Charge, value, "Band3Charge") Then
                    RaisePropertyChanged("Band3Charge")
                    RaisePropertyChanged("Band3Charge_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Band3Charge", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Band3Charge_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("Band3Charge", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("Band3Charge", "Band 3 Charge")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property Band3Charge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band3Charge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' A zero Band3Charge hides the field in Detail view; any non-zero
                            ' amount, negative included, shows it.
                            If Band3Charge = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Band3Charge_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Band3Charge")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("Band3Charge_ToolTip", "Enter Band 3 Charge")
            Return tip
        End Get
    End Property

#End Region

#Region "Band3UpperLimit Column "

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "Band3UpperLimit")>
    Public Property Band3UpperLimit As Global.System.Int32
        Get
            ' Same read order and Int32 default of 0 as the other upper limits.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Band3UpperLimit
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Int32)("Band3UpperLimit")
            Return Nothing
        End Get
        Set(value As Global.System.Int32)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Int32 = ItemModel.Band3UpperLimit
                ' Only the value name is raised on change.
                If ChangePropertyValue(ItemModel.Band3UpperLimit, value, "Band3UpperLimit") Then
                    RaisePropertyChanged("Band3UpperLimit")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Band3UpperLimit", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Band3UpperLimit_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("Band3UpperLimit", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("Band3UpperLimit", "Band 3 Upper Limit")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property Band3UpperLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band3UpperLimit")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' Zero hides the field in Detail view, for example 0 → False and 250 →
                            ' True.
                            If Band3UpperLimit = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Band3UpperLimit_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Band3UpperLimit")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("Band3UpperLimit_ToolTip", "Enter Band 3 Upper Limit")
            Return tip
        End Get
    End Property

#End Region

#Region "Band4Charge Column "

    Public ReadOnly Property Band4Charge_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("Band4Charge", strOut) = False Then
                ' User formatting first, then "{0:c}" in the current culture, as for the other
                ' band charges.
                Return String.Format("{0:c}", Band4Charge)
            End If
            Return strOut
        End Get
    End Property

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "Band4Charge")>
    Public Property Band4Charge As Global.System.Decimal
        Get
            ' Design literal 1, then full model, then the lookup row's Band4Charge, then 0D.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Band4Charge
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Decimal)("Band4Charge")
            Return Nothing
        End Get
        Set(value As Global.System.Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Decimal = ItemModel.Band4Charge
                ' Value and Band4Charge_Formatted are raised together on a reported change.
                If ChangePropertyValue(ItemModel.Band4Charge, value, "Band4Charge") Then
                    RaisePropertyChanged("Band4Charge")
                    RaisePropertyChanged("Band4Charge_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Band4Charge", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Band4Charge_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("Band4Charge", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("Band4Charge", "Band 4 Charge")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property Band4Charge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Band4Charge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' Zero hides the field in Detail view only.
                            If Band4Charge = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Band4Charge_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Band4Charge")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("Band4Charge_ToolTip", "Enter Band 4 Charge")
            Return tip
        End Get
    End Property

#End Region

#Region "BreakStartCharge Column "

    Public ReadOnly Property BreakStartCharge_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("BreakStartCharge", strOut) = False Then
                ' Falls back to current-culture currency formatting of BreakStartCharge.
                Return String.Format("{0:c}", BreakStartCharge)
            End If
            Return strOut
        End Get
    End Property

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "BreakStartCharge")>
    Public Property BreakStartCharge As Global.System.Decimal
        Get
            ' Same read order as the other decimal columns.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.BreakStartCharge
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Decimal)("BreakStartCharge")
            Return Nothing
        End Get
        Set(value As Global.System.Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Decimal = ItemModel.BreakStartCharge
                ' Raises the value and its formatted twin only when ChangePropertyValue reports a
                ' change; the flags below are set regardless.
                If ChangePropertyValue(ItemModel.BreakStartCharge, value, "BreakStartCharge") Then
                    RaisePropertyChanged("BreakStartCharge")
                    RaisePropertyChanged("BreakStartCharge_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("BreakStartCharge", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property BreakStartCharge_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("BreakStartCharge", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("BreakStartCharge", "Break Start Charge")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property BreakStartCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakStartCharge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' A BreakStartCharge of 0 hides the field in Detail view; Create and
                            ' Edit still show it.
                            If BreakStartCharge = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property BreakStartCharge_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("BreakStartCharge")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("BreakStartCharge_ToolTip", "Enter Break Start Charge")
            Return tip
        End Get
    End Property

#End Region

#Region "Charge Column "

    Public ReadOnly Property Charge_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("Charge", strOut) = False Then
                ' User formatting first, else current-culture currency formatting of Charge.
                Return String.Format("{0:c}", Charge)
            End If
            Return strOut
        End Get
    End Property

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "Charge")>
    Public Property Charge As Global.System.Decimal
        Get
            ' Same read order as the other decimal columns; a row with no sources reads as 0D.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Charge
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Decimal)("Charge")
            Return Nothing
        End Get
        Set(value As Global.System.Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Decimal = ItemModel.Charge
                ' The value and Charge_Formatted are raised together on change.
                If ChangePropertyValue(ItemModel.Charge, value, "Charge") Then
                    RaisePropertyChanged("Charge")
                    RaisePropertyChanged("Charge_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Charge", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Charge_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("Charge", strOut) = False Then
                ' Here the language key and the English fallback are both "Charge".
                Return XperiosLanguage.GetLanguageString("Charge", "Charge")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property Charge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Charge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' A zero Charge hides the field in Detail view only.
                            If Charge = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Charge_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Charge")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("Charge_ToolTip", "Enter Charge")
            Return tip
        End Get
    End Property

#End Region

#Region "DeliveryCharge Column "

    Public ReadOnly Property DeliveryCharge_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("DeliveryCharge", strOut) = False Then
                ' Falls back to current-culture currency formatting of DeliveryCharge.
                Return String.Format("{0:c}", DeliveryCharge)
            End If
            Return strOut
        End Get
    End Property

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "DeliveryCharge")>
    Public Property DeliveryCharge As Global.System.Decimal
        Get
            ' Same read order as the other decimal columns.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.DeliveryCharge
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Decimal)("DeliveryCharge")
            Return Nothing
        End Get
        Set(value As Global.System.Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Decimal = ItemModel.DeliveryCharge
                ' The value and DeliveryCharge_Formatted are raised together on change.
                If ChangePropertyValue(ItemModel.DeliveryCharge, value, "DeliveryCharge") Then
                    RaisePropertyChanged("DeliveryCharge")
                    RaisePropertyChanged("DeliveryCharge_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DeliveryCharge", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DeliveryCharge_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("DeliveryCharge", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DeliveryCharge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' A zero DeliveryCharge hides the field in Detail view only.
                            If DeliveryCharge = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property DeliveryCharge_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("DeliveryCharge")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("DeliveryCharge_ToolTip", "Enter Delivery Charge")
            Return tip
        End Get
    End Property

#End Region

#Region "DepositCharge Column "

    Public ReadOnly Property DepositCharge_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("DepositCharge", strOut) = False Then
                ' Falls back to current-culture currency formatting of DepositCharge.
                Return String.Format("{0:c}", DepositCharge)
            End If
            Return strOut
        End Get
    End Property

    ' Automatically created code to handle data binding between the view and the model
    <VSEditor("tblActivityRateCharge", "DepositCharge")>
    Public Property DepositCharge As Global.System.Decimal
        Get
            ' Same read order as the other decimal columns.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.DepositCharge
            If LKActivityRateChargeViewModel IsNot Nothing Then Return LKActivityRateChargeViewModel.GetValue(Of System.Decimal)("DepositCharge")
            Return Nothing
        End Get
        Set(value As Global.System.Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Decimal = ItemModel.DepositCharge
                ' The value and DepositCharge_Formatted are raised together on change.
                If ChangePropertyValue(ItemModel.DepositCharge, value, "DepositCharge") Then
                    RaisePropertyChanged("DepositCharge")
                    RaisePropertyChanged("DepositCharge_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DepositCharge", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DepositCharge_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("DepositCharge", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("DepositCharge", "Deposit Charge")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property DepositCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositCharge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' A zero DepositCharge hides the field in Detail view only.
                            If DepositCharge = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property DepositCharge_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("DepositCharge")
            If tip = "" Then tip = XperiosLanguage.GetLanguageString("DepositCharge_ToolTip", "Enter Deposit Charge")
            Return tip
        End Get
    End Property

#End Region

#Region "Lk Properties "
    ''' <summary>
    ''' The base LKViewModel cast to this lookup type. DirectCast throws if the base holds another
    ''' lookup type, and gives Nothing when none is set, which every column getter tests before
    ''' reading from it.
    ''' </summary>
    Public ReadOnly Property LKActivityRateChargeViewModel As LKActivityRateChargeViewModel
        Get
            Return DirectCast(Me.LKViewModel, LKActivityRateChargeViewModel)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' A standalone item with no parent collection has no root; otherwise the root comes from the
    ''' collection.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Fields are assigned before InitialiseViewModel runs, so that call sees the parent, model,
    ''' lookup row and flags. With Attach True, ParentCollection must not be Nothing, because the
    ''' item adds itself to that collection's VmList and would raise NullReferenceException
    ''' otherwise.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ActivityRateChargeViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The If expression keeps a Nothing collection from throwing here; the parent view model
        ' is then Nothing.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' ItemTypeDsc is set just before InitialiseViewModel, which is the last step.
        ItemTypeDsc = "ActivityRateCharges"
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Builds a fresh lookup view model around a new, empty LKActivityRateChargeModel and replaces
    ''' whatever LKViewModel held before, including one passed to the constructor.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LK As New LKActivityRateChargeViewModel
        LK.LKActivityRateChargeModel = New LKActivityRateChargeModel
        Me.LKViewModel = LK
    End Sub

#Region "AcademicYear Lookup Combo "

    ' Code to handle the lookup combo lists within the view model
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    ''' <summary>
    ''' Items inside a collection share the collection's academic-year list, so lookups are held
    ''' once per collection. Only a standalone item reads its own field.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AcademicYearLK
            End If

            Return Me.m_AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' The setter goes through ChangePropertyValue with the private field and an empty
            ' property name, and raises AcademicYear only when a change is reported. With a parent
            ' collection present, the getter still returns the collection's list rather than this
            ' field.
            If Me.ChangePropertyValue(Me.m_AcademicYearLK, value, "") Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' A list from GetAvailableLK takes precedence and is returned as a new list via
            ' ToList. Otherwise the full list is filtered by FilterLookup under the AcademicYear
            ' key. Nothing is returned only when neither list exists.
            If GetAvailableLK(Of LKAcademicYearViewModel)() IsNot Nothing Then Return GetAvailableLK(Of LKAcademicYearViewModel)().ToList()
            If AcademicYearLK IsNot Nothing Then Return FilterLookup("AcademicYear", AcademicYearLK)
            Return Nothing
        End Get
    End Property

#End Region

#Region "AcademicYear Lookup Table Columns "

    'Tables linked to this dbtable via a Lookup Relationship
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    ''' <summary>
    ''' The selected academic-year lookup row. The AcademicYear_ columns below read through it with
    ''' ?., so when it is Nothing each one returns its type's default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            Return Me.m_AcademicYear_AcademicYearLK
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            ' With no row, ?. yields Nothing, which this String property returns unchanged.
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", strOut) = False Then
                ' The user-code key carries the AcademicYear_ prefix, while the language key is
                ' the bare column name.
                Return XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' VB treats Nothing and "" as equal here, so a missing row or an empty
                            ' description hides the field in Detail view.
                            If AcademicYear_AcademicYearDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' ?. gives a Nothing Integer? when there is no row, which converts to 0 on return.
            ' Detail view then hides the field, because 0 equals Nothing.
            Return AcademicYear_AcademicYearLK?.AcademicYearNo
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            If AcademicYear_AcademicYearNo = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' With no row, Nothing converts to DateTime's default value, which the Visible rule
            ' below treats as empty.
            Return AcademicYear_AcademicYearLK?.DefaultFirstSession
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", strOut) = False Then
                ' Formats with the UI culture rather than the current culture: day, abbreviated
                ' month name and two-digit year joined by hyphens.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' Detail view hides the date when it equals DateTime's default, which
                            ' is what a missing row produces.
                            If AcademicYear_DefaultFirstSession = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Byte column; a missing row returns 0.
            Return AcademicYear_AcademicYearLK?.DefaultSessions
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        ' All view modes show this column when user code is silent, so a 0 session
                        ' count still appears in Detail view.
                        Case EditViewModeEnum.Create, EditViewModeEnum.Detail, EditViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Boolean column; a missing row returns False.
            Return AcademicYear_AcademicYearLK?.OpenSchedule
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        ' Every view mode shows this flag when user code is silent, whether it is
                        ' True or False.
                        Case EditViewModeEnum.Create, EditViewModeEnum.Detail, EditViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Boolean column; a missing row returns False, the same as an unset flag.
            Return AcademicYear_AcademicYearLK?.OpenProgression
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_OpenProgression", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Create, EditViewModeEnum.Detail, EditViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A Nullable DateTime keeps Nothing when there is no row or no date, unlike the
            ' non-nullable date above, which turns into the minimum value.
            Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", strOut) = False Then
                ' With no user format and no date, the empty strOut is returned instead of
                ' formatting Nothing.
                If AcademicYear_OpenOrganisationInvoicing IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' Is Nothing tests the nullable directly, so Detail view hides the
                            ' field only when no date exists.
                            If AcademicYear_OpenOrganisationInvoicing Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nullable date; Nothing when there is no row or no date.
            Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", strOut) = False Then
                ' Formatted only when a date exists; otherwise the result is the empty string.
                If AcademicYear_OpenIndividualInvoicing IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' Hidden in Detail view only when no date exists.
                            If AcademicYear_OpenIndividualInvoicing Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nullable date; Nothing when there is no row or no date.
            Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", strOut) = False Then
                ' Formatted with the UI culture only when a date exists; otherwise the result is
                ' the empty string.
                If AcademicYear_OpenOrganisationApplicationInvoicing IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            If AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nullable date; Nothing when there is no row or no date.
            Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim strOut As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", strOut) = False Then
                ' Formatted with the UI culture only when a date exists; otherwise the result is
                ' the empty string.
                If AcademicYear_OpenIndividualApplicationInvoicing IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case EditViewModeEnum.Detail
                            ' Hidden in Detail view only when no date exists.
                            If AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Archive has a label and a visibility flag but no value property in this class; the language
    ''' key is the bare column name.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim strOut As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", strOut) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        ' Shown in every view mode unless user code hides it.
                        Case EditViewModeEnum.Create, EditViewModeEnum.Detail, EditViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

    Public Async Function EnsureItemLoadedAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        ' Skips the server when the full model is already loaded and returns a new
        ' ServerReplyContext.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        ' Otherwise loads with mask 0 through the overload without an ID, which takes the ID from
        ' ActivityRateCharge. With no full model, that ID comes from the lookup row's "ID" entry.
        Return Await GetItemAsync(0)

    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The ID is read through the ActivityRateCharge property, so its source follows that
        ' getter's order: full model first, then the lookup row.
        Return Await GetItemAsync(ActivityRateCharge, IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Global.System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the object first, before UpdateRequiredAsync and the load hooks
        ' run.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports that no refresh is needed, a new context is returned
        ' and the model is left untouched.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Only a standalone item loads lookups itself; items in a collection read the collection's
        ' lists through AcademicYearLK. LoadLookupsAsync returns True, so LookupsLoaded ends True
        ' either way.
        If Me.ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' Get the ActivityRateChargeModel model from the business layer
        BeforeGetItem()
        ' Fetched by ID through a new proxy built with UseMaster; BeforeGetItem has already run.
        Dim result = Await New ActivityRateChargeProxy(UseMaster, False).GetActivityRateChargeModelAsync(ID)

        If result.Success = True Then
            ' A successful reply with no model is turned into a failure with a not-found error
            ' naming the ID, and ItemModel keeps its previous value.
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext(String.Format("ActivityRateCharge with ID {0} not found", ID), "", "")
                Return result.ToServerReplyContext
            End If
            ' We found the ActivityRateChargeModel
            ItemModel = result.Model

            ' Linked tables and the after-get hook run only after ItemModel is set; their replies
            ' do not affect the returned result.
            Dim LoadResult = Await LoadLinkedTablesAsync()

            Dim AfterResult = Await AfterGetItemAsync()

            ' Cleared last, so loading and any property assignments made by the hooks do not leave
            ' the item marked as modified.
            Modified = False
        End If

        ' On a failed fetch, the proxy's reply is returned as is and ItemModel is not changed.
        Return result.ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        ' Returns a new ServerReplyContext without loading anything.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Returns a new ServerReplyContext without loading anything; GetItemAsync awaits it after
        ' setting ItemModel.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        Dim result As ServerReplyContext

        ' Each stage runs only when the previous one succeeded, and the caller receives the first
        ' failing reply or the final one.
        result = Await Me.BeforeUpdateUserCodeAsync

        If result.Success = True Then

            ' Updates data in the data layer 
            Dim DP = New ActivityRateChargeProxy(UseMaster, False)
            ' The proxy is given the whole ItemModel rather than only the changed columns.
            result = Await DP.UpdateActivityRateChargeModelAsync(ItemModel)

            If result.Success = True Then

                result = Await Me.AfterUpdateUserCodeAsync

                If result.Success = True Then
                    ' Modified is cleared only after the after-update hook succeeds. The same
                    ' proxy is then reused for the sync update, whose outcome does not change the
                    ' returned result.
                    Modified = False
                    Await UpdateLKDataAsync(DP)
                End If
            End If
        End If

        Return result

    End Function

    ''' <summary>
    ''' Reads ItemModel's change state, so ItemModel must not be Nothing or a NullReferenceException
    ''' follows. When the model reports neither added, modified nor deleted, nothing is sent.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal ActivityRateChargeProxy As Global.Tortenix.Xperios.DataProxy.ActivityRateChargeProxy) As System.Threading.Tasks.Task

        ' Added-or-modified is checked first, so a record reporting both that and deleted is sent
        ' as an update and the delete branch is skipped.
        If ItemModel.WasAddedOrModified() Then
            ' Update the model in the LDO
            Dim ActivityRateChargeModel = New ActivityRateChargeModel() With {
                                    .ActivityRateCharge = ActivityRateCharge,
                                    .ActivityRate = ActivityRate,
                                    .AcademicYear = AcademicYear,
                                    .Charge = Charge,
                                    .BreakStartCharge = BreakStartCharge,
                                    .DepositCharge = DepositCharge,
                                    .DeliveryCharge = DeliveryCharge,
                                    .Band1UpperLimit = Band1UpperLimit,
                                    .Band2UpperLimit = Band2UpperLimit,
                                    .Band3UpperLimit = Band3UpperLimit,
                                    .Band2Charge = Band2Charge,
                                    .Band3Charge = Band3Charge,
                                    .Band4Charge = Band4Charge
                        }
            ' All 13 columns are copied through the view-model getters, so the values match what
            ' the bindings show. The first argument, True, is passed on unchanged.
            Await ActivityRateChargeProxy.UpdateActivityRateChargeToSyncAsync(True, ActivityRateChargeModel)
        Else
            ' A deleted record sends only its ID to the sync delete.
            If ItemModel.WasDeleted Then
                ' Delete model from LDO
                Await ActivityRateChargeProxy.DeleteActivityRateChargeToSyncAsync(True, ActivityRateCharge)

            End If
        End If

    End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Loads the academic-year lookup once per object. Later calls skip the load but still
        ' await LoadLookupsCompletedAsync and return True.
        If LookupsLoaded = False Then

            ' Set before the first await, so a second call made while this load is pending skips
            ' the load instead of starting another.
            LookupsLoaded = True
#Region "AcademicYear Lookups "

            ' Code to handle the lookup combo lists within the view model
            Dim AcademicYearProxy As New AcademicYearProxy(UseMaster, False)
            ' An empty filter string is passed to the lookup. ConfigureAwait(False) lets the code
            ' after this await, including the property-changed notifications, resume on a
            ' thread-pool thread rather than the caller's context.
            Dim AcademicYearList = Await AcademicYearProxy.AcademicYearLookupAsync("").ConfigureAwait(False)

            Dim AcademicYearViewModelList As New List(Of LKAcademicYearViewModel)

            ' Each returned model is wrapped in its own LKAcademicYearViewModel and appended,
            ' keeping the order the proxy returned.
            If AcademicYearList.Success = True Then
                For Each AcademicYearItem In AcademicYearList.ModelList
                    Dim AcademicYearVM As New LKAcademicYearViewModel() With {.LKAcademicYearModel = AcademicYearItem}
                    AcademicYearViewModelList.Add(AcademicYearVM)
                Next
                ' Assigned through the property setter, which stores the list in the private field
                ' and raises AcademicYear when the reference changes.
                Me.AcademicYearLK = AcademicYearViewModelList
            Else
                ' A failed lookup still leaves an empty list rather than Nothing, so for a
                ' standalone item AvailableAcademicYearLK filters an empty list instead of
                ' returning Nothing.
                Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            ' Set the Primary Lookup Property in this ViewModel for Data Binding
            RaisePropertyChanged("AvailableAcademicYearLK")
            ' Raised after the list is replaced, so bindings re-read the available items and the
            ' display text.
            RaisePropertyChanged("AcademicYear_DisplayName")
#End Region

        End If

        ' Tables linked to this dbtable via a Lookup Relationship
        Await LoadLookupsCompletedAsync()
        ' Returns True even when the lookup call failed.
        Return True
    End Function

End Class
