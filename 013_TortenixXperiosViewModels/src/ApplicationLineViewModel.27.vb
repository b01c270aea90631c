' Exposes read-only view-model columns for an application line, drawn from a gender lookup and
' from two form lookups, AdditionalInformationForm and HireInformationForm. Each column repeats
' one pattern: a value getter that returns a placeholder in design mode and otherwise reads the
' lookup through a null-conditional, a label getter that lets UserGetLabelDsc override a language
' string, and a visibility getter driven by UserCodeCheckVisibility and ViewMode. The two form
' lookups resolve a foreign key against a TortenixFormLK list and cache the match in a backing
' field. Their setters write the chosen ID back and raise a Modified flag. Every derived form
' column reads through its lookup getter, so each read can repeat the resolution.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ApplicationLineViewModel


#Region "Data Members"
#End Region

#Region "Properties"

#Region "Columns"
#Region "Gender"

#Region "Gender_GenderDsc"
    ''' <summary>
    ''' Returns a fixed placeholder in design mode, so the designer never touches the lookup. At run
    ''' time a missing Gender_GenderLK yields Nothing rather than an error, because the
    ''' null-conditional stops before GenderDsc is read.
    ''' </summary>
    <VSEditor("tblGender", "GenderDsc", MaxLength:=30)>
    Public ReadOnly Property Gender_GenderDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(GenderDsc Value)"
            End If
            Return Gender_GenderLK?.GenderDsc
        End Get
    End Property
    ''' <summary>
    ''' The string "Gender_GenderDsc" passed to UserGetLabelDsc is the property name without its
    ''' suffix; renaming the property without changing the string breaks any override keyed on it.
    ''' When the override returns True, no language lookup happens and LabelDsc is returned as it
    ''' stands after that call.
    ''' </summary>
    Public ReadOnly Property Gender_GenderDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Gender_GenderDsc", LabelDsc) Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Hidden and Visible are taken as given. CheckValue shows the field in any mode other than
    ''' View, and in View mode only when it has text. Any other enum value falls to Case Else and
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property Gender_GenderDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_GenderDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, comparing a string with "" by = is also True when the string is
                        ' Nothing, so an unresolved lookup hides the field in View mode just as an
                        ' empty description does.
                        If Gender_GenderDsc = "" Then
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
#End Region

#Region "Gender_SelfIdentify"
    ''' <summary>
    ''' The design-mode value is False, so a designer preview shows the box unticked.
    ''' </summary>
    <VSEditor("tblGender", "SelfIdentify")>
    Public ReadOnly Property Gender_SelfIdentify As System.Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Gender_GenderLK?.SelfIdentify
        End Get
    End Property
    Public ReadOnly Property Gender_SelfIdentify_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Gender_SelfIdentify", LabelDsc) Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' For this Boolean column, CheckValue returns True in both view modes, so unlike the text
    ''' columns the field is never hidden because of its value; only Hidden or an unrecognised
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property Gender_SelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_SelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Gender_Pronoun"
    ''' <summary>
    ''' Follows the same design-mode and null-conditional pattern as the description; "(Pronoun
    ''' Value)" is what the designer shows.
    ''' </summary>
    <VSEditor("tblGender", "Pronoun", MaxLength:=50)>
    Public ReadOnly Property Gender_Pronoun As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Pronoun Value)"
            End If
            Return Gender_GenderLK?.Pronoun
        End Get
    End Property
    Public ReadOnly Property Gender_Pronoun_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Gender_Pronoun", LabelDsc) Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Pronoun", "Pronoun")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A missing or empty pronoun hides the row only in View mode; in any other mode the field
    ''' stays visible so it can be filled in.
    ''' </summary>
    Public ReadOnly Property Gender_Pronoun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_Pronoun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Gender_Pronoun = "" Then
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
#End Region

