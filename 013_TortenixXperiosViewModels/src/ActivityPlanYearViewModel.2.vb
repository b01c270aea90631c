' Exposes the fields of one ActivityPlanYear record (frequency, pupil count, quantity, school
' year, status, term-1 cost, invoiced amount, sessions and start date) to a bound UI, each with
' label, tooltip, visibility and often formatted-text companions. Each value getter reads
' ItemModel when it is loaded, otherwise asks LKActivityPlanYearViewModel for the column by name,
' and returns fixed sample values in design mode. Each setter writes through ChangePropertyValue
' and raises notifications when the value differed. It then marks ItemModel, this view model and,
' when Attached, its ParentCollection as modified, and reports the prior value to
' PropertyModified. Companion properties ask user hooks first (UserGetLabelDsc,
' UserDefinedToolTip, UserCodeCheckVisibility, UserGetFormattedValue) and only fall back to
' built-in defaults when those give nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.TortenixCoreEnums

Partial Public Class ActivityPlanYearViewModel

#Region "Properties - LK"

#End Region

#Region "Properties - Protected"


#End Region

#Region "Properties - Public"

#Region "Frequency"

    ''' <summary>
    ''' The editor attribute ties this property to the Frequency column of tblActivityPlanYear and
    ''' limits it to one character, so the value is a single-letter code rather than a readable
    ''' word.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Frequency", MaxLength:=1)>
    Public Property Frequency() As String
        Get
            ' Design mode is tested before ItemModel so a designer shows the sample "B" without
            ' needing a loaded record or lookup view model.
            If Bootstrapper.IsDesignMode Then
                Return "B"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Frequency
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                ' With no ItemModel loaded, the value is read by column name from
                ' LKActivityPlanYearViewModel; the key string must match the column name exactly
                ' or the lookup will not find it.
                Return LKActivityPlanYearViewModel.GetValue(Of String)("Frequency")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely, so Frequency cannot be cleared through this
            ' setter; when ItemModel is absent the assignment is dropped as well, even if the
            ' getter would have shown a lookup value.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Frequency
                ' ChangePropertyValue reports whether the stored value differed; only then are
                ' Frequency and the derived Frequency_Formatted notified, so bindings to either
                ' refresh together.
                Dim changed As Boolean = ChangePropertyValue(ItemModel.Frequency, value, "Frequency")
                If changed Then
                    RaisePropertyChanged("Frequency")
                    RaisePropertyChanged("Frequency_Formatted")
                End If
                ' The modified flags run whether or not the value changed, so assigning the
                ' current value again still marks the record, this view model and, when Attached,
                ' the parent collection as modified.
                ItemModel.MarkAsModified()
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the value captured before the write, so a handler can
                ' compare old and new; every setter in this file passes True as the last argument.
                PropertyModified(Of String)("Frequency", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The user hook wins when it returns True and fills userText; otherwise the language table is
    ''' asked for the key "Frequency", passing the English text alongside it.
    ''' </summary>
    Public ReadOnly Property Frequency_Label() As String
        Get
            Dim userText As String = ""
            If UserGetLabelDsc("Frequency", userText) = False Then
                userText = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return userText
        End Get
    End Property

    ''' <summary>
    ''' Visibility precedence: an explicit Hide or Show from UserCodeCheckVisibility decides
    ''' outright; Notspecified shows the field in every view mode except List, where it is hidden
    ''' while empty. Any other enum result falls through to the final False.
    ''' </summary>
    Public ReadOnly Property Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' VB string equality treats Nothing as equal to "", so a missing frequency
                        ' and an empty one both hide the column in list view, while "B" shows it.
                        If Me.Frequency = "" Then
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
    ''' The per-option visibility flags consult only the user hook; with nothing specified each
    ''' option stays visible regardless of view mode or the current Frequency value.
    ''' </summary>
    Public ReadOnly Property Frequency_BiWeekly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_BiWeekly")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Frequency_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_Monthly")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Frequency_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Frequency_Weekly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_Weekly")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A custom tooltip is used only when UserDefinedToolTip returns non-empty text; "" or Nothing
    ''' (equal under VB's = operator) falls back to the localized default.
    ''' </summary>
    Public ReadOnly Property Frequency_ToolTip() As String
        Get
            Dim userText As String = UserDefinedToolTip("Frequency")
            If userText = "" Then
                userText = XperiosLanguage.GetLanguageString("Frequency_ToolTip", "Frequency of the Activity")
            End If
            Return userText
        End Get
    End Property
