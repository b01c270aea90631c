' Exposes fields of two related contact records on a task view model as flat read-only properties,
' mostly in groups of value, label and visibility. The value getters read from
' RelatesToContactID_ContactLK or CompletedByContactID_ContactLK. In design mode they return a
' fixed value, and when the lookup is absent they fall back to False, 0 or Nothing. Label getters
' first ask UserGetLabelDsc for an override keyed by the property name, and otherwise take an
' XperiosLanguage string keyed by the bare field name. Visibility getters ask
' UserCodeCheckVisibility first; when it gives no decision, most of them hide an empty value in
' Search view mode by calling back into the matching value getter.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Utilities
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Net.Http
Imports System.Reflection.Metadata.Ecma335

Partial Public Class TaskItemViewModel
    ''' <summary>
    ''' Reads the pupil archive flag from the related contact lookup. The result is False in design
    ''' mode, when the task has no related contact lookup, and when the flag itself is False, so a
    ''' False result cannot tell these cases apart.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property RelatesToContactID_PupilArchive As Boolean
        Get
            ' Design mode is tested before the lookup, so the lookup property is never read at
            ' design time. Outside design mode each call reads RelatesToContactID_ContactLK
            ' afresh; nothing is cached in this getter.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The lookup is held in a local, so the Nothing test and the field read use the
                ' same instance from a single read of the lookup property.
                Dim FLK As LKContactViewModel = Me.RelatesToContactID_ContactLK
                If FLK Is Nothing Then
                    Return False
                Else
                    Return FLK.PupilArchive
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_PupilArchive_Label() As String
        Get
            ' Result starts empty and is passed to UserGetLabelDsc. When that call returns True,
            ' whatever Result then holds becomes the label unchanged, even if it is still empty.
            Dim Result As String = ""
            ' NameOf yields the full property name "RelatesToContactID_PupilArchive" at compile
            ' time. Renaming the property therefore also changes which user label override is
            ' looked up.
            If Not Me.UserGetLabelDsc(NameOf(RelatesToContactID_PupilArchive), Result) Then
                ' The language key is the bare field name "PupilArchive", not the prefixed
                ' property name, and the spaced English text is passed as the second argument. Any
                ' other property that uses the same bare key gets the same language entry.
                Result = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves in three steps. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins, Notspecified falls through to the view-mode rule, and any other result hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property RelatesToContactID_PupilArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelatesToContactID_PupilArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this Boolean field both branches return True, so with no user decision
                    ' it shows in Search and in every other view mode. The string, number and Guid
                    ' fields further down instead hide an empty value in Search.
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than Hide, Show and Notspecified lands here
                ' and hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This follows the same shape as RelatesToContactID_PupilArchive but reads RepairerArchive.
    ''' Design mode, a missing lookup and a False flag all yield False.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property RelatesToContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Only this value getter reads the lookup.
                ' RelatesToContactID_RepairerArchive_Visible never calls it, so working out
                ' visibility costs no lookup read.
                Dim FLK As LKContactViewModel = Me.RelatesToContactID_ContactLK
                If FLK Is Nothing Then
                    Return False
                Else
                    Return FLK.RepairerArchive
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_RepairerArchive_Label() As String
        Get
            Dim Result As String = ""
            ' If user code supplies a label for "RelatesToContactID_RepairerArchive", the language
            ' lookup on the next line is skipped entirely.
            If Not Me.UserGetLabelDsc(NameOf(RelatesToContactID_RepairerArchive), Result) Then
                Result = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_RepairerArchive_Visible() As Boolean
        Get
            ' No value is read on any path through this Select, so the visibility of this flag
            ' never depends on whether the related contact lookup exists.
            Select Case Me.UserCodeCheckVisibility(NameOf(RelatesToContactID_RepairerArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is the third archive flag from the same related contact lookup. Like the other two it
    ''' is typed Boolean rather than Boolean?, so a missing lookup surfaces as False instead of as
    ''' an empty value.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property RelatesToContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim FLK As LKContactViewModel = Me.RelatesToContactID_ContactLK
                If FLK Is Nothing Then
                    Return False
                Else
                    Return FLK.CustomerArchive
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_CustomerArchive_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(RelatesToContactID_CustomerArchive), Result) Then
                Result = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_CustomerArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelatesToContactID_CustomerArchive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: with no user decision and ViewMode Search, this returns True even
                    ' when RelatesToContactID_CustomerArchive is False, so an unchecked flag still
                    ' shows in search.
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute declares MaxLength 30. This getter neither trims nor checks the length; it
    ''' passes on whatever FLK.AccountNo holds.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property RelatesToContactID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode text is non-empty, so in design mode the Search-mode test in
                ' RelatesToContactID_AccountNo_Visible finds a value and shows the field.
                Return "(AccountNo Value)"
            Else
                Dim FLK As LKContactViewModel = Me.RelatesToContactID_ContactLK
                If FLK Is Nothing Then
                    ' This returns Nothing rather than an empty string when the task has no
                    ' related contact lookup. Callers that use string members on the result must
                    ' handle Nothing.
                    Return Nothing
                Else
                    Return FLK.AccountNo
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_AccountNo_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(RelatesToContactID_AccountNo), Result) Then
                Result = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_AccountNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelatesToContactID_AccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' VB string equality treats Nothing as equal to an empty string, so this
                        ' one test hides the field in Search both when the lookup is missing and
                        ' when AccountNo is blank. Example: with no lookup the getter returns
                        ' Nothing, Nothing = "" is True, and False is returned.
                        If Me.RelatesToContactID_AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Search mode an empty or missing AccountNo still shows, so
                        ' non-search views keep the field visible regardless of its content.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is an Integer field. A missing lookup gives 0 and design mode gives 1, so the two cases
    ''' differ under the Search-mode test in the visibility getter.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property RelatesToContactID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim FLK As LKContactViewModel = Me.RelatesToContactID_ContactLK
                If FLK Is Nothing Then
                    ' Integer has no empty state, so a missing lookup yields 0. That result
                    ' matches a related contact whose CustomerNo really is 0.
                    Return 0
                Else
                    Return FLK.CustomerNo
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_CustomerNo_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(RelatesToContactID_CustomerNo), Result) Then
                Result = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_CustomerNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelatesToContactID_CustomerNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' Example with ViewMode Search and no user decision: no lookup gives 0,
                        ' which hides the field; a CustomerNo of 1042 gives True; in design mode
                        ' the getter returns 1, so the field shows.
                        If Me.RelatesToContactID_CustomerNo = 0 Then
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
    ''' <summary>
    ''' This is a nullable Guid, so a missing lookup returns Nothing and can be detected with Is
    ''' Nothing. The Boolean and Integer fields above instead fold a missing lookup into False or 0.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property RelatesToContactID_SchoolArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed, fixed Guid rather than Nothing, so the Search-mode
                ' test in the visibility getter sees a value.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim FLK As LKContactViewModel = Me.RelatesToContactID_ContactLK
                If FLK Is Nothing Then
                    ' Nothing here means the Guid? has no value, not an empty Guid.
                    Return Nothing
                Else
                    Return FLK.SchoolArea
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_SchoolArea_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(RelatesToContactID_SchoolArea), Result) Then
                Result = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_SchoolArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelatesToContactID_SchoolArea))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' Is Nothing on a Guid? tests for the absence of a value. A missing lookup
                        ' therefore hides the field in Search, while any present Guid, including
                        ' the design-mode one, shows it.
                        If Me.RelatesToContactID_SchoolArea Is Nothing Then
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
    ''' <summary>
    ''' This follows the same nullable tblSchool pattern as SchoolArea, reading the lookup's
    ''' CentreArea. The visibility getter reaches the lookup only through this getter, and only in
    ''' Search mode with no user decision.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property RelatesToContactID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim FLK As LKContactViewModel = Me.RelatesToContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.CentreArea
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_CentreArea_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(RelatesToContactID_CentreArea), Result) Then
                ' Example: if UserGetLabelDsc returns False for "RelatesToContactID_CentreArea",
                ' the label comes from the key "CentreArea", with "Centre Area" passed as the
                ' English text.
                Result = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_CentreArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelatesToContactID_CentreArea))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Search mode this hides only a missing value. Any other view mode shows
                    ' the field even when CentreArea is Nothing.
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        If Me.RelatesToContactID_CentreArea Is Nothing Then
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
    ''' <summary>
    ''' This is the third tblSchool area field. Its Guid? type is what lets
    ''' RelatesToContactID_TeacherArea_Visible use Is Nothing; a plain Guid would not compile with
    ''' that test.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property RelatesToContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim FLK As LKContactViewModel = Me.RelatesToContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.TeacherArea
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_TeacherArea_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(RelatesToContactID_TeacherArea), Result) Then
                Result = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_TeacherArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelatesToContactID_TeacherArea))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' This is the same nullable test as the other area fields, so the
                        ' design-mode Guid counts as present and shows the field.
                        If Me.RelatesToContactID_TeacherArea Is Nothing Then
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
    ''' <summary>
    ''' The getter reads FLK.SchoolName. The attribute declares MaxLength 100, which this getter
    ''' does not enforce.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property RelatesToContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            Else
                Dim FLK As LKContactViewModel = Me.RelatesToContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.SchoolName
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_SchoolName_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(RelatesToContactID_SchoolName), Result) Then
                Result = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_SchoolName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelatesToContactID_SchoolName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' Example in Search mode with no user decision: a non-empty school name
                        ' shows the field, while a blank name or a missing lookup hides it through
                        ' the same Nothing-equals-empty string comparison.
                        If Me.RelatesToContactID_SchoolName = "" Then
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
    ''' <summary>
    ''' From here on the properties read CompletedByContactID_ContactLK, a separate lookup from the
    ''' RelatesTo one above. The two sets of fields resolve independently, and either lookup may be
    ''' missing on its own.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CompletedByContactID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' A missing completer lookup makes every CompletedByContactID_ value getter in
                ' this file return Nothing or False, whatever the RelatesTo lookup holds.
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.ContactName
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_ContactName_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_ContactName), Result) Then
                ' The language key is "ContactName" with the English text "Contact Name", while
                ' the override key passed above stays the prefixed
                ' "CompletedByContactID_ContactName".
                Result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_ContactName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' In Search mode the completer's name is hidden when no completer lookup
                        ' exists, because the getter's Nothing compares equal to the empty string.
                        If Me.CompletedByContactID_ContactName = "" Then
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
    ''' <summary>
    ''' This Boolean comes from the completer lookup. False covers design mode, no completer, and a
    ''' completer whose Individual flag is False alike.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property CompletedByContactID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return False
                Else
                    Return FLK.Individual
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_Individual_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_Individual), Result) Then
                Result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_Individual_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_Individual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches show the field, so Individual is visible in Search whenever
                    ' user code gives no decision, even when there is no completer lookup.
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the completer's Title. Design mode returns a fixed non-empty text, and a missing
    ''' lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property CompletedByContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.Title
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_Title_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_Title), Result) Then
                Result = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_Title_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' Example: a completer with a blank Title in Search mode hides this field,
                        ' while other completer fields with values still show, because each field
                        ' tests only its own value.
                        If Me.CompletedByContactID_Title = "" Then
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
    ''' <summary>
    ''' Reads the completer's FirstName through the same design-mode, lookup and Nothing sequence as
    ''' the other string fields.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property CompletedByContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.FirstName
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_FirstName_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_FirstName), Result) Then
                Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' Because the test calls CompletedByContactID_FirstName, it reads the
                        ' completer lookup once more on each visibility check, with no caching
                        ' between the two getters.
                        If Me.CompletedByContactID_FirstName = "" Then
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
    ''' <summary>
    ''' MiddleName is often blank, so in Search mode this field is the one most affected by the
    ''' empty-value hiding rule in the getter below.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property CompletedByContactID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.MiddleName
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_MiddleName_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_MiddleName), Result) Then
                Result = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_MiddleName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_MiddleName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' Example: a completer with first and last names but no middle name shows
                        ' both names in Search and hides this field.
                        If Me.CompletedByContactID_MiddleName = "" Then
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
    ''' <summary>
    ''' Reads the completer's LastName, returning Nothing when there is no completer lookup and a
    ''' fixed text in design mode.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property CompletedByContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.LastName
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_LastName_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_LastName), Result) Then
                Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_LastName_Visible() As Boolean
        Get
            ' User code is consulted first, so a Show from UserCodeCheckVisibility displays the
            ' last name even in Search with an empty value.
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        If Me.CompletedByContactID_LastName = "" Then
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
    ''' <summary>
    ''' KnownAs has MaxLength 100, wider than the 30 declared on the separate first, middle and last
    ''' name fields.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property CompletedByContactID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.KnownAs
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_KnownAs_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_KnownAs), Result) Then
                ' If no user label exists for "CompletedByContactID_KnownAs", the text comes from
                ' the key "KnownAs" with the English "Known As".
                Result = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_KnownAs_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_KnownAs))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        If Me.CompletedByContactID_KnownAs = "" Then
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
    ''' <summary>
    ''' Reads the completer's Email. Nothing is validated here; the value is passed through as the
    ''' lookup holds it.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CompletedByContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.Email
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_Email_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_Email), Result) Then
                Result = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_Email_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' In Search mode a completer without an email address hides this field. In
                        ' other view modes it shows empty.
                        If Me.CompletedByContactID_Email = "" Then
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
    ''' <summary>
    ''' WorkEmail is a separate field from Email on the same completer lookup, each with MaxLength
    ''' 100, and each resolves visibility on its own value.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CompletedByContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.WorkEmail
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_WorkEmail_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_WorkEmail), Result) Then
                Result = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_WorkEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' Example: a completer with Email set but WorkEmail blank shows Email and
                        ' hides WorkEmail in Search when user code gives no decision.
                        If Me.CompletedByContactID_WorkEmail = "" Then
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
    ''' <summary>
    ''' WebSiteURL carries the largest MaxLength in this file, 256. The getter returns the text
    ''' without parsing it as a URL.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property CompletedByContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.WebSiteURL
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_WebSiteURL_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_WebSiteURL), Result) Then
                Result = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_WebSiteURL_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_WebSiteURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' This uses the same empty test as the other strings, so an address made
                        ' only of spaces counts as non-empty and shows the field.
                        If Me.CompletedByContactID_WebSiteURL = "" Then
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
    ''' <summary>
    ''' Reads the completer's first landline number, with MaxLength 20, as plain text with no
    ''' formatting applied.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property CompletedByContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.LandLine1
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_LandLine1_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_LandLine1), Result) Then
                Result = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_LandLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(CompletedByContactID_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewMode.Search Then
                        ' In Search mode a missing completer or a blank first landline hides this
                        ' field, through VB's Nothing-equals-empty string comparison.
                        If Me.CompletedByContactID_LandLine1 = "" Then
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
    ''' <summary>
    ''' This is the second landline field on the completer lookup, following the same design-mode,
    ''' lookup and Nothing sequence as LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property CompletedByContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                Dim FLK As LKContactViewModel = Me.CompletedByContactID_ContactLK
                If FLK Is Nothing Then
                    Return Nothing
                Else
                    Return FLK.LandLine2
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_LandLine2_Label() As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(CompletedByContactID_LandLine2), Result) Then
                Result = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return Result
        End Get
    End Property
End Class