#Region "Gender_Archive"
    ''' <summary>
    ''' Reads the Archive flag on the gender lookup itself, not on this line; the form Archive
    ''' column further down reads the flag of the same name on the form lookup.
    ''' </summary>
    <VSEditor("tblGender", "Archive")>
    Public ReadOnly Property Gender_Archive As System.Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Gender_GenderLK?.Archive
        End Get
    End Property
    ''' <summary>
    ''' "Archive" is the same language key that AdditionalInformationForm_Archive_Label uses, so
    ''' both labels change together unless one is overridden through UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property Gender_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Gender_Archive", LabelDsc) Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Gender_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "AdditionalInformationForm"
    ''' <summary>
    ''' Resolves the AdditionalInformationForm key to a form lookup object. The checks run in order:
    ''' no key gives Nothing; a parent of exactly TortenixFormViewModel supplies its own lookup; a
    ''' missing lookup list gives Nothing; otherwise the cached field is reused or rebuilt by a
    ''' linear search. The setter stores the object and copies its ID into the key.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            'Get the WebId that would normally match the ForeignId value of this object.
            If AdditionalInformationForm Is Nothing Then Return Nothing

            ' GetType Is compares exact types, so a parent derived from TortenixFormViewModel does
            ' not take this branch. When it matches, the parent's own lookup is returned without
            ' comparing its ID to AdditionalInformationForm, and the cached field is neither read
            ' nor written.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
                Dim TortenixFormVM = DirectCast(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel)
                Return TortenixFormVM.LKTortenixFormViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                Return Nothing
            Else
                ' The cache is used only while its ID still equals the key. Example: the field
                ' holds ID 5 and AdditionalInformationForm becomes 7; the field is cleared, the
                ' list is searched, and the member with ID 7 is cached. If no member has ID 7, the
                ' field stays Nothing, Nothing is returned, and the next read searches again.
                If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                    'Data member is not set, or not correct.
                    m_AdditionalInformationForm_TortenixFormLK = Nothing
                    'Look for the object.
                    'if we do not have a parent collection, then we will need to look in the LK collection attached to this object.
                    If ParentCollection IsNot Nothing Then
                        ' The first member whose ID matches wins; Exit For means any later
                        ' duplicate with the same ID is never reached.
                        For Each member In ParentCollection.TortenixFormLK
                            If member.ID = AdditionalInformationForm Then
                                'We found the Item!
                                m_AdditionalInformationForm_TortenixFormLK = member
                                Exit For
                            End If
                        Next
                    Else
                        ' Without a parent collection, the item's own TortenixFormLK list is
                        ' searched. The branch at the top has already returned Nothing when that
                        ' list is absent, so this loop always has a list to walk.
                        For Each member In TortenixFormLK
                            ' Follows the same first-match rule as the parent-collection search.
                            If member.ID = AdditionalInformationForm Then
                                'We found the Item!
                                m_AdditionalInformationForm_TortenixFormLK = member
                                Exit For
                            End If
                        Next
                    End If

                End If
                Return m_AdditionalInformationForm_TortenixFormLK
            End If


        End Get
        Set(value As LKTortenixFormViewModel)
            ' The object is stored even when it is Nothing, but a Nothing value leaves
            ' AdditionalInformationForm unchanged, so the next read may resolve the old key again.
            ' The key is written, and Modified raised, only when the key is unset or differs from
            ' the new ID; assigning the form already selected changes nothing.
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso
                (
                (AdditionalInformationForm IsNot Nothing AndAlso AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID) OrElse
                AdditionalInformationForm Is Nothing
                ) Then
                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                ' An attached line raises Modified on its ParentCollection; a detached one raises
                ' its own flag.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing when the form cannot be resolved; in design mode the placeholder stands in
    ''' for the lookup's DisplayName.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return AdditionalInformationForm_TortenixFormLK?.DisplayName
        End Get
    End Property

#Region "AdditionalInformationForm_TortenixFormDsc"
    ''' <summary>
    ''' Reads the description from whatever AdditionalInformationForm_TortenixFormLK resolves on
    ''' this call, so it follows the same parent, list and cache rules.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            End If
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
        End Get
    End Property
    ''' <summary>
    ''' An override from UserGetLabelDsc wins over the shared language string below.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", LabelDsc) Then
                ' The label key is shared with HireInformationForm_TortenixFormDsc, so renaming
                ' the language string changes both labels.
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In View mode a form that does not resolve hides the description, since Nothing compares
    ''' equal to "".
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AdditionalInformationForm_TortenixFormDsc = "" Then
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
#End Region

#Region "AdditionalInformationForm_TortenixFormType"
    ''' <summary>
    ''' The design-mode value 1 formats as "Audition Application" in the designer.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Int32
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CType(1, Int32)
            End If
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormType
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue gets the first say; otherwise codes 1 to 8 map to fixed English names.
    ''' Example: type 6 gives "Hire Application", while 0 or any code outside 1 to 8 gives an empty
    ''' string. Unlike the labels, these texts are not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", FormattedValue) Then
                Select Case AdditionalInformationForm_TortenixFormType
                    Case 1
                        FormattedValue = "Audition Application"
                    Case 2
                        FormattedValue = "Event Application"
                    Case 3
                        FormattedValue = "Exam Application"
                    Case 4
                        FormattedValue = "Group Application"
                    Case 5
                        FormattedValue = "Tuition Application"
                    Case 6
                        FormattedValue = "Hire Application"
                    Case 7
                        FormattedValue = "Record Card"
                    Case 8
                        FormattedValue = "Note Of Interest"
                    Case Else
                        FormattedValue = ""
                End Select
            End If
            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", LabelDsc) Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A type of 0 hides the field in View mode. Other codes keep it shown, including codes outside
    ''' 1 to 8 that the Formatted getter turns into an empty string.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AdditionalInformationForm_TortenixFormType = 0 Then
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
    ''' There is one visibility flag per form type, each keyed by its property name without
    ''' "_Visible". None of them reads the form's type or ViewMode: CheckValue returns True, so only
    ''' an explicit Hidden or an unrecognised result hides the option.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rule as the audition option: CheckValue shows it regardless of the current
    ''' type.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Also follows the per-type rule; a hire form type does not switch this option on or off by
    ''' itself.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The last per-type flag; it too ignores the form's actual type.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "AdditionalInformationForm_Archive"
    ''' <summary>
    ''' Reads Archive from the resolved form lookup, not from the gender lookup.
    ''' </summary>
    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As System.Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return AdditionalInformationForm_TortenixFormLK?.Archive
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_Archive", LabelDsc) Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Like the other Boolean columns, CheckValue keeps this field visible in both modes.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "HireInformationForm"
    ''' <summary>
    ''' Mirrors the additional-information lookup but is keyed by HireInformationForm and uses its
    ''' own cached field; the order of checks and the first-match search are the same.
    ''' </summary>
    Public Property HireInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            'Get the WebId that would normally match the ForeignId value of this object.
            If HireInformationForm Is Nothing Then Return Nothing

            ' Same exact-type check as the additional-information lookup. A TortenixFormViewModel
            ' parent supplies its own lookup here, so this can be the same object that
            ' AdditionalInformationForm_TortenixFormLK returns.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
                Dim TortenixFormVM = DirectCast(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel)
                Return TortenixFormVM.LKTortenixFormViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                Return Nothing
            Else
                ' Both form lookups search the same TortenixFormLK list, but each keeps its own
                ' cache keyed by its own foreign key.
                If m_HireInformationForm_TortenixFormLK Is Nothing OrElse m_HireInformationForm_TortenixFormLK.ID <> HireInformationForm Then
                    'Data member is not set, or not correct.
                    m_HireInformationForm_TortenixFormLK = Nothing
                    'Look for the object.
                    'if we do not have a parent collection, then we will need to look in the LK collection attached to this object.
                    If ParentCollection IsNot Nothing Then
                        ' The first form whose ID equals HireInformationForm is cached; later
                        ' duplicates are skipped.
                        For Each member In ParentCollection.TortenixFormLK
                            If member.ID = HireInformationForm Then
                                'We found the Item!
                                m_HireInformationForm_TortenixFormLK = member
                                Exit For
                            End If
                        Next
                    Else
                        For Each member In TortenixFormLK
                            If member.ID = HireInformationForm Then
                                'We found the Item!
                                m_HireInformationForm_TortenixFormLK = member
                                Exit For
                            End If
                        Next
                    End If

                End If
                Return m_HireInformationForm_TortenixFormLK
            End If


        End Get
        Set(value As LKTortenixFormViewModel)
            ' Follows the same write-back rule as the additional-information setter: the key and
            ' Modified change only when a non-Nothing form carries a different ID or the key is
            ' unset.
            m_HireInformationForm_TortenixFormLK = value
            If m_HireInformationForm_TortenixFormLK IsNot Nothing AndAlso
                (
                (HireInformationForm IsNot Nothing AndAlso HireInformationForm <> m_HireInformationForm_TortenixFormLK.ID) OrElse
                HireInformationForm Is Nothing
                ) Then
                HireInformationForm = m_HireInformationForm_TortenixFormLK.ID
                ' When the line is attached, the change flag is raised on ParentCollection instead
                ' of on this line.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Resolves through HireInformationForm_TortenixFormLK, so it is Nothing whenever that getter
    ''' returns Nothing.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return HireInformationForm_TortenixFormLK?.DisplayName
        End Get
    End Property

#Region "HireInformationForm_TortenixFormDsc"
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property HireInformationForm_TortenixFormDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            End If
            Return HireInformationForm_TortenixFormLK?.TortenixFormDsc
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("HireInformationForm_TortenixFormDsc", LabelDsc) Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' As with the additional-information description, an unresolved or blank hire-form description
    ''' hides this field only in View mode.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If HireInformationForm_TortenixFormDsc = "" Then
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
#End Region