#End Region

#Region "NoOfPupils"

    ''' <summary>
    ''' Integer-backed, so the setter has no Nothing guard: every assignment with an ItemModel
    ''' present is written.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "NoOfPupils")>
    Public Property NoOfPupils() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoOfPupils
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Integer)("NoOfPupils")
            Else
                ' Return Nothing from an Integer property yields 0, so with neither model nor
                ' lookup the count reads as zero.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.NoOfPupils
                Dim changed As Boolean = ChangePropertyValue(ItemModel.NoOfPupils, value, "NoOfPupils")
                If changed Then
                    RaisePropertyChanged("NoOfPupils")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Integer)("NoOfPupils", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoOfPupils_Label() As String
        Get
            Dim userText As String = ""
            If UserGetLabelDsc("NoOfPupils", userText) = False Then
                userText = XperiosLanguage.GetLanguageString("NoOfPupils", "No Of Pupils")
            End If
            Return userText
        End Get
    End Property

    Public ReadOnly Property NoOfPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfPupils")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Comparing an Integer with Nothing compares it with 0, so in list view a
                        ' pupil count of 0 hides the column while a count of 3 shows it.
                        If Me.NoOfPupils = Nothing Then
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

    Public ReadOnly Property NoOfPupils_ToolTip() As String
        Get
            Dim userText As String = UserDefinedToolTip("NoOfPupils")
            If userText = "" Then
                userText = XperiosLanguage.GetLanguageString("NoOfPupils_ToolTip", "Enter No Of Pupils")
            End If
            Return userText
        End Get
    End Property
#End Region

#Region "Quantity"

    ''' <summary>
    ''' Follows the same read path (design sample, ItemModel, lookup, zero) and write path as
    ''' NoOfPupils.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Quantity")>
    Public Property Quantity() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Quantity
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Integer)("Quantity")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Quantity
                Dim changed As Boolean = ChangePropertyValue(ItemModel.Quantity, value, "Quantity")
                If changed Then
                    RaisePropertyChanged("Quantity")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Integer)("Quantity", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Quantity_Label() As String
        Get
            Dim userText As String = ""
            If UserGetLabelDsc("Quantity", userText) = False Then
                userText = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return userText
        End Get
    End Property

    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A Quantity of 0 counts as empty here, since Nothing converts to 0 for an
                        ' Integer comparison.
                        If Me.Quantity = Nothing Then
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

    Public ReadOnly Property Quantity_ToolTip() As String
        Get
            Dim userText As String = UserDefinedToolTip("Quantity")
            If userText = "" Then
                userText = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "Enter Quantity")
            End If
            Return userText
        End Get
    End Property
#End Region

