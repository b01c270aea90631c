' Wraps one Hire_FeeCalculation_ActivityNoModel as a list-item view model for binding. Each field
' property reads and writes through ItemModel, which is the model held in the base class's
' ItemModelBase. Each field has _Label, _Visible and _ToolTip companions, and the Single and Date
' fields also have a _Formatted one. These companions first ask the base class's user hooks, then
' fall back to XperiosLanguage strings or plain formatting. Outside design mode the constructor
' links the item to its parent collection and may add it to that collection's VmList. Until
' ItemModel is assigned, getters yield the type's default and setters do nothing.
Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Hire_FeeCalculation_ActivityNoViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' ParentCollection is the owning list, and Attach says whether the item should join that
    ''' list's VmList immediately.
    ''' </summary>
    Public Sub New(ParentCollection As Hire_FeeCalculation_ActivityNoViewModelCollection, Attach As Boolean)

        ' The designer skips all parent wiring, so in design mode ParentListCollection is not
        ' assigned here and the item joins no list.
        If (Not Bootstrapper.IsDesignMode) Then
            MyBase.ParentListCollection = ParentCollection
            MyBase.Attached = Attach

            ' An attached item is added to the parent's VmList here, before any ItemModel exists.
            ' The caller has to assign the model afterwards, and until then the item's fields read
            ' as defaults.
            If (Attach) Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set in both design and normal mode, and it is already in place when
        ' InitialiseViewModel runs.
        ItemTypeDsc = "Hire_FeeCalculation_ActivityNos"
        InitialiseViewModel()

    End Sub


    ' Used to access Parent list methods.
    Public ReadOnly Property ParentCollection As Hire_FeeCalculation_ActivityNoViewModelCollection
        Get
            ' DirectCast yields Nothing when ParentListCollection is Nothing, as after a
            ' design-mode construction. It throws InvalidCastException if the base holds a
            ' collection of another type.
            Return DirectCast(ParentListCollection, Hire_FeeCalculation_ActivityNoViewModelCollection)
        End Get
    End Property


    ''' <summary>
    ''' Overloads hides the base member by name and gives a typed view of the same ItemModelBase
    ''' storage. The getter throws InvalidCastException if that storage holds a different model
    ''' type.
    ''' </summary>
    Public Overloads Property ItemModel As Xperios.Models.Hire_FeeCalculation_ActivityNoModel
        Get
            Return DirectCast(MyBase.ItemModelBase, Xperios.Models.Hire_FeeCalculation_ActivityNoModel)
        End Get
        Set(value As Xperios.Models.Hire_FeeCalculation_ActivityNoModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
    '***************************************************
    ' Activity_FeeCalculation - AcademicYearNo
    '***************************************************
    ''' <summary>
    ''' Post this value (Integer)
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property [AcademicYearNo] As Integer
        Get
            ' Design mode returns a fixed value without touching ItemModel, so the designer can
            ' render with no data loaded.
            If (Bootstrapper.IsDesignMode) Then Return (1)

            If (ItemModel IsNot Nothing) Then
                Return (ItemModel.AcademicYearNo)
            Else
                ' Nothing converted to Integer is 0, so with no model this property reads 0, and
                ' AcademicYearNo_Visible then treats the field as blank.
                Return (Nothing)
            End If

        End Get
        Set(value As Integer)
            ' With no model the assignment is dropped silently: no exception is thrown and no
            ' notification is raised.
            If (ItemModel IsNot Nothing) Then
                Dim X = ItemModel.AcademicYearNo
                ' AcademicYearNo is announced only when ChangePropertyValue returns True. When it
                ' returns False, bound views are told nothing.
                If (ChangePropertyValue(Of Integer)(ItemModel.AcademicYearNo, value, "AcademicYearNo")) Then
                    RaisePropertyChanged("AcademicYearNo")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    '''  The description label for this field.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim X = ""
            ' A user-defined label wins. When UserGetLabelDsc returns False, the XperiosLanguage
            ' lookup under the field name is used, with the English text passed as its default.
            If (Not UserGetLabelDsc("AcademicYearNo", X)) Then
                X = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return (X)
        End Get
    End Property
    ''' <summary>
    ''' Return if this field should be visible.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            ' Explicit Hide or Show from UserCodeCheckVisibility decides outright. Notspecified
            ' shows the field unless the view is ViewingData and the value is blank. Any other
            ' enum value hides the field.
            Select Case (UserCodeCheckVisibility("AcademicYearNo"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'When viewing in the front-end, don't show blank fields.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.ViewingData) Then
                        ' With no ItemModel the getter returns 0, so in ViewingData mode the field
                        ' is hidden. In any other view mode it stays visible.
                        If (AcademicYearNo = 0) Then Return (False)
                    End If
                Case Else : Return (False)
            End Select
            ' Reached only from the Notspecified branch when the blank-value test did not return.
            Return (True)
        End Get
    End Property

    ''' <summary>
    ''' The tooltip for this field.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim X As String = UserDefinedToolTip("AcademicYearNo")

            ' VB string equality treats Nothing as equal to "", so a Nothing from
            ' UserDefinedToolTip also falls back to the language lookup.
            If (X = "") Then
                X = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
            End If

            Return (X)
        End Get
    End Property

    '***************************************************
    ' Activity_FeeCalculation - ActivityNo
    '***************************************************
    ''' <summary>
    ''' Post this value (Long)
    ''' </summary>
    <VSEditor("", "ActivityNo")>
    Public Property [ActivityNo] As Long
        Get
            If (Bootstrapper.IsDesignMode) Then Return (1L)

            If (ItemModel IsNot Nothing) Then
                Return (ItemModel.ActivityNo)
            Else
                ' Nothing converted to Long is 0L, which is the value ActivityNo_Visible tests
                ' for.
                Return (Nothing)
            End If

        End Get
        Set(value As Long)
            If (ItemModel IsNot Nothing) Then
                Dim X = ItemModel.ActivityNo
                If (ChangePropertyValue(Of Long)(ItemModel.ActivityNo, value, "ActivityNo")) Then
                    RaisePropertyChanged("ActivityNo")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    '''  The description label for this field.
    ''' </summary>
    Public ReadOnly Property ActivityNo_Label As String
        Get
            Dim X = ""
            If (Not UserGetLabelDsc("ActivityNo", X)) Then
                X = XperiosLanguage.GetLanguageString("ActivityNo", "Activity No")
            End If
            Return (X)
        End Get
    End Property
    ''' <summary>
    ''' Return if this field should be visible.
    ''' </summary>
    Public ReadOnly Property ActivityNo_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("ActivityNo"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'When viewing in the front-end, don't show blank fields.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.ViewingData) Then
                        ' A stored activity number of 0 cannot be told apart from a missing model
                        ' here. Both hide the field when viewing data.
                        If (ActivityNo = 0) Then Return (False)
                    End If
                Case Else : Return (False)
            End Select
            Return (True)
        End Get
    End Property

    ''' <summary>
    ''' The tooltip for this field.
    ''' </summary>
    Public ReadOnly Property ActivityNo_ToolTip As String
        Get
            Dim X As String = UserDefinedToolTip("ActivityNo")

            If (X = "") Then
                ' The language key carries a _ToolTip suffix, so tooltip text and label text are
                ' looked up and translated separately.
                X = XperiosLanguage.GetLanguageString("ActivityNo_ToolTip", "Enter Activity No")
            End If

            Return (X)
        End Get
    End Property

    '***************************************************
    ' Activity_FeeCalculation - Debtor
    '***************************************************
    ''' <summary>
    ''' Post this value (Guid (Nullable))
    ''' </summary>
    <VSEditor("", "Debtor")>
    Public Property [Debtor] As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

            ' A missing model and a missing Debtor both come back as a Guid? without a value.
            ' Debtor_Visible therefore tests HasValue rather than comparing numbers.
            If (ItemModel IsNot Nothing) Then
                If (ItemModel.Debtor IsNot Nothing) Then
                    Return (ItemModel.Debtor)
                Else
                    Return (Nothing)
                End If
            Else
                Return (Nothing)
            End If

        End Get
        Set(value As Guid?)
            If (ItemModel IsNot Nothing) Then
                Dim X = ItemModel.Debtor
                If (ChangePropertyValue(Of Guid?)(ItemModel.Debtor, value, "Debtor")) Then
                    RaisePropertyChanged("Debtor")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    '''  The description label for this field.
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim X = ""
            If (Not UserGetLabelDsc("Debtor", X)) Then
                X = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return (X)
        End Get
    End Property
    ''' <summary>
    ''' Return if this field should be visible.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'When viewing in the front-end, don't show blank fields.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.ViewingData) Then
                        ' For this nullable field, blank means no value at all. Any Guid that is
                        ' present counts as filled.
                        If ((Not Debtor.HasValue)) Then Return (False)
                    End If
                Case Else : Return (False)
            End Select
            Return (True)
        End Get
    End Property

    ''' <summary>
    ''' The tooltip for this field.
    ''' </summary>
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim X As String = UserDefinedToolTip("Debtor")

            If (X = "") Then
                X = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If

            Return (X)
        End Get
    End Property

    ''' <summary>
    ''' A value from UserGetFormattedValue takes priority. Otherwise interpolation formats the
    ''' Single with the thread's current culture, so 12.5 shows as "12.5" under an English culture
    ''' and "12,5" under a German one.
    ''' </summary>
    Public ReadOnly Property MultiActivityAdultDiscount_Formatted As String
        Get
            Dim X as String = ""

            If (Not UserGetFormattedValue("MultiActivityAdultDiscount", X)) Then
                X = $"{MultiActivityAdultDiscount}"
            End If

            Return (X)
        End Get
    End Property
    '***************************************************
    ' Activity_FeeCalculation - MultiActivityAdultDiscount
    '***************************************************
    ''' <summary>
    ''' Post this value (Single)
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public Property [MultiActivityAdultDiscount] As Single
        Get
            If (Bootstrapper.IsDesignMode) Then Return (1.0!)

            If (ItemModel IsNot Nothing) Then
                Return (ItemModel.MultiActivityAdultDiscount)
            Else
                ' Nothing converted to Single is 0, so with no model both this property and
                ' MultiActivityAdultDiscount_Formatted show 0.
                Return (Nothing)
            End If

        End Get
        Set(value As Single)
            If (ItemModel IsNot Nothing) Then
                Dim X = ItemModel.MultiActivityAdultDiscount
                If (ChangePropertyValue(Of Single)(ItemModel.MultiActivityAdultDiscount, value, "MultiActivityAdultDiscount")) Then
                    RaisePropertyChanged("MultiActivityAdultDiscount")
                    ' The formatted companion is computed from this value, so it is raised as
                    ' well. Without that, bound text would stay stale after an edit.
                    RaisePropertyChanged("MultiActivityAdultDiscount_Formatted")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    '''  The description label for this field.
    ''' </summary>
    Public ReadOnly Property MultiActivityAdultDiscount_Label As String
        Get
            Dim X = ""
            If (Not UserGetLabelDsc("MultiActivityAdultDiscount", X)) Then
                X = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return (X)
        End Get
    End Property
    ''' <summary>
    ''' Return if this field should be visible.
    ''' </summary>
    Public ReadOnly Property MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("MultiActivityAdultDiscount"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'When viewing in the front-end, don't show blank fields.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.ViewingData) Then
                        ' This is an exact comparison of a Single with 0. A discount of 0.0 hides
                        ' the field in ViewingData mode, while any non-zero value such as 0.01
                        ' keeps it visible.
                        If (MultiActivityAdultDiscount = 0) Then Return (False)
                    End If
                Case Else : Return (False)
            End Select
            Return (True)
        End Get
    End Property

    ''' <summary>
    ''' The tooltip for this field.
    ''' </summary>
    Public ReadOnly Property MultiActivityAdultDiscount_ToolTip As String
        Get
            Dim X As String = UserDefinedToolTip("MultiActivityAdultDiscount")

            If (X = "") Then
                X = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount_ToolTip", "Enter Multi Activity Adult Discount")
            End If

            Return (X)
        End Get
    End Property

    '***************************************************
    ' Activity_FeeCalculation - MultiActivityDiscountMaxNo
    '***************************************************
    ''' <summary>
    ''' Post this value (Integer)
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public Property [MultiActivityDiscountMaxNo] As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then Return (1)

            If (ItemModel IsNot Nothing) Then
                Return (ItemModel.MultiActivityDiscountMaxNo)
            Else
                Return (Nothing)
            End If

        End Get
        Set(value As Integer)
            If (ItemModel IsNot Nothing) Then
                Dim X = ItemModel.MultiActivityDiscountMaxNo
                ' This Integer field has no _Formatted companion, so only its own name is raised.
                If (ChangePropertyValue(Of Integer)(ItemModel.MultiActivityDiscountMaxNo, value, "MultiActivityDiscountMaxNo")) Then
                    RaisePropertyChanged("MultiActivityDiscountMaxNo")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    '''  The description label for this field.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountMaxNo_Label As String
        Get
            Dim X = ""
            If (Not UserGetLabelDsc("MultiActivityDiscountMaxNo", X)) Then
                X = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return (X)
        End Get
    End Property
    ''' <summary>
    ''' Return if this field should be visible.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("MultiActivityDiscountMaxNo"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'When viewing in the front-end, don't show blank fields.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.ViewingData) Then
                        ' A maximum of 0 is treated as blank, so that setting is hidden when
                        ' viewing data even if 0 was stored on purpose.
                        If (MultiActivityDiscountMaxNo = 0) Then Return (False)
                    End If
                Case Else : Return (False)
            End Select
            Return (True)
        End Get
    End Property

    ''' <summary>
    ''' The tooltip for this field.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountMaxNo_ToolTip As String
        Get
            Dim X As String = UserDefinedToolTip("MultiActivityDiscountMaxNo")

            If (X = "") Then
                X = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo_ToolTip", "Enter Multi Activity Discount Max No")
            End If

            Return (X)
        End Get
    End Property

    '***************************************************
    ' Activity_FeeCalculation - MultiActivityDiscountType
    '***************************************************
    ''' <summary>
    ''' Post this value (String)
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public Property [MultiActivityDiscountType] As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return ("(MultiActivityDiscountType Value)")

            If (ItemModel IsNot Nothing) Then
                Return (ItemModel.MultiActivityDiscountType)
            Else
                ' Unlike the value-type fields, this returns Nothing rather than "" when there is
                ' no model.
                Return (Nothing)
            End If

        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely, so the field cannot be cleared to Nothing
            ' through this property. Assigning "" does reach ChangePropertyValue.
            If (value IsNot Nothing) Then
                If (ItemModel IsNot Nothing) Then
                    Dim X = ItemModel.MultiActivityDiscountType
                    If (ChangePropertyValue(Of String)(ItemModel.MultiActivityDiscountType, value, "MultiActivityDiscountType")) Then
                        RaisePropertyChanged("MultiActivityDiscountType")
                    End If
                End If
            End If
        End Set
    End Property
	''' <summary>
    '''  The description label for this field.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountType_Label As String
        Get
            Dim X = ""
            If (Not UserGetLabelDsc("MultiActivityDiscountType", X)) Then
                X = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return (X)
        End Get
    End Property
	''' <summary>
    ''' Return if this field should be visible.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("MultiActivityDiscountType"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'When viewing in the front-end, don't show blank fields.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.ViewingData) Then
                        ' The = comparison is also True for Nothing, so a missing model and an
                        ' empty string both hide the field when viewing data.
                        If (MultiActivityDiscountType = "") Then Return (False)
                    End If
                Case Else : Return (False)
            End Select
            Return (True)
        End Get
    End Property

	''' <summary>
    ''' The tooltip for this field.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountType_ToolTip As String
        Get
            Dim X As String = UserDefinedToolTip("MultiActivityDiscountType")

            If (X = "") Then
                X = XperiosLanguage.GetLanguageString("MultiActivityDiscountType_ToolTip", "Enter Multi Activity Discount Type")
            End If

            Return (X)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same fallback as the adult discount: a user format wins, otherwise the Single is
    ''' written as plain current-culture text. No fixed number of decimals or rounding is applied.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountValue_Formatted As String
        Get
            Dim X as String = ""

            If (Not UserGetFormattedValue("MultiActivityDiscountValue", X)) Then
                X = $"{MultiActivityDiscountValue}"
            End If

            Return (X)
        End Get
    End Property
    '***************************************************
    ' Activity_FeeCalculation - MultiActivityDiscountValue
    '***************************************************
    ''' <summary>
    ''' Post this value (Single)
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public Property [MultiActivityDiscountValue] As Single
        Get
            If (Bootstrapper.IsDesignMode) Then Return (1.0!)

            If (ItemModel IsNot Nothing) Then
                Return (ItemModel.MultiActivityDiscountValue)
            Else
                ' With no model this returns 0. That makes MultiActivityDiscountValue_Formatted
                ' read "0" and hides the field in ViewingData mode.
                Return (Nothing)
            End If

        End Get
        Set(value As Single)
            If (ItemModel IsNot Nothing) Then
                Dim X = ItemModel.MultiActivityDiscountValue
                If (ChangePropertyValue(Of Single)(ItemModel.MultiActivityDiscountValue, value, "MultiActivityDiscountValue")) Then
                    RaisePropertyChanged("MultiActivityDiscountValue")
                    ' The plain value and its formatted text are raised together, so both bindings
                    ' refresh on the same change.
                    RaisePropertyChanged("MultiActivityDiscountValue_Formatted")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    '''  The description label for this field.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountValue_Label As String
        Get
            Dim X = ""
            If (Not UserGetLabelDsc("MultiActivityDiscountValue", X)) Then
                X = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return (X)
        End Get
    End Property
    ''' <summary>
    ''' Return if this field should be visible.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("MultiActivityDiscountValue"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'When viewing in the front-end, don't show blank fields.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.ViewingData) Then
                        If (MultiActivityDiscountValue = 0) Then Return (False)
                    End If
                Case Else : Return (False)
            End Select
            Return (True)
        End Get
    End Property

    ''' <summary>
    ''' The tooltip for this field.
    ''' </summary>
    Public ReadOnly Property MultiActivityDiscountValue_ToolTip As String
        Get
            Dim X As String = UserDefinedToolTip("MultiActivityDiscountValue")

            If (X = "") Then
                X = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue_ToolTip", "Enter Multi Activity Discount Value")
            End If

            Return (X)
        End Get
    End Property

    ''' <summary>
    ''' A user format wins. Otherwise a null StartDate leaves the empty string, and a present date
    ''' becomes a two-digit day, an abbreviated month name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim X As String = ""

            If (Not UserGetFormattedValue("StartDate", X)) Then
                If (StartDate IsNot Nothing) Then
                    ' This uses CurrentUICulture, not CurrentCulture as the interpolated numeric
                    ' _Formatted properties do. The month abbreviation follows the UI language, so
                    ' dates and numbers can follow different cultures.
                    X = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If
            End If

            Return (X)
        End Get
    End Property
    '***************************************************
    ' Hire - StartDate
    '***************************************************
    ''' <summary>
    ''' Post this value (Date (Nullable))
    ''' </summary>
    <VSEditor("tblHire", "StartDate")>
    Public Property [StartDate] As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then Return (CDate("01-Jan-2000"))

            If (ItemModel IsNot Nothing) Then
                ' A Date? without a value comes back as Nothing. HasValue is then False for
                ' StartDate_Visible, and StartDate_Formatted stays empty.
                If (ItemModel.StartDate IsNot Nothing) Then
                    Return (ItemModel.StartDate)
                Else
                    Return (Nothing)
                End If
            Else
                Return (Nothing)
            End If

        End Get
        Set(value As Date?)
            If (ItemModel IsNot Nothing) Then
                Dim X = ItemModel.StartDate
                If (ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, "StartDate")) Then
                    RaisePropertyChanged("StartDate")
                    ' The raw date and its dd-MMM-yy text change together, so both names are
                    ' raised.
                    RaisePropertyChanged("StartDate_Formatted")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    '''  The description label for this field.
    ''' </summary>
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim X = ""
            If (Not UserGetLabelDsc("StartDate", X)) Then
                X = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return (X)
        End Get
    End Property
    ''' <summary>
    ''' Return if this field should be visible.
    ''' </summary>
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("StartDate"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'When viewing in the front-end, don't show blank fields.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.ViewingData) Then
                        ' Only a missing date counts as blank here. Any present date keeps the
                        ' field visible when viewing data.
                        If ((Not StartDate.HasValue)) Then Return (False)
                    End If
                Case Else : Return (False)
            End Select
            Return (True)
        End Get
    End Property

    ''' <summary>
    ''' The tooltip for this field.
    ''' </summary>
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim X As String = UserDefinedToolTip("StartDate")

            If (X = "") Then
                X = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If

            Return (X)
        End Get
    End Property


End Class
