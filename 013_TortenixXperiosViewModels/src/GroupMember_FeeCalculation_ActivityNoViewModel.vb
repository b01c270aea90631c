''' <summary>
'''Defines the behaviours and properties of the  object.  
''' </summary>
Partial Public Class GroupMember_FeeCalculation_ActivityNoViewModel
    Inherits ListItemBaseViewModel


#Region "New Instance"

    ''' <summary>
    ''' Public New for a sub child list
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal ParentCollection As GroupMember_FeeCalculation_ActivityNoViewModelCollection, ByVal Attach As Boolean)
        ' In design mode no parent is linked and the item is never attached, so ParentCollection
        ' stays Nothing and only the item type text and initialisation below run.
        If Not Bootstrapper.IsDesignMode Then
            ' The parent must be stored before the Attach check, because ParentCollection reads
            ' ParentListCollection and would still be Nothing when the item tries to add itself to
            ' VmList.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' With Attach True the new item adds itself to the parent's VmList; with False it
            ' keeps the parent link but is not placed in that list.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set on both the design and runtime paths, and always before InitialiseViewModel is
        ' called.
        Me.ItemTypeDsc = "GroupMember_FeeCalculation_ActivityNos"
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>The Parent View model collection containing this view model.</summary>
    Public ReadOnly Property ParentCollection() As GroupMember_FeeCalculation_ActivityNoViewModelCollection
        Get
            ' CType yields Nothing when no parent was stored, as in design mode, and throws an
            ' InvalidCastException if ParentListCollection holds a collection of another type.
            Return CType(Me.ParentListCollection, GroupMember_FeeCalculation_ActivityNoViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The GroupMember_FeeCalculation_ActivityNo model.
    ''' </summary>
    Public Overloads Property ItemModel() As Models.GroupMember_FeeCalculation_ActivityNoModel
        Get
            ' Typed view over the shared base model slot; it is Nothing until a model is assigned,
            ' which is why every getter and setter below checks it first.
            Return CType(Me.ItemModelBase, Models.GroupMember_FeeCalculation_ActivityNoModel)
        End Get
        Set(ByVal value As Models.GroupMember_FeeCalculation_ActivityNoModel)
            ' Stores into the base slot, so ItemModel and ItemModelBase always refer to the same
            ' model object.
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "GroupMember Fee Calculation Type"

    ''' <summary>Gets or sets the Academic Year No.  </summary>
    <Core.VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo As Integer
        Get
            ' Design mode returns a fixed sample value so a designer can render the field without
            ' any model loaded.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Nothing converts to 0 for an Integer, so a missing model and a stored year
                ' number of 0 look the same to callers.
                If Me.ItemModel Is Nothing Then Return Nothing
                Return Me.ItemModel.AcademicYearNo
            End If
        End Get
        Set(ByVal value As Integer)
            ' Without a model the assignment is silently dropped and no change notification is
            ' raised.
            If Me.ItemModel Is Nothing Then Exit Property
            ' The notification is raised only when ChangePropertyValue returns True, so assigning
            ' the value already held raises nothing.
            If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.AcademicYearNo, value, NameOf(AcademicYearNo)) Then Me.RaisePropertyChanged(NameOf(AcademicYearNo))
        End Set
    End Property

    ''' <summary>The AcademicYearNo Text label.</summary>
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim txt As String = ""
            ' A user-defined label takes priority: UserGetLabelDsc fills txt and returns True when
            ' one exists for this property name.
            If UserGetLabelDsc(NameOf(AcademicYearNo), txt) Then Return txt
            ' Otherwise the language lookup uses the property name as its key, with the English
            ' text as the default, so key AcademicYearNo falls back to "Academic Year No".
            Return XperiosLanguage.GetLanguageString(NameOf(AcademicYearNo), "Academic Year No")
        End Get
    End Property

    ''' <summary>True to show the AcademicYearNo.</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            ' A user-code visibility rule wins over everything else; only Notspecified falls
            ' through to the view-mode rules below.
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Nothing is 0 for an Integer, so in Form mode a year number of 0
                            ' hides the field while 1 shows it.
                            If Me.AcademicYearNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Show in LIst unlless specifically hidden
                            Return True
                    End Select
            End Select
            ' Reached only for a visibility value other than Hide, Show or Notspecified, since the
            ' inner Select returns on every view mode.
            Return False
        End Get
    End Property

    ''' <summary> The AcademicYearNo Tooltip text.</summary>
    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim txt As String = UserDefinedToolTip(NameOf(AcademicYearNo))
            ' An empty user tooltip falls back to the language key built by appending "_ToolTip",
            ' here "AcademicYearNo_ToolTip", defaulting to "Enter Academic Year No".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString(NameOf(AcademicYearNo) & "_ToolTip", "Enter Academic Year No")
            Return txt
        End Get
    End Property

    ''' <summary>Gets or sets the Activity No.  </summary>
    <Core.VSEditor("", "ActivityNo")>
    Public Property ActivityNo As Long
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' As with the year number, Nothing becomes 0 here, this time for a Long.
                If Me.ItemModel Is Nothing Then Return Nothing
                Return Me.ItemModel.ActivityNo
            End If
        End Get
        Set(ByVal value As Long)
            If Me.ItemModel Is Nothing Then Exit Property
            ' The explicit Of Long keeps the comparison and notification typed to the property's
            ' own type.
            If Me.ChangePropertyValue(Of Long)(Me.ItemModel.ActivityNo, value, NameOf(ActivityNo)) Then Me.RaisePropertyChanged(NameOf(ActivityNo))
        End Set
    End Property

    ''' <summary>The ActivityNo Text label.</summary>
    Public ReadOnly Property ActivityNo_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc(NameOf(ActivityNo), txt) Then Return txt
            Return XperiosLanguage.GetLanguageString(NameOf(ActivityNo), "Activity No")
        End Get
    End Property

    ''' <summary>True to show the ActivityNo.</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property ActivityNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Example: an ActivityNo of 0 with no user rule is hidden in Form mode
                            ' but shown in every other view mode; a user Show rule displays it
                            ' even at 0.
                            If Me.ActivityNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Show in LIst unlless specifically hidden
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary> The ActivityNo Tooltip text.</summary>
    Public ReadOnly Property ActivityNo_ToolTip As String
        Get
            Dim txt As String = UserDefinedToolTip(NameOf(ActivityNo))
            If txt = "" Then txt = XperiosLanguage.GetLanguageString(NameOf(ActivityNo) & "_ToolTip", "Enter Activity No")
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Debtor is a nullable Guid; unlike the numeric properties, a missing model or an unset value
    ''' gives Nothing rather than a zero.
    ''' </summary>
    <Core.VSEditor("", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel Is Nothing Then Return Nothing
                ' Both a missing and an empty nullable are returned as Nothing, so callers only
                ' need to test Is Nothing or HasValue.
                If Me.ItemModel.Debtor Is Nothing OrElse Me.ItemModel.Debtor.HasValue = False Then Return Nothing
                Return Me.ItemModel.Debtor
            End If
        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel Is Nothing Then Exit Property
            ' The type argument is inferred from the arguments here rather than given explicitly
            ' as in the numeric setters.
            If Me.ChangePropertyValue(Me.ItemModel.Debtor, value, NameOf(Debtor)) Then Me.RaisePropertyChanged(NameOf(Debtor))
        End Set
    End Property

    ''' <summary>The Debtor Text label.</summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc(NameOf(Debtor), txt) Then Return txt
            Return XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
        End Get
    End Property

    ''' <summary>True to show the Debtor.</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Unlike the other visibility getters, unknown visibility values are handled by an
            ' explicit Case Else instead of a trailing Return False.
            Select Case UserCodeCheckVisibility(NameOf(Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' In Form mode the field is hidden whenever no debtor is set, and
                            ' shown for any Guid value.
                            If Me.Debtor Is Nothing OrElse Me.Debtor.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Show in LIst unlless specifically hidden
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary> The Debtor Tooltip text.</summary>
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim txt As String = UserDefinedToolTip(NameOf(Debtor))
            If txt = "" Then txt = XperiosLanguage.GetLanguageString(NameOf(Debtor) & "_ToolTip", "Enter Debtor")
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Display text for the adult discount: a user-defined formatted value wins, otherwise the raw
    ''' Single is formatted with "{0}".
    ''' </summary>
    Public ReadOnly Property MultiActivityAdultDiscount_Formatted As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(MultiActivityAdultDiscount), txt) Then Return txt
            ' String.Format without a provider uses the current culture, so a value of 0.5 renders
            ' as "0.5" or "0,5" depending on the decimal separator.
            Return String.Format("{0}", Me.MultiActivityAdultDiscount)
        End Get
    End Property

    ''' <summary>Gets or sets the Multi Activity Adult Discount. </summary>
    <Core.VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public Property MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Nothing is 0 for a Single, so a missing model reads as a zero discount.
                If Me.ItemModel Is Nothing Then Return Nothing
                Return Me.ItemModel.MultiActivityAdultDiscount
            End If
        End Get
        Set(ByVal value As Single)
            If Me.ItemModel Is Nothing Then Exit Property
            ' The formatted twin is raised together with the raw value so bound display text
            ' refreshes; an unchanged value raises neither notification.
            If Me.ChangePropertyValue(Of Single)(Me.ItemModel.MultiActivityAdultDiscount, value, NameOf(MultiActivityAdultDiscount)) Then
                Me.RaisePropertyChanged(NameOf(MultiActivityAdultDiscount))
                Me.RaisePropertyChanged(NameOf(MultiActivityAdultDiscount_Formatted))
            End If
        End Set
    End Property

    ''' <summary>The Multi Activity Adult Discount Text label.</summary>
    Public ReadOnly Property MultiActivityAdultDiscount_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc(NameOf(MultiActivityAdultDiscount), txt) Then Return txt
            Return XperiosLanguage.GetLanguageString(NameOf(MultiActivityAdultDiscount), "Multi Activity Adult Discount")
        End Get
    End Property

    ''' <summary>True to show the Multi Activity Adult Discount.  </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MultiActivityAdultDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' Nothing is 0 for a Single, so a discount of exactly 0 hides the
                            ' field in Form mode while 0.01 shows it.
                            If Me.MultiActivityAdultDiscount = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for visibility values other than Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    ''' <summary> The Multi Activity Adult Discount Tooltip text.</summary>
    Public ReadOnly Property MultiActivityAdultDiscount_ToolTip As String
        Get
            Dim txt As String = UserDefinedToolTip(NameOf(MultiActivityAdultDiscount))
            If txt = "" Then txt = XperiosLanguage.GetLanguageString(NameOf(MultiActivityAdultDiscount) & "_ToolTip", "Enter Multi Activity Adult Discount")
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Integer count read from and written to the model with the same null-model rules as the year
    ''' number; a missing model reads as 0.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public Property MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel Is Nothing Then Return Nothing
                Return Me.ItemModel.MultiActivityDiscountMaxNo
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel Is Nothing Then Exit Property
            ' No formatted twin exists for this value, so only the property itself is notified on
            ' change.
            If Me.ChangePropertyValue(Me.ItemModel.MultiActivityDiscountMaxNo, value, NameOf(MultiActivityDiscountMaxNo)) Then Me.RaisePropertyChanged(NameOf(MultiActivityDiscountMaxNo))
        End Set
    End Property

    ''' <summary>The MultiActivityDiscountMaxNo Text label.</summary>
    Public ReadOnly Property MultiActivityDiscountMaxNo_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc(NameOf(MultiActivityDiscountMaxNo), txt) Then Return txt
            Return XperiosLanguage.GetLanguageString(NameOf(MultiActivityDiscountMaxNo), "Multi Activity Discount Max No")
        End Get
    End Property

    ''' <summary>True to show the MultiActivityDiscountMaxNo.</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MultiActivityDiscountMaxNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' A maximum of 0 hides the field in Form mode; any non-zero count
                            ' shows it.
                            If Me.MultiActivityDiscountMaxNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary> The MultiActivityDiscountMaxNo Tooltip text.</summary>
    Public ReadOnly Property MultiActivityDiscountMaxNo_ToolTip As String
        Get
            Dim txt As String = UserDefinedToolTip(NameOf(MultiActivityDiscountMaxNo))
            If txt = "" Then txt = XperiosLanguage.GetLanguageString(NameOf(MultiActivityDiscountMaxNo) & "_ToolTip", "Enter Multi Activity Discount Max No")
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is passed to the editor attribute; the setter below does not check the length
    ''' itself.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public Property MultiActivityDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a placeholder text built from the property name instead of a
                ' model value.
                Return "(MultiActivityDiscountType Value)"
            Else
                If Me.ItemModel Is Nothing Then Return Nothing
                Return Me.ItemModel.MultiActivityDiscountType
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored and leaves the stored value unchanged, while an empty
            ' string is still passed on to the model.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Exit Property
            If Me.ChangePropertyValue(Me.ItemModel.MultiActivityDiscountType, value, NameOf(MultiActivityDiscountType)) Then Me.RaisePropertyChanged(NameOf(MultiActivityDiscountType))
        End Set
    End Property

    ''' <summary>The MultiActivityDiscountType Text label.</summary>
    Public ReadOnly Property MultiActivityDiscountType_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc(NameOf(MultiActivityDiscountType), txt) Then Return txt
            Return XperiosLanguage.GetLanguageString(NameOf(MultiActivityDiscountType), "Multi Activity Discount Type")
        End Get
    End Property

    ''' <summary>True to show the MultiActivityDiscountType.</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MultiActivityDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' VB string equality treats Nothing as "", so both a missing and an
                            ' empty discount type hide the field in Form mode.
                            If Me.MultiActivityDiscountType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary> The MultiActivityDiscountType Tooltip text.</summary>
    Public ReadOnly Property MultiActivityDiscountType_ToolTip As String
        Get
            Dim txt As String = UserDefinedToolTip(NameOf(MultiActivityDiscountType))
            If txt = "" Then txt = XperiosLanguage.GetLanguageString(NameOf(MultiActivityDiscountType) & "_ToolTip", "Enter Multi Activity Discount Type")
            Return txt
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as the adult discount: user formatting first, then culture-dependent "{0}"
    ''' formatting of the raw value.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountValue_Formatted As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(MultiActivityDiscountValue), txt) Then Return txt
            Return String.Format("{0}", Me.MultiActivityDiscountValue)
        End Get
    End Property


    ''' <summary>Gets or sets the Multi Activity Discount Value.  </summary>
    <Core.VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public Property MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing model reads as a zero value here, which also hides the field in Form
                ' mode.
                If Me.ItemModel Is Nothing Then Return Nothing
                Return Me.ItemModel.MultiActivityDiscountValue
            End If
        End Get
        Set(ByVal value As Single)
            If Me.ItemModel Is Nothing Then Exit Property
            ' Both the value and its formatted twin are notified, and only after a real change.
            If Me.ChangePropertyValue(Of Single)(Me.ItemModel.MultiActivityDiscountValue, value, NameOf(MultiActivityDiscountValue)) Then
                Me.RaisePropertyChanged(NameOf(MultiActivityDiscountValue))
                Me.RaisePropertyChanged(NameOf(MultiActivityDiscountValue_Formatted))
            End If
        End Set
    End Property

    ''' <summary>The Multi Activity Discount Value Text label.</summary>
    Public ReadOnly Property MultiActivityDiscountValue_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc(NameOf(MultiActivityDiscountValue), txt) Then Return txt
            Return XperiosLanguage.GetLanguageString(NameOf(MultiActivityDiscountValue), "Multi Activity Discount Value")
        End Get
    End Property

    ''' <summary>True to show the Multi Activity Discount Value.  </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MultiActivityDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' A discount value of exactly 0 hides the field in Form mode; any
                            ' non-zero value, positive or negative, shows it.
                            If Me.MultiActivityDiscountValue = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only for visibility values other than Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    ''' <summary> The Multi Activity Discount Value Tooltip text.</summary>
    Public ReadOnly Property MultiActivityDiscountValue_ToolTip As String
        Get
            Dim txt As String = UserDefinedToolTip(NameOf(MultiActivityDiscountValue))
            If txt = "" Then txt = XperiosLanguage.GetLanguageString(NameOf(MultiActivityDiscountValue) & "_ToolTip", "Enter Multi Activity Discount Value")
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Returns the user formatted text if any, otherwise the formatted date, otherwise an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(StartDate), txt) Then
                Return txt
            Else
                ' Uses the current UI culture for month names: two-digit day, abbreviated month
                ' name, two-digit year, so in English day 5 of the third month gives "05-Mar-"
                ' followed by the year's last two digits.
                If Me.StartDate IsNot Nothing AndAlso Me.StartDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
            End If
            ' Reached when no user format exists and the date is unset, returning the empty txt.
            Return txt
        End Get
    End Property


    <Core.VSEditor("tblGroupMember", "StartDate")>
    Public Property StartDate As Date?
        Get
            ' Design mode returns a fixed sample date so the designer can show the formatted text.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                If Me.ItemModel Is Nothing Then Return Nothing
                ' A missing model and an unset date both come back as Nothing, which
                ' StartDate_Formatted and StartDate_Visible rely on.
                If Me.ItemModel.StartDate Is Nothing OrElse Me.ItemModel.StartDate.HasValue = False Then Return Nothing
                Return Me.ItemModel.StartDate
            End If
        End Get
        Set(ByVal value As Date?)
            If Me.ItemModel Is Nothing Then Exit Property
            ' The explicit Of Date? keeps the comparison on the nullable type, so changing from a
            ' date to Nothing counts as a change.
            If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.StartDate, value, NameOf(StartDate)) Then
                Me.RaisePropertyChanged(NameOf(StartDate))
                ' Raised alongside the raw date so the "dd-MMM-yy" display text refreshes whenever
                ' the date changes.
                Me.RaisePropertyChanged(NameOf(StartDate_Formatted))
            End If
        End Set
    End Property

    ''' <summary>The StartDate Text label.</summary>
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc(NameOf(StartDate), txt) Then Return txt
            Return XperiosLanguage.GetLanguageString(NameOf(StartDate), "Start Date")
        End Get
    End Property

    ''' <summary>True to show the StartDate.</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form
                            ' In Form mode an unset start date hides the field; any date shows it.
                            If Me.StartDate Is Nothing OrElse Me.StartDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary> The StartDate Tooltip text.</summary>
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim txt As String = UserDefinedToolTip(NameOf(StartDate))
            ' Falls back to the "StartDate_ToolTip" language key when no user tooltip is defined,
            ' defaulting to "Enter Start Date".
            If txt = "" Then txt = XperiosLanguage.GetLanguageString(NameOf(StartDate) & "_ToolTip", "Enter Start Date")
            Return txt
        End Get
    End Property

#End Region

End Class
