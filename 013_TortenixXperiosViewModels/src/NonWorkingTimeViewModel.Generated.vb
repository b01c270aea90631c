' Projects columns of the linked service type onto read-only properties of
' NonWorkingTimeViewModel, one column per region. Value getters return a fixed placeholder while
' Bootstrapper.IsDesignMode is set; otherwise they read through ServiceType_ServiceTypeLK with ?.,
' and no getter here writes to the linked record. _Label getters ask UserGetLabelDsc first and
' fall back to XperiosLanguage. _Formatted getters ask UserGetFormattedValue first and then build
' text from the value getter. _Visible getters ask UserCodeCheckVisibility and look at Me.ViewMode
' only on Notspecified, sometimes reading the value getter again. Nothing is cached, so each read
' repeats every call.
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Text.Json.Serialization


Partial Public Class NonWorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel

#Region "ServiceType_ShowInCatalog "

    ''' <summary>
    ''' The region holds only this visibility property, with no value or label beside it, so the
    ''' result rests on the hook answer and the view mode alone. The hook key is the property name
    ''' without its _Visible suffix, the pattern every _Visible getter in this file follows.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible() As Boolean
        Get
            ' All the _Visible properties here follow one rule. An explicit Hide or Show from the
            ' user hook always wins. Notspecified falls back to the view mode, and any other
            ' result hides the field.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ShowInCatalog")

            ' The hook result is read once into vis and matched against exactly three named
            ' values. Any other value the enum variable can hold, including a number the enum does
            ' not name, goes to the final Case Else.
            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Only Notspecified lets the view mode take part. Hide and Show return before
                ' Me.ViewMode is read at all.
                Case CheckVisibilityEnum.Notspecified

                    ' Every listed mode and the Case Else return True, so only a Hide from the
                    ' user hook removes this flag.
                    Dim vm As ViewModeEnum = Me.ViewMode
                    ' ViewMode is copied to vm once, so the whole Select works on a single read of
                    ' the property.
                    Select Case vm
                        Case ViewModeEnum.Template
                            Return True
                        ' Each mode keeps its own case, so giving one mode a different default
                        ' means changing only that case's Return. The Edit tests in the other
                        ' _Visible getters of this file are changes of that kind.
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        ' A ViewMode value that none of the seventeen named cases matches lands
                        ' here, so such a mode also shows the flag by default.
                        Case Else
                            Return True
                    End Select

                ' A result outside Hide, Show and Notspecified hides the field instead of showing
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region



