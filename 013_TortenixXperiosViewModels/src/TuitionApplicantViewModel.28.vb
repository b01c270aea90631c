' Exposes, on the partial TuitionApplicantViewModel, read-only properties that surface fields of
' the pupil record reached through PupilID_PupilLK. Most fields have a value getter, a label
' getter and a visibility getter, and the three share one key string such as "PupilID_SEND". Value
' getters return fixed sample values under Bootstrapper.IsDesignMode, a type default when
' PupilID_PupilLK yields Nothing, and otherwise the matching member of that object. Label getters
' let UserGetLabelDsc answer first and fall back to XperiosLanguage.GetLanguageString. Visibility
' getters ask UserCodeCheckVisibility first; only on Notspecified do ViewMode and, for many
' fields, the field's own value decide. No state is held here, so every getter recomputes from
' those members on each read.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Label for the UPID field. Whenever UserGetLabelDsc returns True, the text it left in
    ''' LabelText is returned as-is, even if that text is empty; only a False answer reaches the
    ''' language fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            ' Starts as an empty string, so the variable holds a defined value before
            ' UserGetLabelDsc may replace it.
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_UPID", LabelText) Then
                Return LabelText
            Else
                ' Fallback used when no user label applies. The key and the shown English text
                ' passed as the second argument are both "UPID" here.
                Return XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The decision has three stages. An explicit Hide or Show from UserCodeCheckVisibility wins
    ''' outright. Notspecified defers to ViewMode. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_UPID")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty UPID is hidden. Add and every other mode show the
                    ' field whatever it holds.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so both a missing
                            ' and an empty UPID hide the field, while a value such as "A1" shows
                            ' it.
                            If PupilID_UPID = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Reached only by enum values other than Hide, Show and Notspecified; those hide
                ' the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags the property with the table name "tblPupil" and the column name "SEND".
    ''' The property has no setter, so it is read-only from this view model.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            ' Design mode returns False before PupilID_PupilLK is touched, so the designer never
            ' evaluates the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' Read once into a local, so the null test and the member read act on one object and
            ' PupilID_PupilLK is evaluated only once per read.
            Dim LKValue = PupilID_PupilLK
            ' With no linked record the getter returns False instead of dereferencing Nothing,
            ' which would throw a NullReferenceException.
            If LKValue Is Nothing Then Return False
            Return LKValue.SEND
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim LabelText As String = ""
            ' The override key matches the key used by PupilID_SEND_Visible, so one string
            ' identifies the field to both user hooks.
            If UserGetLabelDsc("PupilID_SEND", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so when UserCodeCheckVisibility returns Notspecified the field
    ''' shows in View, Add and every other mode. Only Hide, or an enum value outside the three
    ''' handled ones, hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_SEND")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            ' Same guard order as PupilID_SEND. False comes back both at design time and when
            ' PupilID_PupilLK is Nothing, so a False value cannot tell a missing record from a
            ' cleared flag.
            If Bootstrapper.IsDesignMode Then Return False
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return False
            Return LKValue.LookedAfterChild
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", LabelText) Then
                Return LabelText
            Else
                ' The lookup key has no spaces, while the English text given as the second
                ' argument reads "Looked After Child".
                Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_LookedAfterChild")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' All three ViewMode branches return True, so for this flag the mode changes
                    ' nothing once Notspecified is returned.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            ' Design mode and a missing record both give False here, so the value alone never
            ' reveals whether a pupil record is linked.
            If Bootstrapper.IsDesignMode Then Return False
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return False
            Return LKValue.Adult
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Adult", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the Boolean rule: visible unless UserCodeCheckVisibility says Hide or returns an
    ''' unhandled value, whatever the Adult flag holds.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Adult")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries a MaxLength of 10000. This getter neither checks nor trims the length
    ''' of what it returns.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            ' The design-time placeholder is non-empty. When UserCodeCheckVisibility returns
            ' Notspecified in View mode, PupilID_DisabilityNote_Visible therefore shows the field
            ' at design time.
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            Dim LKValue = PupilID_PupilLK
            ' Returns Nothing, not "", when no record is linked. Callers that compare with = ""
            ' still treat this as empty.
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.DisabilityNote
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_DisabilityNote")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A note that is Nothing or "" hides the field in View mode. Any text,
                            ' even a single space, compares unequal to "" and shows it.
                            If PupilID_DisabilityNote = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid reference. The getter returns LKValue.Disability1 unchanged, so a stored
    ''' value with no Guid stays Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a fixed Guid parsed from this literal. The property therefore
            ' has a value, and the View-mode check in PupilID_Disability1_Visible treats it as
            ' set.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            ' Nothing here is a Nullable(Of Guid) with no value, which is the state the Visible
            ' getter tests with Is Nothing.
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Disability1
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Disability1", LabelText) Then
                Return LabelText
            Else
                ' The shown English text puts a space before the digit ("Disability 1"), while the
                ' key keeps "Disability1".
                Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability1")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Is Nothing on a Nullable(Of Guid) is True only when it holds no
                            ' value. Any Guid, including the design-time one, shows the field in
                            ' View mode.
                            If PupilID_Disability1 Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second of the parallel disability slots. Each slot keeps its own copy of the guard and
    ''' visibility logic, so a rule change made in one slot does not reach the others.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            ' Only the member read from LKValue differs from slot 1. The design-mode and
            ' missing-record results are the same.
            Return LKValue.Disability2
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Disability2", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            ' Keyed as "PupilID_Disability2", so a UserCodeCheckVisibility rule on this key
            ' affects this slot alone.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability2")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Slots are judged independently. With Disability2 unset and
                            ' Disability3 set, View mode hides this field and shows the next one.
                            If PupilID_Disability2 Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third disability slot. It reads LKValue.Disability3 and otherwise mirrors slot 1.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Disability3
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Disability3", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability3")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Each read of PupilID_Disability3 here passes through the design-mode
                            ' test and PupilID_PupilLK again, so visibility always reflects the
                            ' record's current contents.
                            If PupilID_Disability3 Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth disability slot, backed by LKValue.Disability4.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Disability4
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Disability4", LabelText) Then
                Return LabelText
            Else
                ' The fallback key "Disability4" and its English text differ only by the space
                ' before the digit.
                Return XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability4")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' With no record linked, the value getter returns Nothing, so in View
                            ' mode this slot hides together with every other nullable slot.
                            If PupilID_Disability4 Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fifth disability slot, backed by LKValue.Disability5.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Disability5
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Disability5", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability5")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A set Guid shows the slot in View mode. In Add mode the slot shows
                            ' even while it is still Nothing.
                            If PupilID_Disability5 Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sixth disability slot, backed by LKValue.Disability6.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Disability6
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Disability6", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            ' Uses its own key, "PupilID_Disability6", for the user visibility hook rather than a
            ' shared disability key.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability6")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If PupilID_Disability6 Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Seventh disability slot, backed by LKValue.Disability7.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Disability7
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Disability7", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability7")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode only when Disability7 has no value and no user
                            ' rule answered Show.
                            If PupilID_Disability7 Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Eighth disability slot, backed by LKValue.Disability8.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Disability8
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Disability8", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability8")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same View-mode test as the other slots. A set Guid shows this one
                            ' even when every earlier slot is empty.
                            If PupilID_Disability8 Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An Integer column, so no value means 0 rather than Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' Design mode returns 1 rather than 0, so the sample value is non-zero and the
            ' View-mode test below shows it. A missing record returns 0.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return 0
            Return LKValue.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_SchoolYearOffset", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_SchoolYearOffset")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Zero hides the field in View mode, so a stored offset of 0 and a
                            ' missing record look the same, while -1 or 2 would show it.
                            If PupilID_SchoolYearOffset = 0 Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A one-character code column. PupilID_BeenInCare_Formatted maps the codes "N", "P" and "Y" to
    ''' display text.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' Design mode returns "N", which the formatter below turns into "No".
            If Bootstrapper.IsDesignMode Then Return "N"
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.BeenInCare
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue answers first. When it returns True, the text it left in ReturnString
    ''' is returned unchanged. Only a False answer reaches the built-in mapping.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetFormattedValue("PupilID_BeenInCare", ReturnString) Then
                ' Nothing becomes "" before any code is matched. Each use of PupilID_BeenInCare
                ' here reads through PupilID_PupilLK again.
                If PupilID_BeenInCare Is Nothing Then Return ""
                Select Case PupilID_BeenInCare
                    Case "N" : Return "No"
                    Case "P" : Return "Prefer not to say"
                    Case "Y" : Return "Yes"
                    ' Any other code, such as "X" or "", yields an empty string rather than the
                    ' raw code.
                    Case Else : Return ""
                End Select
            End If
            Return ReturnString
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_BeenInCare", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_BeenInCare")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A value of Nothing or "" hides the field in View mode. "N" shows it,
                            ' so an answer of No still displays.
                            If PupilID_BeenInCare = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the individual No option. Only the user hook decides: Notspecified shows it in
    ''' every ViewMode, unlike the field-level getter, which can hide on an empty value.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_BeenInCare_No")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key is passed exactly as spelled here, so a UserCodeCheckVisibility rule must use this
    ''' same string to affect this option.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the No option. The three option getters are independent, so a user
    ''' rule can hide any combination of them, including all three.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free text capped at 50 by the attribute. The getter passes the stored string through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' Design mode returns a non-empty placeholder, so the View-mode test below shows the
            ' field when UserCodeCheckVisibility returns Notspecified.
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.TimeInCare
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_TimeInCare", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_TimeInCare")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Not tied to BeenInCare here. In View mode this field shows whenever
                            ' it has text, whatever BeenInCare holds.
                            If PupilID_TimeInCare = "" Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            ' Same guard order as the other flags: design mode first, then the missing-record
            ' check, and only then the stored value.
            If Bootstrapper.IsDesignMode Then Return False
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return False
            Return LKValue.YoungCarer
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_YoungCarer", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_YoungCarer")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other Boolean flags, all ViewMode branches show the field once
                    ' UserCodeCheckVisibility returns Notspecified.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid for the first contact. Design mode gives the fixed parsed Guid and a missing
    ''' record gives Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Contact1ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Contact1ID", LabelText) Then
                Return LabelText
            Else
                ' The English text given as the second argument is "Contact 1 ID", while the key
                ' stays "Contact1ID".
                Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Contact1ID")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A Contact1ID with no value hides the field in View mode. Add mode
                            ' shows it even when empty.
                            If PupilID_Contact1ID Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second contact reference. It mirrors PupilID_Contact1ID and reads LKValue.Contact2ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Contact2ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Contact2ID", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            ' Keyed separately from Contact1ID, so a user rule can hide one contact field while
            ' showing the other.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Contact2ID")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the two contact fields hide independently: a set
                            ' Contact2ID shows this field even when Contact1ID is Nothing.
                            If PupilID_Contact2ID Is Nothing Then Return False Else Return True
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Relationship type for the first contact, held as a nullable Guid. The getter has the same
    ''' design-mode and missing-record results as PupilID_Contact1ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKValue = PupilID_PupilLK
            If LKValue Is Nothing Then Return Nothing
            Return LKValue.Contact1RelationshipType
        End Get
    End Property

    ''' <summary>
    ''' Label for the relationship type. A True answer from UserGetLabelDsc wins, otherwise the key
    ''' "Contact1RelationshipType" is looked up with "Contact 1 Relationship Type" as the English
    ''' text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("PupilID_Contact1RelationshipType", LabelText) Then
                Return LabelText
            Else
                Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            End If
        End Get
    End Property

End Class
