' Exposes the columns of a tuition applicant record as bindable properties, each paired with
' label, visibility and tooltip properties the view binds to. Every value getter reads the same
' way: a fixed placeholder in design mode, otherwise the attached ItemModel, otherwise
' LKTuitionApplicantViewModel by column name, otherwise an empty default. Every setter writes into
' ItemModel through ChangePropertyValue, raises change notifications, flags the model, the parent
' collection and this view model as modified, and reports the old value to PropertyModified.
' Visibility lets UserCodeCheckVisibility override first, and only in View mode hides fields with
' no value. Optional Guid fields have IsChecked toggles that either clear the value or pick the
' first available lookup entry.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Application"

#Region "ApplicationDateTime"

    ''' <summary>
    ''' An explicit Visible or NotVisible from UserCodeCheckVisibility always wins. Only NotSet
    ''' falls through to the default rule, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In View mode a date equal to Date.MinValue counts as "no value" and is
                    ' hidden. In any other mode the field stays visible so it can be entered.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ApplicationDateTime = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            ' A tooltip supplied through UserDefinedToolTip takes priority over the built-in
            ' prompt.
            Dim toolTip As String = UserDefinedToolTip("ApplicationDateTime")
            ' VB's "=" treats Nothing as equal to "", so both an empty and a Nothing result from
            ' UserDefinedToolTip get the default "Enter ..." text.
            If toolTip = "" Then toolTip = "Enter ApplicationDateTime"
            Return toolTip
        End Get
    End Property

#End Region

#Region "ApplicationRef"

    ''' <summary>
    ''' The attribute binds the property to a table and column with a maximum length of 20. The
    ''' setter below neither truncates nor checks that length itself.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef() As String
        Get
            ' The getter tries its sources in a fixed order: design-time placeholder, then the
            ' loaded ItemModel, then the lookup view model, then Nothing.
            If Bootstrapper.isDesignMode Then
                Return "(ApplicationRef Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicationRef
                Else
                    ' Without an ItemModel, the value is read by column name from
                    ' LKTuitionApplicantViewModel, so the string passed to GetValue must match the
                    ' column name exactly.
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("ApplicationRef")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely, with no change, no notification and no
            ' modified flag. An empty string is still written.
            If value IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites the model field,
                ' so PropertyModified receives the pre-change value.
                Dim oldValue As String = ItemModel.ApplicationRef
                ' ChangePropertyValue is given the model field and reports whether it changed.
                ' PropertyChanged is raised only when it returns True.
                If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then RaisePropertyChanged("ApplicationRef")
                ' These lines run whether or not a change was reported, so assigning the current
                ' value again still marks the item, its collection and this view model as
                ' modified.
                ItemModel.MarkAsModified()
                ' The parent collection is touched only while Attached is True. A detached item
                ' flags only itself.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ApplicationRef", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label() As String
        Get
            Dim label As String = ""
            ' A label from UserGetLabelDsc wins. Otherwise GetTextString is asked for the
            ' "ApplicationRef" text, with "Application Ref" as the fallback.
            If Not UserGetLabelDsc("ApplicationRef", label) Then label = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            Return label
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible() As Boolean
        Get
            ' This uses the same override-then-default visibility rule as the date field above.
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because "=" equates Nothing and "", a reference that is either Nothing
                        ' or empty is hidden in View mode.
                        If ApplicationRef = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ApplicationRef")
            ' The tooltip fallback is built from the column name, not from the label text.
            If toolTip = "" Then toolTip = "Enter ApplicationRef"
            Return toolTip
        End Get
    End Property

#End Region

#End Region