#Region "ServiceType_NoteOfInterestArea "

    ''' <summary>
    ''' The attribute ties this property to the NoteOfInterestArea column of tblServiceType. Every
    ''' value property in this file carries the same attribute with its own column name, and the
    ''' string columns add a MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea() As Guid?
        Get
            ' In design mode a fixed placeholder is returned instead of reading the linked service
            ' type.
            If Bootstrapper.IsDesignMode Then
                ' Guid.Parse runs on every read and gives a Guid that is wrapped into the Guid?
                ' result. HasValue is therefore True in design mode, and the Edit rule of the
                ' _Visible getter below shows the field while designing.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ?. gives Nothing when no service type is linked.
                Return Me.ServiceType_ServiceTypeLK?.NoteOfInterestArea
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label is built fresh on each read. It is the text from the user hook if the hook
    ''' supplies one, and otherwise the language string for the bare column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            ' txt starts empty and is handed to the hook. When the hook answers True, txt is
            ' returned as it stands after the call. A hook that answers True without filling it
            ' therefore yields an empty label, not the language text.
            Dim txt As String = ""

            ' The user hook is looked up by the prefixed property name, while the language text
            ' uses the bare column name. The English words are passed as the last argument.
            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", txt) = False Then
                ' For example, the key NoteOfInterestArea is looked up with the default Note Of
                ' Interest Area. Whatever GetLanguageString returns is used as is, with no further
                ' check.
                txt = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit shows the field only when the service type
    ''' holds a Guid here.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible() As Boolean
        Get
            ' The key string is written out by hand. Renaming this property without renaming the
            ' string would make the hook answer for the old name.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Only this answer reaches the view mode table; the two answers above end the
                ' getter at once.
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        Case ViewModeEnum.Template
                            Return True
                        ' Edit is the single mode whose answer depends on data. The value getter
                        ' is read again here, so in design mode its parsed placeholder makes this
                        ' True.
                        Case ViewModeEnum.Edit
                            ' A missing service type also gives Nothing through ?., so it hides
                            ' the field in Edit as well.
                            Return Me.ServiceType_NoteOfInterestArea.HasValue
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        ' An unnamed mode shows the field whether or not a Guid is set, unlike
                        ' Edit.
                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the field even when a Guid is set.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_RequestAdditionalContactsIfAdult "

    ''' <summary>
    ''' The attribute ties this flag to the RequestAdditionalContactsIfAdult column of
    ''' tblServiceType. Unlike the string columns, it carries no MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult() As Boolean
        Get
            ' Design mode is tested before anything else, so while designing
            ' ServiceType_ServiceTypeLK is never read.
            If Bootstrapper.IsDesignMode Then
                ' The string "false" converts to False, so in design mode the flag shows as unset.
                Return CType("false", Boolean)
            Else
                ' Outside design mode the flag comes straight from the linked service type on
                ' every read; nothing in this class keeps a copy of it.
                Return Me.ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same lookup order as the other labels: the hook first under the prefixed name, then the
    ''' language text under RequestAdditionalContactsIfAdult.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", txt) = False Then
                ' If the hook answers False, the language string for
                ' RequestAdditionalContactsIfAdult replaces the empty txt. The English words given
                ' here are the fallback text passed along with that key.
                txt = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This flag has no Edit-mode emptiness test, unlike the value fields. It shows in every view
    ''' mode even when it is False, and only a Hide override removes it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible() As Boolean
        Get
            ' The flag's own value is never read in this getter, so a True flag and a False flag
            ' get the same visibility. Only the hook answer and the view mode matter.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        Case ViewModeEnum.Template
                            Return True
                        ' Edit returns True here without reading the value, unlike the Guid, text
                        ' and number fields of this file.
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the flag whatever its value.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_MultiActivityDiscountType "

    ''' <summary>
    ''' The MaxLength of 1 matches the one-letter codes that the _Formatted property decodes.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType() As String
        Get
            ' Design mode returns a non-empty code, so the Edit rule of the _Visible getter shows
            ' the field while designing.
            If Bootstrapper.IsDesignMode Then
                ' The design-mode code "N" is shown as "None" by the _Formatted property.
                Return "N"
            Else
                ' Outside design mode the stored code is returned as is, with no trimming or case
                ' change. The _Formatted decoding and the Edit emptiness test therefore see
                ' exactly this string.
                Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountType
            End If
        End Get
    End Property


    ''' <summary>
    ''' Turns the stored one-letter code into display text. A formatted value from the user hook
    ''' takes precedence.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted() As String
        Get
            ' ret starts empty. If the hook answers True, the getter returns ret at once, even
            ' when it is still empty, and the decoding below never runs.
            Dim ret As String = ""
            ' The hook is keyed by the value property's name, not by the _Formatted name, so one
            ' hook entry covers this text.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", ret) Then Return ret

            ' A missing service type or an unset code gives empty text.
            If ServiceType_MultiActivityDiscountType Is Nothing Then Return ""

            ' Only the exact codes "N", "P" and "V" get a name. Any other code shows as empty
            ' text, not as the raw code.
            Select Case ServiceType_MultiActivityDiscountType
                ' Worked example: a stored "P" returns "Percentage" and "V" returns "Value"; a
                ' stored "X" or "" matches no case and returns "" from Case Else. The names are
                ' literal English here and are not passed through XperiosLanguage, unlike the
                ' labels.
                Case "N"
                    Return "None"
                Case "P"
                    Return "Percentage"
                Case "V"
                    Return "Value"
                ' Case Else also catches codes longer than one character. This decoding therefore
                ' does not depend on the MaxLength on the value property.
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The label comes from the hook under ServiceType_MultiActivityDiscountType, else from the
    ''' language key MultiActivityDiscountType.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit hides an empty code through the fall-through
    ''' below.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible() As Boolean
        Get
            ' Only the Edit case can leave the inner Select without returning; every other path
            ' returns inside it.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the field even when the code is empty or Nothing; only
                        ' Edit looks at the value.
                        Case ViewModeEnum.Template
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit is the only case here with no Return when a code is set. A
                            ' non-empty code leaves the inner Select and is decided by the length
                            ' test below it. VB string comparison treats Nothing as equal to "",
                            ' so a missing service type and an empty code both hide the field.
                            If Me.ServiceType_MultiActivityDiscountType = "" Then Return False
                        ' Zoom and every case after it return True whatever the code holds,
                        ' including Nothing or a code that the _Formatted getter turns into empty
                        ' text.
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                    ' Only the Edit case with a non-empty code reaches this line, so it always
                    ' returns True; every other view mode has already returned. Without it the
                    ' getter would end with no return value and VB would return False.
                    Return Me.ServiceType_MultiActivityDiscountType?.Length > 0

                ' An unnamed hook answer hides the field, and the Edit fall-through is never
                ' reached from here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "None" option of the discount type. Only the user hook decides this; the
    ''' view mode plays no part, and the option is shown by default.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible() As Boolean
        Get
            ' The option key appends the option name to the property name. Each of the three
            ' options can therefore be hidden by the hook on its own, while the field itself keeps
            ' its own key and rule.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Notspecified shows the option, and no view mode is consulted. The option stays
                ' visible by default even in Edit when the field's own rule hides an empty code.
                Case CheckVisibilityEnum.Notspecified
                    Return True

                ' An unnamed hook answer hides the option.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Percentage" option. Only the user hook decides this, and it is shown by
    ''' default.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible() As Boolean
        Get
            ' The key is ServiceType_MultiActivityDiscountType_Percentage. The _Formatted getter
            ' shows that the stored code for this option is "P".
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' The default is visible, the same as for the None and Value options.
                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Value" option. Only the user hook decides this, and it is shown by
    ''' default.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible() As Boolean
        Get
            ' The key is ServiceType_MultiActivityDiscountType_Value; the stored code for this
            ' option is "V".
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' With no hook answer the option is shown, so all three options appear unless the
                ' hook hides one of them.
                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_MultiActivityDiscountValue "

    ''' <summary>
    ''' The attribute ties this Single to the MultiActivityDiscountValue column of tblServiceType.
    ''' Unlike the string columns, it carries no MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder 1 is non-zero, so the field stays visible under the Edit rule
                ' while designing.
                Return CType(1, Single)
            Else
                ' Outside design mode the value is read from the linked service type on each
                ' access. The _Formatted and _Visible getters call this getter again rather than
                ' keeping a copy.
                Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' A formatted value from the user hook replaces the default text completely.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted() As String
        Get
            ' ret starts empty and is returned unchanged when the hook answers True, even if the
            ' hook leaves it empty.
            Dim ret As String = ""
            ' The hook is keyed by the value property's name. In design mode the default text
            ' below is built from the placeholder 1, which formats as "1".
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", ret) Then Return ret

            ' Interpolation formats the Single with the current culture, so 12.5 shows as "12.5"
            ' or "12,5" depending on that culture.
            Return $"{ServiceType_MultiActivityDiscountValue}"
        End Get
    End Property
    ''' <summary>
    ''' Hook text first under ServiceType_MultiActivityDiscountValue, else the language string for
    ''' MultiActivityDiscountValue.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit hides a zero value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible() As Boolean
        Get
            ' Only the hook answer and, in Edit, a zero test on the value decide this.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the field even when the value is 0.
                        Case ViewModeEnum.Template
                            Return True
                        Case ViewModeEnum.Edit
                            ' In Edit a value of 0 is hidden and 0.5 is shown. Every other view
                            ' mode shows the value whatever it is.
                            If Me.ServiceType_MultiActivityDiscountValue = 0 Then Return False
                            ' Any non-zero value returns True here, including negatives such as
                            ' -2.5 and tiny values such as 0.0001. A negative zero compares equal
                            ' to 0 and is hidden.
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True
                        ' Unnamed modes show the value even when it is 0.
                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the field whatever the value.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_MultiActivityAdultDiscount "

    ''' <summary>
    ''' The attribute ties this Single to the MultiActivityAdultDiscount column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder 1 is non-zero, so the field stays visible under the Edit rule
                ' while designing.
                Return CType(1, Single)
            Else
                ' Read fresh on each access; the _Formatted and _Visible getters below both go
                ' through this getter.
                Return Me.ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
            End If
        End Get
    End Property

    ''' <summary>
    ''' A formatted value from the user hook replaces the default text completely.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted() As String
        Get
            ' When the hook answers True, ret is returned as it stands and the default text is
            ' skipped.
            Dim ret As String = ""
            ' The hook is keyed by the value property's name. In design mode the default text
            ' comes from the placeholder 1 and reads "1".
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", ret) Then Return ret

            ' This is culture-dependent like the discount value: 12.5 can show as "12,5".
            Return $"{ServiceType_MultiActivityAdultDiscount}"
        End Get
    End Property
    ''' <summary>
    ''' Hook text first under ServiceType_MultiActivityAdultDiscount, else the language string for
    ''' MultiActivityAdultDiscount.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit hides a zero discount.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible() As Boolean
        Get
            ' The key is the property name without _Visible; the field's value matters only in
            ' Edit.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the field even when the discount is 0.
                        Case ViewModeEnum.Template
                            Return True
                        Case ViewModeEnum.Edit
                            ' In Edit, 0 is hidden and any non-zero amount is shown.
                            If Me.ServiceType_MultiActivityAdultDiscount = 0 Then Return False
                            ' A discount of -1 or 0.25 returns True; only a value equal to 0 is
                            ' hidden.
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True
                        ' Unnamed modes show the discount even when it is 0.
                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_MultiActivityDiscountMaxNo "

    ''' <summary>
    ''' The attribute ties this Integer to the MultiActivityDiscountMaxNo column of tblServiceType.
    ''' No _Formatted property is declared for it, so no hook-formatted text exists for this column
    ''' here.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder 1 is non-zero, so the field stays visible under the Edit rule
                ' while designing.
                Return 1
            Else
                ' Outside design mode the count is read from the linked service type on each
                ' access; the _Visible getter reads it again for its Edit test.
                Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_MultiActivityDiscountMaxNo, else the language string for
    ''' MultiActivityDiscountMaxNo.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit hides a zero count.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible() As Boolean
        Get
            ' The hook answer wins. The count matters only when the answer is Notspecified and the
            ' mode is Edit.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the count even when it is 0.
                        Case ViewModeEnum.Template
                            Return True
                        Case ViewModeEnum.Edit
                            ' In Edit, 0 is hidden and 1 or more is shown.
                            If Me.ServiceType_MultiActivityDiscountMaxNo = 0 Then Return False
                            ' Negative counts such as -3 also return True, since only equality
                            ' with 0 is tested.
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        ' Unnamed modes show the count even when it is 0.
                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendWithdrawalEmail "

    ''' <summary>
    ''' The attribute ties this flag to the SendWithdrawalEmail column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' This is the same design-mode placeholder as the other flags of this file, so the
                ' flag reads as False while designing.
                Return CType("false", Boolean)
            Else
                ' Read from the linked service type on every access; no copy is kept.
                Return Me.ServiceType_ServiceTypeLK?.SendWithdrawalEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_SendWithdrawalEmail, else the language string for
    ''' SendWithdrawalEmail.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This flag is shown in every view mode unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible() As Boolean
        Get
            ' The flag's value plays no part here. Only the hook answer and the view mode are
            ' consulted.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        Case ViewModeEnum.Template
                            Return True
                        ' Edit returns True without looking at the flag, the same as every other
                        ' named mode.
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the flag.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendTransferEmail "

    ''' <summary>
    ''' The attribute ties this flag to the SendTransferEmail column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The literal "false" converts to False on each read, so the flag reads as unset
                ' while designing.
                Return CType("false", Boolean)
            Else
                ' Outside design mode the flag comes from the linked service type on each read.
                Return Me.ServiceType_ServiceTypeLK?.SendTransferEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_SendTransferEmail, else the language string for
    ''' SendTransferEmail.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_SendTransferEmail", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This flag is shown in every view mode unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible() As Boolean
        Get
            ' The key string must match the property name without _Visible for the hook to answer
            ' for this flag.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_SendTransferEmail")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        Case ViewModeEnum.Template
                            Return True
                        ' Edit needs no value test for a flag, so it returns True like the rest.
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the flag.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendNextLessonEmail "

    ''' <summary>
    ''' The attribute ties this flag to the SendNextLessonEmail column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' This is the shared flag placeholder: False while designing.
                Return CType("false", Boolean)
            Else
                ' Outside design mode the flag is read from the linked service type each time.
                Return Me.ServiceType_ServiceTypeLK?.SendNextLessonEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_SendNextLessonEmail, else the language string for
    ''' SendNextLessonEmail.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This flag is shown in every view mode unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible() As Boolean
        Get
            ' Only the hook and the view mode decide this; the flag's value is not read.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        Case ViewModeEnum.Template
                            Return True
                        ' Edit returns True without a value test.
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the flag.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendWithdrawalAndTransferToTeacherEmail "

    ''' <summary>
    ''' The attribute ties this flag to the SendWithdrawalAndTransferToTeacherEmail column of
    ''' tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same False placeholder as the other flags is returned while designing.
                Return CType("false", Boolean)
            Else
                ' Outside design mode the flag is read from the linked service type each time.
                Return Me.ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_SendWithdrawalAndTransferToTeacherEmail, else the language
    ''' string for SendWithdrawalAndTransferToTeacherEmail.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This flag is shown in every view mode unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible() As Boolean
        Get
            ' The key is the full property name without _Visible, long as it is. A shortened
            ' string would not match this flag.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        Case ViewModeEnum.Template
                            Return True
                        ' Edit returns True without a value test.
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the flag.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_SendResourceAssignedEmail "

    ''' <summary>
    ''' The attribute ties this flag to the SendResourceAssignedEmail column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' While designing, the flag reads as False through the shared placeholder.
                Return CType("false", Boolean)
            Else
                ' Outside design mode the flag is read from the linked service type each time.
                Return Me.ServiceType_ServiceTypeLK?.SendResourceAssignedEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_SendResourceAssignedEmail, else the language string for
    ''' SendResourceAssignedEmail.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This flag is shown in every view mode unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible() As Boolean
        Get
            ' Only the hook and the view mode decide this; the flag's value is not read.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        Case ViewModeEnum.Template
                            Return True
                        ' Edit returns True without a value test.
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the flag.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_ResourceServiceType "

    ''' <summary>
    ''' The attribute ties this Guid? to the ResourceServiceType column of tblServiceType. The
    ''' nullable type lets the Edit rule test HasValue.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Guid.Parse gives a Guid wrapped into the Guid? result, so HasValue is True while
                ' designing and Edit shows the field.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Outside design mode the Guid? comes from the linked service type on each read,
                ' and the Edit rule reads it again.
                Return Me.ServiceType_ServiceTypeLK?.ResourceServiceType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_ResourceServiceType, else the language string for
    ''' ResourceServiceType.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_ResourceServiceType", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit shows the field only when a Guid is set.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible() As Boolean
        Get
            ' The hook answer wins; the Guid matters only for Notspecified in Edit.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ResourceServiceType")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the field even without a Guid.
                        Case ViewModeEnum.Template
                            Return True
                        ' Edit is the only mode that reads the value here, through the value
                        ' getter.
                        Case ViewModeEnum.Edit
                            ' A missing service type gives Nothing through ?. and so hides the
                            ' field in Edit too.
                            Return Me.ServiceType_ResourceServiceType.HasValue
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        ' Unnamed modes show the field with or without a Guid.
                        Case Else
                            Return True
                    End Select

                ' An unnamed hook answer hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_AssignmentInfo "

    ''' <summary>
    ''' The attribute gives AssignmentInfo a MaxLength of 4000. No getter in this file checks the
    ''' text against that length or cuts it.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo() As String
        Get
            ' Design mode is tested first, so ServiceType_ServiceTypeLK is not read while
            ' designing.
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is non-empty, so the Edit rule keeps the field visible in
                ' design mode.
                Return "(AssignmentInfo Value)"
            Else
                ' This gives Nothing when no service type is linked, and the Edit rule hides
                ' Nothing.
                Return Me.ServiceType_ServiceTypeLK?.AssignmentInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_AssignmentInfo, else the language string for
    ''' AssignmentInfo.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_AssignmentInfo", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit hides empty text through the fall-through
    ''' below.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible() As Boolean
        Get
            ' The hook answer wins; the text matters only for Notspecified in Edit.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_AssignmentInfo")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the field even when the text is Nothing or empty.
                        Case ViewModeEnum.Template
                            Return True
                        ' Worked example: " " is not equal to "", so a one-space text falls
                        ' through, has Length 1 and shows. Nothing and "" return False.
                        Case ViewModeEnum.Edit
                            ' Same fall-through as the discount type: Nothing or "" hides the
                            ' field in Edit, and any other text goes on to the length test after
                            ' the Select.
                            If Me.ServiceType_AssignmentInfo = "" Then Return False
                        ' Zoom and every later case show the field whether or not text is present.
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                    ' Reached only from Edit with non-empty text, so it gives True.
                    Return Me.ServiceType_AssignmentInfo?.Length > 0

                ' An unnamed hook answer hides the field, and the length test after the inner
                ' Select is not reached.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_ApplicationText "

    ''' <summary>
    ''' The attribute gives ApplicationText a MaxLength of 4000; the getters read and test the text
    ''' but never cut it.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty text, so in design mode the Edit rule shows the
                ' field.
                Return "(ApplicationText Value)"
            Else
                ' This gives Nothing when no service type is linked; the Edit rule treats that the
                ' same as "".
                Return Me.ServiceType_ServiceTypeLK?.ApplicationText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_ApplicationText, else the language string for
    ''' ApplicationText.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_ApplicationText", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit hides empty text through the fall-through
    ''' below.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible() As Boolean
        Get
            ' The hook answer wins; the text matters only for Notspecified in Edit.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ApplicationText")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the field even when the text is empty.
                        Case ViewModeEnum.Template
                            Return True
                        ' For example, text of "x" falls through with Length 1 and shows, while ""
                        ' returns False here.
                        Case ViewModeEnum.Edit
                            ' Nothing or "" hides the field in Edit; other text falls through to
                            ' the length test after the Select.
                            If Me.ServiceType_ApplicationText = "" Then Return False
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                    ' Reached only from Edit with non-empty text, so it gives True.
                    Return Me.ServiceType_ApplicationText?.Length > 0

                ' An unnamed hook answer hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_AcceptedText "

    ''' <summary>
    ''' The attribute gives AcceptedText a MaxLength of 4000; nothing here enforces it.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText() As String
        Get
            ' Design mode is tested first, so the linked service type is not read while designing.
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so the Edit rule shows the field while designing.
                Return "(AcceptedText Value)"
            Else
                ' This gives Nothing when no service type is linked, which the Edit rule hides.
                Return Me.ServiceType_ServiceTypeLK?.AcceptedText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_AcceptedText, else the language string for AcceptedText.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_AcceptedText", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit hides empty text through the fall-through
    ''' below.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible() As Boolean
        Get
            ' The hook answer wins; the text matters only for Notspecified in Edit.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_AcceptedText")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the field even when the text is empty.
                        Case ViewModeEnum.Template
                            Return True
                        ' For example, a single space falls through and shows, since only Nothing
                        ' and "" are equal to "".
                        Case ViewModeEnum.Edit
                            ' Nothing or "" hides the field in Edit; other text falls through to
                            ' the length test after the Select.
                            If Me.ServiceType_AcceptedText = "" Then Return False
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                    ' Reached only from Edit with non-empty text, so it gives True.
                    Return Me.ServiceType_AcceptedText?.Length > 0

                ' An unnamed hook answer hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_OfferAcceptanceInfo "

    ''' <summary>
    ''' The attribute gives OfferAcceptanceInfo a MaxLength of 4000; nothing here enforces it.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo() As String
        Get
            ' Design mode is tested first, so the linked service type is not read while designing.
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so the Edit rule shows the field while designing.
                Return "(OfferAcceptanceInfo Value)"
            Else
                ' This gives Nothing when no service type is linked, which the Edit rule hides.
                Return Me.ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_OfferAcceptanceInfo, else the language string for
    ''' OfferAcceptanceInfo.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit hides empty text through the fall-through
    ''' below.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible() As Boolean
        Get
            ' The hook answer wins; the text matters only for Notspecified in Edit.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the field even when the text is empty.
                        Case ViewModeEnum.Template
                            Return True
                        ' For example, a text of "ok" falls through with Length 2 and shows, while
                        ' Nothing returns False here.
                        Case ViewModeEnum.Edit
                            ' Nothing or "" hides the field in Edit; other text falls through to
                            ' the length test after the Select.
                            If Me.ServiceType_OfferAcceptanceInfo = "" Then Return False
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                    ' Reached only from Edit with non-empty text, so it gives True.
                    Return Me.ServiceType_OfferAcceptanceInfo?.Length > 0

                ' An unnamed hook answer hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_WithdrawalEmailText "

    ''' <summary>
    ''' The attribute gives WithdrawalEmailText a MaxLength of 4000; nothing here enforces it.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText() As String
        Get
            ' Design mode is tested first, so the linked service type is not read while designing.
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so the Edit rule shows the field while designing.
                Return "(WithdrawalEmailText Value)"
            Else
                ' This gives Nothing when no service type is linked, which the Edit rule hides.
                Return Me.ServiceType_ServiceTypeLK?.WithdrawalEmailText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_WithdrawalEmailText, else the language string for
    ''' WithdrawalEmailText.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", txt) = False Then
                txt = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If

            Return txt
        End Get
    End Property
    ''' <summary>
    ''' This follows the shared rule, except that Edit hides empty text through the fall-through
    ''' below.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible() As Boolean
        Get
            ' The hook answer wins; the text matters only for Notspecified in Edit.
            Dim vis As CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")

            Select Case vis
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = Me.ViewMode
                    Select Case vm
                        ' Template shows the field even when the text is empty.
                        Case ViewModeEnum.Template
                            Return True
                        ' For example, a single space falls through with Length 1 and shows, while
                        ' "" returns False here.
                        Case ViewModeEnum.Edit
                            ' Nothing or "" hides the field in Edit; other text falls through to
                            ' the length test after the Select.
                            If Me.ServiceType_WithdrawalEmailText = "" Then Return False
                        Case ViewModeEnum.Zoom
                            Return True
                        Case ViewModeEnum.ZoomContainer
                            Return True
                        Case ViewModeEnum.Embedded
                            Return True
                        Case ViewModeEnum.Related
                            Return True
                        Case ViewModeEnum.List
                            Return True
                        Case ViewModeEnum.QuickAction
                            Return True
                        Case ViewModeEnum.Self
                            Return True
                        Case ViewModeEnum.AllRelated
                            Return True
                        Case ViewModeEnum.Grid
                            Return True
                        Case ViewModeEnum.EmbeddedGrid
                            Return True
                        Case ViewModeEnum.Report
                            Return True
                        Case ViewModeEnum.EmbeddedReport
                            Return True
                        Case ViewModeEnum.TemplateReport
                            Return True
                        Case ViewModeEnum.Timeline
                            Return True
                        Case ViewModeEnum.Calendar
                            Return True

                        Case Else
                            Return True
                    End Select

                    ' Reached only from Edit with non-empty text, so it gives True.
                    Return Me.ServiceType_WithdrawalEmailText?.Length > 0

                ' An unnamed hook answer hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_DirectPurchase "

    ''' <summary>
    ''' This flag has a value and a label here but no _Visible property of its own.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase() As Boolean
        Get
            ' Design mode is tested first, so the linked service type is not read while designing.
            If Bootstrapper.IsDesignMode Then
                ' The shared flag placeholder: the literal converts to False on each read.
                Return CType("false", Boolean)
            Else
                ' Outside design mode the flag is read from the linked service type on every
                ' access.
                Return Me.ServiceType_ServiceTypeLK?.DirectPurchase
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook text first under ServiceType_DirectPurchase, else the language string for
    ''' DirectPurchase.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim txt As String = ""

            If UserGetLabelDsc("ServiceType_DirectPurchase", txt) = False Then
                ' The key DirectPurchase is looked up with the default Direct Purchase, and the
                ' result is used without further checks.
                txt = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If

            ' Either the hook text or the language text is returned, and the label is rebuilt on
            ' the next read.
            Return txt
        End Get
    End Property
#End Region

End Class
