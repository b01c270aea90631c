' Projects the current service type's settings, read through ServiceType_ServiceTypeLK, into
' read-only properties a view can bind to. Each setting gets a value, a label and a visibility
' flag, and coded or numeric settings also get display text. Value getters return a design-mode
' placeholder first, then read the lookup once and turn a missing lookup into Nothing, which
' becomes 0 or False for value types. Label, formatted and visibility getters ask user-code hooks
' first and fall back to language strings, fixed code mappings or a view-mode emptiness test only
' when the hook declines. Nothing is cached, so each read of a value goes back to the lookup at
' that moment.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "ViewModels"

#Region "ServiceType_BookingType"

    ''' <summary>
    ''' Nothing here writes back to the lookup. The formatted text and the view-mode visibility test
    ''' both read the booking type through this getter, so they share its placeholder and its
    ''' behaviour when no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")> Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' Design mode returns a fixed placeholder before the lookup is read, so the designer
            ' renders without loading a service type.
            If Bootstrapper.IsDesignMode Then Return 0
            ' The lookup is read once into a local so the null check and the member read act on
            ' the same instance.
            Dim MyLK = ServiceType_ServiceTypeLK
            ' In a property typed Integer, Return Nothing yields 0, so a missing service type and
            ' a stored booking type of 0 ("Individual") give the same value. Callers cannot tell
            ' them apart from this property alone.
            If MyLK Is Nothing Then Return Nothing
            ' The stored number is handed on without a range check. A stored 5 comes back as 5,
            ' and only the formatted property turns it into blank text.
            Return MyLK.BookingType
        End Get
    End Property

    ''' <summary>
    ''' In design mode the value getter returns 0, so the designer shows "Individual" unless the
    ''' user-code hook answers first.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            ' RetVal is handed to the hook and returned only when the hook reports True. Otherwise
            ' its starting "" is never used.
            Dim RetVal As String = ""
            ' User code gets the first say. When it reports True, its text replaces the built-in
            ' mapping entirely, including for values outside 0 to 2.
            If UserGetFormattedValue("ServiceType_BookingType", RetVal) = True Then Return RetVal
            ' Only 0, 1 and 2 have display text; any other stored value renders as an empty
            ' string.
            Select Case ServiceType_BookingType
                ' 0 is also what the value getter yields when no service type is loaded, so a
                ' missing service type formats as "Individual" rather than as an empty string.
                Case 0
                    Return "Individual"
                Case 1
                    Return "Groups"
                Case 2
                    Return "List"
                ' For example, a stored 3 or -1 reaches this branch and displays as an empty
                ' string.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Labels never read the lookup, so they resolve the same way whether or not a service type is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim RetVal As String = ""
            ' A user-code label takes precedence. Otherwise the text comes from the language
            ' lookup, keyed by the bare column name without the ServiceType_ prefix.
            If UserGetLabelDsc("ServiceType_BookingType", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
        End Get
    End Property

    ''' <summary>
    ''' Every _Visible property in this class uses this same three-way Select and differs only in
    ''' the Notspecified branch. That branch tests 0 for numbers, "" for strings and Nothing for the
    ''' Guid, runs no test for Booleans, and never looks at the value for the per-option flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            ' User code decides first: an explicit Hide or Show wins outright. Only Notspecified
            ' falls through to the built-in rule below, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                ' Hide returns before the booking type is read, so a field hidden by user code
                ' never touches the lookup for visibility.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The value is read only in this branch, so in any mode other than View the
                    ' lookup is not consulted for visibility at all.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode this hides the field whenever the value is 0. That covers
                        ' both a missing service type and the "Individual" booking type. In every
                        ' other view mode the field always shows.
                        If ServiceType_BookingType = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each option uses its own key, the field key plus the option name, so user code can answer
    ''' for Individual, Groups or List separately from the field as a whole.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            ' The per-option flags for Individual, Groups and List ignore both the current booking
            ' type and the view mode. Without a user-code decision, every option shows.
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option even when the booking type is 0 or no service
                    ' type is loaded.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Individual flag under the key "ServiceType_BookingType_Groups"; only an
    ''' explicit Show or Notspecified makes the Groups option visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The List option follows the same pattern under its own key, and its visibility never changes
    ''' with the stored booking type.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_List")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_DelegateType1"

    ''' <summary>
    ''' The MaxLength of 50 in the attribute is not checked by this getter, so longer text from the
    ''' lookup passes through unchanged.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)> Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' The placeholder text is non-empty, so in view mode the designer shows the field
            ' rather than hiding it.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            Dim MyLK = ServiceType_ServiceTypeLK
            ' A missing service type returns Nothing rather than "", so code that measures or
            ' concatenates this value must allow for null.
            If MyLK Is Nothing Then Return Nothing
            ' The stored text is returned as is, with no trimming, so leading or trailing spaces
            ' reach both the view and the visibility test.
            Return MyLK.DelegateType1
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType1", RetVal) = True Then Return RetVal
            ' Falls back to the language string keyed "DelegateType1". The four delegate-type
            ' labels differ only in this key and their default text.
            Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            ' Only an exactly empty or absent value hides the field. A single space is not equal
            ' to "" and still shows in view mode.
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing service type returns Nothing, and VB string equality treats
                        ' Nothing as equal to "". So both an empty and an absent delegate type
                        ' hide the field in view mode.
                        If ServiceType_DelegateType1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_DelegateType2"

    ''' <summary>
    ''' Same shape as DelegateType1: a design placeholder, one read of the lookup, and Nothing when
    ''' the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)> Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            Dim MyLK = ServiceType_ServiceTypeLK
            ' This returns Nothing, not "", for a missing service type, and the view-mode test
            ' below then treats it as empty.
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.DelegateType2
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType2", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
        End Get
    End Property

    ''' <summary>
    ''' DelegateType2 visibility follows the string rule: in View mode an empty or missing value
    ''' hides the field, and the other modes show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: with no service type loaded, the getter returns Nothing,
                        ' Nothing = "" is True, and the field is hidden.
                        If ServiceType_DelegateType2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_DelegateType3"

    ''' <summary>
    ''' The third delegate type repeats the DelegateType1 pattern. Its placeholder "(DelegateType3
    ''' Value)" keeps the field visible in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)> Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            Dim MyLK = ServiceType_ServiceTypeLK
            ' A missing lookup gives Nothing, so string code that uses this value must allow for
            ' null.
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.DelegateType3
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType3", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            ' Hide and Show from user code apply in every view mode; only Notspecified looks at
            ' the stored text.
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty DelegateType3 and an absent service type both hide the field in
                        ' View mode.
                        If ServiceType_DelegateType3 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_DelegateType4"

    ''' <summary>
    ''' The fourth delegate type repeats the same pattern, with its own placeholder and the lookup's
    ''' DelegateType4 text.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)> Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            Dim MyLK = ServiceType_ServiceTypeLK
            If MyLK Is Nothing Then Return Nothing
            ' No trimming or length check happens here either, as with the other delegate types.
            Return MyLK.DelegateType4
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType4", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            ' The Notspecified branch below applies the same string test as the other three
            ' delegate types.
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, a DelegateType4 of "X" shows in View mode, while "" or a
                        ' missing lookup hides it.
                        If ServiceType_DelegateType4 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_ShowInCatalog"

    ''' <summary>
    ''' The design value False matches what a missing service type returns, so in this getter the
    ''' designer and an unloaded lookup look alike.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")> Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim MyLK = ServiceType_ServiceTypeLK
            ' Return Nothing in a Boolean property gives False, so a missing service type reads
            ' the same as the catalogue flag being off.
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.ShowInCatalog
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_ShowInCatalog", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
        End Get
    End Property

    ''' <summary>
    ''' Apart from an unhandled enum value, an explicit Hide from user code is the only thing that
    ''' makes this flag disappear.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A Boolean has no empty state, so with no user-code decision this field shows in
                ' every view mode, including when the flag is False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewModeVal As TortenixCoreEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_NoteOfInterestArea"

    ''' <summary>
    ''' Callers must check for Nothing before using the Guid, since a missing service type leaves it
    ''' without a value.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")> Public ReadOnly Property ServiceType_NoteOfInterestArea As System.Guid?
        Get
            ' Design mode returns a non-null Guid, so the view-mode visibility check treats the
            ' field as set and shows it in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim MyLK = ServiceType_ServiceTypeLK
            ' Guid? keeps null, so a missing service type stays Nothing here and hides the field
            ' in view mode. The Boolean and numeric settings in this class instead collapse to
            ' False or 0.
            If MyLK Is Nothing Then Return Nothing
            ' If the lookup itself holds no area, that Nothing passes through as well and hides
            ' the field in View mode, just as a missing service type does.
            Return MyLK.NoteOfInterestArea
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Is Nothing tests for an absent value directly. An = comparison on a
                        ' Guid? would give Nothing instead of False when the value is absent.
                        If ServiceType_NoteOfInterestArea Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_RequestAdditionalContactsIfAdult"

    ''' <summary>
    ''' Design mode and a missing service type both return False for this flag.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")> Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim MyLK = ServiceType_ServiceTypeLK
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.RequestAdditionalContactsIfAdult
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
        End Get
    End Property

    ''' <summary>
    ''' As with the other Boolean settings, the stored value plays no part in visibility, so only
    ''' user code can hide the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewModeVal As TortenixCoreEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_MultiActivityDiscountType"

    ''' <summary>
    ''' The attribute's MaxLength of 1 matches the single-letter codes N, P and V that the formatted
    ''' property maps.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)> Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            ' The design value "N" formats as "None" and, being non-empty, keeps the field
            ' visible.
            If Bootstrapper.IsDesignMode Then Return "N"
            Dim MyLK = ServiceType_ServiceTypeLK
            If MyLK Is Nothing Then Return Nothing
            ' The code is returned exactly as stored. The formatted property, not this getter,
            ' decides which codes have display text.
            Return MyLK.MultiActivityDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Worked examples: "P" gives "Percentage" and "V" gives "Value", while both a missing service
    ''' type and an unrecognised code such as "X" give "".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim RetVal As String = ""
            ' A user-code value replaces the N, P and V mapping below, including the blank result
            ' for a missing service type.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", RetVal) = True Then Return RetVal
            ' A missing service type returns "" before the Select is reached. Any code other than
            ' N, P or V also falls through to "", so unknown codes display blank rather than
            ' raising an error.
            If ServiceType_MultiActivityDiscountType Is Nothing Then Return ""
            ' The value getter is called again here, so one formatted read goes to the lookup
            ' twice.
            Select Case ServiceType_MultiActivityDiscountType
                Case "N"
                    Return "None"
                Case "P"
                    Return "Percentage"
                Case "V"
                    Return "Value"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", RetVal) = True Then Return RetVal
            ' The language key is the bare column name, while the user-code hook above is asked
            ' with the ServiceType_-prefixed name.
            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            ' Only Notspecified reaches the stored code. Hide and Show from user code apply
            ' whatever the code is.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing from a missing service type compares equal to "", so the field
                        ' hides in view mode. A stored "N" is non-empty and still shows, even
                        ' though it formats as "None".
                        If ServiceType_MultiActivityDiscountType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like the booking-type options, the None, Percentage and Value flags do not depend on the
    ''' stored discount type. Each shows unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Percentage option has its own key, so user code can hide it while None and Value stay
    ''' shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like the other option flags, Value shows by default, even when no service type is loaded.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_MultiActivityDiscountValue"

    ''' <summary>
    ''' The lookup's value is returned unchanged, and the formatted property renders it with the
    ''' current culture.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")> Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            ' The design value 1 is non-zero, so the field stays visible when the designer is in
            ' view mode.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim MyLK = ServiceType_ServiceTypeLK
            ' Single has no null, so Nothing becomes 0. A missing service type therefore reads the
            ' same as a discount value of 0 and is hidden in view mode.
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.MultiActivityDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the discount type, there is no Nothing check here. A missing service type yields 0
    ''' from the getter and so formats as "0".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim RetVal As String = ""
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", RetVal) = True Then Return RetVal
            ' This formats with the current culture and no fixed pattern. For example, 2.5 shows
            ' as "2.5" where the decimal separator is a point and as "2,5" where it is a comma.
            Return String.Format("{0}", ServiceType_MultiActivityDiscountValue)
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            ' Hide and Show bypass the zero test below entirely.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only exactly 0 hides the field in view mode. Negative or fractional
                        ' values such as -1 or 0.5 still show.
                        If ServiceType_MultiActivityDiscountValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_MultiActivityAdultDiscount"

    ''' <summary>
    ''' The adult discount repeats the discount-value pattern: 1 in design mode and 0 for a missing
    ''' service type.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")> Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            ' The design value 1 is non-zero, so this field also stays visible in the designer's
            ' view mode.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim MyLK = ServiceType_ServiceTypeLK
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.MultiActivityAdultDiscount
        End Get
    End Property

    ''' <summary>
    ''' A missing service type formats as "0" here too, because the value getter has already turned
    ''' Nothing into 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim RetVal As String = ""
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", RetVal) = True Then Return RetVal
            ' Same culture-dependent formatting as the discount value, e.g. 12.5 becomes "12.5" or
            ' "12,5".
            Return String.Format("{0}", ServiceType_MultiActivityAdultDiscount)
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
        End Get
    End Property

    ''' <summary>
    ''' As with the discount value, only exactly 0 hides the field in View mode. A stored 0.01 still
    ''' shows.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_MultiActivityAdultDiscount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_MultiActivityDiscountMaxNo"

    ''' <summary>
    ''' The design value 1 keeps this count visible when the designer is in view mode.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")> Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim MyLK = ServiceType_ServiceTypeLK
            ' Integer cannot hold null, so a missing service type comes back as 0 rather than
            ' Nothing.
            If MyLK Is Nothing Then Return Nothing
            ' The stored count is returned unchanged; negative values are not filtered here.
            Return MyLK.MultiActivityDiscountMaxNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            ' Worked example: in View mode a stored 3 shows, while 0 or a missing service type
            ' hides the field.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing service type yields 0 here, so it is hidden in view mode just
                        ' like a stored maximum of 0.
                        If ServiceType_MultiActivityDiscountMaxNo = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendWithdrawalEmail"

    ''' <summary>
    ''' This is one of five e-mail flags that share the Boolean pattern: False in design mode, False
    ''' for a missing service type, and no value test for visibility.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")> Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim MyLK = ServiceType_ServiceTypeLK
            ' Nothing converts to False, so a missing service type reads the same as this e-mail
            ' flag being off.
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.SendWithdrawalEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility ignores the flag's value, so a False flag is still shown unless user code hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewModeVal As TortenixCoreEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendTransferEmail"

    ''' <summary>
    ''' Same Boolean pattern; a missing service type reads as False, the same as transfer e-mails
    ''' being switched off.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")> Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim MyLK = ServiceType_ServiceTypeLK
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.SendTransferEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_SendTransferEmail", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
        End Get
    End Property

    ''' <summary>
    ''' Shows in every view mode unless user code returns Hide or an enum value this Select does not
    ''' handle.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewModeVal As TortenixCoreEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendNextLessonEmail"

    ''' <summary>
    ''' Same Boolean pattern for the next-lesson e-mail flag.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")> Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim MyLK = ServiceType_ServiceTypeLK
            ' Returns False when no service type is loaded, indistinguishable from a stored False.
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.SendNextLessonEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the other e-mail flags, so only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewModeVal As TortenixCoreEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendWithdrawalAndTransferToTeacherEmail"

    ''' <summary>
    ''' The combined flag is read from its own column, separately from SendWithdrawalEmail and
    ''' SendTransferEmail. None of the three is derived from the others in this class.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")> Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim MyLK = ServiceType_ServiceTypeLK
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", RetVal) = True Then Return RetVal
            ' The language key is the full column name "SendWithdrawalAndTransferToTeacherEmail",
            ' without the ServiceType_ prefix.
            Return XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the other Boolean flags: the stored value is never tested.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewModeVal As TortenixCoreEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendResourceAssignedEmail"

    ''' <summary>
    ''' The last e-mail flag follows the same Boolean pattern: False in design mode and when no
    ''' service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")> Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim MyLK = ServiceType_ServiceTypeLK
            If MyLK Is Nothing Then Return Nothing
            Return MyLK.SendResourceAssignedEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", RetVal) = True Then Return RetVal
            Return XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
        End Get
    End Property

    ''' <summary>
    ''' Shows by default in every view mode. A Hide from user code is the only field-specific way to
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewModeVal As TortenixCoreEnums.ViewModeEnum = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