#Region "Status"

    ''' <summary>
    ''' With MaxLength 1, Status is held as a single-character string. The getter and setter treat
    ''' it like any other string column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            ' Design mode returns a placeholder string, which is longer than the declared maximum
            ' length.
            If Bootstrapper.isDesignMode Then
                Return "(Status Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Status
                Else
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("Status")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' As with the other string columns, assigning Nothing leaves Status unchanged and
            ' raises nothing.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.Status
                ' The notification is raised only for Status itself; no dependent property is
                ' refreshed here.
                If ChangePropertyValue(ItemModel.Status, value, "Status") Then RaisePropertyChanged("Status")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Status", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim label As String = ""
            ' The label key and the fallback text are both "Status".
            If Not UserGetLabelDsc("Status", label) Then label = EnsembleViewModel.GetTextString("Status", "Status")
            Return label
        End Get
    End Property

    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a Nothing or empty Status hides the field.
                        If Status = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Status")
            ' A custom tooltip overrides the generated "Enter Status" prompt.
            If toolTip = "" Then toolTip = "Enter Status"
            Return toolTip
        End Get
    End Property

#End Region

#Region "InterestSource"

    ''' <summary>
    ''' This attribute has no MaxLength because the column holds a nullable Guid.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public Property InterestSource() As Guid?
        Get
            Dim result As Guid?
            ' Design mode always returns a fixed placeholder Guid instead of Nothing, so designers
            ' see a value.
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' The model value is copied only when HasValue is True. Otherwise result stays
                    ' Nothing.
                    If ItemModel.InterestSource.HasValue Then
                        result = ItemModel.InterestSource
                    Else
                        result = Nothing
                    End If
                Else
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        ' The lookup view model is read with GetValue(Of Guid?), so a missing
                        ' value there also comes back as Nothing.
                        result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("InterestSource")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(ByVal value As Guid?)
            ' Unlike the string setters, there is no Nothing guard here. Assigning Nothing clears
            ' the model value, which is how unchecking InterestSource_IsChecked empties the field.
            Dim oldValue As Guid? = ItemModel.InterestSource
            ' A cleared value still passes through ChangePropertyValue, so going from a Guid to
            ' Nothing raises PropertyChanged like any other change.
            If ChangePropertyValue(ItemModel.InterestSource, value, "InterestSource") Then RaisePropertyChanged("InterestSource")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("InterestSource", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InterestSource_Label() As String
        Get
            Dim label As String = ""
            ' A label from UserGetLabelDsc wins; otherwise GetTextString supplies "Interest
            ' Source" by default.
            If Not UserGetLabelDsc("InterestSource", label) Then label = EnsembleViewModel.GetTextString("InterestSource", "Interest Source")
            Return label
        End Get
    End Property

    Public Property InterestSource_IsChecked() As Boolean
        Get
            ' The checkbox state is not stored separately. It is True exactly when InterestSource
            ' holds a value.
            Return InterestSource IsNot Nothing
        End Get
        Set(ByVal value As Boolean)

            ' The prior checked state is read before any change so PropertyModified can report it.
            Dim oldValue As Boolean = InterestSource IsNot Nothing
            If value = False Then
                ' Unchecking clears InterestSource by going through its own setter, which marks
                ' everything modified.
                InterestSource = Nothing
            Else
                ' When no lookup entries exist, only a message is shown and InterestSource stays
                ' Nothing. The getter therefore keeps returning False even though the user asked
                ' for True.
                If Me.AvailableInterestSourceLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & InterestSource_Label, "No 'Interest Sources' found. Please close this form and define at least one 'Interest Source' in order to select this option")
                Else
                    ' With entries available, the first one in AvailableInterestSourceLK is
                    ' selected through InterestSource_InterestSourceLK rather than by setting
                    ' InterestSource directly.
                    InterestSource_InterestSourceLK = Me.AvailableInterestSourceLK(0)
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
            End If

            ' This is raised on every path so the bound checkbox re-reads the real state. For
            ' example, checking with an empty lookup list makes it snap back to unchecked.
            RaisePropertyChanged("InterestSource_IsChecked")
            ' Visibility in View mode depends on InterestSource.HasValue, so it must be refreshed
            ' whenever the check state may have changed the value.
            RaisePropertyChanged("InterestSource_Visible")

            ' PropertyModified is reported even when nothing changed, such as after the "none
            ' found" message.
            PropertyModified("InterestSource_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InterestSource_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset InterestSource is hidden. In edit modes it always
                        ' shows when the visibility rule is NotSet.
                        If Not InterestSource.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InterestSource_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("InterestSource")
            ' The fallback prompt uses the raw column name.
            If toolTip = "" Then toolTip = "Enter InterestSource"
            Return toolTip
        End Get
    End Property

#End Region

#Region "Prospectus Details"

#Region "Prospectus"

#Region "Prospectus Item"

    ''' <summary>
    ''' This uses the same nullable-Guid pattern as InterestSource: no length limit, and Nothing
    ''' means no prospectus item is chosen.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProspectusItem")>
    Public Property ProspectusItem() As Guid?
        Get
            Dim result As Guid?
            ' The design-time placeholder Guid takes priority over any model, so ItemModel is
            ' never consulted in design mode.
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A missing model value is returned as Nothing, not as a default Guid.
                    If ItemModel.ProspectusItem.HasValue Then
                        result = ItemModel.ProspectusItem
                    Else
                        result = Nothing
                    End If
                Else
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("ProspectusItem")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(ByVal value As Guid?)
            ' Nothing is accepted and clears the field, which ProspectusItem_IsChecked relies on
            ' when unchecked.
            Dim oldValue As Guid? = ItemModel.ProspectusItem
            If ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") Then RaisePropertyChanged("ProspectusItem")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ProspectusItem", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ProspectusItem_Label() As String
        Get
            Dim label As String = ""
            ' The label comes from the user definition first, then GetTextString with "Prospectus
            ' Item" as the fallback.
            If Not UserGetLabelDsc("ProspectusItem", label) Then label = EnsembleViewModel.GetTextString("ProspectusItem", "Prospectus Item")
            Return label
        End Get
    End Property

    Public Property ProspectusItem_IsChecked() As Boolean
        Get
            ' The checked state is derived from whether ProspectusItem has a value.
            Return ProspectusItem IsNot Nothing
        End Get
        Set(ByVal value As Boolean)

            ' The old state is taken before either branch alters ProspectusItem.
            Dim oldValue As Boolean = ProspectusItem IsNot Nothing
            If value = False Then
                ProspectusItem = Nothing
            Else
                ' An empty AvailableProspectusItemLK shows a message and leaves ProspectusItem
                ' unset, so the checkbox cannot stay checked.
                If Me.AvailableProspectusItemLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ProspectusItem_Label, "No 'Prospectus Items' found. Please close this form and define at least one 'Prospectus Item' in order to select this option")
                Else
                    ' The first available entry becomes the default selection through
                    ' ProspectusItem_ProspectusItemLK.
                    ProspectusItem_ProspectusItemLK = Me.AvailableProspectusItemLK(0)
                    RaisePropertyChanged("ProspectusItem_ProspectusItemLK")
                End If
            End If


            ' Raising both names lets the checkbox and the field's visibility re-evaluate against
            ' the value now actually stored.
            RaisePropertyChanged("ProspectusItem_IsChecked")
            RaisePropertyChanged("ProspectusItem_Visible")

            PropertyModified("ProspectusItem_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ProspectusItem_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a ProspectusItem without a value is hidden.
                        If Not ProspectusItem.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ProspectusItem")
            ' A user tooltip takes priority; otherwise the generated prompt is used.
            If toolTip = "" Then toolTip = "Enter ProspectusItem"
            Return toolTip
        End Get
    End Property

#End Region

#Region "Title"

    ''' <summary>
    ''' Title is limited to 100 characters by the attribute only. The setter does not enforce the
    ''' limit.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Title", MaxLength:=100)>
    Public Property Title() As String
        Get
            ' The getter follows the same source order as the other string columns.
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Title
                Else
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("Title")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored, so clearing the text from a binding must pass ""
            ' rather than Nothing.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.Title
                ' PropertyChanged for Title fires only when ChangePropertyValue reports a real
                ' change.
                If ChangePropertyValue(ItemModel.Title, value, "Title") Then RaisePropertyChanged("Title")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Title", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Title_Label() As String
        Get
            Dim label As String = ""
            ' Both the label key and the fallback text are "Title".
            If Not UserGetLabelDsc("Title", label) Then label = EnsembleViewModel.GetTextString("Title", "Title")
            Return label
        End Get
    End Property

    Public ReadOnly Property Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both hide Title in View mode.
                        If Title = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Title_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Title")
            ' A custom tooltip overrides the default prompt.
            If toolTip = "" Then toolTip = "Enter Title"
            Return toolTip
        End Get
    End Property

#End Region

#Region "PriceDetail"

    ''' <summary>
    ''' PriceDetail allows up to 1000 characters per the attribute and is handled as free text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PriceDetail", MaxLength:=1000)>
    Public Property PriceDetail() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PriceDetail Value)"
            Else
                ' A loaded ItemModel takes priority over the lookup view model, even when its
                ' PriceDetail is Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PriceDetail
                Else
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("PriceDetail")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is dropped before any modified flag is set.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.PriceDetail
                If ChangePropertyValue(ItemModel.PriceDetail, value, "PriceDetail") Then RaisePropertyChanged("PriceDetail")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' The old text goes to PropertyModified together with the column name.
                PropertyModified("PriceDetail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PriceDetail_Label() As String
        Get
            Dim label As String = ""
            ' When no user label exists, "Price Detail" is the default text.
            If Not UserGetLabelDsc("PriceDetail", label) Then label = EnsembleViewModel.GetTextString("PriceDetail", "Price Detail")
            Return label
        End Get
    End Property

    Public ReadOnly Property PriceDetail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PriceDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or Nothing PriceDetail is hidden in View mode.
                        If PriceDetail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PriceDetail_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("PriceDetail")
            ' The tooltip falls back to the generated prompt.
            If toolTip = "" Then toolTip = "Enter PriceDetail"
            Return toolTip
        End Get
    End Property

#End Region

#End Region

#Region "StartDate"

    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim formatted As String = ""
            ' A user-supplied formatting wins. Otherwise the date is shown as a two-digit day, an
            ' abbreviated month name and a two-digit year, with month names taken from the current
            ' thread's UI culture rather than the formatting culture.
            If Not UserGetFormattedValue("StartDate", formatted) Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' StartDate is a non-nullable Date, so "no value" is represented by Date.MinValue instead of
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public Property StartDate() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.StartDate
                Else
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        ' With no ItemModel, the value comes from LKTuitionApplicantViewModel. If
                        ' that is also absent, the getter returns Date.MinValue, which the
                        ' visibility rule treats as empty.
                        Return Me.LKTuitionApplicantViewModel.GetValue(Of Date)("StartDate")
                    Else
                        Return Date.MinValue
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Date)
            Dim oldValue As Date = ItemModel.StartDate
            ' StartDate_Formatted is derived from StartDate, so both notifications are raised
            ' together, and only when the value actually changed.
            If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                RaisePropertyChanged("StartDate")
                RaisePropertyChanged("StartDate_Formatted")
            End If
            ' As with the other setters, these flags are set even when the same date is assigned
            ' again.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("StartDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim label As String = ""
            ' The label key is "StartDate" and the fallback is "Start Date".
            If Not UserGetLabelDsc("StartDate", label) Then label = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            Return label
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a Date.MinValue start date, including the default returned
                        ' when no source exists, hides the field.
                        If StartDate = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("StartDate")
            ' The default prompt is built from the column name.
            If toolTip = "" Then toolTip = "Enter StartDate"
            Return toolTip
        End Get
    End Property

#End Region

#Region "HireRequired"

    ''' <summary>
    ''' HireRequired is a plain Boolean column, so an unset value simply reads as False.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public Property HireRequired() As Boolean
        Get
            ' Unlike the other columns, design mode shows False instead of a recognisable
            ' placeholder.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.HireRequired
                Else
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        ' With no ItemModel, the value is read as a Boolean from the lookup view
                        ' model. False is returned when neither source exists.
                        Return Me.LKTuitionApplicantViewModel.GetValue(Of Boolean)("HireRequired")
                    Else
                        Return False
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ItemModel.HireRequired
            ' Only the HireRequired notification is raised. Its visibility does not depend on the
            ' value, so nothing else needs refreshing.
            If ChangePropertyValue(ItemModel.HireRequired, value, "HireRequired") Then RaisePropertyChanged("HireRequired")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("HireRequired", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireRequired_Label() As String
        Get
            Dim label As String = ""
            ' A user label takes priority; otherwise "Hire Required" is used.
            If Not UserGetLabelDsc("HireRequired", label) Then label = EnsembleViewModel.GetTextString("HireRequired", "Hire Required")
            Return label
        End Get
    End Property

    Public ReadOnly Property HireRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' A Boolean has no empty state, so under NotSet the field is visible in every
                    ' mode, including View.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireRequired_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("HireRequired")
            ' A custom tooltip overrides the generated one.
            If toolTip = "" Then toolTip = "Enter HireRequired"
            Return toolTip
        End Get
    End Property

#End Region

#Region "CurrentLevel"

    ''' <summary>
    ''' CurrentLevel holds up to 500 characters according to the attribute, with no check in the
    ''' setter.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public Property CurrentLevel() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CurrentLevel Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.CurrentLevel
                Else
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        ' The lookup read uses the column name "CurrentLevel".
                        Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("CurrentLevel")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so the field keeps its previous text.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.CurrentLevel
                If ChangePropertyValue(ItemModel.CurrentLevel, value, "CurrentLevel") Then RaisePropertyChanged("CurrentLevel")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified receives the text that was in the model before this assignment.
                PropertyModified("CurrentLevel", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentLevel_Label() As String
        Get
            Dim label As String = ""
            ' "Current Level" is the fallback label text.
            If Not UserGetLabelDsc("CurrentLevel", label) Then label = EnsembleViewModel.GetTextString("CurrentLevel", "Current Level")
            Return label
        End Get
    End Property

    Public ReadOnly Property CurrentLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' CurrentLevel is hidden in View mode when it is empty or Nothing.
                        If CurrentLevel = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CurrentLevel_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CurrentLevel")
            ' The tooltip falls back to "Enter CurrentLevel".
            If toolTip = "" Then toolTip = "Enter CurrentLevel"
            Return toolTip
        End Get
    End Property

#End Region

#End Region

#Region "AdditionalInformationForm"

    ''' <summary>
    ''' AdditionalInformationForm is a nullable Guid reference. Unlike InterestSource and
    ''' ProspectusItem, it has no IsChecked toggle, visibility or tooltip property among the members
    ''' shown.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm() As Guid?
        Get
            Dim result As Guid?
            ' Design mode returns the placeholder Guid before ItemModel is examined.
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.AdditionalInformationForm.HasValue Then
                        result = ItemModel.AdditionalInformationForm
                    Else
                        result = Nothing
                    End If
                Else
                    If Me.LKTuitionApplicantViewModel IsNot Nothing Then
                        ' When no ItemModel is loaded, the lookup view model is read as Guid?, so
                        ' an absent value stays Nothing.
                        result = Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
                    Else
                        result = Nothing
                    End If
                End If
            End If
            Return result
        End Get
        Set(ByVal value As Guid?)
            ' Nothing is accepted here and clears the model value, the same as the other Guid
            ' setters.
            Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
            If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then RaisePropertyChanged("AdditionalInformationForm")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("AdditionalInformationForm", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label() As String
        Get
            Dim label As String = ""
            ' A user label wins; otherwise GetTextString supplies "Additional Information Form".
            If Not UserGetLabelDsc("AdditionalInformationForm", label) Then label = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            Return label
        End Get
    End Property

#End Region

End Class
