' Exposes one fee-calculation activity record as a bindable list item whose values live in
' ItemModel, the typed view of the base class's ItemModelBase. The constructor links the item to
' its parent collection and can add it to that collection's VmList before initialisation runs. For
' each field, a value property reads and writes ItemModel. Companion _Label, _ToolTip and _Visible
' properties first ask user-defined hooks, then fall back to language strings or to a rule based
' on ViewMode and the field's value. Setters route each change through ChangePropertyValue and
' raise PropertyChanged, including for the matching _Formatted text, only when a change is
' reported.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class TuitionApplicant_FeeCalculation_ActivityNoViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Attach decides whether the new item joins the parent's VmList straight away; pass False to
    ''' build a detached item that the caller adds or discards itself.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection,
                   Attach As Boolean)
        ' In design mode no parent is stored and nothing is added to any list, so ParentCollection
        ' stays Nothing there.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Adding goes through the ParentCollection property, which needs ParentListCollection
            ' set on the line above first.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' ItemTypeDsc is set on every path, design mode included, before InitialiseViewModel runs.
        Me.ItemTypeDsc = "TuitionApplicant_FeeCalculation_ActivityNos"
        ' Runs last, so the parent link, the attached flag and ItemTypeDsc are already in place
        ' when initialisation reads them.
        InitialiseViewModel()
    End Sub

    Public ReadOnly Property ParentCollection As TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection
        Get
            ' CType returns Nothing when no parent was stored, but throws InvalidCastException if
            ' ParentListCollection holds a collection of another type.
            Return CType(ParentListCollection, TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection)
        End Get
    End Property


    Public Property ItemModel As TuitionApplicant_FeeCalculation_ActivityNoModel
        Get
            ' Every field property below goes through this cast; while ItemModelBase is Nothing,
            ' getters return 0 or Nothing and setters do nothing.
            Return CType(ItemModelBase, TuitionApplicant_FeeCalculation_ActivityNoModel)
        End Get
        Set(value As TuitionApplicant_FeeCalculation_ActivityNoModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "Record Field Properties"

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo As Integer
        Get
            ' In design mode the getter returns a fixed value and never touches ItemModel; the
            ' other field getters below do the same.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Without a model the field reads as 0, which the ViewRecord visibility rule treats
            ' the same as a stored zero.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearNo
            Else
                Return 0
            End If

        End Get
        Set(value As Integer)
            ' Writes made before a model is assigned are silently dropped rather than buffered.
            If ItemModel IsNot Nothing Then

                Dim OriginalValue = ItemModel.AcademicYearNo
                ' ChangePropertyValue gets the model field, the new value and the field name, and
                ' PropertyChanged is raised only when it returns True, so rewriting an equal value
                ' sends no notification.
                If ChangePropertyValue(Of Integer)(ItemModel.AcademicYearNo, value, "AcademicYearNo") Then
                    RaisePropertyChanged("AcademicYearNo")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearNo_Label As String

        Get
            Dim LabelDsc As String = ""
            ' A user-defined label wins when UserGetLabelDsc returns True; otherwise the language
            ' table is looked up by the field name, with the English text as the default.
            If Not UserGetLabelDsc("AcademicYearNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return LabelDsc
        End Get

    End Property

    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            ' Hide and Show from the user hook are final. Notspecified falls through to a mode
            ' rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewRecord mode an empty field is hidden. For example, AcademicYearNo = 0
                    ' returns False and 2 returns True, while in any other ViewMode the field is
                    ' always shown so it can be filled in.
                    If ViewMode = TortenixCoreEnums.DataBaseModeEnum.ViewRecord Then
                        'Instance db field Select
                        If AcademicYearNo = 0 Then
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

    Public ReadOnly Property AcademicYearNo_ToolTip As String

        Get
            ' UserDefinedToolTip is tried first. With VB string comparison, both "" and Nothing
            ' count as no user tooltip and trigger the lookup of the "<field>_ToolTip" language
            ' key.
            Dim ToolTip As String = UserDefinedToolTip("AcademicYearNo")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
            End If
            Return ToolTip
        End Get

    End Property

    <VSEditor("", "ActivityNo")>
    Public Property ActivityNo As Long
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityNo
            Else
                Return 0
            End If

        End Get
        Set(value As Long)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue = ItemModel.ActivityNo
                ' Same change-and-notify pattern as AcademicYearNo, but typed Long, so
                ' ChangePropertyValue is called with Of Long.
                If ChangePropertyValue(Of Long)(ItemModel.ActivityNo, value, "ActivityNo") Then
                    RaisePropertyChanged("ActivityNo")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property ActivityNo_Label As String

        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityNo", "Activity No")
            End If
            Return LabelDsc
        End Get

    End Property

    Public ReadOnly Property ActivityNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The value test reads the ActivityNo property, so in ViewRecord mode a
                    ' missing model also hides the field.
                    If ViewMode = TortenixCoreEnums.DataBaseModeEnum.ViewRecord Then
                        'Instance db field Select
                        If ActivityNo = 0 Then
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

    Public ReadOnly Property ActivityNo_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityNo")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivityNo_ToolTip", "Enter Activity No")
            End If
            Return ToolTip
        End Get

    End Property

    <VSEditor("", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode Guid is parsed from a literal each time the getter runs.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' Both branches give the same result as returning ItemModel.Debtor directly: a
                ' Guid when set, Nothing otherwise.
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue = ItemModel.Debtor
                ' Nullable Guid lets the setter clear the debtor by passing Nothing, unlike
                ' MultiActivityDiscountType, whose setter ignores Nothing.
                If ChangePropertyValue(Of Guid?)(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String

        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelDsc
        End Get

    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For the nullable Debtor, emptiness means HasValue is False rather than a
                    ' zero value.
                    If ViewMode = TortenixCoreEnums.DataBaseModeEnum.ViewRecord Then
                        'Instance db field Guid
                        If Debtor.HasValue = False Then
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

    Public ReadOnly Property Debtor_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("Debtor")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return ToolTip
        End Get

    End Property

    Public ReadOnly Property MultiActivityAdultDiscount_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            ' A user formatter returning True supplies the text; otherwise the Single is formatted
            ' with String.Format and no provider, so the current culture picks the decimal
            ' separator, giving "2.5" or "2,5" for the same value.
            If Not UserGetFormattedValue("MultiActivityAdultDiscount", FormattedValue) Then
                FormattedValue = String.Format("{0}", MultiActivityAdultDiscount)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public Property MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.MultiActivityAdultDiscount
            Else
                Return 0
            End If

        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue = ItemModel.MultiActivityAdultDiscount
                ' Both the raw and the _Formatted property are notified, because the formatted
                ' text is computed from this value and has no notification of its own.
                If ChangePropertyValue(Of Single)(ItemModel.MultiActivityAdultDiscount, value, "MultiActivityAdultDiscount") Then
                    RaisePropertyChanged("MultiActivityAdultDiscount")
                    RaisePropertyChanged("MultiActivityAdultDiscount_Formatted")
                End If

            End If
        End Set
    End Property


    Public ReadOnly Property MultiActivityAdultDiscount_Label As String

        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("MultiActivityAdultDiscount", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return LabelDsc
        End Get

    End Property

    Public ReadOnly Property MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Single compared with 0 means a discount of exactly zero hides the field in
                    ' ViewRecord mode, while any non-zero value, including a negative one, keeps
                    ' it visible.
                    If ViewMode = TortenixCoreEnums.DataBaseModeEnum.ViewRecord Then
                        'Instance db field Single
                        If MultiActivityAdultDiscount = 0 Then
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

    Public ReadOnly Property MultiActivityAdultDiscount_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("MultiActivityAdultDiscount")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount_ToolTip", "Enter Multi Activity Adult Discount")
            End If
            Return ToolTip
        End Get

    End Property

    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public Property MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.MultiActivityDiscountMaxNo
            Else
                Return 0
            End If

        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue = ItemModel.MultiActivityDiscountMaxNo
                ' Only the raw property is notified here because this Integer field has no
                ' _Formatted companion.
                If ChangePropertyValue(Of Integer)(ItemModel.MultiActivityDiscountMaxNo, value, "MultiActivityDiscountMaxNo") Then
                    RaisePropertyChanged("MultiActivityDiscountMaxNo")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property MultiActivityDiscountMaxNo_Label As String

        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("MultiActivityDiscountMaxNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return LabelDsc
        End Get

    End Property

    Public ReadOnly Property MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewRecord mode a maximum of 0 hides the field, exactly like a missing
                    ' model.
                    If ViewMode = TortenixCoreEnums.DataBaseModeEnum.ViewRecord Then
                        'Instance db field Integer
                        If MultiActivityDiscountMaxNo = 0 Then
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

    Public ReadOnly Property MultiActivityDiscountMaxNo_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("MultiActivityDiscountMaxNo")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo_ToolTip", "Enter Multi Activity Discount Max No")
            End If
            Return ToolTip
        End Get

    End Property

    ''' <summary>
    ''' MaxLength:=1 is declared on the attribute only; the setter itself does not check the length
    ''' of the string.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType",
              MaxLength:=1)>
    Public Property MultiActivityDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiActivityDiscountType Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.MultiActivityDiscountType
            Else
                ' String fields return Nothing rather than "" when there is no model.
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is ignored outright, so the setter cannot clear the stored value to Nothing,
            ' though an empty string still goes through ChangePropertyValue.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then

                Dim OriginalValue = ItemModel.MultiActivityDiscountType
                If ChangePropertyValue(Of String)(ItemModel.MultiActivityDiscountType, value, "MultiActivityDiscountType") Then
                    RaisePropertyChanged("MultiActivityDiscountType")
                End If

            End If
        End Set
    End Property
    Public ReadOnly Property MultiActivityDiscountType_Label As String

        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("MultiActivityDiscountType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return LabelDsc
        End Get

    End Property

    Public ReadOnly Property MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB's = treats Nothing and "" as equal, so in ViewRecord mode the field is
                    ' hidden both when the model holds Nothing and when it holds an empty string.
                    If ViewMode = TortenixCoreEnums.DataBaseModeEnum.ViewRecord Then
                        'Instance db field String
                        If MultiActivityDiscountType = "" Then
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

    Public ReadOnly Property MultiActivityDiscountType_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("MultiActivityDiscountType")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("MultiActivityDiscountType_ToolTip", "Enter Multi Activity Discount Type")
            End If
            Return ToolTip
        End Get

    End Property

    Public ReadOnly Property MultiActivityDiscountValue_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("MultiActivityDiscountValue", FormattedValue) Then
                ' Same fallback as MultiActivityAdultDiscount_Formatted: culture-dependent default
                ' formatting of the Single unless a user formatter answers.
                FormattedValue = String.Format("{0}", MultiActivityDiscountValue)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public Property MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.MultiActivityDiscountValue
            Else
                Return 0
            End If

        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue = ItemModel.MultiActivityDiscountValue
                If ChangePropertyValue(Of Single)(ItemModel.MultiActivityDiscountValue, value, "MultiActivityDiscountValue") Then
                    RaisePropertyChanged("MultiActivityDiscountValue")
                    ' As with the other Single field, the formatted text is refreshed through its
                    ' own notification whenever the raw value changes.
                    RaisePropertyChanged("MultiActivityDiscountValue_Formatted")
                End If

            End If
        End Set
    End Property


    Public ReadOnly Property MultiActivityDiscountValue_Label As String

        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("MultiActivityDiscountValue", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return LabelDsc
        End Get

    End Property

    Public ReadOnly Property MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DataBaseModeEnum.ViewRecord Then
                        'Instance db field Single
                        If MultiActivityDiscountValue = 0 Then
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

    Public ReadOnly Property MultiActivityDiscountValue_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("MultiActivityDiscountValue")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue_ToolTip", "Enter Multi Activity Discount Value")
            End If
            Return ToolTip
        End Get

    End Property

    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("StartDate", FormattedValue) Then
                ' With no user formatter and no start date the result stays "", so the bound text
                ' is blank rather than showing a default date.
                If StartDate.HasValue = True Then
                    ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                    ' year, and because CurrentUICulture is passed, the month abbreviation follows
                    ' the UI language.
                    FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the literal with the current culture's date rules each time the
                ' design-mode getter runs.
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue Then
                    Return ItemModel.StartDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then

                Dim OriginalValue = ItemModel.StartDate
                ' Date? lets the start date be cleared with Nothing, and a successful change also
                ' refreshes StartDate_Formatted.
                If ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String

        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("StartDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelDsc
        End Get

    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For the nullable date, ViewRecord mode hides the field only when no date is
                    ' stored.
                    If ViewMode = TortenixCoreEnums.DataBaseModeEnum.ViewRecord Then
                        'Instance db field Date
                        If StartDate.HasValue = False Then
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

    Public ReadOnly Property StartDate_ToolTip As String

        Get
            Dim ToolTip As String = UserDefinedToolTip("StartDate")
            ' Falls back to the "StartDate_ToolTip" language key only when the user tooltip comes
            ' back empty or Nothing.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return ToolTip
        End Get

    End Property

#End Region

End Class
