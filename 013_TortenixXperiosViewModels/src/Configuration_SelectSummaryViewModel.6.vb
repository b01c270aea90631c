' Exposes one configuration record's fields (from the tblConfiguration editor metadata) as
' bindable properties, each backed by the shared ItemModel and each paired with _Label, _Visible
' and _ToolTip companions. Getters read straight from ItemModel, or return fixed placeholder
' values in design mode. Setters push the value through ChangePropertyValue and then mark the
' model, the parent collection (when Attached) and this item as modified, ending with a
' PropertyModified call that carries the old value. Labels and tooltips prefer user-defined text
' and fall back to XperiosLanguage strings. Visibility starts from UserCodeCheckVisibility, and
' ViewMode decides only when that returns Notspecified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Helpers
Imports Tortenix.Xperios.Models
Imports System.Threading.Thread

Partial Public Class Configuration_SelectSummaryViewModel
    Inherits ListItemBaseViewModel

#Region "Type Definitions"


#End Region

#Region "Property Definitions"


#Region "PROPERTY: SLASignRequestSubject"

    ''' <summary>
    ''' The attribute ties this property to the SLASignRequestSubject column of tblConfiguration
    ''' with a MaxLength of 200; the setter below does not trim or check the length itself.
    ''' </summary>
    <VSEditor("tblConfiguration", "SLASignRequestSubject", MaxLength:=200)>
    Public Property SLASignRequestSubject As String
        Get
            ' In design mode no ItemModel exists, so a fixed placeholder string is returned for
            ' the designer to display instead of reading the model.
            If Bootstrapper.IsDesignMode Then
                Return "(SLASignRequestSubject Value)"
            End If
            ' With no model loaded, bindings get Nothing rather than an exception; the _Visible
            ' check then treats that Nothing as empty.
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.SLASignRequestSubject
        End Get

        Set(value As String)

            ' A Nothing value is ignored, so the field can't be set to Nothing through this
            ' property, while an empty string still passes through and is stored.
            If value Is Nothing Then Exit Property

            ' Without a model there is nowhere to write, so the whole set, including all modified
            ' flags, is skipped silently.
            If Me.ItemModel Is Nothing Then Exit Property

            ' The old value is captured before ChangePropertyValue receives the model property, so
            ' PropertyModified later gets the value as it was before this write.
            Dim oldValue As String = Me.ItemModel.SLASignRequestSubject

            ' ChangePropertyValue is handed the model's property, the new value and the property
            ' name; only its True result raises PropertyChanged, so bindings are notified only
            ' when it reports a change.
            If Me.ChangePropertyValue(Me.ItemModel.SLASignRequestSubject,
                        value,
                        "SLASignRequestSubject") Then RaisePropertyChanged("SLASignRequestSubject")

            ' This line and the flag updates after it run whether or not ChangePropertyValue
            ' returned True, so assigning an equal value still marks the model, the item and the
            ' collection as modified.
            Me.ItemModel.MarkAsModified()

            ' The parent collection is flagged only while this item is Attached; a detached item
            ' records the change only on itself and its model.
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            ' The item-level Modified flag is set after the model and collection flags, so all
            ' three agree before PropertyModified runs.
            Me.Modified = True

            ' PropertyModified gets the property name, the value from before the write and True,
            ' giving code after the write both the old value and the new one now in the model.
            Me.PropertyModified("SLASignRequestSubject",
                        oldValue,
                        True)

        End Set
    End Property

    ''' <summary>
    ''' The label is resolved on every read, so a change to the user label or the language takes
    ''' effect at the next binding refresh.
    ''' </summary>
    Public ReadOnly Property SLASignRequestSubject_Label As String
        Get

            Dim retVal As String = ""

            ' UserGetLabelDsc fills retVal and reports success; only a False result replaces
            ' retVal with the language string for key SLASignRequestSubject, using "SLASign
            ' Request Subject" as default text.
            If UserGetLabelDsc("SLASignRequestSubject", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("SLASignRequestSubject",
                                "SLASign Request Subject")
            End If

            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages: a user-code override wins outright, and only
    ''' Notspecified falls through to rules based on ViewMode and the current value.
    ''' </summary>
    Public ReadOnly Property SLASignRequestSubject_Visible As Boolean
        Get
            ' Hide and Show from user code are final; the value and ViewMode aren't consulted in
            ' those cases.
            Select Case UserCodeCheckVisibility("SLASignRequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ShowData an empty field is hidden; in EditData it is always shown so the
                    ' user can fill it in.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            ' VB string equality treats Nothing as equal to "", so a missing model
                            ' (getter returns Nothing) and an empty subject both hide the field in
                            ' ShowData.
                            If Me.SLASignRequestSubject = "" Then Return False
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    ' Any ViewMode other than ShowData or EditData reaches this line and shows the
                    ' field.
                    Return True
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip is resolved on every read: user-defined text first, then the language string.
    ''' </summary>
    Public ReadOnly Property SLASignRequestSubject_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SLASignRequestSubject")
            ' Unlike the label, which relies on a success flag, the tooltip falls back whenever
            ' the user text is empty, so a user tooltip set to "" can't blank out the default.
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("SLASignRequestSubject_ToolTip",
                                                      "Enter SLASign Request Subject")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: StandardInvoiceHeading"

    ''' <summary>
    ''' Bound to the StandardInvoiceHeading column of tblConfiguration, with a declared MaxLength of
    ''' 200 that is not enforced in the setter.
    ''' </summary>
    <VSEditor("tblConfiguration", "StandardInvoiceHeading", MaxLength:=200)>
    Public Property StandardInvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(StandardInvoiceHeading Value)"
            End If
            ' Outside design mode a missing model yields Nothing, which the _Visible check reads
            ' as empty.
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.StandardInvoiceHeading
        End Get

        Set(value As String)

            ' Only Nothing is rejected; "" is accepted and, once stored, hides the field in
            ' ShowData.
            If value Is Nothing Then Exit Property

            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As String = Me.ItemModel.StandardInvoiceHeading

            If Me.ChangePropertyValue(Me.ItemModel.StandardInvoiceHeading,
                        value,
                        "StandardInvoiceHeading") Then RaisePropertyChanged("StandardInvoiceHeading")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("StandardInvoiceHeading",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property StandardInvoiceHeading_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("StandardInvoiceHeading", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("StandardInvoiceHeading",
                                "Standard Invoice Heading")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property StandardInvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StandardInvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            ' A heading of Nothing or "" hides the field in ShowData, because VB
                            ' string comparison treats both as empty.
                            If Me.StandardInvoiceHeading = "" Then Return False
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fallback key is the property name plus "_ToolTip", matching the naming used by every
    ''' tooltip in this class.
    ''' </summary>
    Public ReadOnly Property StandardInvoiceHeading_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("StandardInvoiceHeading")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("StandardInvoiceHeading_ToolTip",
                                                      "Enter Standard Invoice Heading")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: StartAcademicYearMonth"

    ''' <summary>
    ''' No MaxLength is given here, since the value is numeric rather than text.
    ''' </summary>
    <VSEditor("tblConfiguration", "StartAcademicYearMonth")>
    Public Property StartAcademicYearMonth As Integer
        Get
            ' Design mode returns 1 as a sample value for the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' For an Integer property Return Nothing yields 0, so a missing model reads as 0 and
            ' hides the field in ShowData.
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.StartAcademicYearMonth
        End Get

        Set(value As Integer)

            ' Value types can't be Nothing, so there is no null guard here; only a missing model
            ' stops the set. No range check is made, so any Integer, 13 or -1 included, is passed
            ' to ChangePropertyValue.
            If Me.ItemModel Is Nothing Then Exit Property

            ' Kept as an Integer copy before the write, so PropertyModified receives the previous
            ' month number.
            Dim oldValue As Integer = Me.ItemModel.StartAcademicYearMonth

            If Me.ChangePropertyValue(Me.ItemModel.StartAcademicYearMonth,
                        value,
                        "StartAcademicYearMonth") Then RaisePropertyChanged("StartAcademicYearMonth")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("StartAcademicYearMonth",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property StartAcademicYearMonth_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("StartAcademicYearMonth", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("StartAcademicYearMonth",
                                "Start Academic Year Month")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property StartAcademicYearMonth_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartAcademicYearMonth")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            ' Zero counts as empty: for example, in ShowData with no user
                            ' override, a value of 0 hides the field while 9 shows it; in EditData
                            ' both are shown.
                            If Me.StartAcademicYearMonth = 0 Then Return False
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartAcademicYearMonth_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("StartAcademicYearMonth")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("StartAcademicYearMonth_ToolTip",
                                                      "Enter Start Academic Year Month")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: StartSchoolAge"

    ''' <summary>
    ''' Declared as Byte, so only values from 0 to 255 can reach the setter.
    ''' </summary>
    <VSEditor("tblConfiguration", "StartSchoolAge")>
    Public Property StartSchoolAge As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Return Nothing in a Byte getter yields 0.
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.StartSchoolAge
        End Get

        Set(value As Byte)

            ' A missing model is the only guard; any Byte, 0 included, is written when a model is
            ' present.
            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As Byte = Me.ItemModel.StartSchoolAge

            If Me.ChangePropertyValue(Me.ItemModel.StartSchoolAge,
                        value,
                        "StartSchoolAge") Then RaisePropertyChanged("StartSchoolAge")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("StartSchoolAge",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property StartSchoolAge_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("StartSchoolAge", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("StartSchoolAge",
                                "Start School Age")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property StartSchoolAge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartSchoolAge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the Integer and String properties, this one has no empty-value test,
                    ' so with no user override it shows in ShowData even when it is 0.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the StartSchoolAge_ToolTip language key with default text "Enter Start School
    ''' Age".
    ''' </summary>
    Public ReadOnly Property StartSchoolAge_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("StartSchoolAge")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("StartSchoolAge_ToolTip",
                                                      "Enter Start School Age")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: StartSchoolYearMonth"

    ''' <summary>
    ''' Another Byte-backed column of tblConfiguration; design mode returns 1 and a missing model
    ''' reads as 0.
    ''' </summary>
    <VSEditor("tblConfiguration", "StartSchoolYearMonth")>
    Public Property StartSchoolYearMonth As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.StartSchoolYearMonth
        End Get

        Set(value As Byte)

            ' Nothing in the setter limits the value to a valid month number; any Byte from 0 to
            ' 255 is written.
            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As Byte = Me.ItemModel.StartSchoolYearMonth

            If Me.ChangePropertyValue(Me.ItemModel.StartSchoolYearMonth,
                        value,
                        "StartSchoolYearMonth") Then RaisePropertyChanged("StartSchoolYearMonth")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("StartSchoolYearMonth",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property StartSchoolYearMonth_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("StartSchoolYearMonth", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("StartSchoolYearMonth",
                                "Start School Year Month")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property StartSchoolYearMonth_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartSchoolYearMonth")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' No zero check applies here, so a value of 0 still shows in ShowData,
                        ' while the Integer month fields above and below hide at 0.
                        Case ViewModeEnum.ShowData
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, then the StartSchoolYearMonth_ToolTip language string.
    ''' </summary>
    Public ReadOnly Property StartSchoolYearMonth_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("StartSchoolYearMonth")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("StartSchoolYearMonth_ToolTip",
                                                      "Enter Start School Year Month")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: SwitchToNextYearMonthNo"

    ''' <summary>
    ''' Integer-backed like StartAcademicYearMonth, so a missing model reads as 0 and the field
    ''' follows the same zero-hides rule.
    ''' </summary>
    <VSEditor("tblConfiguration", "SwitchToNextYearMonthNo")>
    Public Property SwitchToNextYearMonthNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.SwitchToNextYearMonthNo
        End Get

        Set(value As Integer)

            ' No range check is made here, so any Integer is handed to ChangePropertyValue.
            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As Integer = Me.ItemModel.SwitchToNextYearMonthNo

            If Me.ChangePropertyValue(Me.ItemModel.SwitchToNextYearMonthNo,
                        value,
                        "SwitchToNextYearMonthNo") Then RaisePropertyChanged("SwitchToNextYearMonthNo")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("SwitchToNextYearMonthNo",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property SwitchToNextYearMonthNo_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("SwitchToNextYearMonthNo", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("SwitchToNextYearMonthNo",
                                "Switch To Next Year Month No")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property SwitchToNextYearMonthNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SwitchToNextYearMonthNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            ' For example, a stored 0 in ShowData returns False, a stored 7
                            ' returns True, and EditData returns True for both.
                            If Me.SwitchToNextYearMonthNo = 0 Then Return False
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SwitchToNextYearMonthNo_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SwitchToNextYearMonthNo")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("SwitchToNextYearMonthNo_ToolTip",
                                                      "Enter Switch To Next Year Month No")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: TelNo"

    ''' <summary>
    ''' Bound to the TelNo column of tblConfiguration with a MaxLength of 20; the setter does not
    ''' apply that limit itself.
    ''' </summary>
    <VSEditor("tblConfiguration", "TelNo", MaxLength:=20)>
    Public Property TelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a placeholder string rather than a real number.
                Return "(TelNo Value)"
            End If
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.TelNo
        End Get

        Set(value As String)

            ' A Nothing value leaves the stored number untouched; setting "" stores an empty
            ' number instead.
            If value Is Nothing Then Exit Property

            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As String = Me.ItemModel.TelNo

            If Me.ChangePropertyValue(Me.ItemModel.TelNo,
                        value,
                        "TelNo") Then RaisePropertyChanged("TelNo")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("TelNo",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property TelNo_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("TelNo", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("TelNo",
                                "Tel No")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property TelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            ' An unset or empty number is hidden in ShowData, because VB treats
                            ' Nothing and "" as equal here.
                            If Me.TelNo = "" Then Return False
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TelNo_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("TelNo")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("TelNo_ToolTip",
                                                      "Enter Tel No")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: TermlySLAs"

    ''' <summary>
    ''' A Boolean column of tblConfiguration; design mode returns False, and Return Nothing without
    ''' a model also yields False.
    ''' </summary>
    <VSEditor("tblConfiguration", "TermlySLAs")>
    Public Property TermlySLAs As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.TermlySLAs
        End Get

        Set(value As Boolean)

            ' Boolean values can't be Nothing, so a missing model is the only reason the set is
            ' skipped.
            If Me.ItemModel Is Nothing Then Exit Property

            ' The previous flag is copied before the write so PropertyModified sees the old state.
            Dim oldValue As Boolean = Me.ItemModel.TermlySLAs

            If Me.ChangePropertyValue(Me.ItemModel.TermlySLAs,
                        value,
                        "TermlySLAs") Then RaisePropertyChanged("TermlySLAs")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("TermlySLAs",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property TermlySLAs_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("TermlySLAs", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("TermlySLAs",
                                "Termly SLAs")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property TermlySLAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermlySLAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Booleans have no empty state to test, so with no user override the flag
                        ' shows in every ViewMode, whether it is False or True.
                        Case ViewModeEnum.ShowData
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TermlySLAs_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("TermlySLAs")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("TermlySLAs_ToolTip",
                                                      "Enter Termly SLAs")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: UseArea"

    ''' <summary>
    ''' Same Boolean pattern as TermlySLAs: False in design mode and False when no model is loaded.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseArea")>
    Public Property UseArea As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.UseArea
        End Get

        Set(value As Boolean)

            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As Boolean = Me.ItemModel.UseArea

            ' Flipping the flag raises PropertyChanged only when ChangePropertyValue reports a
            ' change, but the modified flags that follow are set in every case.
            If Me.ChangePropertyValue(Me.ItemModel.UseArea,
                        value,
                        "UseArea") Then RaisePropertyChanged("UseArea")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("UseArea",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property UseArea_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("UseArea", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("UseArea",
                                "Use Area")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property UseArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' A False value is still shown in ShowData; only a user-code Hide, or an
                        ' unrecognised visibility result, hides it.
                        Case ViewModeEnum.ShowData
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseArea_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("UseArea")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("UseArea_ToolTip",
                                                      "Enter Use Area")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: UseBursary"

    ''' <summary>
    ''' Boolean column of tblConfiguration following the same get, set and visibility rules as the
    ''' other Use flags.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseBursary")>
    Public Property UseBursary As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.UseBursary
        End Get

        Set(value As Boolean)

            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As Boolean = Me.ItemModel.UseBursary

            ' Model, collection and item modified flags follow this call whether or not the stored
            ' flag changed.
            If Me.ChangePropertyValue(Me.ItemModel.UseBursary,
                        value,
                        "UseBursary") Then RaisePropertyChanged("UseBursary")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("UseBursary",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property UseBursary_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("UseBursary", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("UseBursary",
                                "Use Bursary")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property UseBursary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseBursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the UseBursary_ToolTip language key when no user tooltip is defined.
    ''' </summary>
    Public ReadOnly Property UseBursary_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("UseBursary")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("UseBursary_ToolTip",
                                                      "Enter Use Bursary")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: UseCountry"

    ''' <summary>
    ''' Boolean column of tblConfiguration; reads False in design mode and without a model.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseCountry")>
    Public Property UseCountry As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.UseCountry
        End Get

        Set(value As Boolean)

            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As Boolean = Me.ItemModel.UseCountry

            If Me.ChangePropertyValue(Me.ItemModel.UseCountry,
                        value,
                        "UseCountry") Then RaisePropertyChanged("UseCountry")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            ' Passes the previous Boolean so code after the write can compare it with the new
            ' value now in the model.
            Me.PropertyModified("UseCountry",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property UseCountry_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("UseCountry", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("UseCountry",
                                "Use Country")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property UseCountry_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseCountry")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseCountry_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("UseCountry")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("UseCountry_ToolTip",
                                                      "Enter Use Country")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: UseCreditReason"

    ''' <summary>
    ''' Boolean column of tblConfiguration; same design-mode, missing-model and modified-flag
    ''' handling as the other Use flags.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseCreditReason")>
    Public Property UseCreditReason As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.UseCreditReason
        End Get

        Set(value As Boolean)

            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As Boolean = Me.ItemModel.UseCreditReason

            If Me.ChangePropertyValue(Me.ItemModel.UseCreditReason,
                        value,
                        "UseCreditReason") Then RaisePropertyChanged("UseCreditReason")

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("UseCreditReason",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property UseCreditReason_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("UseCreditReason", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("UseCreditReason",
                                "Use Credit Reason")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property UseCreditReason_Visible As Boolean
        Get
            ' Visibility is decided by user code first; with Notspecified the flag is shown in
            ' every ViewMode.
            Select Case UserCodeCheckVisibility("UseCreditReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UseCreditReason_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("UseCreditReason")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("UseCreditReason_ToolTip",
                                                      "Enter Use Credit Reason")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "PROPERTY: UseDepartment"

    ''' <summary>
    ''' Last of the Boolean Use flags, bound to the UseDepartment column of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseDepartment")>
    Public Property UseDepartment As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Me.ItemModel Is Nothing Then Return Nothing

            Return Me.ItemModel.UseDepartment
        End Get

        Set(value As Boolean)

            If Me.ItemModel Is Nothing Then Exit Property

            Dim oldValue As Boolean = Me.ItemModel.UseDepartment

            If Me.ChangePropertyValue(Me.ItemModel.UseDepartment,
                        value,
                        "UseDepartment") Then RaisePropertyChanged("UseDepartment")

            Me.ItemModel.MarkAsModified()

            ' The parent collection is flagged only while this item is Attached, as for every
            ' property in this class.
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If

            Me.Modified = True

            Me.PropertyModified("UseDepartment",
                        oldValue,
                        True)

        End Set
    End Property

    Public ReadOnly Property UseDepartment_Label As String
        Get

            Dim retVal As String = ""

            If UserGetLabelDsc("UseDepartment", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("UseDepartment",
                                "Use Department")
            End If

            Return retVal
        End Get
    End Property

    Public ReadOnly Property UseDepartment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseDepartment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both handled ViewModes and any other ViewMode show the flag, so only user
                    ' code can hide it.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ShowData
                            Return True
                        Case ViewModeEnum.EditData
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip first, then the UseDepartment_ToolTip language string with default text "Enter
    ''' Use Department".
    ''' </summary>
    Public ReadOnly Property UseDepartment_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("UseDepartment")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("UseDepartment_ToolTip",
                                                      "Enter Use Department")
            End If
            Return retVal
        End Get
    End Property

#End Region

#End Region

End Class
