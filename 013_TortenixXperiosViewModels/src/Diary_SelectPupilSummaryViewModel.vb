Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.CompilerServices

''' <summary>
''' One row of the pupil summary list. Each model field is exposed with a label, tooltip and
''' visibility rule, plus formatted text for dates and the rate duration and an IsChecked toggle
''' for each nullable field. Every setter writes straight through to ItemModel, so this class
''' holds no copy of the field values. Property names are passed as literal strings rather than
''' NameOf, so renaming a property means updating every string that names it here.
''' </summary>
Public Class Diary_SelectPupilSummaryViewModel
    Inherits ListItemBaseViewModel


#Region "Model linked properties"

#Region "ActivityPlanDsc"
    ''' <summary>
    ''' MaxLength 100 is given only to the editor attribute; the setter itself does not check
    ''' the length.
    ''' </summary>
    <VSEditor("", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' Design-time placeholder so the designer shows text without a model; it is
            ' checked before ItemModel is touched, because in design mode the constructor sets
            ' no parent.
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            ' With no model the getter ends without a Return and so yields Nothing, which the
            ' list-view rule then treats as empty.
            If Me.ItemModel Is Nothing = False Then
                ' Returns the model's text unchanged, Nothing included. Only the setter filters
                ' Nothing, so a model loaded with Nothing still reaches the bindings and counts as
                ' empty in the list-view rule below.
                Return Me.ItemModel.ActivityPlanDsc
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped before anything is marked modified, so a binding that
            ' pushes Nothing cannot clear the field; clearing it takes an empty string.
            If value Is Nothing Then Exit Property
            ' This test comes after the Nothing test, so a row without a model ignores every
            ' write: there is no notification, no flag and no PropertyModified call, and the value
            ' is not kept anywhere for later.
            If Me.ItemModel Is Nothing Then Return

            ' Read before ChangePropertyValue so PropertyModified is given the value the model
            ' held before this assignment.
            Dim previousValue = Me.ItemModel.ActivityPlanDsc
            ' The notification is raised only when ChangePropertyValue reports a change, but
            ' the modified flags below are set either way.
            If Me.ChangePropertyValue(Me.ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                ' Only ActivityPlanDsc itself is announced here. ActivityPlanDsc_Visible, which
                ' depends on whether the text is empty, gets no notification from this setter, so
                ' a bound visibility is refreshed only when something else makes the binding read
                ' again.
                Call Me.RaisePropertyChanged("ActivityPlanDsc")
            End If
            ' These four steps run whether or not ChangePropertyValue reported a change, so
            ' assigning the current value again still marks the model, the row and, when
            ' attached, the list as modified. Every model-linked setter below follows the same
            ' order.
            Me.ItemModel.MarkAsModified()
            ' Only an attached row marks its list modified. A detached row still has
            ' ParentCollection set by the constructor but leaves the list's flag alone.
            If Me.Attached Then Me.ParentCollection.Modified = True
            ' Set after the model and the list have been marked, so by the time PropertyModified
            ' runs on the next line all three flags already read True.
            Me.Modified = True
            ' Receives the name, the value read before the assignment, and True. Example: changing
            ' "Art" to "Music" passes "Art"; assigning "Art" again over "Art" passes "Art" as
            ' well, and the call still happens.
            MyBase.PropertyModified(Of String)("ActivityPlanDsc", previousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Recomputed on every read. Nothing here caches the label or raises a change for
    ''' ActivityPlanDsc_Label, so a binding shows a new language string only when it reads the
    ''' property again.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            ' Starts empty. If UserGetLabelDsc returns True, whatever strMyLabel holds afterwards
            ' is returned as it is; otherwise the language lookup below overwrites it.
            Dim strMyLabel As String = ""
            ' A user-supplied label wins; otherwise the language string under the key
            ' "ActivityPlanDsc" is used, with "Activity Plan" as fallback text. The key is a
            ' literal, so renaming the property does not rename the key.
            If Me.UserGetLabelDsc("ActivityPlanDsc", strMyLabel) = False Then
                strMyLabel = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            ' Whichever source supplied the text, it is returned without trimming or further
            ' checks.
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Combines the user-code override with a rule that hides empty text in list view only. Each
    ''' read asks UserCodeCheckVisibility again, so an override can change the answer between reads.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' A Hide or Show from the user-code override always wins; only Notspecified falls
            ' through to the list-view rule.
            Select Case Me.UserCodeCheckVisibility("ActivityPlanDsc")
                Case CheckVisibilityEnum.Hide
                    ' An explicit Hide wins even when the field has text and the row is not in
                    ' list view.
                    Return False
                Case CheckVisibilityEnum.Show
                    ' An explicit Show wins even in list view with empty text, so user code can
                    ' force an empty column to appear.
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In list view an empty field is hidden; in any other view mode it is
                    ' always shown, empty or not.
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Visual Basic's = treats Nothing and "" as equal, so a field the
                        ' model leaves as Nothing is hidden in list view just like an empty
                        ' one.
                        If Me.ActivityPlanDsc = "" Then
                            ' Example: in list view with no override, "" or Nothing gives False
                            ' and "Art" gives True. The same "" in another view mode takes the
                            ' Else below and gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside list view emptiness is not checked at all, so an edit form shows
                        ' the field for new, blank rows too.
                        Return True
                    End If
            End Select
            ' Reached only when the override returns a value other than the three handled
            ' above, which hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the label, the tooltip hook returns a string instead of a Boolean: any non-empty
    ''' result wins, and an empty or Nothing result falls through to the language lookup.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("ActivityPlanDsc")
            ' A tooltip from UserDefinedToolTip that is Nothing also counts as empty here,
            ' because = treats Nothing as "".
            If strMyToolTip = "" Then
                ' The key "ActivityPlanDsc_ToolTip" differs from the label key only by its
                ' _ToolTip suffix; the fallback text reads "Enter Activity Plan".
                strMyToolTip = XperiosLanguage.GetLanguageString("ActivityPlanDsc_ToolTip", "Enter Activity Plan")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "ActivityPlanType"
    ''' <summary>
    ''' MaxLength 1 is on the editor attribute only; the setter does not check the length.
    ''' </summary>
    <VSEditor("", "ActivityPlanType", MaxLength:=1)>
    Public Property ActivityPlanType As String
        Get
            ' The design-mode test runs before any model access, as in ActivityPlanDsc, so the
            ' designer never reads ItemModel.
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanType Value)"
            If Me.ItemModel Is Nothing = False Then
                ' A model value of Nothing is returned as Nothing; the getter puts no empty string
                ' in its place.
                Return Me.ItemModel.ActivityPlanType
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped here, so to blank the type a caller must assign "" explicitly.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.ActivityPlanType
            ' An equal value still falls through to the modified flags below; only the
            ' ActivityPlanType notification depends on the result of ChangePropertyValue.
            If Me.ChangePropertyValue(Me.ItemModel.ActivityPlanType, value, "ActivityPlanType") Then
                Call Me.RaisePropertyChanged("ActivityPlanType")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing the type from "A" to "B" passes "A" as the previous value together
            ' with True.
            MyBase.PropertyModified(Of String)("ActivityPlanType", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanType_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("ActivityPlanType", strMyLabel) = False Then
                ' Key "ActivityPlanType" with fallback "Activity Plan Type"; a user-supplied label
                ' from UserGetLabelDsc takes precedence over both.
                strMyLabel = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty or Nothing type hides the field in list view.
                        If Me.ActivityPlanType = "" Then
                            ' Example: in list view with no override, "" gives False and "W" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Every view mode other than List shows the type, empty or not.
                        Return True
                    End If
            End Select
            ' Only an override result outside Hide, Show and Notspecified reaches here, and it
            ' hides the field in every view mode.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("ActivityPlanType")
            If strMyToolTip = "" Then
                ' Key "ActivityPlanType_ToolTip", fallback "Enter Activity Plan Type", used only
                ' when UserDefinedToolTip gives nothing.
                strMyToolTip = XperiosLanguage.GetLanguageString("ActivityPlanType_ToolTip", "Enter Activity Plan Type")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "ActivityRateDuration"
    ''' <summary>
    ''' A Single with no MaxLength. Design mode shows 1 and a row with no model reads as 0.
    ''' </summary>
    <VSEditor("", "ActivityRateDuration")>
    Public Property ActivityRateDuration As Single
        Get
            ' The placeholder 1 is non-zero, so in design mode the list-view rule below keeps the
            ' field visible.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                ' The model's Single is returned as it is; no rounding happens on the way out.
                Return Me.ItemModel.ActivityRateDuration
            Else
                ' Nothing converts to 0 for a Single, so a row with no model reads as a zero
                ' duration.
                Return Nothing
            End If
        End Get
        Set(value As Single)
            ' A Single cannot be Nothing, so this setter has no Nothing guard; assigning Nothing
            ' to it in Visual Basic arrives here as 0 and is stored like any other value.
            If Me.ItemModel Is Nothing Then Return
            ' Read before the change so PropertyModified(Of Single) receives the old duration.
            ' Example: changing 1.5 to 2 passes 1.5.
            Dim previousValue = Me.ItemModel.ActivityRateDuration
            ' Single values are passed to ChangePropertyValue as they are, with no rounding.
            If Me.ChangePropertyValue(Me.ItemModel.ActivityRateDuration, value, "ActivityRateDuration") Then
                Call Me.RaisePropertyChanged("ActivityRateDuration")
                ' ActivityRateDuration_Formatted is derived from this value, so it is
                ' re-raised with it.
                Call Me.RaisePropertyChanged("ActivityRateDuration_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Called even when the new value equals the old one, so PropertyModified sees repeated
            ' writes of the same number.
            MyBase.PropertyModified(Of Single)("ActivityRateDuration", previousValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Display text for the duration. The setter raises a notification for this name whenever
    ''' ChangePropertyValue reports a change, so a binding re-reads it after each real edit.
    ''' </summary>
    Public ReadOnly Property ActivityRateDuration_Formatted As String
        Get
            Dim myFormat As String = ""
            ' A True return keeps whatever UserGetFormattedValue left in myFormat, even an empty
            ' string; only a False return leads to the default formatting below.
            If Me.UserGetFormattedValue("ActivityRateDuration", myFormat) = False Then
                ' With no user format the Single is written with the current culture, so 1.5
                ' shows as "1.5" under an English culture and "1,5" under one that uses a
                ' decimal comma.
                myFormat = String.Format("{0}", Me.ActivityRateDuration)
            End If
            ' Example with no user format: a duration of 0 formats as "0" and 2.25 as "2.25" under
            ' a culture that uses a decimal point.
            Return myFormat
        End Get
    End Property

    Public ReadOnly Property ActivityRateDuration_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("ActivityRateDuration", strMyLabel) = False Then
                ' Key "ActivityRateDuration", fallback "Activity Rate Duration".
                strMyLabel = XperiosLanguage.GetLanguageString("ActivityRateDuration", "Activity Rate Duration")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRateDuration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRateDuration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Nothing here is 0 for a Single, so a duration of exactly 0 hides the
                        ' field in list view; any other value, negative included, shows it.
                        If Me.ActivityRateDuration = Nothing Then
                            ' Example in list view with no override: 0 gives False, while 0.25 and
                            ' -1 both give True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside list view a zero duration is still shown.
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled cases reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRateDuration_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("ActivityRateDuration")
            If strMyToolTip = "" Then
                ' Key "ActivityRateDuration_ToolTip", fallback "Enter Activity Rate Duration".
                strMyToolTip = XperiosLanguage.GetLanguageString("ActivityRateDuration_ToolTip", "Enter Activity Rate Duration")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Age"
    ''' <summary>
    ''' Integer field. Design mode shows 1; a row with no model reads as 0.
    ''' </summary>
    <VSEditor("", "Age")>
    Public Property Age As Integer
        Get
            ' Design mode shows 1, which is non-zero, so the list-view rule keeps Age visible
            ' there.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                ' The model's Integer is returned directly; no range check happens here.
                Return Me.ItemModel.Age
            Else
                ' Nothing is 0 for an Integer, so a row with no model reads as age 0 and is
                ' hidden in list view.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' A write to a row without a model is discarded before previousValue is read, so the
            ' model is never dereferenced while it is Nothing.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.Age
            ' Only Age is raised on change; Age_Visible, which hides 0 in list view, gets no
            ' notification from this setter.
            If Me.ChangePropertyValue(Me.ItemModel.Age, value, "Age") Then
                Call Me.RaisePropertyChanged("Age")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing Age from 11 to 12 passes 11 to PropertyModified(Of Integer)
            ' together with True.
            MyBase.PropertyModified(Of Integer)("Age", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Age_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Age", strMyLabel) = False Then
                ' The label key and the fallback text are both "Age".
                strMyLabel = XperiosLanguage.GetLanguageString("Age", "Age")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Age_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Age")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An age of 0 counts as empty and hides the field in list view.
                        If Me.Age = Nothing Then
                            ' Example in list view with no override: Age 0 gives False and Age 12
                            ' gives True. In any other view mode both give True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only by an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property Age_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Age")
            If strMyToolTip = "" Then
                ' Key "Age_ToolTip", fallback "Enter Age".
                strMyToolTip = XperiosLanguage.GetLanguageString("Age_ToolTip", "Enter Age")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Assessment"
    ''' <summary>
    ''' Nullable Guid; an empty value means none is set. Design mode returns a placeholder Guid
    ''' before ItemModel is touched.
    ''' </summary>
    <VSEditor("", "Assessment")>
    Public Property Assessment As Guid?
        Get
            ' Design-time placeholder, returned before ItemModel is touched.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Outside design mode a value needs a model; each fallback branch below builds a fresh
            ' Guid? that holds no value.
            If Me.ItemModel Is Nothing = False Then
                ' Both an empty model value and a missing model give an empty Guid?; a value
                ' on the model is returned as it is.
                If Me.ItemModel.Assessment.HasValue = True Then
                    Return Me.ItemModel.Assessment
                Else
                    Return New Guid?
                End If
            Else
                Return New Guid?
            End If
        End Get
        Set(value As Guid?)
            ' No Nothing guard is needed: assigning Nothing to a Guid? stores "no value", which
            ' this property treats as a normal state, so clearing goes through the usual path.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.Assessment
            ' Clearing Assessment counts as a change like any other, so when ChangePropertyValue
            ' reports it, both Assessment and Assessment_Visible are raised.
            If Me.ChangePropertyValue(Me.ItemModel.Assessment, value, "Assessment") Then
                Call Me.RaisePropertyChanged("Assessment")
                ' List-view visibility depends on whether Assessment has a value, so it is
                ' re-raised with it.
                Call Me.RaisePropertyChanged("Assessment_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous value may itself have no value; PropertyModified(Of Guid?) receives it
            ' as read, empty or not.
            MyBase.PropertyModified(Of Guid?)("Assessment", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Assessment_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Assessment", strMyLabel) = False Then
                ' Key "Assessment", fallback "Assessment".
                strMyLabel = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            End If
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether Assessment holds a value. Reading it goes through the Assessment
    ''' getter, so a row without a model reads as unchecked.
    ''' </summary>
    Public Property Assessment_IsChecked As Boolean
        Get
            ' The box is checked exactly when Assessment has a value.
            Return Me.Assessment.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment so PropertyModified receives the checked state from
            ' before the toggle.
            Dim previousValue As Boolean = Me.Assessment.HasValue
            If value = False Then
                ' Assigning through the Assessment property rather than the model reuses that
                ' setter, so the model, row and list flags are set there.
                Me.Assessment = New Guid?
            Else
                Me.Assessment = New Guid?
            End If
            ' Raised on every call, even when the Assessment setter reported no change.
            Call Me.RaisePropertyChanged("Assessment_IsChecked")
            Call Me.RaisePropertyChanged("Assessment_Visible")
            ' Reported under the name Assessment_IsChecked with a Boolean old value, in addition
            ' to the Guid? change the Assessment setter reported under Assessment.
            Call MyBase.PropertyModified(Of Boolean)("Assessment_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Assessment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Assessment")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty Guid? hides the field in list view.
                        If Me.Assessment.HasValue = False Then
                            ' Example in list view with no override: an empty Assessment gives
                            ' False, and any stored Guid gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside list view an empty Assessment is still shown.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Assessment_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Assessment")
            If strMyToolTip = "" Then
                ' Key "Assessment_ToolTip", fallback "Enter Assessment".
                strMyToolTip = XperiosLanguage.GetLanguageString("Assessment_ToolTip", "Enter Assessment")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "AssessmentCode"
    ''' <summary>
    ''' MaxLength 10 on the editor attribute only. Unlike ActivityPlanDsc, this setter also
    ''' raises AssessmentCode_Visible.
    ''' </summary>
    <VSEditor("", "AssessmentCode", MaxLength:=10)>
    Public Property AssessmentCode As String
        Get
            ' The design-mode placeholder is longer than the editor's limit of 10; the limit is
            ' not enforced on reads.
            If Bootstrapper.IsDesignMode Then Return "(AssessmentCode Value)"
            If Me.ItemModel Is Nothing = False Then
                ' The code is returned as the model holds it; Nothing from the model is passed on
                ' unchanged.
                Return Me.ItemModel.AssessmentCode
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected before the model check, so neither flags nor notifications
            ' follow.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.AssessmentCode
            ' Assigning the same code again reports no change here, so no notification goes out,
            ' yet the flags below are still set.
            If Me.ChangePropertyValue(Me.ItemModel.AssessmentCode, value, "AssessmentCode") Then
                Call Me.RaisePropertyChanged("AssessmentCode")
                ' List-view visibility depends on whether the code is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("AssessmentCode_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "A1" to "B2" passes "A1" as the previous value.
            MyBase.PropertyModified(Of String)("AssessmentCode", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property AssessmentCode_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("AssessmentCode", strMyLabel) = False Then
                ' Key "AssessmentCode", fallback "Assessment Code".
                strMyLabel = XperiosLanguage.GetLanguageString("AssessmentCode", "Assessment Code")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property AssessmentCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AssessmentCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty or Nothing code hides the field in list view.
                        If Me.AssessmentCode = "" Then
                            ' Example in list view with no override: "" or Nothing gives False,
                            ' "A1" gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the handled cases gets here, and it hides the code.
            Return False
        End Get
    End Property

    Public ReadOnly Property AssessmentCode_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("AssessmentCode")
            If strMyToolTip = "" Then
                ' Key "AssessmentCode_ToolTip", fallback "Enter Assessment Code".
                strMyToolTip = XperiosLanguage.GetLanguageString("AssessmentCode_ToolTip", "Enter Assessment Code")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "ColourHex"
    ''' <summary>
    ''' MaxLength 9 on the editor attribute only; the setter does not check the length.
    ''' </summary>
    <VSEditor("", "ColourHex", MaxLength:=9)>
    Public Property ColourHex As String
        Get
            ' The placeholder text is not a colour value; it only gives the designer something to
            ' show.
            If Bootstrapper.IsDesignMode Then Return "(ColourHex Value)"
            If Me.ItemModel Is Nothing = False Then
                ' The text is returned exactly as the model holds it; nothing here parses or
                ' checks it as a colour.
                Return Me.ItemModel.ColourHex
            End If
        End Get
        Set(value As String)
            ' A Nothing colour is ignored; to clear it, assign "".
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.ColourHex
            ' No trimming or case change is applied before the value is handed to
            ' ChangePropertyValue, so " #FFF" and "#FFF" are treated as different text.
            If Me.ChangePropertyValue(Me.ItemModel.ColourHex, value, "ColourHex") Then
                Call Me.RaisePropertyChanged("ColourHex")
                ' List-view visibility depends on whether the text is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("ColourHex_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous text may be Nothing if the model started that way; it is passed on as
            ' read.
            MyBase.PropertyModified(Of String)("ColourHex", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("ColourHex", strMyLabel) = False Then
                ' Key "ColourHex", fallback "Colour Hex".
                strMyLabel = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ColourHex")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty or Nothing value hides the field in list view.
                        If Me.ColourHex = "" Then
                            ' Example in list view with no override: "" gives False and any
                            ' non-empty text, valid colour or not, gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property ColourHex_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("ColourHex")
            If strMyToolTip = "" Then
                ' Key "ColourHex_ToolTip", fallback "Enter Colour Hex".
                strMyToolTip = XperiosLanguage.GetLanguageString("ColourHex_ToolTip", "Enter Colour Hex")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Description"
    ''' <summary>
    ''' MaxLength 1000 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "Description", MaxLength:=1000)>
    Public Property Description As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Description Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the model's description as it is, with no shortening to the editor's
                ' limit of 1000.
                Return Me.ItemModel.Description
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped; an empty string is accepted and stored like any other text.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.Description
            ' Only Description is raised; Description_Visible gets no notification from this
            ' setter.
            If Me.ChangePropertyValue(Me.ItemModel.Description, value, "Description") Then
                Call Me.RaisePropertyChanged("Description")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: replacing "Trip" with "Trip to museum" passes "Trip" as the previous value.
            MyBase.PropertyModified(Of String)("Description", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Description", strMyLabel) = False Then
                ' Key and fallback are both "Description".
                strMyLabel = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Description")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing description hides the field in list view.
                        If Me.Description = "" Then
                            ' Example in list view with no override: "" gives False, " " (a single
                            ' space) gives True because only an exact empty string or Nothing
                            ' counts as empty.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property Description_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Description")
            If strMyToolTip = "" Then
                ' Key "Description_ToolTip", fallback "Enter Description".
                strMyToolTip = XperiosLanguage.GetLanguageString("Description_ToolTip", "Enter Description")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "DiaryID"
    ''' <summary>
    ''' Non-nullable Guid, so it always has some value and has no IsChecked toggle.
    ''' </summary>
    <VSEditor("", "DiaryID")>
    Public Property DiaryID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                ' The Guid is non-nullable, so the model's value is returned directly with no
                ' HasValue test.
                Return Me.ItemModel.DiaryID
            Else
                ' With no model this returns the default value of Guid.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Unlike the string setters there is no Nothing guard; a Guid cannot be Nothing,
            ' only default.
            If Me.ItemModel Is Nothing Then Return
            ' Read after the model check, so a row without a model never reaches this line.
            Dim previousValue = Me.ItemModel.DiaryID
            ' Only DiaryID is raised; DiaryID_Visible does not depend on the value, so it needs no
            ' refresh.
            If Me.ChangePropertyValue(Me.ItemModel.DiaryID, value, "DiaryID") Then
                Call Me.RaisePropertyChanged("DiaryID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Called for every write that reaches here, including one that assigns the DiaryID
            ' already held.
            MyBase.PropertyModified(Of Guid)("DiaryID", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("DiaryID", strMyLabel) = False Then
                ' Key "DiaryID", fallback "Diary ID".
                strMyLabel = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                    Else
                    End If
                    ' The List branch is empty, so with no user override DiaryID is always
                    ' shown, in list view too, whatever its value.
                    Return True
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("DiaryID")
            If strMyToolTip = "" Then
                ' Key "DiaryID_ToolTip", fallback "Enter Diary ID".
                strMyToolTip = XperiosLanguage.GetLanguageString("DiaryID_ToolTip", "Enter Diary ID")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "DOB"
    ''' <summary>
    ''' Text for DOB as shown in the list; read-only and refreshed through the DOB setter.
    ''' </summary>
    Public ReadOnly Property DOB_Formatted As String
        Get
            ' Starts as an empty string so that, with no user format and no date, an empty string
            ' is returned rather than Nothing.
            Dim myFormat As String = ""
            ' A user-supplied format takes precedence and its text is returned as given.
            If Me.UserGetFormattedValue("DOB", myFormat) = False Then
                ' With no user format and no date the result stays an empty string.
                If Me.DOB Is Nothing = False Then
                    ' The month abbreviation follows CurrentUICulture, not CurrentCulture. The
                    ' pattern gives a two-digit day, abbreviated month and two-digit year
                    ' joined by literal hyphens.
                    myFormat = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.DOB)
                End If
            End If
            ' Example: with no user format and no DOB the result is ""; with a date the result has
            ' three hyphen-separated parts, such as a day of 5 written as "05".
            Return myFormat
        End Get
    End Property

    ''' <summary>
    ''' Nullable date; an empty value means none is set and shows as unchecked.
    ''' </summary>
    <VSEditor("", "DOB")>
    Public Property DOB As DateTime?
        Get
            ' The string is turned into a date by Visual Basic's implicit run-time conversion,
            ' which needs Option Strict Off to compile.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' With a model present, a stored date is passed through; the inner test only replaces
            ' a missing value with a fresh empty DateTime?.
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.DOB Is Nothing = False Then
                    Return Me.ItemModel.DOB
                Else
                    Return New DateTime?
                End If
            Else
                Return New DateTime?
            End If
        End Get
        Set(value As DateTime?)
            ' No Nothing guard: assigning Nothing to a DateTime? means "no date", and that write
            ' is handled like any other.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.DOB
            ' When ChangePropertyValue reports a change, three notifications follow: the value,
            ' its formatted text and its list-view visibility.
            If Me.ChangePropertyValue(Me.ItemModel.DOB, value, "DOB") Then
                Call Me.RaisePropertyChanged("DOB")
                ' The formatted text and the list-view visibility both derive from DOB, so
                ' both are re-raised with it.
                Call Me.RaisePropertyChanged("DOB_Formatted")
                Call Me.RaisePropertyChanged("DOB_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Reported as DateTime?; for a first entry the previous value has no date.
            MyBase.PropertyModified(Of DateTime?)("DOB", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property DOB_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("DOB", strMyLabel) = False Then
                ' Key and fallback are both "DOB".
                strMyLabel = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether DOB holds a date; a row without a model reads as unchecked through
    ''' the DOB getter.
    ''' </summary>
    Public Property DOB_IsChecked As Boolean
        Get
            ' The box is checked exactly when DOB has a value.
            Return Me.DOB.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment below so PropertyModified is told the checked
            ' state from before the toggle.
            Dim previousValue As Boolean = Me.DOB.HasValue
            If value = False Then
                ' Unchecking goes through the DOB setter, which raises DOB_Formatted and
                ' DOB_Visible when a date was there and marks the model, row and list.
                Me.DOB = New DateTime?
            Else
                ' Setting True stores today's local date at midnight and replaces any date
                ' already held; setting False clears it. The assignment goes through the DOB
                ' setter, so DOB_Formatted and DOB_Visible are raised and the row is marked
                ' modified there.
                Me.DOB = New DateTime?(DateTime.Now.Date)
            End If
            ' Raised on every call, even when the DOB setter saw no change, for example when
            ' unchecking a box that was already clear.
            Call Me.RaisePropertyChanged("DOB_IsChecked")
            Call Me.RaisePropertyChanged("DOB_Visible")
            ' This reports the toggle under its own name in addition to the "DOB" change the
            ' setter already reported.
            Call MyBase.PropertyModified(Of Boolean)("DOB_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DOB")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' For a Nullable, Is Nothing means it has no value; such a date hides
                        ' the field in list view.
                        If Me.DOB Is Nothing Then
                            ' Example in list view with no override: no date gives False and any
                            ' date gives True; outside list view both give True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("DOB")
            If strMyToolTip = "" Then
                ' Key "DOB_ToolTip", fallback "Enter DOB".
                strMyToolTip = XperiosLanguage.GetLanguageString("DOB_ToolTip", "Enter DOB")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Duration"
    ''' <summary>
    ''' Integer field; a row with no model reads as 0.
    ''' </summary>
    <VSEditor("", "Duration")>
    Public Property Duration As Integer
        Get
            ' Design mode shows 1, so the field stays visible in a designer list view.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                ' The model's Integer is returned directly; no unit conversion happens here.
                Return Me.ItemModel.Duration
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' A row without a model drops the write before any flag is set.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.Duration
            ' Only Duration is raised; unlike ActivityRateDuration there is no formatted companion
            ' to refresh.
            If Me.ChangePropertyValue(Me.ItemModel.Duration, value, "Duration") Then
                Call Me.RaisePropertyChanged("Duration")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing Duration from 30 to 45 passes 30 as the previous value.
            MyBase.PropertyModified(Of Integer)("Duration", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Duration", strMyLabel) = False Then
                ' Key and fallback are both "Duration".
                strMyLabel = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' A duration of 0 counts as empty and hides the field in list view.
                        If Me.Duration = Nothing Then
                            ' Example in list view with no override: Duration 0 gives False, 45
                            ' gives True, and -5 also gives True because only 0 equals Nothing.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Duration")
            If strMyToolTip = "" Then
                ' Key "Duration_ToolTip", fallback "Enter Duration".
                strMyToolTip = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Email"
    ''' <summary>
    ''' MaxLength 100 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            If Me.ItemModel Is Nothing = False Then
                ' The address is returned as stored, with no format check.
                Return Me.ItemModel.Email
            End If
        End Get
        Set(value As String)
            ' A Nothing email is ignored; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.Email
            ' Only Email is raised on change; Email_Visible, which depends on emptiness, gets no
            ' notification from this setter.
            If Me.ChangePropertyValue(Me.ItemModel.Email, value, "Email") Then
                Call Me.RaisePropertyChanged("Email")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "a@x" to "b@x" passes "a@x" as the previous value.
            MyBase.PropertyModified(Of String)("Email", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Email", strMyLabel) = False Then
                ' Key and fallback are both "Email".
                strMyLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing email hides the field in list view.
                        If Me.Email = "" Then
                            ' Example in list view with no override: "" gives False and any
                            ' non-empty text gives True, whether or not it looks like an address.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Email")
            If strMyToolTip = "" Then
                ' Key "Email_ToolTip", fallback "Enter Email".
                strMyToolTip = XperiosLanguage.GetLanguageString("Email_ToolTip", "Enter Email")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "FinishDate"
    ''' <summary>
    ''' Same date-only pattern and culture rule as DOB_Formatted; empty when no date and no user
    ''' format.
    ''' </summary>
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            ' Starts empty so a row with no finish date and no user format shows blank text rather
            ' than Nothing.
            Dim myFormat As String = ""
            If Me.UserGetFormattedValue("FinishDate", myFormat) = False Then
                If Me.FinishDate Is Nothing = False Then
                    ' CurrentUICulture decides the month abbreviation, so the same date can read
                    ' differently on two machines set to different UI languages.
                    myFormat = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.FinishDate)
                End If
            End If
            ' Whatever text was chosen is returned without trimming or padding.
            Return myFormat
        End Get
    End Property

    ''' <summary>
    ''' Nullable date; design mode returns a string placeholder that Visual Basic converts to a
    ''' date.
    ''' </summary>
    <VSEditor("", "FinishDate")>
    Public Property FinishDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If Me.ItemModel Is Nothing = False Then
                ' A model with no finish date gives a fresh empty DateTime?, the same as a row
                ' without a model.
                If Me.ItemModel.FinishDate Is Nothing = False Then
                    Return Me.ItemModel.FinishDate
                Else
                    Return New DateTime?
                End If
            Else
                Return New DateTime?
            End If
        End Get
        Set(value As DateTime?)
            ' No Nothing guard: Nothing means "no finish date" and is stored through the usual
            ' path.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.FinishDate
            ' A real change raises the value, its formatted text and its visibility together, so
            ' all three bindings refresh at once.
            If Me.ChangePropertyValue(Me.ItemModel.FinishDate, value, "FinishDate") Then
                Call Me.RaisePropertyChanged("FinishDate")
                ' Formatted text and list-view visibility derive from FinishDate, so both are
                ' re-raised.
                Call Me.RaisePropertyChanged("FinishDate_Formatted")
                Call Me.RaisePropertyChanged("FinishDate_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous finish date, or no date, is passed as read before the assignment.
            MyBase.PropertyModified(Of DateTime?)("FinishDate", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("FinishDate", strMyLabel) = False Then
                ' Key "FinishDate", fallback "Finish Date".
                strMyLabel = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when FinishDate has a value; a row without a model reads as unchecked.
    ''' </summary>
    Public Property FinishDate_IsChecked As Boolean
        Get
            Return Me.FinishDate.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the assignment so PropertyModified is given the checked state from
            ' before the toggle.
            Dim previousValue As Boolean = Me.FinishDate.HasValue
            If value = False Then
                ' Unchecking goes through the FinishDate setter, so the formatted text and
                ' visibility are raised there when a date was cleared.
                Me.FinishDate = New DateTime?
            Else
                ' Setting True replaces any finish date already held with today's date at
                ' midnight; setting False clears it.
                Me.FinishDate = New DateTime?(DateTime.Now.Date)
            End If
            ' Raised on every call, whether or not the FinishDate setter reported a change.
            Call Me.RaisePropertyChanged("FinishDate_IsChecked")
            Call Me.RaisePropertyChanged("FinishDate_Visible")
            ' Reported under FinishDate_IsChecked with a Boolean old value, separate from the
            ' DateTime? change reported under FinishDate.
            Call MyBase.PropertyModified(Of Boolean)("FinishDate_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FinishDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' No finish date hides the field in list view.
                        If Me.FinishDate Is Nothing Then
                            ' Example in list view with no override: no date gives False, any date
                            ' gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("FinishDate")
            If strMyToolTip = "" Then
                ' Key "FinishDate_ToolTip", fallback "Enter Finish Date".
                strMyToolTip = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "FirstName"
    ''' <summary>
    ''' MaxLength 30 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored first name; the editor's limit of 30 is not applied here.
                Return Me.ItemModel.FirstName
            End If
        End Get
        Set(value As String)
            ' A Nothing name is dropped before the model check, leaving the stored name unchanged.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.FirstName
            ' Only FirstName is raised; FirstName_Visible gets no notification from this setter.
            If Me.ChangePropertyValue(Me.ItemModel.FirstName, value, "FirstName") Then
                Call Me.RaisePropertyChanged("FirstName")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "Sam" to "Samuel" passes "Sam" as the previous value.
            MyBase.PropertyModified(Of String)("FirstName", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("FirstName", strMyLabel) = False Then
                ' Key "FirstName", fallback "First Name".
                strMyLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing first name hides the field in list view.
                        If Me.FirstName = "" Then
                            ' Example in list view with no override: "" or Nothing gives False,
                            ' "Sam" gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("FirstName")
            If strMyToolTip = "" Then
                ' Key "FirstName_ToolTip", fallback "Enter First Name".
                strMyToolTip = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Frequency"
    ''' <summary>
    ''' MaxLength 1 on the editor attribute only; the setter does not check the length.
    ''' </summary>
    <VSEditor("", "Frequency", MaxLength:=1)>
    Public Property Frequency As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Frequency Value)"
            If Me.ItemModel Is Nothing = False Then
                ' The one-character limit on the editor is not checked here; longer model text is
                ' returned in full.
                Return Me.ItemModel.Frequency
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; assign "" to clear the frequency.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.Frequency
            ' Only Frequency is raised on change.
            If Me.ChangePropertyValue(Me.ItemModel.Frequency, value, "Frequency") Then
                Call Me.RaisePropertyChanged("Frequency")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "W" to "M" passes "W" as the previous value.
            MyBase.PropertyModified(Of String)("Frequency", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Frequency_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Frequency", strMyLabel) = False Then
                ' Key and fallback are both "Frequency".
                strMyLabel = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Frequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Frequency")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing frequency hides the field in list view.
                        If Me.Frequency = "" Then
                            ' Example in list view with no override: "" gives False, "W" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property Frequency_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Frequency")
            If strMyToolTip = "" Then
                ' Key "Frequency_ToolTip", fallback "Enter Frequency".
                strMyToolTip = XperiosLanguage.GetLanguageString("Frequency_ToolTip", "Enter Frequency")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "HasHire"
    ''' <summary>
    ''' Held as an Integer, not a Boolean. Design mode shows 1; a row with no model reads as 0.
    ''' </summary>
    <VSEditor("", "HasHire")>
    Public Property HasHire As Integer
        Get
            ' Design mode shows 1, a non-zero value, so the field is visible in a designer list
            ' view.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                ' The model's Integer is returned as it is; this class does not map it to True or
                ' False.
                Return Me.ItemModel.HasHire
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' An Integer cannot be Nothing, so only a missing model stops the write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.HasHire
            ' Only HasHire is raised on change; HasHire_Visible gets no notification here.
            If Me.ChangePropertyValue(Me.ItemModel.HasHire, value, "HasHire") Then
                Call Me.RaisePropertyChanged("HasHire")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing HasHire from 0 to 1 passes 0 as the previous value.
            MyBase.PropertyModified(Of Integer)("HasHire", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property HasHire_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("HasHire", strMyLabel) = False Then
                ' Key "HasHire", fallback "Has Hire".
                strMyLabel = XperiosLanguage.GetLanguageString("HasHire", "Has Hire")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property HasHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HasHire")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' A HasHire of 0 counts as empty and hides the field in list view; any
                        ' other value shows it.
                        If Me.HasHire = Nothing Then
                            ' Example in list view with no override: 0 gives False, while 1 and 2
                            ' both give True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property HasHire_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("HasHire")
            If strMyToolTip = "" Then
                ' Key "HasHire_ToolTip", fallback "Enter Has Hire".
                strMyToolTip = XperiosLanguage.GetLanguageString("HasHire_ToolTip", "Enter Has Hire")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "HireID"
    ''' <summary>
    ''' Nullable Guid; an empty value means none is set. Design mode returns a placeholder
    ''' before ItemModel is touched.
    ''' </summary>
    <VSEditor("", "HireID")>
    Public Property HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A value comes only from the model; both fallback branches below give an empty Guid?.
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.HireID.HasValue = True Then
                    Return Me.ItemModel.HireID
                Else
                    Return New Guid?
                End If
            Else
                Return New Guid?
            End If
        End Get
        Set(value As Guid?)
            ' A row without a model ignores the write; clearing with Nothing is otherwise a normal
            ' write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.HireID
            ' Clearing or setting HireID raises both the value and its list-view visibility when
            ' ChangePropertyValue reports the change.
            If Me.ChangePropertyValue(Me.ItemModel.HireID, value, "HireID") Then
                Call Me.RaisePropertyChanged("HireID")
                ' List-view visibility depends on whether HireID has a value, so it is
                ' re-raised with it.
                Call Me.RaisePropertyChanged("HireID_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous HireID, possibly empty, is passed as read.
            MyBase.PropertyModified(Of Guid?)("HireID", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property HireID_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("HireID", strMyLabel) = False Then
                ' Key "HireID", fallback "Hire ID".
                strMyLabel = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Reflects only whether HireID holds a value; a row without a model reads as unchecked.
    ''' </summary>
    Public Property HireID_IsChecked As Boolean
        Get
            ' The box is checked exactly when HireID has a value.
            Return Me.HireID.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment so PropertyModified receives the checked state from
            ' before the toggle.
            Dim previousValue As Boolean = Me.HireID.HasValue
            If value = False Then
                ' Unchecking goes through the HireID setter, so the model, row and list flags are
                ' set there.
                Me.HireID = New Guid?
            Else
                Me.HireID = New Guid?
            End If
            ' Raised on every call, whether or not the HireID setter saw a change.
            Call Me.RaisePropertyChanged("HireID_IsChecked")
            Call Me.RaisePropertyChanged("HireID_Visible")
            ' Reported under HireID_IsChecked with a Boolean old value, in addition to whatever
            ' the HireID setter reported.
            Call MyBase.PropertyModified(Of Boolean)("HireID_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty HireID hides the field in list view.
                        If Me.HireID.HasValue = False Then
                            ' Example in list view with no override: an empty HireID gives False,
                            ' any stored Guid gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("HireID")
            If strMyToolTip = "" Then
                ' Key "HireID_ToolTip", fallback "Enter Hire ID".
                strMyToolTip = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "HireStatus"
    ''' <summary>
    ''' MaxLength 1 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "HireStatus", MaxLength:=1)>
    Public Property HireStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(HireStatus Value)"
            If Me.ItemModel Is Nothing = False Then
                ' The status text is returned as stored, Nothing included.
                Return Me.ItemModel.HireStatus
            End If
        End Get
        Set(value As String)
            ' A Nothing status is dropped; assign "" to blank it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.HireStatus
            ' Only HireStatus is raised; HireStatus_Visible gets no notification from this setter.
            If Me.ChangePropertyValue(Me.ItemModel.HireStatus, value, "HireStatus") Then
                Call Me.RaisePropertyChanged("HireStatus")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "P" to "C" passes "P" as the previous value.
            MyBase.PropertyModified(Of String)("HireStatus", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property HireStatus_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("HireStatus", strMyLabel) = False Then
                ' Key "HireStatus", fallback "Hire Status".
                strMyLabel = XperiosLanguage.GetLanguageString("HireStatus", "Hire Status")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property HireStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing status hides the field in list view.
                        If Me.HireStatus = "" Then
                            ' Example in list view with no override: "" gives False, "P" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property HireStatus_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("HireStatus")
            If strMyToolTip = "" Then
                ' Key "HireStatus_ToolTip", fallback "Enter Hire Status".
                strMyToolTip = XperiosLanguage.GetLanguageString("HireStatus_ToolTip", "Enter Hire Status")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "LastName"
    ''' <summary>
    ''' MaxLength 30 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored last name without applying the editor's limit of 30.
                Return Me.ItemModel.LastName
            End If
        End Get
        Set(value As String)
            ' A Nothing name leaves the stored name as it is.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.LastName
            ' Only LastName is raised on change.
            If Me.ChangePropertyValue(Me.ItemModel.LastName, value, "LastName") Then
                Call Me.RaisePropertyChanged("LastName")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "Lee" to "Leigh" passes "Lee" as the previous value.
            MyBase.PropertyModified(Of String)("LastName", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("LastName", strMyLabel) = False Then
                ' Key "LastName", fallback "Last Name".
                strMyLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing last name hides the field in list view.
                        If Me.LastName = "" Then
                            ' Example in list view with no override: "" gives False, "Lee" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("LastName")
            If strMyToolTip = "" Then
                ' Key "LastName_ToolTip", fallback "Enter Last Name".
                strMyToolTip = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "LeaveRequestDate"
    ''' <summary>
    ''' Same date-only pattern and culture rule as DOB_Formatted; empty when no date and no user
    ''' format.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            ' Starts empty so a missing request date with no user format shows as blank text.
            Dim myFormat As String = ""
            If Me.UserGetFormattedValue("LeaveRequestDate", myFormat) = False Then
                If Me.LeaveRequestDate Is Nothing = False Then
                    ' The dd-MMM-yy pattern drops any time of day the model holds, so two requests
                    ' on the same day show the same text.
                    myFormat = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestDate)
                End If
            End If
            ' Returned without padding, so its length varies with the month abbreviation of the UI
            ' culture.
            Return myFormat
        End Get
    End Property

    ''' <summary>
    ''' Nullable date; an empty value means none is set and shows as unchecked.
    ''' </summary>
    <VSEditor("", "LeaveRequestDate")>
    Public Property LeaveRequestDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If Me.ItemModel Is Nothing = False Then
                ' A model with no request date gives an empty DateTime?, matching the no-model
                ' branch.
                If Me.ItemModel.LeaveRequestDate Is Nothing = False Then
                    Return Me.ItemModel.LeaveRequestDate
                Else
                    Return New DateTime?
                End If
            Else
                Return New DateTime?
            End If
        End Get
        Set(value As DateTime?)
            ' Nothing clears the date through the usual path; only a missing model stops the
            ' write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.LeaveRequestDate
            ' A real change raises the value, its formatted text and its visibility together.
            If Me.ChangePropertyValue(Me.ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
                Call Me.RaisePropertyChanged("LeaveRequestDate")
                ' Formatted text and list-view visibility derive from LeaveRequestDate, so
                ' both are re-raised.
                Call Me.RaisePropertyChanged("LeaveRequestDate_Formatted")
                Call Me.RaisePropertyChanged("LeaveRequestDate_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous date, or no date, is passed as read before the assignment.
            MyBase.PropertyModified(Of DateTime?)("LeaveRequestDate", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("LeaveRequestDate", strMyLabel) = False Then
                ' Key "LeaveRequestDate", fallback "Leave Request Date".
                strMyLabel = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when a request date is held; a row without a model reads as unchecked.
    ''' </summary>
    Public Property LeaveRequestDate_IsChecked As Boolean
        Get
            Return Me.LeaveRequestDate.HasValue
        End Get
        Set(value As Boolean)
            Dim previousValue As Boolean = Me.LeaveRequestDate.HasValue
            If value = False Then
                ' Unchecking goes through the LeaveRequestDate setter, which raises the formatted
                ' text and visibility when a date was cleared.
                Me.LeaveRequestDate = New DateTime?
            Else
                ' Setting True replaces any request date already held with today's date at
                ' midnight; setting False clears it.
                Me.LeaveRequestDate = New DateTime?(DateTime.Now.Date)
            End If
            ' Raised on every call, even when the setter reported no change.
            Call Me.RaisePropertyChanged("LeaveRequestDate_IsChecked")
            Call Me.RaisePropertyChanged("LeaveRequestDate_Visible")
            ' Reported under LeaveRequestDate_IsChecked with a Boolean old value, separate from
            ' the DateTime? change.
            Call MyBase.PropertyModified(Of Boolean)("LeaveRequestDate_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' No request date hides the field in list view.
                        If Me.LeaveRequestDate Is Nothing Then
                            ' Example in list view with no override: no date gives False, any date
                            ' gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("LeaveRequestDate")
            If strMyToolTip = "" Then
                ' Key "LeaveRequestDate_ToolTip", fallback "Enter Leave Request Date".
                strMyToolTip = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "LeaveRequestInfo"
    ''' <summary>
    ''' MaxLength 1000 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "LeaveRequestInfo", MaxLength:=1000)>
    Public Property LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored text in full; the editor's limit of 1000 is not applied on
                ' reads.
                Return Me.ItemModel.LeaveRequestInfo
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped; assign "" to clear the info.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.LeaveRequestInfo
            ' Only LeaveRequestInfo is raised; its visibility gets no notification from this
            ' setter.
            If Me.ChangePropertyValue(Me.ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                Call Me.RaisePropertyChanged("LeaveRequestInfo")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: appending text to "Holiday" passes "Holiday" as the previous value.
            MyBase.PropertyModified(Of String)("LeaveRequestInfo", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("LeaveRequestInfo", strMyLabel) = False Then
                ' Key "LeaveRequestInfo", fallback "Leave Request Info".
                strMyLabel = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestInfo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing info hides the field in list view.
                        If Me.LeaveRequestInfo = "" Then
                            ' Example in list view with no override: "" gives False, any other
                            ' text gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("LeaveRequestInfo")
            If strMyToolTip = "" Then
                ' Key "LeaveRequestInfo_ToolTip", fallback "Enter Leave Request Info".
                strMyToolTip = XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "LessonAttendedCount"
    ''' <summary>
    ''' Integer count; a row with no model reads as 0.
    ''' </summary>
    <VSEditor("", "LessonAttendedCount")>
    Public Property LessonAttendedCount As Integer
        Get
            ' Design mode shows a count of 1, so the designer list view keeps the column.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                ' The model's count is returned directly; negative values are not rejected here.
                Return Me.ItemModel.LessonAttendedCount
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' A row without a model drops the write before any flag changes.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.LessonAttendedCount
            ' Only LessonAttendedCount is raised on change.
            If Me.ChangePropertyValue(Me.ItemModel.LessonAttendedCount, value, "LessonAttendedCount") Then
                Call Me.RaisePropertyChanged("LessonAttendedCount")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: raising the count from 4 to 5 passes 4 as the previous value.
            MyBase.PropertyModified(Of Integer)("LessonAttendedCount", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property LessonAttendedCount_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("LessonAttendedCount", strMyLabel) = False Then
                ' Key "LessonAttendedCount", fallback "Lesson Attended Count".
                strMyLabel = XperiosLanguage.GetLanguageString("LessonAttendedCount", "Lesson Attended Count")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property LessonAttendedCount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LessonAttendedCount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' A count of 0 hides the field in list view, so a row with no attended
                        ' lessons shows nothing there rather than 0.
                        If Me.LessonAttendedCount = Nothing Then
                            ' Example in list view with no override: 0 gives False, 5 gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property LessonAttendedCount_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("LessonAttendedCount")
            If strMyToolTip = "" Then
                ' Key "LessonAttendedCount_ToolTip", fallback "Enter Lesson Attended Count".
                strMyToolTip = XperiosLanguage.GetLanguageString("LessonAttendedCount_ToolTip", "Enter Lesson Attended Count")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "LessonMissedCount"
    ''' <summary>
    ''' Integer count; a row with no model reads as 0.
    ''' </summary>
    <VSEditor("", "LessonMissedCount")>
    Public Property LessonMissedCount As Integer
        Get
            ' Design mode shows 1, keeping the column visible in a designer list view.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                ' Returned as stored; this class does not relate it to LessonAttendedCount.
                Return Me.ItemModel.LessonMissedCount
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only a missing model stops the write; any Integer, 0 included, is accepted.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.LessonMissedCount
            ' Only LessonMissedCount is raised on change.
            If Me.ChangePropertyValue(Me.ItemModel.LessonMissedCount, value, "LessonMissedCount") Then
                Call Me.RaisePropertyChanged("LessonMissedCount")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing the count from 2 to 3 passes 2 as the previous value.
            MyBase.PropertyModified(Of Integer)("LessonMissedCount", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property LessonMissedCount_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("LessonMissedCount", strMyLabel) = False Then
                ' Key "LessonMissedCount", fallback "Lesson Missed Count".
                strMyLabel = XperiosLanguage.GetLanguageString("LessonMissedCount", "Lesson Missed Count")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property LessonMissedCount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LessonMissedCount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' A count of 0 hides the field in list view, so a row with no missed
                        ' lessons shows nothing there rather than 0.
                        If Me.LessonMissedCount = Nothing Then
                            ' Example in list view with no override: 0 gives False, 3 gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property LessonMissedCount_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("LessonMissedCount")
            If strMyToolTip = "" Then
                ' Key "LessonMissedCount_ToolTip", fallback "Enter Lesson Missed Count".
                strMyToolTip = XperiosLanguage.GetLanguageString("LessonMissedCount_ToolTip", "Enter Lesson Missed Count")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Location"
    ''' <summary>
    ''' MaxLength 250 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "Location", MaxLength:=250)>
    Public Property Location As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Location Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored location without applying the editor's limit of 250.
                Return Me.ItemModel.Location
            End If
        End Get
        Set(value As String)
            ' A Nothing location is ignored; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.Location
            ' Only Location is raised on change.
            If Me.ChangePropertyValue(Me.ItemModel.Location, value, "Location") Then
                Call Me.RaisePropertyChanged("Location")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "Hall" to "Room 2" passes "Hall" as the previous value.
            MyBase.PropertyModified(Of String)("Location", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Location_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Location", strMyLabel) = False Then
                ' Key and fallback are both "Location".
                strMyLabel = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Location_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Location")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing location hides the field in list view.
                        If Me.Location = "" Then
                            ' Example in list view with no override: "" gives False, "Hall" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property Location_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Location")
            If strMyToolTip = "" Then
                ' Key "Location_ToolTip", fallback "Enter Location".
                strMyToolTip = XperiosLanguage.GetLanguageString("Location_ToolTip", "Enter Location")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "LookedAfterChild"
    ''' <summary>
    ''' Boolean field. Design mode and a row with no model both read as False.
    ''' </summary>
    <VSEditor("", "LookedAfterChild")>
    Public Property LookedAfterChild As Boolean
        Get
            ' Design mode returns False, the same as a row without a model, so the designer shows
            ' an unset flag.
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ItemModel Is Nothing = False Then
                ' The model's Boolean is returned directly.
                Return Me.ItemModel.LookedAfterChild
            Else
                ' Nothing converts to False for a Boolean.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' A Boolean cannot be Nothing, so only a missing model stops the write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.LookedAfterChild
            ' Only LookedAfterChild is raised; its visibility does not depend on the value, so it
            ' needs no refresh.
            If Me.ChangePropertyValue(Me.ItemModel.LookedAfterChild, value, "LookedAfterChild") Then
                Call Me.RaisePropertyChanged("LookedAfterChild")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: switching from False to True passes False as the previous value.
            MyBase.PropertyModified(Of Boolean)("LookedAfterChild", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property LookedAfterChild_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("LookedAfterChild", strMyLabel) = False Then
                ' Key "LookedAfterChild", fallback "Looked After Child".
                strMyLabel = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property LookedAfterChild_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LookedAfterChild")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                    Else
                    End If
                    ' The List branch is empty, so with no user override this flag is always
                    ' shown, False included.
                    Return True
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property LookedAfterChild_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("LookedAfterChild")
            If strMyToolTip = "" Then
                ' Key "LookedAfterChild_ToolTip", fallback "Enter Looked After Child".
                strMyToolTip = XperiosLanguage.GetLanguageString("LookedAfterChild_ToolTip", "Enter Looked After Child")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Mobile1"
    ''' <summary>
    ''' MaxLength 20 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "Mobile1", MaxLength:=20)>
    Public Property Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored number as text, with no digit or length check.
                Return Me.ItemModel.Mobile1
            End If
        End Get
        Set(value As String)
            ' A Nothing number is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.Mobile1
            ' Only Mobile1 is raised on change.
            If Me.ChangePropertyValue(Me.ItemModel.Mobile1, value, "Mobile1") Then
                Call Me.RaisePropertyChanged("Mobile1")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing one number to another passes the old text as the previous value.
            MyBase.PropertyModified(Of String)("Mobile1", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Mobile1", strMyLabel) = False Then
                ' Key "Mobile1", fallback "Mobile 1".
                strMyLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing number hides the field in list view.
                        If Me.Mobile1 = "" Then
                            ' Example in list view with no override: "" gives False and any
                            ' non-empty text gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property Mobile1_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Mobile1")
            If strMyToolTip = "" Then
                ' Key "Mobile1_ToolTip", fallback "Enter Mobile 1".
                strMyToolTip = XperiosLanguage.GetLanguageString("Mobile1_ToolTip", "Enter Mobile 1")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Notes"
    ''' <summary>
    ''' MaxLength 1000 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "Notes", MaxLength:=1000)>
    Public Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored notes in full; the editor's limit of 1000 does not apply
                ' here.
                Return Me.ItemModel.Notes
            End If
        End Get
        Set(value As String)
            ' Nothing leaves the notes unchanged; assign "" to clear them.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.Notes
            ' Only Notes is raised; Notes_Visible gets no notification from this setter.
            If Me.ChangePropertyValue(Me.ItemModel.Notes, value, "Notes") Then
                Call Me.RaisePropertyChanged("Notes")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: editing "Late" to "Late arrival" passes "Late" as the previous value.
            MyBase.PropertyModified(Of String)("Notes", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Notes", strMyLabel) = False Then
                ' Key and fallback are both "Notes".
                strMyLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing notes hide the field in list view.
                        If Me.Notes = "" Then
                            ' Example in list view with no override: "" gives False, "Late" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Notes")
            If strMyToolTip = "" Then
                ' Key "Notes_ToolTip", fallback "Enter Notes".
                strMyToolTip = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Owner"
    ''' <summary>
    ''' Non-nullable Guid; a row with no model returns the default value of Guid.
    ''' </summary>
    <VSEditor("", "Owner")>
    Public Property Owner As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                ' The Guid is non-nullable, so the model's value is returned with no HasValue
                ' test.
                Return Me.ItemModel.Owner
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' A Guid cannot be Nothing; only a missing model stops the write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.Owner
            ' Only Owner is raised; Owner_Visible does not depend on the value.
            If Me.ChangePropertyValue(Me.ItemModel.Owner, value, "Owner") Then
                Call Me.RaisePropertyChanged("Owner")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Called even when the same Owner is assigned again.
            MyBase.PropertyModified(Of Guid)("Owner", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Owner_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Owner", strMyLabel) = False Then
                ' Key and fallback are both "Owner".
                strMyLabel = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Owner_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Owner")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                    Else
                    End If
                    ' The List branch is empty, so with no user override Owner is always
                    ' shown, in list view too.
                    Return True
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property Owner_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Owner")
            If strMyToolTip = "" Then
                ' Key "Owner_ToolTip", fallback "Enter Owner".
                strMyToolTip = XperiosLanguage.GetLanguageString("Owner_ToolTip", "Enter Owner")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "ParentGuardianEmail"
    ''' <summary>
    ''' MaxLength 200 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "ParentGuardianEmail", MaxLength:=200)>
    Public Property ParentGuardianEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ParentGuardianEmail Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored address as text, with no format check.
                Return Me.ItemModel.ParentGuardianEmail
            End If
        End Get
        Set(value As String)
            ' A Nothing address is dropped before the model check.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.ParentGuardianEmail
            ' Only ParentGuardianEmail is raised on change.
            If Me.ChangePropertyValue(Me.ItemModel.ParentGuardianEmail, value, "ParentGuardianEmail") Then
                Call Me.RaisePropertyChanged("ParentGuardianEmail")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing one address to another passes the old address as the previous
            ' value.
            MyBase.PropertyModified(Of String)("ParentGuardianEmail", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ParentGuardianEmail_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("ParentGuardianEmail", strMyLabel) = False Then
                ' Key "ParentGuardianEmail", fallback "Parent Guardian Email".
                strMyLabel = XperiosLanguage.GetLanguageString("ParentGuardianEmail", "Parent Guardian Email")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property ParentGuardianEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ParentGuardianEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing email hides the field in list view.
                        If Me.ParentGuardianEmail = "" Then
                            ' Example in list view with no override: "" gives False and any
                            ' non-empty text gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property ParentGuardianEmail_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("ParentGuardianEmail")
            If strMyToolTip = "" Then
                ' Key "ParentGuardianEmail_ToolTip", fallback "Enter Parent Guardian Email".
                strMyToolTip = XperiosLanguage.GetLanguageString("ParentGuardianEmail_ToolTip", "Enter Parent Guardian Email")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PayClaimProcessed"
    ''' <summary>
    ''' Same date-only pattern and culture rule as DOB_Formatted; empty when no date and no user
    ''' format.
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_Formatted As String
        Get
            ' Starts empty so a claim with no processed date and no user format shows as blank
            ' text.
            Dim myFormat As String = ""
            If Me.UserGetFormattedValue("PayClaimProcessed", myFormat) = False Then
                If Me.PayClaimProcessed Is Nothing = False Then
                    ' The processed date is written with the dd-MMM-yy pattern of the UI culture,
                    ' dropping any time of day.
                    myFormat = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.PayClaimProcessed)
                End If
            End If
            ' Returned as chosen, empty when neither a user format nor a date is present.
            Return myFormat
        End Get
    End Property

    ''' <summary>
    ''' Nullable date; an empty value means none is set and shows as unchecked.
    ''' </summary>
    <VSEditor("", "PayClaimProcessed")>
    Public Property PayClaimProcessed As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If Me.ItemModel Is Nothing = False Then
                ' A model with no processed date gives an empty DateTime?, as does a row without a
                ' model.
                If Me.ItemModel.PayClaimProcessed Is Nothing = False Then
                    Return Me.ItemModel.PayClaimProcessed
                Else
                    Return New DateTime?
                End If
            Else
                Return New DateTime?
            End If
        End Get
        Set(value As DateTime?)
            ' Nothing clears the date through the normal path; only a missing model stops the
            ' write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.PayClaimProcessed
            ' A real change refreshes the value, its formatted text and its visibility together.
            If Me.ChangePropertyValue(Me.ItemModel.PayClaimProcessed, value, "PayClaimProcessed") Then
                Call Me.RaisePropertyChanged("PayClaimProcessed")
                ' Formatted text and list-view visibility derive from PayClaimProcessed, so
                ' both are re-raised.
                Call Me.RaisePropertyChanged("PayClaimProcessed_Formatted")
                Call Me.RaisePropertyChanged("PayClaimProcessed_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous date, or no date, is passed as read.
            MyBase.PropertyModified(Of DateTime?)("PayClaimProcessed", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PayClaimProcessed_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PayClaimProcessed", strMyLabel) = False Then
                ' Key "PayClaimProcessed", fallback "Pay Claim Processed".
                strMyLabel = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when a processed date is held; a row without a model reads as unchecked.
    ''' </summary>
    Public Property PayClaimProcessed_IsChecked As Boolean
        Get
            Return Me.PayClaimProcessed.HasValue
        End Get
        Set(value As Boolean)
            Dim previousValue As Boolean = Me.PayClaimProcessed.HasValue
            If value = False Then
                ' Unchecking goes through the PayClaimProcessed setter, which raises the formatted
                ' text and visibility when a date was cleared.
                Me.PayClaimProcessed = New DateTime?
            Else
                ' Setting True replaces any date already held with today's date at midnight;
                ' setting False clears it.
                Me.PayClaimProcessed = New DateTime?(DateTime.Now.Date)
            End If
            ' Raised on every call, even when the setter reported no change.
            Call Me.RaisePropertyChanged("PayClaimProcessed_IsChecked")
            Call Me.RaisePropertyChanged("PayClaimProcessed_Visible")
            ' Reported under PayClaimProcessed_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("PayClaimProcessed_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PayClaimProcessed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PayClaimProcessed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' No date hides the field in list view.
                        If Me.PayClaimProcessed Is Nothing Then
                            ' Example in list view with no override: no date gives False, any date
                            ' gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PayClaimProcessed")
            If strMyToolTip = "" Then
                ' Key "PayClaimProcessed_ToolTip", fallback "Enter Pay Claim Processed".
                strMyToolTip = XperiosLanguage.GetLanguageString("PayClaimProcessed_ToolTip", "Enter Pay Claim Processed")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "ProgressedFrom"
    ''' <summary>
    ''' Nullable Guid; an empty value means none is set.
    ''' </summary>
    <VSEditor("", "ProgressedFrom")>
    Public Property ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A value comes only from the model; both fallbacks below give an empty Guid?.
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.ProgressedFrom.HasValue = True Then
                    Return Me.ItemModel.ProgressedFrom
                Else
                    Return New Guid?
                End If
            Else
                Return New Guid?
            End If
        End Get
        Set(value As Guid?)
            ' Clearing with Nothing is a normal write; only a missing model stops it.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.ProgressedFrom
            ' Clearing or setting ProgressedFrom raises both the value and its visibility when
            ' ChangePropertyValue reports the change.
            If Me.ChangePropertyValue(Me.ItemModel.ProgressedFrom, value, "ProgressedFrom") Then
                Call Me.RaisePropertyChanged("ProgressedFrom")
                ' List-view visibility depends on whether ProgressedFrom has a value, so it is
                ' re-raised with it.
                Call Me.RaisePropertyChanged("ProgressedFrom_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous ProgressedFrom, possibly empty, is passed as read.
            MyBase.PropertyModified(Of Guid?)("ProgressedFrom", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ProgressedFrom_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("ProgressedFrom", strMyLabel) = False Then
                ' Key "ProgressedFrom", fallback "Progressed From".
                strMyLabel = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return strMyLabel
        End Get
    End Property

    Public Property ProgressedFrom_IsChecked As Boolean
        Get
            ' The box is checked exactly when ProgressedFrom has a value.
            Return Me.ProgressedFrom.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment so PropertyModified receives the checked state from
            ' before the toggle.
            Dim previousValue As Boolean = Me.ProgressedFrom.HasValue
            If value = False Then
                ' Unchecking goes through the ProgressedFrom setter, so the model, row and list
                ' flags are set there.
                Me.ProgressedFrom = New Guid?
            Else
                Me.ProgressedFrom = New Guid?
            End If
            ' Raised on every call, whether or not the setter saw a change.
            Call Me.RaisePropertyChanged("ProgressedFrom_IsChecked")
            Call Me.RaisePropertyChanged("ProgressedFrom_Visible")
            ' Reported under ProgressedFrom_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("ProgressedFrom_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ProgressedFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty ProgressedFrom hides the field in list view.
                        If Me.ProgressedFrom.HasValue = False Then
                            ' Example in list view with no override: an empty value gives False,
                            ' any stored Guid gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("ProgressedFrom")
            If strMyToolTip = "" Then
                ' Key "ProgressedFrom_ToolTip", fallback "Enter Progressed From".
                strMyToolTip = XperiosLanguage.GetLanguageString("ProgressedFrom_ToolTip", "Enter Progressed From")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilDOB"
    ''' <summary>
    ''' Same date-only pattern and culture rule as DOB_Formatted; empty when no date and no user
    ''' format.
    ''' </summary>
    Public ReadOnly Property PupilDOB_Formatted As String
        Get
            ' Starts empty so a missing PupilDOB with no user format shows blank text.
            Dim myFormat As String = ""
            If Me.UserGetFormattedValue("PupilDOB", myFormat) = False Then
                If Me.PupilDOB Is Nothing = False Then
                    ' Same dd-MMM-yy pattern and UI culture as the other dates here; DOB is
                    ' formatted separately and may show a different date.
                    myFormat = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilDOB)
                End If
            End If
            ' Returned as chosen, empty when neither a user format nor a date is present.
            Return myFormat
        End Get
    End Property

    ''' <summary>
    ''' Nullable date kept separately from DOB on the model; the two are read and written
    ''' independently.
    ''' </summary>
    <VSEditor("", "PupilDOB")>
    Public Property PupilDOB As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If Me.ItemModel Is Nothing = False Then
                ' A model without a PupilDOB gives an empty DateTime?, the same as a row without a
                ' model.
                If Me.ItemModel.PupilDOB Is Nothing = False Then
                    Return Me.ItemModel.PupilDOB
                Else
                    Return New DateTime?
                End If
            Else
                Return New DateTime?
            End If
        End Get
        Set(value As DateTime?)
            ' Nothing clears PupilDOB through the normal path; DOB is left as it is.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.PupilDOB
            ' A real change refreshes the value, its formatted text and its visibility together.
            If Me.ChangePropertyValue(Me.ItemModel.PupilDOB, value, "PupilDOB") Then
                Call Me.RaisePropertyChanged("PupilDOB")
                ' Formatted text and list-view visibility derive from PupilDOB, so both are
                ' re-raised.
                Call Me.RaisePropertyChanged("PupilDOB_Formatted")
                Call Me.RaisePropertyChanged("PupilDOB_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous date, or no date, is passed as read.
            MyBase.PropertyModified(Of DateTime?)("PupilDOB", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilDOB_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilDOB", strMyLabel) = False Then
                ' Key "PupilDOB", fallback "Pupil DOB".
                strMyLabel = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            End If
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when PupilDOB holds a date; a row without a model reads as unchecked.
    ''' </summary>
    Public Property PupilDOB_IsChecked As Boolean
        Get
            Return Me.PupilDOB.HasValue
        End Get
        Set(value As Boolean)
            Dim previousValue As Boolean = Me.PupilDOB.HasValue
            If value = False Then
                ' Unchecking goes through the PupilDOB setter, which raises the formatted text and
                ' visibility when a date was cleared.
                Me.PupilDOB = New DateTime?
            Else
                ' Setting True replaces any date already held with today's date at midnight;
                ' setting False clears it.
                Me.PupilDOB = New DateTime?(DateTime.Now.Date)
            End If
            ' Raised on every call, even when the setter reported no change.
            Call Me.RaisePropertyChanged("PupilDOB_IsChecked")
            Call Me.RaisePropertyChanged("PupilDOB_Visible")
            ' Reported under PupilDOB_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("PupilDOB_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilDOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilDOB")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' No date hides the field in list view.
                        If Me.PupilDOB Is Nothing Then
                            ' Example in list view with no override: no date gives False, any date
                            ' gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilDOB_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilDOB")
            If strMyToolTip = "" Then
                ' Key "PupilDOB_ToolTip", fallback "Enter Pupil DOB".
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilDOB_ToolTip", "Enter Pupil DOB")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilEmail"
    ''' <summary>
    ''' MaxLength 100 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "PupilEmail", MaxLength:=100)>
    Public Property PupilEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilEmail Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored address as text, with no format check.
                Return Me.ItemModel.PupilEmail
            End If
        End Get
        Set(value As String)
            ' A Nothing address is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.PupilEmail
            ' A real change raises both PupilEmail and PupilEmail_Visible, so a list column can
            ' appear or disappear as the address is filled or cleared.
            If Me.ChangePropertyValue(Me.ItemModel.PupilEmail, value, "PupilEmail") Then
                Call Me.RaisePropertyChanged("PupilEmail")
                ' List-view visibility depends on whether the email is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("PupilEmail_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: clearing "p@x" to "" passes "p@x" as the previous value.
            MyBase.PropertyModified(Of String)("PupilEmail", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilEmail_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilEmail", strMyLabel) = False Then
                ' Key "PupilEmail", fallback "Pupil Email".
                strMyLabel = XperiosLanguage.GetLanguageString("PupilEmail", "Pupil Email")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property PupilEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing email hides the field in list view.
                        If Me.PupilEmail = "" Then
                            ' Example in list view with no override: "" gives False, any non-empty
                            ' text gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilEmail_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilEmail")
            If strMyToolTip = "" Then
                ' Key "PupilEmail_ToolTip", fallback "Enter Pupil Email".
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilEmail_ToolTip", "Enter Pupil Email")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilFirstName"
    ''' <summary>
    ''' MaxLength 30 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilFirstName Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored name without applying the editor's limit of 30.
                Return Me.ItemModel.PupilFirstName
            End If
        End Get
        Set(value As String)
            ' A Nothing name is ignored; assign "" to blank it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.PupilFirstName
            ' A real change raises both PupilFirstName and its visibility, so an emptied name can
            ' hide the list column straight away.
            If Me.ChangePropertyValue(Me.ItemModel.PupilFirstName, value, "PupilFirstName") Then
                Call Me.RaisePropertyChanged("PupilFirstName")
                ' List-view visibility depends on whether the name is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("PupilFirstName_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "Jo" to "Joanne" passes "Jo" as the previous value.
            MyBase.PropertyModified(Of String)("PupilFirstName", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilFirstName", strMyLabel) = False Then
                ' Key "PupilFirstName", fallback "Pupil First Name".
                strMyLabel = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilFirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing name hides the field in list view.
                        If Me.PupilFirstName = "" Then
                            ' Example in list view with no override: "" gives False, "Jo" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilFirstName")
            If strMyToolTip = "" Then
                ' Key "PupilFirstName_ToolTip", fallback "Enter Pupil First Name".
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "Enter Pupil First Name")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilID"
    ''' <summary>
    ''' Nullable Guid; an empty value means none is set.
    ''' </summary>
    <VSEditor("", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A value comes only from the model; both fallbacks below give an empty Guid?.
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.PupilID.HasValue = True Then
                    Return Me.ItemModel.PupilID
                Else
                    Return New Guid?
                End If
            Else
                Return New Guid?
            End If
        End Get
        Set(value As Guid?)
            ' Clearing with Nothing is a normal write; only a missing model stops it.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.PupilID
            ' Setting or clearing PupilID raises both the value and its visibility when
            ' ChangePropertyValue reports the change.
            If Me.ChangePropertyValue(Me.ItemModel.PupilID, value, "PupilID") Then
                Call Me.RaisePropertyChanged("PupilID")
                ' List-view visibility depends on whether PupilID has a value, so it is
                ' re-raised with it.
                Call Me.RaisePropertyChanged("PupilID_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous PupilID, possibly empty, is passed as read.
            MyBase.PropertyModified(Of Guid?)("PupilID", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilID", strMyLabel) = False Then
                ' Key "PupilID", fallback "Pupil ID".
                strMyLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strMyLabel
        End Get
    End Property

    Public Property PupilID_IsChecked As Boolean
        Get
            ' The box is checked exactly when PupilID has a value.
            Return Me.PupilID.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment so PropertyModified receives the checked state from
            ' before the toggle.
            Dim previousValue As Boolean = Me.PupilID.HasValue
            If value = False Then
                ' Unchecking goes through the PupilID setter, so the model, row and list flags are
                ' set there.
                Me.PupilID = New Guid?
            Else
                Me.PupilID = New Guid?
            End If
            ' Raised on every call, whether or not the setter saw a change.
            Call Me.RaisePropertyChanged("PupilID_IsChecked")
            Call Me.RaisePropertyChanged("PupilID_Visible")
            ' Reported under PupilID_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("PupilID_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty PupilID hides the field in list view.
                        If Me.PupilID.HasValue = False Then
                            ' Example in list view with no override: an empty PupilID gives False,
                            ' any stored Guid gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilID")
            If strMyToolTip = "" Then
                ' Key "PupilID_ToolTip", fallback "Enter Pupil ID".
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilLastName"
    ''' <summary>
    ''' MaxLength 30 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilLastName Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored name without applying the editor's limit of 30.
                Return Me.ItemModel.PupilLastName
            End If
        End Get
        Set(value As String)
            ' A Nothing name is ignored; assign "" to blank it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.PupilLastName
            ' A real change raises both PupilLastName and its visibility.
            If Me.ChangePropertyValue(Me.ItemModel.PupilLastName, value, "PupilLastName") Then
                Call Me.RaisePropertyChanged("PupilLastName")
                ' List-view visibility depends on whether the name is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("PupilLastName_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "Ng" to "Ngo" passes "Ng" as the previous value.
            MyBase.PropertyModified(Of String)("PupilLastName", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilLastName", strMyLabel) = False Then
                ' Key "PupilLastName", fallback "Pupil Last Name".
                strMyLabel = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilLastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing name hides the field in list view.
                        If Me.PupilLastName = "" Then
                            ' Example in list view with no override: "" gives False, "Ng" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilLastName")
            If strMyToolTip = "" Then
                ' Key "PupilLastName_ToolTip", fallback "Enter Pupil Last Name".
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "Enter Pupil Last Name")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilMobile"
    ''' <summary>
    ''' MaxLength 20 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "PupilMobile", MaxLength:=20)>
    Public Property PupilMobile As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilMobile Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored number as text, with no digit or length check.
                Return Me.ItemModel.PupilMobile
            End If
        End Get
        Set(value As String)
            ' A Nothing number is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.PupilMobile
            ' A real change raises both PupilMobile and its visibility.
            If Me.ChangePropertyValue(Me.ItemModel.PupilMobile, value, "PupilMobile") Then
                Call Me.RaisePropertyChanged("PupilMobile")
                ' List-view visibility depends on whether the number is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("PupilMobile_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: clearing a number to "" passes the old number as the previous value.
            MyBase.PropertyModified(Of String)("PupilMobile", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilMobile_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilMobile", strMyLabel) = False Then
                ' Key "PupilMobile", fallback "Pupil Mobile".
                strMyLabel = XperiosLanguage.GetLanguageString("PupilMobile", "Pupil Mobile")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property PupilMobile_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilMobile")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing number hides the field in list view.
                        If Me.PupilMobile = "" Then
                            ' Example in list view with no override: "" gives False, any non-empty
                            ' text gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilMobile_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilMobile")
            If strMyToolTip = "" Then
                ' Key "PupilMobile_ToolTip", fallback "Enter Pupil Mobile".
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilMobile_ToolTip", "Enter Pupil Mobile")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilOffset"
    ''' <summary>
    ''' Integer field; a row with no model reads as 0.
    ''' </summary>
    <VSEditor("", "PupilOffset")>
    Public Property PupilOffset As Integer
        Get
            ' Design mode shows 1, so the designer list view keeps the column.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                ' The model's Integer is returned as it is; the sign is kept.
                Return Me.ItemModel.PupilOffset
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only a missing model stops the write; 0 and negatives are accepted.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.PupilOffset
            ' Only PupilOffset is raised on change.
            If Me.ChangePropertyValue(Me.ItemModel.PupilOffset, value, "PupilOffset") Then
                Call Me.RaisePropertyChanged("PupilOffset")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing the offset from -2 to 0 passes -2 as the previous value.
            MyBase.PropertyModified(Of Integer)("PupilOffset", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilOffset_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilOffset", strMyLabel) = False Then
                ' Key "PupilOffset", fallback "Pupil Offset".
                strMyLabel = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property PupilOffset_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilOffset")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An offset of 0 counts as empty and hides the field in list view;
                        ' negative values still show it.
                        If Me.PupilOffset = Nothing Then
                            ' Example in list view with no override: 0 gives False, while -2 and 3
                            ' give True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilOffset_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilOffset")
            If strMyToolTip = "" Then
                ' Key "PupilOffset_ToolTip", fallback "Enter Pupil Offset".
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilOffset_ToolTip", "Enter Pupil Offset")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilSchoolClass"
    ''' <summary>
    ''' MaxLength 20 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "PupilSchoolClass", MaxLength:=20)>
    Public Property PupilSchoolClass As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolClass Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored class text without applying the editor's limit of 20.
                Return Me.ItemModel.PupilSchoolClass
            End If
        End Get
        Set(value As String)
            ' A Nothing class is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.PupilSchoolClass
            ' Only PupilSchoolClass is raised on change.
            If Me.ChangePropertyValue(Me.ItemModel.PupilSchoolClass, value, "PupilSchoolClass") Then
                Call Me.RaisePropertyChanged("PupilSchoolClass")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "7B" to "8B" passes "7B" as the previous value.
            MyBase.PropertyModified(Of String)("PupilSchoolClass", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilSchoolClass_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilSchoolClass", strMyLabel) = False Then
                ' Key "PupilSchoolClass", fallback "Pupil School Class".
                strMyLabel = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property PupilSchoolClass_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilSchoolClass")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing class hides the field in list view.
                        If Me.PupilSchoolClass = "" Then
                            ' Example in list view with no override: "" gives False, "7B" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilSchoolClass_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilSchoolClass")
            If strMyToolTip = "" Then
                ' Key "PupilSchoolClass_ToolTip", fallback "Enter Pupil School Class".
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilSchoolClass_ToolTip", "Enter Pupil School Class")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilSchoolYear"
    ''' <summary>
    ''' Integer field, separate from the text field PupilSchoolYearDsc; a row with no model
    ''' reads as 0.
    ''' </summary>
    <VSEditor("", "PupilSchoolYear")>
    Public Property PupilSchoolYear As Integer
        Get
            ' Design mode shows 1, so the designer list view keeps the column.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                ' Returned as stored; PupilSchoolYearDsc is not consulted.
                Return Me.ItemModel.PupilSchoolYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Only a missing model stops the write; PupilSchoolYearDsc is not updated alongside.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.PupilSchoolYear
            ' Only PupilSchoolYear is raised; neither its visibility nor PupilSchoolYearDsc is
            ' announced.
            If Me.ChangePropertyValue(Me.ItemModel.PupilSchoolYear, value, "PupilSchoolYear") Then
                Call Me.RaisePropertyChanged("PupilSchoolYear")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: moving from year 7 to year 8 passes 7 as the previous value.
            MyBase.PropertyModified(Of Integer)("PupilSchoolYear", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYear_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilSchoolYear", strMyLabel) = False Then
                ' Key "PupilSchoolYear", fallback "Pupil School Year".
                strMyLabel = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilSchoolYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' A year of 0 counts as empty and hides the field in list view.
                        If Me.PupilSchoolYear = Nothing Then
                            ' Example in list view with no override: 0 gives False, 7 gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilSchoolYear")
            If strMyToolTip = "" Then
                ' Key "PupilSchoolYear_ToolTip", fallback "Enter Pupil School Year".
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilSchoolYear_ToolTip", "Enter Pupil School Year")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "PupilSchoolYearDsc"
    ''' <summary>
    ''' MaxLength 20 on the editor attribute only; held apart from the Integer PupilSchoolYear
    ''' and not derived from it here.
    ''' </summary>
    <VSEditor("", "PupilSchoolYearDsc", MaxLength:=20)>
    Public Property PupilSchoolYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolYearDsc Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored text as it is, independent of the Integer PupilSchoolYear.
                Return Me.ItemModel.PupilSchoolYearDsc
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped; assign "" to clear the text.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.PupilSchoolYearDsc
            ' A real change raises both PupilSchoolYearDsc and its visibility.
            If Me.ChangePropertyValue(Me.ItemModel.PupilSchoolYearDsc, value, "PupilSchoolYearDsc") Then
                Call Me.RaisePropertyChanged("PupilSchoolYearDsc")
                ' List-view visibility depends on whether the text is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("PupilSchoolYearDsc_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "Year 7" to "Year 8" passes "Year 7" as the previous value.
            MyBase.PropertyModified(Of String)("PupilSchoolYearDsc", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYearDsc_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("PupilSchoolYearDsc", strMyLabel) = False Then
                ' Fallback text is the same as PupilSchoolYear's label; only the language key
                ' tells the two apart.
                strMyLabel = XperiosLanguage.GetLanguageString("PupilSchoolYearDsc", "Pupil School Year")
            End If
            ' Returned as chosen; the two school-year labels can read the same unless a language
            ' string or user label tells them apart.
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYearDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilSchoolYearDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Example in list view with no override: "" or Nothing gives False, "Year
                        ' 7" gives True.
                        If Me.PupilSchoolYearDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYearDsc_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("PupilSchoolYearDsc")
            If strMyToolTip = "" Then
                ' Fallback tooltip matches PupilSchoolYear's; the language key is what
                ' differs.
                strMyToolTip = XperiosLanguage.GetLanguageString("PupilSchoolYearDsc_ToolTip", "Enter Pupil School Year")
            End If
            ' Returned as chosen; with no language string it matches PupilSchoolYear's tooltip
            ' text.
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "RefID"
    ''' <summary>
    ''' MaxLength 20 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "RefID", MaxLength:=20)>
    Public Property RefID As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RefID Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored reference without applying the editor's limit of 20.
                Return Me.ItemModel.RefID
            End If
        End Get
        Set(value As String)
            ' A Nothing reference is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.RefID
            ' A real change raises both RefID and RefID_Visible.
            If Me.ChangePropertyValue(Me.ItemModel.RefID, value, "RefID") Then
                Call Me.RaisePropertyChanged("RefID")
                ' List-view visibility depends on whether the text is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("RefID_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "R1" to "R2" passes "R1" as the previous value.
            MyBase.PropertyModified(Of String)("RefID", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property RefID_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("RefID", strMyLabel) = False Then
                ' Key "RefID", fallback "Ref ID".
                strMyLabel = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property RefID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RefID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing RefID hides the field in list view.
                        If Me.RefID = "" Then
                            ' Example in list view with no override: "" gives False, "R1" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property RefID_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("RefID")
            If strMyToolTip = "" Then
                ' Key "RefID_ToolTip", fallback "Enter Ref ID".
                strMyToolTip = XperiosLanguage.GetLanguageString("RefID_ToolTip", "Enter Ref ID")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "RegisterKey"
    ''' <summary>
    ''' Nullable Guid; an empty value means none is set.
    ''' </summary>
    <VSEditor("", "RegisterKey")>
    Public Property RegisterKey As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A value comes only from the model; both fallbacks below give an empty Guid?.
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.RegisterKey.HasValue = True Then
                    Return Me.ItemModel.RegisterKey
                Else
                    Return New Guid?
                End If
            Else
                Return New Guid?
            End If
        End Get
        Set(value As Guid?)
            ' Clearing with Nothing is a normal write; only a missing model stops it.
            ' RegisterKeyDsc is not touched.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.RegisterKey
            ' Setting or clearing RegisterKey raises both the value and its visibility when
            ' ChangePropertyValue reports the change.
            If Me.ChangePropertyValue(Me.ItemModel.RegisterKey, value, "RegisterKey") Then
                Call Me.RaisePropertyChanged("RegisterKey")
                ' List-view visibility depends on whether RegisterKey has a value, so it is
                ' re-raised with it.
                Call Me.RaisePropertyChanged("RegisterKey_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous RegisterKey, possibly empty, is passed as read.
            MyBase.PropertyModified(Of Guid?)("RegisterKey", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("RegisterKey", strMyLabel) = False Then
                ' Key "RegisterKey", fallback "Register Key".
                strMyLabel = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return strMyLabel
        End Get
    End Property

    Public Property RegisterKey_IsChecked As Boolean
        Get
            ' The box is checked exactly when RegisterKey has a value.
            Return Me.RegisterKey.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment so PropertyModified receives the checked state from
            ' before the toggle.
            Dim previousValue As Boolean = Me.RegisterKey.HasValue
            If value = False Then
                ' Unchecking goes through the RegisterKey setter, so the model, row and list flags
                ' are set there.
                Me.RegisterKey = New Guid?
            Else
                Me.RegisterKey = New Guid?
            End If
            ' Raised on every call, whether or not the setter saw a change.
            Call Me.RaisePropertyChanged("RegisterKey_IsChecked")
            Call Me.RaisePropertyChanged("RegisterKey_Visible")
            ' Reported under RegisterKey_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("RegisterKey_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RegisterKey")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty RegisterKey hides the field in list view.
                        If Me.RegisterKey.HasValue = False Then
                            ' Example in list view with no override: an empty RegisterKey gives
                            ' False, any stored Guid gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property RegisterKey_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("RegisterKey")
            If strMyToolTip = "" Then
                ' Key "RegisterKey_ToolTip", fallback "Enter Register Key".
                strMyToolTip = XperiosLanguage.GetLanguageString("RegisterKey_ToolTip", "Enter Register Key")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "RegisterKeyDsc"
    ''' <summary>
    ''' MaxLength 50 on the editor attribute only; held apart from RegisterKey and not derived
    ''' from it here.
    ''' </summary>
    <VSEditor("", "RegisterKeyDsc", MaxLength:=50)>
    Public Property RegisterKeyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RegisterKeyDsc Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored text without applying the editor's limit of 50.
                Return Me.ItemModel.RegisterKeyDsc
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.RegisterKeyDsc
            ' A real change raises both RegisterKeyDsc and its visibility; RegisterKey itself is
            ' not announced.
            If Me.ChangePropertyValue(Me.ItemModel.RegisterKeyDsc, value, "RegisterKeyDsc") Then
                Call Me.RaisePropertyChanged("RegisterKeyDsc")
                ' List-view visibility depends on whether the text is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("RegisterKeyDsc_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: clearing "Main" to "" passes "Main" as the previous value.
            MyBase.PropertyModified(Of String)("RegisterKeyDsc", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property RegisterKeyDsc_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("RegisterKeyDsc", strMyLabel) = False Then
                ' Fallback text is the same as RegisterKey's label; only the language key
                ' tells the two apart.
                strMyLabel = XperiosLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
            End If
            ' Returned as chosen; without a language string it reads the same as RegisterKey's
            ' label.
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property RegisterKeyDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RegisterKeyDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing text hides the field in list view.
                        If Me.RegisterKeyDsc = "" Then
                            ' Example in list view with no override: "" gives False, "Main" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property RegisterKeyDsc_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("RegisterKeyDsc")
            If strMyToolTip = "" Then
                ' The key "RegisterKeyDsc_ToolTip" is distinct, but the fallback "Enter Register
                ' Key" matches RegisterKey's tooltip.
                strMyToolTip = XperiosLanguage.GetLanguageString("RegisterKeyDsc_ToolTip", "Enter Register Key")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "ResourceGroupDsc"
    ''' <summary>
    ''' MaxLength 100 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored text without applying the editor's limit of 100.
                Return Me.ItemModel.ResourceGroupDsc
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.ResourceGroupDsc
            ' A real change raises both ResourceGroupDsc and its visibility.
            If Me.ChangePropertyValue(Me.ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then
                Call Me.RaisePropertyChanged("ResourceGroupDsc")
                ' List-view visibility depends on whether the text is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("ResourceGroupDsc_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "Music" to "Art" passes "Music" as the previous value.
            MyBase.PropertyModified(Of String)("ResourceGroupDsc", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("ResourceGroupDsc", strMyLabel) = False Then
                ' The key keeps the Dsc suffix, while the fallback "Resource Group" does not.
                strMyLabel = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroupDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing text hides the field in list view.
                        If Me.ResourceGroupDsc = "" Then
                            ' Example in list view with no override: "" gives False, "Music" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("ResourceGroupDsc")
            If strMyToolTip = "" Then
                ' Key "ResourceGroupDsc_ToolTip", fallback "Enter Resource Group".
                strMyToolTip = XperiosLanguage.GetLanguageString("ResourceGroupDsc_ToolTip", "Enter Resource Group")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "ResourceTypeDsc"
    ''' <summary>
    ''' MaxLength 100 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored text without applying the editor's limit of 100.
                Return Me.ItemModel.ResourceTypeDsc
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.ResourceTypeDsc
            ' A real change raises both ResourceTypeDsc and its visibility.
            If Me.ChangePropertyValue(Me.ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc") Then
                Call Me.RaisePropertyChanged("ResourceTypeDsc")
                ' List-view visibility depends on whether the text is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("ResourceTypeDsc_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "Room" to "Device" passes "Room" as the previous value.
            MyBase.PropertyModified(Of String)("ResourceTypeDsc", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceTypeDsc_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("ResourceTypeDsc", strMyLabel) = False Then
                ' The key keeps the Dsc suffix, while the fallback "Resource Type" does not.
                strMyLabel = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing text hides the field in list view.
                        If Me.ResourceTypeDsc = "" Then
                            ' Example in list view with no override: "" gives False, "Room" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("ResourceTypeDsc")
            If strMyToolTip = "" Then
                ' Key "ResourceTypeDsc_ToolTip", fallback "Enter Resource Type".
                strMyToolTip = XperiosLanguage.GetLanguageString("ResourceTypeDsc_ToolTip", "Enter Resource Type")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "SchoolYear"
    ''' <summary>
    ''' Text with MaxLength 10 on the editor attribute, unlike the Integer PupilSchoolYear.
    ''' </summary>
    <VSEditor("", "SchoolYear", MaxLength:=10)>
    Public Property SchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolYear Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored text as it is; it is not converted to or from
                ' PupilSchoolYear.
                Return Me.ItemModel.SchoolYear
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.SchoolYear
            ' Only SchoolYear is raised; SchoolYear_Visible gets no notification from this setter.
            If Me.ChangePropertyValue(Me.ItemModel.SchoolYear, value, "SchoolYear") Then
                Call Me.RaisePropertyChanged("SchoolYear")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing one year label to another passes the old text as the previous
            ' value.
            MyBase.PropertyModified(Of String)("SchoolYear", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolYear_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("SchoolYear", strMyLabel) = False Then
                ' Key "SchoolYear", fallback "School Year".
                strMyLabel = XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property SchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SchoolYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing school year hides the field in list view.
                        If Me.SchoolYear = "" Then
                            ' Example in list view with no override: "" gives False and any
                            ' non-empty text gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property SchoolYear_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("SchoolYear")
            If strMyToolTip = "" Then
                ' Key "SchoolYear_ToolTip", fallback "Enter School Year".
                strMyToolTip = XperiosLanguage.GetLanguageString("SchoolYear_ToolTip", "Enter School Year")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "SEND"
    ''' <summary>
    ''' Boolean field. Design mode and a row with no model both read as False.
    ''' </summary>
    <VSEditor("", "SEND")>
    Public Property SEND As Boolean
        Get
            ' Design mode returns False, the same as a row without a model.
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ItemModel Is Nothing = False Then
                ' The model's Boolean is returned directly.
                Return Me.ItemModel.SEND
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' A Boolean cannot be Nothing, so only a missing model stops the write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.SEND
            ' Only SEND is raised; its visibility does not depend on the value.
            If Me.ChangePropertyValue(Me.ItemModel.SEND, value, "SEND") Then
                Call Me.RaisePropertyChanged("SEND")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: switching from True to False passes True as the previous value.
            MyBase.PropertyModified(Of Boolean)("SEND", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property SEND_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("SEND", strMyLabel) = False Then
                ' Key and fallback are both "SEND".
                strMyLabel = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property SEND_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SEND")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                    Else
                    End If
                    ' The List branch is empty, so with no user override SEND is always shown,
                    ' False included.
                    Return True
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property SEND_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("SEND")
            If strMyToolTip = "" Then
                ' Key "SEND_ToolTip", fallback "Enter SEND".
                strMyToolTip = XperiosLanguage.GetLanguageString("SEND_ToolTip", "Enter SEND")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "SendResourceAssignedEmail"
    ''' <summary>
    ''' Boolean field. Design mode and a row with no model both read as False.
    ''' </summary>
    <VSEditor("", "SendResourceAssignedEmail")>
    Public Property SendResourceAssignedEmail As Boolean
        Get
            ' Design mode returns False, the same as a row without a model.
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ItemModel Is Nothing = False Then
                ' The stored flag is returned directly; nothing in this class acts on it.
                Return Me.ItemModel.SendResourceAssignedEmail
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' A Boolean cannot be Nothing, so only a missing model stops the write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.SendResourceAssignedEmail
            ' Only SendResourceAssignedEmail is raised; its visibility does not depend on the
            ' value.
            If Me.ChangePropertyValue(Me.ItemModel.SendResourceAssignedEmail, value, "SendResourceAssignedEmail") Then
                Call Me.RaisePropertyChanged("SendResourceAssignedEmail")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: switching from False to True passes False as the previous value.
            MyBase.PropertyModified(Of Boolean)("SendResourceAssignedEmail", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property SendResourceAssignedEmail_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("SendResourceAssignedEmail", strMyLabel) = False Then
                ' Key "SendResourceAssignedEmail", fallback "Send Resource Assigned Email".
                strMyLabel = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SendResourceAssignedEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                    Else
                    End If
                    ' The List branch is empty, so with no user override this flag is always
                    ' shown, False included.
                    Return True
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property SendResourceAssignedEmail_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("SendResourceAssignedEmail")
            If strMyToolTip = "" Then
                ' Key "SendResourceAssignedEmail_ToolTip", fallback "Enter Send Resource Assigned
                ' Email".
                strMyToolTip = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail_ToolTip", "Enter Send Resource Assigned Email")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "ServiceTypeCategory"
    ''' <summary>
    ''' Byte field, so only 0 to 255 can be held. Design mode shows 1; a row with no model reads
    ''' as 0.
    ''' </summary>
    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            ' The literal 1 fits a Byte, so design mode shows 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing = False Then
                ' The model's Byte is returned directly, so the value always lies in 0 to 255.
                Return Me.ItemModel.ServiceTypeCategory
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            ' A Byte cannot be Nothing, so only a missing model stops the write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.ServiceTypeCategory
            ' Only ServiceTypeCategory is raised; its visibility does not depend on the value.
            If Me.ChangePropertyValue(Me.ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                Call Me.RaisePropertyChanged("ServiceTypeCategory")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing the category from 2 to 3 passes 2 to PropertyModified(Of Byte).
            MyBase.PropertyModified(Of Byte)("ServiceTypeCategory", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("ServiceTypeCategory", strMyLabel) = False Then
                ' Key "ServiceTypeCategory", fallback "Service Type Category".
                strMyLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceTypeCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                    Else
                    End If
                    ' The List branch is empty, so with no user override this is always shown,
                    ' 0 included.
                    Return True
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("ServiceTypeCategory")
            If strMyToolTip = "" Then
                ' Key "ServiceTypeCategory_ToolTip", fallback "Enter Service Type Category".
                strMyToolTip = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "StartDate"
    ''' <summary>
    ''' Same date-only pattern and culture rule as DOB_Formatted; empty when no date and no user
    ''' format.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            ' Starts empty so a missing start date with no user format shows blank text.
            Dim myFormat As String = ""
            If Me.UserGetFormattedValue("StartDate", myFormat) = False Then
                If Me.StartDate Is Nothing = False Then
                    ' Uses the same dd-MMM-yy pattern and UI culture as StartDateTime, so both
                    ' columns look alike when their days match.
                    myFormat = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
                End If
            End If
            ' Returned as chosen, empty when neither a user format nor a date is present.
            Return myFormat
        End Get
    End Property

    ''' <summary>
    ''' Nullable date, held apart from StartDateTime; setting one does not change the other.
    ''' </summary>
    <VSEditor("", "StartDate")>
    Public Property StartDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If Me.ItemModel Is Nothing = False Then
                ' A model with no start date gives an empty DateTime?, as does a row without a
                ' model.
                If Me.ItemModel.StartDate Is Nothing = False Then
                    Return Me.ItemModel.StartDate
                Else
                    Return New DateTime?
                End If
            Else
                Return New DateTime?
            End If
        End Get
        Set(value As DateTime?)
            ' Nothing clears StartDate through the normal path; StartDateTime is left as it is.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.StartDate
            ' A real change refreshes the value, its formatted text and its visibility together.
            If Me.ChangePropertyValue(Me.ItemModel.StartDate, value, "StartDate") Then
                Call Me.RaisePropertyChanged("StartDate")
                ' Formatted text and list-view visibility derive from StartDate, so both are
                ' re-raised.
                Call Me.RaisePropertyChanged("StartDate_Formatted")
                Call Me.RaisePropertyChanged("StartDate_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous date, or no date, is passed as read.
            MyBase.PropertyModified(Of DateTime?)("StartDate", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("StartDate", strMyLabel) = False Then
                ' Key "StartDate", fallback "Start Date".
                strMyLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when a start date is held; a row without a model reads as unchecked.
    ''' </summary>
    Public Property StartDate_IsChecked As Boolean
        Get
            Return Me.StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim previousValue As Boolean = Me.StartDate.HasValue
            If value = False Then
                ' Unchecking goes through the StartDate setter, which raises the formatted text
                ' and visibility when a date was cleared.
                Me.StartDate = New DateTime?
            Else
                ' Setting True replaces any start date already held with today's date at
                ' midnight; setting False clears it.
                Me.StartDate = New DateTime?(DateTime.Now.Date)
            End If
            ' Raised on every call, even when the setter reported no change.
            Call Me.RaisePropertyChanged("StartDate_IsChecked")
            Call Me.RaisePropertyChanged("StartDate_Visible")
            ' Reported under StartDate_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("StartDate_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' No start date hides the field in list view.
                        If Me.StartDate Is Nothing Then
                            ' Example in list view with no override: no date gives False, any date
                            ' gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Only an override result outside the three handled values reaches this line.
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("StartDate")
            If strMyToolTip = "" Then
                ' Key "StartDate_ToolTip", fallback "Enter Start Date".
                strMyToolTip = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "StartDateTime"
    ''' <summary>
    ''' Display text for StartDateTime; the setter raises it whenever ChangePropertyValue reports a
    ''' change.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            ' Starts empty so a missing value with no user format shows blank text.
            Dim myFormat As String = ""
            If Me.UserGetFormattedValue("StartDateTime", myFormat) = False Then
                If Me.StartDateTime Is Nothing = False Then
                    ' Same date-only pattern as the other dates, so the time of day held in
                    ' StartDateTime is not shown.
                    myFormat = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDateTime)
                End If
            End If
            ' Example: two values on the same day but at different times produce the same text.
            Return myFormat
        End Get
    End Property

    ''' <summary>
    ''' Nullable date and time, held apart from StartDate.
    ''' </summary>
    <VSEditor("", "StartDateTime")>
    Public Property StartDateTime As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If Me.ItemModel Is Nothing = False Then
                ' A model without a value gives an empty DateTime?, matching the no-model branch.
                If Me.ItemModel.StartDateTime Is Nothing = False Then
                    Return Me.ItemModel.StartDateTime
                Else
                    Return New DateTime?
                End If
            Else
                Return New DateTime?
            End If
        End Get
        Set(value As DateTime?)
            ' Nothing clears the value through the normal path; StartDate is left as it is.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.StartDateTime
            ' A real change refreshes the value, its formatted text and its visibility together.
            If Me.ChangePropertyValue(Me.ItemModel.StartDateTime, value, "StartDateTime") Then
                Call Me.RaisePropertyChanged("StartDateTime")
                ' Formatted text and list-view visibility derive from StartDateTime, so both
                ' are re-raised.
                Call Me.RaisePropertyChanged("StartDateTime_Formatted")
                Call Me.RaisePropertyChanged("StartDateTime_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous value, time of day included, is passed as read.
            MyBase.PropertyModified(Of DateTime?)("StartDateTime", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("StartDateTime", strMyLabel) = False Then
                ' Key "StartDateTime", fallback "Start Date Time".
                strMyLabel = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return strMyLabel
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when StartDateTime holds a value; a row without a model reads as unchecked.
    ''' </summary>
    Public Property StartDateTime_IsChecked As Boolean
        Get
            Return Me.StartDateTime.HasValue
        End Get
        Set(value As Boolean)
            Dim previousValue As Boolean = Me.StartDateTime.HasValue
            If value = False Then
                ' Unchecking goes through the StartDateTime setter, so the formatted text and
                ' visibility are raised there when a value was cleared.
                Me.StartDateTime = New DateTime?
            Else
                ' Checking sets midnight of today, so any time of day is lost until the value
                ' is set again.
                Me.StartDateTime = New DateTime?(DateTime.Now.Date)
            End If
            ' Raised on every call, whether or not the setter saw a change.
            Call Me.RaisePropertyChanged("StartDateTime_IsChecked")
            Call Me.RaisePropertyChanged("StartDateTime_Visible")
            ' Reported under StartDateTime_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("StartDateTime_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartDateTime")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' No value hides the field in list view.
                        If Me.StartDateTime Is Nothing Then
                            ' Example in list view with no override: no value gives False, any
                            ' value gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("StartDateTime")
            If strMyToolTip = "" Then
                ' Key "StartDateTime_ToolTip", fallback "Enter Start Date Time".
                strMyToolTip = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Status"
    ''' <summary>
    ''' MaxLength 1 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Status Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored status; the one-character editor limit is not checked on
                ' reads.
                Return Me.ItemModel.Status
            End If
        End Get
        Set(value As String)
            ' A Nothing status is dropped; assign "" to blank it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.Status
            ' Only Status is raised; Status_Visible gets no notification from this setter.
            If Me.ChangePropertyValue(Me.ItemModel.Status, value, "Status") Then
                Call Me.RaisePropertyChanged("Status")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "A" to "C" passes "A" as the previous value.
            MyBase.PropertyModified(Of String)("Status", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Status", strMyLabel) = False Then
                ' Key and fallback are both "Status".
                strMyLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing status hides the field in list view.
                        If Me.Status = "" Then
                            ' Example in list view with no override: "" gives False, "A" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Status")
            If strMyToolTip = "" Then
                ' Key "Status_ToolTip", fallback "Enter Status".
                strMyToolTip = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "Subject"
    ''' <summary>
    ''' MaxLength 250 on the editor attribute only; held apart from SubjectDsc and SubjectID.
    ''' </summary>
    <VSEditor("", "Subject", MaxLength:=250)>
    Public Property Subject As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Subject Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored subject text; SubjectDsc and SubjectID are not consulted.
                Return Me.ItemModel.Subject
            End If
        End Get
        Set(value As String)
            ' A Nothing subject is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.Subject
            ' Only Subject is raised; the related SubjectDsc and SubjectID are not announced.
            If Me.ChangePropertyValue(Me.ItemModel.Subject, value, "Subject") Then
                Call Me.RaisePropertyChanged("Subject")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "Maths" to "Physics" passes "Maths" as the previous value.
            MyBase.PropertyModified(Of String)("Subject", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("Subject", strMyLabel) = False Then
                ' Key and fallback are both "Subject".
                strMyLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing subject hides the field in list view.
                        If Me.Subject = "" Then
                            ' Example in list view with no override: "" gives False, "Maths" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("Subject")
            If strMyToolTip = "" Then
                ' Key "Subject_ToolTip", fallback "Enter Subject".
                strMyToolTip = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "SubjectDsc"
    ''' <summary>
    ''' MaxLength 30 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored text without applying the editor's limit of 30.
                Return Me.ItemModel.SubjectDsc
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.SubjectDsc
            ' A real change raises both SubjectDsc and its visibility.
            If Me.ChangePropertyValue(Me.ItemModel.SubjectDsc, value, "SubjectDsc") Then
                Call Me.RaisePropertyChanged("SubjectDsc")
                ' List-view visibility depends on whether the text is empty, so it is
                ' re-raised with the value.
                Call Me.RaisePropertyChanged("SubjectDsc_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: clearing "Maths" to "" passes "Maths" as the previous value.
            MyBase.PropertyModified(Of String)("SubjectDsc", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("SubjectDsc", strMyLabel) = False Then
                ' Fallback text is the same as Subject's label; only the language key tells
                ' the two apart.
                strMyLabel = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            ' Returned as chosen; without a language string it reads the same as Subject's label.
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubjectDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing text hides the field in list view.
                        If Me.SubjectDsc = "" Then
                            ' Example in list view with no override: "" gives False, "Maths" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("SubjectDsc")
            If strMyToolTip = "" Then
                ' Fallback tooltip matches Subject's; the language key is what differs.
                strMyToolTip = XperiosLanguage.GetLanguageString("SubjectDsc_ToolTip", "Enter Subject")
            End If
            ' Returned as chosen; with no language string it matches Subject's tooltip.
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "SubjectID"
    ''' <summary>
    ''' Nullable Guid; an empty value means none is set.
    ''' </summary>
    <VSEditor("", "SubjectID")>
    Public Property SubjectID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A value comes only from the model; both fallbacks below give an empty Guid?.
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.SubjectID.HasValue = True Then
                    Return Me.ItemModel.SubjectID
                Else
                    Return New Guid?
                End If
            Else
                Return New Guid?
            End If
        End Get
        Set(value As Guid?)
            ' Clearing with Nothing is a normal write; Subject and SubjectDsc are not touched.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.SubjectID
            ' Setting or clearing SubjectID raises both the value and its visibility when
            ' ChangePropertyValue reports the change.
            If Me.ChangePropertyValue(Me.ItemModel.SubjectID, value, "SubjectID") Then
                Call Me.RaisePropertyChanged("SubjectID")
                ' List-view visibility depends on whether SubjectID has a value, so it is
                ' re-raised with it.
                Call Me.RaisePropertyChanged("SubjectID_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous SubjectID, possibly empty, is passed as read.
            MyBase.PropertyModified(Of Guid?)("SubjectID", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property SubjectID_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("SubjectID", strMyLabel) = False Then
                ' Key "SubjectID", fallback "Subject ID".
                strMyLabel = XperiosLanguage.GetLanguageString("SubjectID", "Subject ID")
            End If
            Return strMyLabel
        End Get
    End Property

    Public Property SubjectID_IsChecked As Boolean
        Get
            ' The box is checked exactly when SubjectID has a value.
            Return Me.SubjectID.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment so PropertyModified receives the checked state from
            ' before the toggle.
            Dim previousValue As Boolean = Me.SubjectID.HasValue
            If value = False Then
                ' Unchecking goes through the SubjectID setter, so the model, row and list flags
                ' are set there.
                Me.SubjectID = New Guid?
            Else
                Me.SubjectID = New Guid?
            End If
            ' Raised on every call, whether or not the setter saw a change.
            Call Me.RaisePropertyChanged("SubjectID_IsChecked")
            Call Me.RaisePropertyChanged("SubjectID_Visible")
            ' Reported under SubjectID_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("SubjectID_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property SubjectID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubjectID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty SubjectID hides the field in list view.
                        If Me.SubjectID.HasValue = False Then
                            ' Example in list view with no override: an empty SubjectID gives
                            ' False, any stored Guid gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property SubjectID_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("SubjectID")
            If strMyToolTip = "" Then
                ' Key "SubjectID_ToolTip", fallback "Enter Subject ID".
                strMyToolTip = XperiosLanguage.GetLanguageString("SubjectID_ToolTip", "Enter Subject ID")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "TeacherPayClaim"
    ''' <summary>
    ''' Nullable Guid; an empty value means none is set.
    ''' </summary>
    <VSEditor("", "TeacherPayClaim")>
    Public Property TeacherPayClaim As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A value comes only from the model; both fallbacks below give an empty Guid?.
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.TeacherPayClaim.HasValue = True Then
                    Return Me.ItemModel.TeacherPayClaim
                Else
                    Return New Guid?
                End If
            Else
                Return New Guid?
            End If
        End Get
        Set(value As Guid?)
            ' Clearing with Nothing is a normal write; PayClaimProcessed is not touched.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.TeacherPayClaim
            ' Setting or clearing TeacherPayClaim raises both the value and its visibility when
            ' ChangePropertyValue reports the change.
            If Me.ChangePropertyValue(Me.ItemModel.TeacherPayClaim, value, "TeacherPayClaim") Then
                Call Me.RaisePropertyChanged("TeacherPayClaim")
                ' List-view visibility depends on whether TeacherPayClaim has a value, so it
                ' is re-raised with it.
                Call Me.RaisePropertyChanged("TeacherPayClaim_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous TeacherPayClaim, possibly empty, is passed as read.
            MyBase.PropertyModified(Of Guid?)("TeacherPayClaim", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherPayClaim_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("TeacherPayClaim", strMyLabel) = False Then
                ' Key "TeacherPayClaim", fallback "Teacher Pay Claim".
                strMyLabel = XperiosLanguage.GetLanguageString("TeacherPayClaim", "Teacher Pay Claim")
            End If
            Return strMyLabel
        End Get
    End Property

    Public Property TeacherPayClaim_IsChecked As Boolean
        Get
            ' The box is checked exactly when TeacherPayClaim has a value.
            Return Me.TeacherPayClaim.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment so PropertyModified receives the checked state from
            ' before the toggle.
            Dim previousValue As Boolean = Me.TeacherPayClaim.HasValue
            If value = False Then
                ' Unchecking goes through the TeacherPayClaim setter, so the model, row and list
                ' flags are set there.
                Me.TeacherPayClaim = New Guid?
            Else
                Me.TeacherPayClaim = New Guid?
            End If
            ' Raised on every call, whether or not the setter saw a change.
            Call Me.RaisePropertyChanged("TeacherPayClaim_IsChecked")
            Call Me.RaisePropertyChanged("TeacherPayClaim_Visible")
            ' Reported under TeacherPayClaim_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("TeacherPayClaim_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherPayClaim_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherPayClaim")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty TeacherPayClaim hides the field in list view.
                        If Me.TeacherPayClaim.HasValue = False Then
                            ' Example in list view with no override: an empty value gives False,
                            ' any stored Guid gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherPayClaim_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("TeacherPayClaim")
            If strMyToolTip = "" Then
                ' Key "TeacherPayClaim_ToolTip", fallback "Enter Teacher Pay Claim".
                strMyToolTip = XperiosLanguage.GetLanguageString("TeacherPayClaim_ToolTip", "Enter Teacher Pay Claim")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "TeachingGroup"
    ''' <summary>
    ''' MaxLength 20 on the editor attribute only.
    ''' </summary>
    <VSEditor("", "TeachingGroup", MaxLength:=20)>
    Public Property TeachingGroup As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeachingGroup Value)"
            If Me.ItemModel Is Nothing = False Then
                ' Returns the stored group text without applying the editor's limit of 20.
                Return Me.ItemModel.TeachingGroup
            End If
        End Get
        Set(value As String)
            ' A Nothing group is dropped; assign "" to clear it.
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Return

            Dim previousValue = Me.ItemModel.TeachingGroup
            ' Only TeachingGroup is raised; its visibility gets no notification from this setter.
            If Me.ChangePropertyValue(Me.ItemModel.TeachingGroup, value, "TeachingGroup") Then
                Call Me.RaisePropertyChanged("TeachingGroup")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: changing "G1" to "G2" passes "G1" as the previous value.
            MyBase.PropertyModified(Of String)("TeachingGroup", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property TeachingGroup_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("TeachingGroup", strMyLabel) = False Then
                ' Key "TeachingGroup", fallback "Teaching Group".
                strMyLabel = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeachingGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing group hides the field in list view.
                        If Me.TeachingGroup = "" Then
                            ' Example in list view with no override: "" gives False, "G1" gives
                            ' True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("TeachingGroup")
            If strMyToolTip = "" Then
                ' Key "TeachingGroup_ToolTip", fallback "Enter Teaching Group".
                strMyToolTip = XperiosLanguage.GetLanguageString("TeachingGroup_ToolTip", "Enter Teaching Group")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "TuitionApplicant"
    ''' <summary>
    ''' Non-nullable Guid; a row with no model returns the default value of Guid.
    ''' </summary>
    <VSEditor("", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                ' The Guid is non-nullable, so the model's value is returned with no HasValue
                ' test.
                Return Me.ItemModel.TuitionApplicant
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' A Guid cannot be Nothing; only a missing model stops the write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.TuitionApplicant
            ' Only TuitionApplicant is raised; its visibility does not depend on the value.
            If Me.ChangePropertyValue(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                Call Me.RaisePropertyChanged("TuitionApplicant")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Called even when the same Guid is assigned again.
            MyBase.PropertyModified(Of Guid)("TuitionApplicant", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant", strMyLabel) = False Then
                ' Key "TuitionApplicant", fallback "Tuition Applicant".
                strMyLabel = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                    Else
                    End If
                    ' The List branch is empty, so with no user override this is always shown,
                    ' in list view too.
                    Return True
            End Select
            ' Reached only for an override result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("TuitionApplicant")
            If strMyToolTip = "" Then
                ' Key "TuitionApplicant_ToolTip", fallback "Enter Tuition Applicant".
                strMyToolTip = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "UseOfferProcess"
    ''' <summary>
    ''' Boolean field. Design mode and a row with no model both read as False.
    ''' </summary>
    <VSEditor("", "UseOfferProcess")>
    Public Property UseOfferProcess As Boolean
        Get
            ' Design mode returns False, the same as a row without a model.
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ItemModel Is Nothing = False Then
                ' The model's Boolean is returned directly.
                Return Me.ItemModel.UseOfferProcess
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' A Boolean cannot be Nothing, so only a missing model stops the write.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.UseOfferProcess
            ' Only UseOfferProcess is raised; its visibility does not depend on the value.
            If Me.ChangePropertyValue(Me.ItemModel.UseOfferProcess, value, "UseOfferProcess") Then
                Call Me.RaisePropertyChanged("UseOfferProcess")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Example: switching from False to True passes False as the previous value.
            MyBase.PropertyModified(Of Boolean)("UseOfferProcess", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property UseOfferProcess_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("UseOfferProcess", strMyLabel) = False Then
                ' Key "UseOfferProcess", fallback "Use Offer Process".
                strMyLabel = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return strMyLabel
        End Get
    End Property

    Public ReadOnly Property UseOfferProcess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UseOfferProcess")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                    Else
                    End If
                    ' The List branch is empty, so with no user override this flag is always
                    ' shown, False included.
                    Return True
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property UseOfferProcess_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("UseOfferProcess")
            If strMyToolTip = "" Then
                ' Key "UseOfferProcess_ToolTip", fallback "Enter Use Offer Process".
                strMyToolTip = XperiosLanguage.GetLanguageString("UseOfferProcess_ToolTip", "Enter Use Offer Process")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#Region "VenueID"
    ''' <summary>
    ''' Nullable Guid; an empty value means none is set.
    ''' </summary>
    <VSEditor("", "VenueID")>
    Public Property VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A value comes only from the model; both fallbacks below give an empty Guid?.
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.VenueID.HasValue = True Then
                    Return Me.ItemModel.VenueID
                Else
                    Return New Guid?
                End If
            Else
                Return New Guid?
            End If
        End Get
        Set(value As Guid?)
            ' Clearing with Nothing is a normal write; only a missing model stops it.
            If Me.ItemModel Is Nothing Then Return
            Dim previousValue = Me.ItemModel.VenueID
            ' Setting or clearing VenueID raises both the value and its visibility when
            ' ChangePropertyValue reports the change.
            If Me.ChangePropertyValue(Me.ItemModel.VenueID, value, "VenueID") Then
                Call Me.RaisePropertyChanged("VenueID")
                ' List-view visibility depends on whether VenueID has a value, so it is
                ' re-raised with it.
                Call Me.RaisePropertyChanged("VenueID_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' The previous VenueID, possibly empty, is passed as read.
            MyBase.PropertyModified(Of Guid?)("VenueID", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property VenueID_Label As String
        Get
            Dim strMyLabel As String = ""
            If Me.UserGetLabelDsc("VenueID", strMyLabel) = False Then
                ' Key "VenueID", fallback "Venue ID".
                strMyLabel = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return strMyLabel
        End Get
    End Property

    Public Property VenueID_IsChecked As Boolean
        Get
            ' The box is checked exactly when VenueID has a value.
            Return Me.VenueID.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment so PropertyModified receives the checked state from
            ' before the toggle.
            Dim previousValue As Boolean = Me.VenueID.HasValue
            If value = False Then
                ' Unchecking goes through the VenueID setter, so the model, row and list flags are
                ' set there.
                Me.VenueID = New Guid?
            Else
                Me.VenueID = New Guid?
            End If
            ' Raised on every call, whether or not the setter saw a change.
            Call Me.RaisePropertyChanged("VenueID_IsChecked")
            Call Me.RaisePropertyChanged("VenueID_Visible")
            ' Reported under VenueID_IsChecked with a Boolean old value.
            Call MyBase.PropertyModified(Of Boolean)("VenueID_IsChecked", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.List Then
                        ' An empty VenueID hides the field in list view.
                        If Me.VenueID.HasValue = False Then
                            ' Example in list view with no override: an empty VenueID gives False,
                            ' any stored Guid gives True.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for an override result outside the three handled values.
            Return False
        End Get
    End Property

    Public ReadOnly Property VenueID_ToolTip As String
        Get
            Dim strMyToolTip As String = UserDefinedToolTip("VenueID")
            If strMyToolTip = "" Then
                ' Key "VenueID_ToolTip", fallback "Enter Venue ID".
                strMyToolTip = XperiosLanguage.GetLanguageString("VenueID_ToolTip", "Enter Venue ID")
            End If
            Return strMyToolTip
        End Get
    End Property

#End Region

#End Region

#Region "ViewModel Linked Properties"
    ''' <summary>
    ''' Child collection for this row, kept on the view model rather than on ItemModel.
    ''' </summary>
    Private m_Diary_SelectPupilSummary_ResourceIDViewModelCollection As Diary_SelectPupilSummary_ResourceIDViewModelCollection
    ''' <summary>
    ''' Backed by the private field above rather than by ItemModel, so assigning a new ItemModel
    ''' leaves this collection in place.
    ''' </summary>
    Public Property Diary_SelectPupilSummary_ResourceIDViewModelCollection As Diary_SelectPupilSummary_ResourceIDViewModelCollection
        Get
            ' Returns the stored reference, which is Nothing until something assigns it.
            Return Me.m_Diary_SelectPupilSummary_ResourceIDViewModelCollection
        End Get
        Set(value As Diary_SelectPupilSummary_ResourceIDViewModelCollection)
            ' Unlike the model-linked setters, replacing this collection does not mark the row
            ' or the list as modified; only the change notification is raised.
            If Me.ChangePropertyValue(Me.m_Diary_SelectPupilSummary_ResourceIDViewModelCollection, value, "") Then
                ' ChangePropertyValue is given an empty name here, and the notification goes out
                ' under the property's own name instead; PropertyModified is not called.
                Call Me.RaisePropertyChanged("Diary_SelectPupilSummary_ResourceIDViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region "Standard Properties"
    ''' <summary>
    ''' A typed view of ParentListCollection, read again on each access rather than stored
    ''' separately.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Diary_SelectPupilSummaryViewModelCollection
        Get
            ' CType throws InvalidCastException if the parent list is another collection type;
            ' Nothing passes through, as in design mode where the constructor sets no parent.
            Return CType(Me.ParentListCollection, Diary_SelectPupilSummaryViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base root lookup by asking the parent collection, so rows that share one
    ''' parent collection report the same root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A row with no parent collection has no root view model.
            If Me.ParentCollection Is Nothing Then
                ' Nothing is returned for a row without a parent, as in design mode, where the
                ' constructor sets none.
                Return Nothing
            Else
                ' Delegates to the collection, so the row keeps no root reference of its own.
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base ItemModel, so code holding this row through a base-class
    ''' reference sees the base member, not this typed one. Both read and write the same
    ''' ItemModelBase.
    ''' </summary>
    Public Shadows Property ItemModel As Models.Diary_SelectPupilSummaryModel
        Get
            ' CType throws InvalidCastException if ItemModelBase holds another model type;
            ' Nothing passes through.
            Return CType(MyBase.ItemModelBase, Models.Diary_SelectPupilSummaryModel)
        End Get
        Set(value As Models.Diary_SelectPupilSummaryModel)
            ' Stores into the base ItemModelBase, so the typed getter and base-class code read the
            ' same instance.
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Builds one list row. Outside design mode the parent link is always set; the row joins
    ''' the parent's VmList only when Attach is True, and then ParentCollection must not be
    ''' Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectPupilSummaryViewModelCollection, Attach As Boolean)
        ' The base constructor runs first, before any parent link exists.
        MyBase.New()
        ' In design mode no parent is set and nothing is attached, so every getter here
        ' returns its placeholder before touching ItemModel.
        If Bootstrapper.IsDesignMode = False Then
            'before we do anything, we must set the parent collection
            Me.ParentListCollection = ParentCollection
            ' Attached decides whether edits to this row mark the parent list as modified.
            Me.Attached = Attach
            ' A detached row keeps its parent link for ParentCollection and RootViewModel but
            ' is not in VmList.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Sits outside the design-mode test, so the row's type text is set in design mode too.
        Me.ItemTypeDsc = "Diary_SelectPupilSummarys"
        ' Runs last, after the parent link, Attached and ItemTypeDsc are all in place.
        Me.InitialiseViewModel()
    End Sub

#End Region

End Class