#Region "HireInformationForm_TortenixFormType"
    ''' <summary>
    ''' Design mode reports code 1 here as well, which formats as "Audition Application".
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property HireInformationForm_TortenixFormType As Int32
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CType(1, Int32)
            End If
            Return HireInformationForm_TortenixFormLK?.TortenixFormType
        End Get
    End Property
    ''' <summary>
    ''' Uses the same mapping as the additional-information type, but as a separate copy, so a
    ''' renamed type must be changed in both lists to keep them matching. Example: code 8 gives
    ''' "Note Of Interest", and 0 gives an empty string.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("HireInformationForm_TortenixFormType", FormattedValue) Then
                Select Case HireInformationForm_TortenixFormType
                    Case 1
                        FormattedValue = "Audition Application"
                    Case 2
                        FormattedValue = "Event Application"
                    Case 3
                        FormattedValue = "Exam Application"
                    Case 4
                        FormattedValue = "Group Application"
                    Case 5
                        FormattedValue = "Tuition Application"
                    Case 6
                        FormattedValue = "Hire Application"
                    Case 7
                        FormattedValue = "Record Card"
                    Case 8
                        FormattedValue = "Note Of Interest"
                    Case Else
                        FormattedValue = ""
                End Select
            End If
            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("HireInformationForm_TortenixFormType", LabelDsc) Then
                ' Shares the "TortenixFormType" language key with the additional-information type
                ' label.
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A type of 0 hides the field in View mode; any other code keeps it shown, even one that
    ''' formats as an empty string.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If HireInformationForm_TortenixFormType = 0 Then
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
#End Region
#End Region
#End Region

#End Region

End Class