#Region "SchoolYear"

    ''' <summary>
    ''' Design mode shows 1; outside it the year comes from ItemModel or the lookup view model, else
    ''' 0.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "SchoolYear")>
    Public Property SchoolYear() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SchoolYear
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Integer)("SchoolYear")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.SchoolYear
                Dim changed As Boolean = ChangePropertyValue(ItemModel.SchoolYear, value, "SchoolYear")
                If changed Then
                    RaisePropertyChanged("SchoolYear")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Integer)("SchoolYear", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolYear_Label() As String
        Get
            Dim userText As String = ""
            If UserGetLabelDsc("SchoolYear", userText) = False Then
                userText = XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
            End If
            Return userText
        End Get
    End Property

    Public ReadOnly Property SchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A SchoolYear of 0 (including the no-model fallback) hides the column in
                        ' list view.
                        If Me.SchoolYear = Nothing Then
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

    Public ReadOnly Property SchoolYear_ToolTip() As String
        Get
            Dim userText As String = UserDefinedToolTip("SchoolYear")
            If userText = "" Then
                userText = XperiosLanguage.GetLanguageString("SchoolYear_ToolTip", "Enter School Year")
            End If
            Return userText
        End Get
    End Property
#End Region

#Region "Status"

    ''' <summary>
    ''' A user formatting hook takes precedence; otherwise the one-letter status code is turned into
    ''' a fixed English word, e.g. "P" gives "Pending". Nothing or an unrecognised letter gives "".
    ''' These words do not go through XperiosLanguage, unlike the labels and tooltips.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("Status", formattedText) = True Then
                Return formattedText
            End If
            If Status Is Nothing Then
                Return ""
            Else
                ' Select Case on strings is case-sensitive under the default Option Compare
                ' Binary, so a lower-case "c" would land in Case Else and display as "".
                Select Case Status
                    Case "C"
                        Return "Confirmed"
                    Case "D"
                        Return "Draft"
                    Case "P"
                        Return "Pending"
                    Case "S"
                        Return "ScheduleRequired"
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' Design mode shows "C", which Status_Formatted renders as "Confirmed".
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with Frequency, Nothing is ignored, so the status can be changed but not cleared
            ' through this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Status
                Dim changed As Boolean = ChangePropertyValue(ItemModel.Status, value, "Status")
                ' Status_Formatted is derived from the code, so it is notified with Status; any
                ' new property derived from Status needs its own notification added here.
                If changed Then
                    RaisePropertyChanged("Status")
                    RaisePropertyChanged("Status_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("Status", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim userText As String = ""
            If UserGetLabelDsc("Status", userText) = False Then
                userText = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return userText
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' An empty or Nothing status hides the column in list view, by the same VB
                        ' string equality rule as Frequency.
                        If Me.Status = "" Then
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
    ''' The four per-status flags correspond to the four letters Status_Formatted recognises, but
    ''' like the Frequency option flags they consult only the user hook and otherwise stay visible.
    ''' </summary>
    Public ReadOnly Property Status_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Confirmed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_Draft_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Draft")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Pending")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_ScheduleRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ScheduleRequired")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim userText As String = UserDefinedToolTip("Status")
            If userText = "" Then
                userText = XperiosLanguage.GetLanguageString("Status_ToolTip", "Activity Plan Time Year Status")
            End If
            Return userText
        End Get
    End Property
#End Region

