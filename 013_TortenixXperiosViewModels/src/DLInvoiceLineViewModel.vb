' Binds the fields of one invoice line to the user interface: each field property reads from the
' line's model when one is set, otherwise from LKDLInvoiceLineViewModel by property name, and in
' design mode returns a fixed sample value. Writes go only to the model, through
' ChangePropertyValue, after which the model, this view model and, when attached, its parent
' collection are marked modified and the old value is passed to PropertyModified. Around each
' field sit companion properties for label, tooltip, visibility and, for money fields, formatted
' text; each first asks a user-level override and falls back to a language string or a default
' format. The _IsChecked properties let a checkbox drive a nullable lookup field, clearing it or
' filling it with the first available lookup entry.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel
#Region "SourceTypeEnums"
    ''' <summary>
    ''' Builds the enum's key/text pairs from CoreFunctions.GetEnumList and sorts them
    ''' alphabetically by display text, not by enum value, so a combo box lists them in reading
    ''' order. A new list is built on every read, so callers that need a stable instance should keep
    ''' their own reference.
    ''' </summary>
    Public ReadOnly Property SourceTypeEnums As IEnumerable(Of KeyValuePair(Of DLInvoiceLineModel.SourceTypeEnum, String))
        Get
            Return (From x In CoreFunctions.GetEnumList(Of DLInvoiceLineModel.SourceTypeEnum) Order By x.Value).ToList()
        End Get
    End Property
    ''' <summary>
    ''' Bridges a combo box bound to whole key/text pairs and the SourceType property, which holds
    ''' only the key.
    ''' </summary>
    Public Property SelectedSourceType As KeyValuePair(Of DLInvoiceLineModel.SourceTypeEnum, String)
        Get
            ' When no pair matches SourceType, FirstOrDefault returns a default KeyValuePair (the
            ' enum's default key with Nothing as text) rather than Nothing, since the pair is a
            ' structure.
            Return (From x In SourceTypeEnums Where x.Key = SourceType).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of DLInvoiceLineModel.SourceTypeEnum, String))
            ' Only the key is stored; the text in the incoming pair is ignored, so the displayed
            ' text always comes back from SourceTypeEnums on the next read.
            SourceType = value.Key
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Typed view over ItemModelBase; every field property below reads and writes through it, and a
    ''' Nothing model makes reads fall back to LKDLInvoiceLineViewModel and turns writes into
    ''' no-ops.
    ''' </summary>
    Public Property ItemModel As DLInvoiceLineModel
        Get
            Return ItemModelBase
        End Get
        Set(value As DLInvoiceLineModel)
            Me.ItemModelBase = value
        End Set
    End Property
#Region "Property ActivityRate"
    ''' <summary>
    ''' The VSEditor attribute ties this property to the ActivityRate column of tblDLInvoiceLine. A
    ''' Nothing value means no activity rate is chosen, which is what ActivityRate_IsChecked and
    ''' ActivityRate_Visible test.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")> Public Property ActivityRate As Nullable(Of Guid)
        Get
            ' In design mode a fixed placeholder Guid is returned so a designer can render the
            ' field without any model or lookup source.
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.ActivityRate
            Else
                ' Without a model the value is read by its property name string from
                ' LKDLInvoiceLineViewModel, so renaming this property requires matching the name
                ' used there.
                If LKDLInvoiceLineViewModel IsNot Nothing Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Nullable(Of Guid))("ActivityRate")
                End If
            End If
            ' Reached when neither source exists; for Nullable(Of Guid) this yields no value, so
            ' HasValue is False.
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            ' Writes are dropped silently when no model is attached; the LKDLInvoiceLineViewModel
            ' fallback is read-only here.
            If Me.ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so PropertyModified receives the value
                ' as it was, not the new one.
                Dim oldValue As Nullable(Of Guid) = Me.ItemModel.ActivityRate
                ' ChangePropertyValue returns True only when it applied a change; the three
                ' notifications refresh the value, its visibility and the bound lookup selection
                ' together.
                If ChangePropertyValue(Of Nullable(Of Guid))(Me.ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    RaisePropertyChanged("ActivityRate_Visible")
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                ' These dirty-marking steps run whether or not ChangePropertyValue reported a
                ' change, so assigning the same value still flags the line as modified.
                Me.ItemModel.MarkAsModified()
                ' An attached line also flags its ParentCollection, so the owning list knows it
                ' has unsaved rows.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Called after the model already holds the new value, passing the earlier value
                ' and True.
                Me.PropertyModified(Of Nullable(Of Guid))("ActivityRate", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills lDsc and returns True when a user label exists; otherwise the language
    ''' lookup uses the bare field name as key with "Activity Rate" as the default text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("ActivityRate", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return lDsc
        End Get
    End Property
    ''' <summary>
    ''' Derived from ActivityRate: checked exactly when a rate is stored, so it has no storage of
    ''' its own.
    ''' </summary>
    Public Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            ' Recorded before any change so PropertyModified can report the previous checked
            ' state.
            Dim oldValue As Boolean = Me.ActivityRate.HasValue
            If value = False Then
                ' Unchecking goes through the ActivityRate setter, so the full dirty-marking and
                ' notification path runs.
                Me.ActivityRate = Nothing
            Else
                ' With an empty lookup list the user is told to define a rate first and
                ' ActivityRate stays Nothing.
                If AvailableActivityRateLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ' Checking selects the first available activity rate as a starting value; the
                    ' user can change it afterwards through the lookup.
                    ActivityRate_ActivityRateLK = AvailableActivityRateLK(0)
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If

            End If
            ' Raised even when the list was empty, so a bound checkbox rereads HasValue and
            ' returns to unchecked instead of showing a state the data does not have.
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            Me.PropertyModified(Of Boolean)("ActivityRate_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Resolution order: a user-level Hide or Show wins outright; with Notspecified, detail view
    ''' hides an empty rate while every other view shows it; any other result hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in detail view with ActivityRate Nothing the field is hidden; with
                    ' any Guid it is shown. Outside detail view it is shown even when empty, so
                    ' the user can fill it.
                    If Me.ViewMode = Enums.ViewModeEnum.DetailView Then
                        If Me.ActivityRate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility value not listed above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' UserDefinedToolTip returns an empty string when no user tooltip exists; the fallback key is
    ''' the field name plus "_ToolTip", unlike the label, which uses the bare name.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim lDsc As String = UserDefinedToolTip("ActivityRate")
            If lDsc = "" Then
                lDsc = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return lDsc
        End Get
    End Property
#End Region
#Region "Property Bursary1"
    ''' <summary>
    ''' Same read, write and notify pattern as ActivityRate, bound to the Bursary1 column; the third
    ''' notification refreshes the Bursary1_BursaryLK selection.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")> Public Property Bursary1 As Nullable(Of Guid)
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Bursary1
            Else
                If LKDLInvoiceLineViewModel IsNot Nothing Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Nullable(Of Guid))("Bursary1")
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Nullable(Of Guid) = Me.ItemModel.Bursary1
                If ChangePropertyValue(Of Nullable(Of Guid))(Me.ItemModel.Bursary1, value, "Bursary1") Then
                    RaisePropertyChanged("Bursary1")
                    RaisePropertyChanged("Bursary1_Visible")
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Guid))("Bursary1", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Bursary1", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return lDsc
        End Get
    End Property
    ''' <summary>
    ''' Mirrors ActivityRate_IsChecked for the first bursary slot, with its value derived from
    ''' Bursary1.HasValue.
    ''' </summary>
    Public Property Bursary1_IsChecked As Boolean
        Get
            Return Bursary1.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.Bursary1.HasValue
            If value = False Then
                Me.Bursary1 = Nothing
            Else
                ' Bursary1 and Bursary2 draw on the same AvailableBursaryLK list, so checking both
                ' slots initially fills both with the same first bursary.
                If AvailableBursaryLK.Count = 0 Then
                    ' Shown only when the list is empty, after which Bursary1 stays Nothing and
                    ' the checkbox reverts once its notification below is raised.
                    BaseViewModel.DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If

            End If
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")
            Me.PropertyModified(Of Boolean)("Bursary1_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Example: in detail view, a line with no first bursary hides this field; with Hide from user
    ''' code it stays hidden even when a bursary is set.
    ''' </summary>
    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.DetailView Then
                        If Me.Bursary1 Is Nothing Then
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
    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim lDsc As String = UserDefinedToolTip("Bursary1")
            If lDsc = "" Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary1_ToolTip", "Enter Bursary 1")
            End If
            Return lDsc
        End Get
    End Property
#End Region
#Region "Property Bursary1Amt"
    ''' <summary>
    ''' UserGetFormattedValue may supply custom text; otherwise the amount is formatted as currency
    ''' for the current culture.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Bursary1Amt", value) = False Then
                ' Example: with en-US culture, 1234.5 becomes "$1,234.50"; another culture uses
                ' its own symbol and separators.
                value = String.Format("{0:c}", Bursary1Amt)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Decimal amount for the first bursary, bound to the Bursary1Amt column; a change also
    ''' refreshes Bursary1Amt_Formatted so the text and numeric views stay in step.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")> Public Property Bursary1Amt As Decimal
        Get
            ' Design mode shows 1 so formatted and visibility bindings have a non-zero sample.
            If IsDesignMode() Then Return 1
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Bursary1Amt
            Else
                If LKDLInvoiceLineViewModel IsNot Nothing Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Bursary1Amt")
                End If
            End If
            ' Returning Nothing from a Decimal property yields 0, so a line with no source reads
            ' as a zero amount.
            Return Nothing
        End Get
        Set(value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = Me.ItemModel.Bursary1Amt
                If ChangePropertyValue(Of Decimal)(Me.ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                    RaisePropertyChanged("Bursary1Amt")
                    RaisePropertyChanged("Bursary1Amt_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Decimal)("Bursary1Amt", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Bursary1Amt", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return lDsc
        End Get
    End Property
    ''' <summary>
    ''' For amounts, empty means zero: in detail view a Bursary1Amt of 0 hides the field and 0.01
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.DetailView Then
                        If Me.Bursary1Amt = 0 Then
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
    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim lDsc As String = UserDefinedToolTip("Bursary1Amt")
            If lDsc = "" Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary1Amt_ToolTip", "Enter Bursary 1 Amt")
            End If
            Return lDsc
        End Get
    End Property
#End Region
#Region "Property Bursary2"
    ''' <summary>
    ''' Second bursary slot, same pattern as Bursary1 but bound to the Bursary2 column and its own
    ''' lookup notification.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")> Public Property Bursary2 As Nullable(Of Guid)
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Bursary2
            Else
                If LKDLInvoiceLineViewModel IsNot Nothing Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Nullable(Of Guid))("Bursary2")
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Nullable(Of Guid) = Me.ItemModel.Bursary2
                If ChangePropertyValue(Of Nullable(Of Guid))(Me.ItemModel.Bursary2, value, "Bursary2") Then
                    RaisePropertyChanged("Bursary2")
                    RaisePropertyChanged("Bursary2_Visible")
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Guid))("Bursary2", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Bursary2", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return lDsc
        End Get
    End Property
    Public Property Bursary2_IsChecked As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.Bursary2.HasValue
            If value = False Then
                Me.Bursary2 = Nothing
            Else
                ' Same shared bursary list as Bursary1_IsChecked; an empty list blocks both slots.
                If AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If

            End If
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            Me.PropertyModified(Of Boolean)("Bursary2_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.DetailView Then
                        If Me.Bursary2 Is Nothing Then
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
    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim lDsc As String = UserDefinedToolTip("Bursary2")
            If lDsc = "" Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary2_ToolTip", "Enter Bursary 2")
            End If
            Return lDsc
        End Get
    End Property
#End Region
#Region "Property Bursary2Amt"
    ''' <summary>
    ''' Currency text for Bursary2Amt, with any user-defined formatting taking precedence.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Bursary2Amt", value) = False Then
                value = String.Format("{0:c}", Bursary2Amt)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Amount for the second bursary; design mode returns 1 and a missing source reads as 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")> Public Property Bursary2Amt As Decimal
        Get
            If IsDesignMode() Then Return 1
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Bursary2Amt
            Else
                If LKDLInvoiceLineViewModel IsNot Nothing Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Bursary2Amt")
                End If
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = Me.ItemModel.Bursary2Amt
                If ChangePropertyValue(Of Decimal)(Me.ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                    RaisePropertyChanged("Bursary2Amt")
                    RaisePropertyChanged("Bursary2Amt_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Decimal)("Bursary2Amt", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Bursary2Amt", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return lDsc
        End Get
    End Property
    ''' <summary>
    ''' Detail view hides a zero second-bursary amount unless user code forces Show.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.DetailView Then
                        If Me.Bursary2Amt = 0 Then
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
    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim lDsc As String = UserDefinedToolTip("Bursary2Amt")
            If lDsc = "" Then
                lDsc = XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary 2 Amt")
            End If
            Return lDsc
        End Get
    End Property
#End Region
#Region "Property CalculationDsc"
    ''' <summary>
    ''' Free-text calculation description, capped by the VSEditor attribute at 10000 characters; the
    ''' design-mode string lets a designer see a sample description.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)> Public Property CalculationDsc As String
        Get
            If IsDesignMode() Then Return "(CalculationDsc Value)"
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.CalculationDsc
            Else
                If LKDLInvoiceLineViewModel IsNot Nothing Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of String)("CalculationDsc")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored before any dirty marking, so this field can be
            ' emptied only by assigning an empty string, which still goes through
            ' ChangePropertyValue.
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.CalculationDsc
                If ChangePropertyValue(Of String)(Me.ItemModel.CalculationDsc, value, "CalculationDsc") Then
                    ' Only the value itself is notified; this field has no formatted or lookup
                    ' companion to refresh.
                    RaisePropertyChanged("CalculationDsc")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of String)("CalculationDsc", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CalculationDsc_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("CalculationDsc", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property CalculationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.DetailView Then
                        ' VB string equality treats Nothing and "" as equal, so in detail view a
                        ' missing or empty description hides the field either way.
                        If Me.CalculationDsc = "" Then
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
    Public ReadOnly Property CalculationDsc_ToolTip As String
        Get
            Dim lDsc As String = UserDefinedToolTip("CalculationDsc")
            If lDsc = "" Then
                lDsc = XperiosLanguage.GetLanguageString("CalculationDsc_ToolTip", "Enter Calculation")
            End If
            Return lDsc
        End Get
    End Property
#End Region
#Region "Property Cost"
    ''' <summary>
    ''' Currency text for Cost, unless a user-defined format applies; Cost_Formatted is refreshed by
    ''' the Cost setter.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Cost", value) = False Then
                value = String.Format("{0:c}", Cost)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Line cost bound to the Cost column; reads follow model, then LKDLInvoiceLineViewModel, then
    ''' 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")> Public Property Cost As Decimal
        Get
            If IsDesignMode() Then Return 1
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Cost
            Else
                If LKDLInvoiceLineViewModel IsNot Nothing Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Cost")
                End If
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = Me.ItemModel.Cost
                If ChangePropertyValue(Of Decimal)(Me.ItemModel.Cost, value, "Cost") Then
                    RaisePropertyChanged("Cost")
                    RaisePropertyChanged("Cost_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Decimal)("Cost", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Cost", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.DetailView Then
                        ' Example: in detail view a Cost of 0 hides the field, while a negative
                        ' cost still counts as non-zero and shows it.
                        If Me.Cost = 0 Then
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
    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim lDsc As String = UserDefinedToolTip("Cost")
            If lDsc = "" Then
                lDsc = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            End If
            Return lDsc
        End Get
    End Property
#End Region
#Region "Property DeliveryCharge"
    ''' <summary>
    ''' Currency text for DeliveryCharge, with the same user-override-first rule as the other
    ''' formatted amounts.
    ''' </summary>
    Public ReadOnly Property DeliveryCharge_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("DeliveryCharge", value) = False Then
                value = String.Format("{0:c}", DeliveryCharge)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Delivery charge bound to the DeliveryCharge column; a change also refreshes
    ''' DeliveryCharge_Formatted.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")> Public Property DeliveryCharge As Decimal
        Get
            If IsDesignMode() Then Return 1
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.DeliveryCharge
            Else
                If LKDLInvoiceLineViewModel IsNot Nothing Then
                    Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("DeliveryCharge")
                End If
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = Me.ItemModel.DeliveryCharge
                If ChangePropertyValue(Of Decimal)(Me.ItemModel.DeliveryCharge, value, "DeliveryCharge") Then
                    RaisePropertyChanged("DeliveryCharge")
                    RaisePropertyChanged("DeliveryCharge_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Decimal)("DeliveryCharge", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DeliveryCharge_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("DeliveryCharge", lDsc) = False Then
                lDsc = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Enums.ViewModeEnum.DetailView Then
                        ' A zero delivery charge is hidden in detail view, so lines without
                        ' delivery show no empty charge field.
                        If Me.DeliveryCharge = 0 Then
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
    Public ReadOnly Property DeliveryCharge_ToolTip As String
        Get
            Dim lDsc As String = UserDefinedToolTip("DeliveryCharge")
            If lDsc = "" Then
                lDsc = XperiosLanguage.GetLanguageString("DeliveryCharge_ToolTip", "Enter Delivery Charge")
            End If
            Return lDsc
        End Get
    End Property
#End Region
#Region "Property Discount"
    ''' <summary>
    ''' Currency text for the Discount property, with user-defined formatting taking precedence.
    ''' </summary>
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Discount", value) = False Then
                ' Uses the same "{0:c}" currency format as the other amounts, so a discount
                ' follows the current culture's currency style.
                value = String.Format("{0:c}", Discount)
            End If
            Return value
        End Get
    End Property
#End Region
End Class