#Region "Term1Cost"

    ''' <summary>
    ''' Without user text, the amount is formatted with the "c" currency specifier under the current
    ''' thread culture, e.g. 1250.5 becomes "£1,250.50" under en-GB; the output changes with the
    ''' culture, not with the stored value.
    ''' </summary>
    Public ReadOnly Property Term1Cost_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("Term1Cost", formattedText) = True Then
                Return formattedText
            End If
            Return String.Format("{0:c}", Me.Term1Cost)
        End Get
    End Property

    ''' <summary>
    ''' The final fallback returns 0 explicitly, the same Decimal zero that Return Nothing would
    ''' produce.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Cost")>
    Public Property Term1Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Term1Cost
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term1Cost")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Term1Cost
                ' Term1Cost_Formatted is derived from this value, so both are notified when
                ' ChangePropertyValue reports a change.
                Dim changed As Boolean = ChangePropertyValue(ItemModel.Term1Cost, value, "Term1Cost")
                If changed Then
                    RaisePropertyChanged("Term1Cost")
                    RaisePropertyChanged("Term1Cost_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Decimal)("Term1Cost", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term1Cost_Label() As String
        Get
            Dim userText As String = ""
            If UserGetLabelDsc("Term1Cost", userText) = False Then
                userText = XperiosLanguage.GetLanguageString("Term1Cost", "Term 1 Cost")
            End If
            Return userText
        End Get
    End Property

    Public ReadOnly Property Term1Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1Cost")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' In list view a zero cost is treated as empty and hides the column, so a
                        ' term with no charge and a term with no data look the same there.
                        If Me.Term1Cost = 0 Then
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

    Public ReadOnly Property Term1Cost_ToolTip() As String
        Get
            Dim userText As String = UserDefinedToolTip("Term1Cost")
            If userText = "" Then
                userText = XperiosLanguage.GetLanguageString("Term1Cost_ToolTip", "Enter Term 1 Cost")
            End If
            Return userText
        End Get
    End Property
#End Region

#Region "Term1Invoiced"

    ''' <summary>
    ''' Formatted the same way as Term1Cost: user hook first, then culture-dependent currency text,
    ''' so 0 still prints as a currency zero when shown.
    ''' </summary>
    Public ReadOnly Property Term1Invoiced_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("Term1Invoiced", formattedText) = True Then
                Return formattedText
            End If
            Return String.Format("{0:c}", Me.Term1Invoiced)
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "Term1Invoiced")>
    Public Property Term1Invoiced() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Term1Invoiced
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term1Invoiced")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Term1Invoiced
                ' The formatted companion is notified only when the stored amount actually
                ' differed, as in the other derived pairs.
                Dim changed As Boolean = ChangePropertyValue(ItemModel.Term1Invoiced, value, "Term1Invoiced")
                If changed Then
                    RaisePropertyChanged("Term1Invoiced")
                    RaisePropertyChanged("Term1Invoiced_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Decimal)("Term1Invoiced", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term1Invoiced_Label() As String
        Get
            Dim userText As String = ""
            If UserGetLabelDsc("Term1Invoiced", userText) = False Then
                userText = XperiosLanguage.GetLanguageString("Term1Invoiced", "Term 1 Invoiced")
            End If
            Return userText
        End Get
    End Property

    Public ReadOnly Property Term1Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1Invoiced")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A zero invoiced amount hides the column in list view.
                        If Me.Term1Invoiced = 0 Then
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

    Public ReadOnly Property Term1Invoiced_ToolTip() As String
        Get
            Dim userText As String = UserDefinedToolTip("Term1Invoiced")
            If userText = "" Then
                userText = XperiosLanguage.GetLanguageString("Term1Invoiced_ToolTip", "Enter Term 1 Invoiced")
            End If
            Return userText
        End Get
    End Property
#End Region

#Region "Term1Sessions"

    ''' <summary>
    ''' Integer-backed with no formatted companion, so only Term1Sessions itself is notified on
    ''' change.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Sessions")>
    Public Property Term1Sessions() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Term1Sessions
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                Return LKActivityPlanYearViewModel.GetValue(Of Integer)("Term1Sessions")
            Else
                ' Falls back to 0 when neither ItemModel nor the lookup view model is available.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Term1Sessions
                Dim changed As Boolean = ChangePropertyValue(ItemModel.Term1Sessions, value, "Term1Sessions")
                If changed Then
                    RaisePropertyChanged("Term1Sessions")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Integer)("Term1Sessions", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term1Sessions_Label() As String
        Get
            Dim userText As String = ""
            If UserGetLabelDsc("Term1Sessions", userText) = False Then
                userText = XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
            End If
            Return userText
        End Get
    End Property

    Public ReadOnly Property Term1Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1Sessions")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Zero sessions hides the column in list view, because the Nothing
                        ' comparison is a comparison with 0.
                        If Me.Term1Sessions = Nothing Then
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

    Public ReadOnly Property Term1Sessions_ToolTip() As String
        Get
            Dim userText As String = UserDefinedToolTip("Term1Sessions")
            If userText = "" Then
                userText = XperiosLanguage.GetLanguageString("Term1Sessions_ToolTip", "Enter Term 1 Sessions")
            End If
            Return userText
        End Get
    End Property
#End Region

#Region "Term1StartDate"

    ''' <summary>
    ''' After the user hook, only a present date is formatted; the "dd-MMM-yy" pattern uses the
    ''' current UI culture for the month name, so the design value parsed from "01-Jan-2000" shows
    ''' as "01-Jan-00" under an English UI culture, and an empty date gives "".
    ''' </summary>
    Public ReadOnly Property Term1StartDate_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("Term1StartDate", formattedText) = True Then
                Return formattedText
            End If
            If Me.Term1StartDate.HasValue = True Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Term1StartDate)
            Else
                Return ""
            End If
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "Term1StartDate")>
    Public Property Term1StartDate() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal using the current culture; the design-mode sample
                ' depends on that parse.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue check passes either the stored date or an empty nullable straight
                ' through; no default date is substituted.
                If ItemModel.Term1StartDate.HasValue = True Then
                    Return ItemModel.Term1StartDate
                Else
                    Return Nothing
                End If
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                ' The lookup is read as a nullable date, so a missing value comes back empty
                ' rather than as Date.MinValue.
                Return LKActivityPlanYearViewModel.GetValue(Of Nullable(Of Date))("Term1StartDate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            If ItemModel IsNot Nothing Then
                Dim oldValue As Nullable(Of Date) = ItemModel.Term1StartDate
                Dim changed As Boolean = ChangePropertyValue(ItemModel.Term1StartDate, value, "Term1StartDate")
                If changed Then
                    RaisePropertyChanged("Term1StartDate")
                    RaisePropertyChanged("Term1StartDate_Formatted")
                    ' Term1StartDate_Visible is also notified because in list view it depends on
                    ' whether a date is present, unlike the other fields here, whose visibility is
                    ' not re-notified on change.
                    RaisePropertyChanged("Term1StartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Nullable(Of Date))("Term1StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term1StartDate_Label() As String
        Get
            Dim userText As String = ""
            If UserGetLabelDsc("Term1StartDate", userText) = False Then
                userText = XperiosLanguage.GetLanguageString("Term1StartDate", "Term 1 Start Date")
            End If
            Return userText
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion: checked means a date is present. Checking writes today's date with the
    ''' time stripped, replacing any date already set; unchecking clears it. Both paths go through
    ''' the Term1StartDate setter, so its notifications and modified flags fire as well, and nothing
    ''' is written when ItemModel is absent.
    ''' </summary>
    Public Property Term1StartDate_IsChecked() As Boolean
        Get
            Return Me.Term1StartDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Me.Term1StartDate.HasValue
            If value = True Then
                Me.Term1StartDate = Date.Now.Date
            Else
                ' Clearing passes an empty Nullable(Of Date), which leaves Term1StartDate.HasValue
                ' False and so unchecks the box on the next read.
                Dim t As Nullable(Of Date)
                t = Nothing
                Me.Term1StartDate = t
            End If
            ' These notifications are raised on every set, even when the checked state did not
            ' change; oldValue holds the state read before the write.
            RaisePropertyChanged("Term1StartDate_IsChecked")
            RaisePropertyChanged("Term1StartDate_Visible")
            PropertyModified(Of Boolean)("Term1StartDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Term1StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1StartDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' List view hides the field while no start date is set.
                        If Me.Term1StartDate.HasValue = False Then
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

    Public ReadOnly Property Term1StartDate_ToolTip() As String
        Get
            Dim userText As String = UserDefinedToolTip("Term1StartDate")
            If userText = "" Then
                userText = XperiosLanguage.GetLanguageString("Term1StartDate_ToolTip", "Enter Term 1 Start Date")
            End If
            Return userText
        End Get
    End Property
#End Region

#Region "Term2Cost"

    ''' <summary>
    ''' Formatted like the term-1 amounts: user hook text first, otherwise currency text for
    ''' Term2Cost under the current thread culture.
    ''' </summary>
    Public ReadOnly Property Term2Cost_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("Term2Cost", formattedText) = True Then
                Return formattedText
            End If
            Return String.Format("{0:c}", Me.Term2Cost)
        End Get
    End Property
#End Region

#End Region

#Region "ViewModelCollections - Public"

#End Region

End Class
