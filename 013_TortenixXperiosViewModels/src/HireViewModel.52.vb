' Exposes the subsidy lookup of a hire, and the archive flag of its service type, as flat bindable
' properties of HireViewModel. Each field has a value, a label and a visibility rule, and some
' also have formatted text. Every subsidy value property first calls Subsidy_SubsidyLK, which
' turns the Subsidy key into an LKSubsidyViewModel. It tries the parent SubsidyViewModel first,
' then the parent collection's SubsidyLK list, then this instance's own list, and keeps the match
' in m_Subsidy_SubsidyLK. Labels and formatted values let user code answer first through
' UserGetLabelDsc and UserGetFormattedValue, and otherwise fall back to XperiosLanguage text or
' built-in formatting. Visibility properties ask UserCodeCheckVisibility, and some of them hide
' empty values when ViewMode is View.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

#Region "LKServiceTypeViewModel Service Type"
    ''' <summary>
    ''' Reads the Archive flag through ServiceType_ServiceTypeLK. Design mode and a missing lookup
    ''' both give False, so a hire whose service type cannot be resolved reads as not archived.
    ''' </summary>
    <VSEditor("tblServiceType", "Archive")> _
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim lk = Me.ServiceType_ServiceTypeLK
            If lk Is Nothing Then Return False
            Return lk.Archive
        End Get
    End Property
    ''' <summary>
    ''' Label text is resolved in two steps. UserGetLabelDsc fills sLabelDsc ByRef and returns True
    ''' when user code supplies its own label. Only when it returns False is the XperiosLanguage
    ''' string under the key "Archive" used. Every _Label property below follows this pattern, each
    ''' with its own key.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("ServiceType_Archive", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property
    ''' <summary>
    ''' ForceHide and ForceShow from UserCodeCheckVisibility win outright. In the Default case the
    ''' archive flag is shown whatever ViewMode holds, and any enum value not listed hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKSubsidyViewModel Subsidy"
    ''' <summary>
    ''' Cache of the last resolved subsidy lookup item. The getter keeps it only while its ID still
    ''' equals Subsidy, and the setter overwrites it directly.
    ''' </summary>
    Dim m_Subsidy_SubsidyLK As LKSubsidyViewModel
    ''' <summary>
    ''' Resolves the Subsidy key to its lookup item. Setting a non-null item copies that item's ID
    ''' into Subsidy and flags a change. Setting Nothing only clears the cache and leaves Subsidy as
    ''' it was, so the next read finds the same item again.
    ''' </summary>
    Public Property Subsidy_SubsidyLK() As LKSubsidyViewModel
        Get
            ' With no key there is nothing to look up, and this check runs before any list or
            ' parent is touched.
            If Subsidy Is Nothing Then
                Return Nothing
            End If

            ' When the owning collection belongs to a SubsidyViewModel, that parent's
            ' LKSubsidyViewModel is returned at once. IDs are not compared and the cache is not
            ' filled. GetType() Is matches only that exact type, so a subclass of SubsidyViewModel
            ' falls through to the list search.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(SubsidyViewModel) Then
                Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, SubsidyViewModel).LKSubsidyViewModel
            End If

            ' Guards the For Each below. With a parent collection, its SubsidyLK list is the one
            ' searched, and looping over a Nothing list would throw.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.SubsidyLK Is Nothing Then
                Return Nothing
            End If

            ' Same guard for an instance with no parent collection, which searches its own
            ' SubsidyLK list instead.
            If Me.ParentCollection Is Nothing AndAlso Me.SubsidyLK Is Nothing Then
                Return Nothing
            End If

            ' Searches again only on an empty cache or when Subsidy has changed since the last
            ' match. For example, if the cache holds ID 5 and Subsidy is now 7, the cache is
            ' cleared and the list is scanned for 7. If no item has ID 7 the result stays Nothing.
            If m_Subsidy_SubsidyLK Is Nothing OrElse m_Subsidy_SubsidyLK.ID <> Subsidy Then
                m_Subsidy_SubsidyLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    ' Linear scan that stops at the first item whose ID matches, so with duplicate
                    ' IDs the earlier item wins.
                    For Each child In Me.ParentCollection.SubsidyLK
                        If child.ID = Subsidy Then
                            m_Subsidy_SubsidyLK = child
                            Exit For
                        End If
                    Next

                Else
                    ' Same scan over this instance's own list when it is not in a collection.
                    For Each child In Me.SubsidyLK
                        If child.ID = Subsidy Then
                            m_Subsidy_SubsidyLK = child
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_Subsidy_SubsidyLK
        End Get
        Set(ByVal value As LKSubsidyViewModel)
            ' The cache is replaced even when the value is Nothing or carries the same ID. Only a
            ' real change of key marks anything modified.
            m_Subsidy_SubsidyLK = value
            If m_Subsidy_SubsidyLK IsNot Nothing Then
                ' Comparing first means that assigning the item already selected leaves Modified
                ' flags alone.
                If Subsidy <> m_Subsidy_SubsidyLK.ID Or Subsidy Is Nothing Then
                    Me.Subsidy = m_Subsidy_SubsidyLK.ID
                    ' An attached item reports the change on its ParentCollection rather than on
                    ' itself, so the collection as a whole is seen as modified.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns a fixed placeholder in design mode so bound controls render without data, and
    ''' Nothing when no subsidy resolves.
    ''' </summary>
    Public ReadOnly Property Subsidy_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            If lk Is Nothing Then Return Nothing
            Return lk.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Like every subsidy value below, this reads through Subsidy_SubsidyLK on each call, so a
    ''' changed Subsidy key is picked up on the next read.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)> _
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyDsc Value)"
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            If lk Is Nothing Then Return Nothing
            Return lk.SubsidyDsc
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyDsc_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyDsc", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
        End Get
    End Property
    ''' <summary>
    ''' In View mode an empty description is hidden. VB's = treats a Nothing string as equal to "",
    ''' so an unresolved subsidy hides it too. In any other mode the field is shown even when empty.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    If newMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Subsidy_SubsidyDsc = "" Then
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
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)> _
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyFullDsc Value)"
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            If lk Is Nothing Then Return Nothing
            Return lk.SubsidyFullDsc
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyFullDsc", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the short description: hidden in View mode when empty or unresolved, shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    If newMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Subsidy_SubsidyFullDsc = "" Then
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
    <VSEditor("tblSubsidy", "SchoolID")> _
    Public ReadOnly Property Subsidy_SchoolID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            ' Returning Nothing from a Guid property yields the structure's default value, not a
            ' null reference.
            If lk Is Nothing Then Return Nothing
            Return lk.SchoolID
        End Get
    End Property
    Public ReadOnly Property Subsidy_SchoolID_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_SchoolID", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
        End Get
    End Property
    ''' <summary>
    ''' In the Default case the school ID is shown in every view mode, including when no subsidy
    ''' resolves.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' One-character type code. The _Formatted property below turns it into readable text, and
    ''' design mode returns "P".
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)> _
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "P"
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            If lk Is Nothing Then Return Nothing
            Return lk.SubsidyType
        End Get
    End Property
    ''' <summary>
    ''' User code may supply the text through UserGetFormattedValue. Otherwise "P" becomes
    ''' "Percentage Subsidy" and "V" becomes "Value Subsidy". A null or any other code, such as "X",
    ''' gives an empty string.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted() As String
        Get
            Dim ReturnString As String = ""
            If Me.UserGetFormattedValue("Subsidy_SubsidyType", ReturnString) Then
                Return ReturnString
            Else
                ' Returns early on a null code so the Select below only handles real strings.
                If Me.Subsidy_SubsidyType Is Nothing Then
                    Return ""
                End If
                Select Case Me.Subsidy_SubsidyType
                    Case "P"
                        Return "Percentage Subsidy"

                    Case "V"
                        Return "Value Subsidy"

                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyType_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyType", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when the code is empty or unresolved, shown in other modes.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    If newMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Subsidy_SubsidyType = "" Then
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
    ''' In the Default case this ignores both ViewMode and the current SubsidyType, so it shows
    ''' unless user code hides it. The ValueSubsidy property below follows the same rule.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyValue")> _
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            ' Returning Nothing from a Single property gives 0, so an unresolved subsidy reads as
            ' a value of 0.
            If lk Is Nothing Then Return Nothing
            Return lk.SubsidyValue
        End Get
    End Property
    ''' <summary>
    ''' Without a user-supplied format, the value is interpolated using the current culture's
    ''' default Single formatting. For example, 12.5 may render as "12.5" or as "12,5".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted() As String
        Get
            Dim ReturnString As String = ""
            If Me.UserGetFormattedValue("Subsidy_SubsidyValue", ReturnString) Then
                Return ReturnString
            Else
                Return $"{Me.Subsidy_SubsidyValue}"

            End If
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyValue_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyValue", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
        End Get
    End Property
    ''' <summary>
    ''' In View mode a value of exactly 0 is hidden. This also covers the unresolved case, since
    ''' that reads as 0, while a small non-zero value such as 0.01 still shows.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    If newMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Subsidy_SubsidyValue = 0.0! Then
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
    ''' A missing lookup reads as False, the same as an explicit no.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")> _
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            If lk Is Nothing Then Return False
            Return lk.SubsidyCoversOutOfSchoolActivity
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode in the Default case, because a False flag is not treated as empty
    ''' the way a blank string or zero value is.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyCoversTuition")> _
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            If lk Is Nothing Then Return False
            Return lk.SubsidyCoversTuition
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversTuition", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same visibility rule as the other Boolean flags: shown by default in every mode unless user
    ''' code forces it hidden.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyCoversHire")> _
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            If lk Is Nothing Then Return False
            Return lk.SubsidyCoversHire
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversHire", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same always-shown default as the tuition and out-of-school flags.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "FromSchoolYear")> _
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            ' Nothing converts to 0 for a Byte, so an unresolved subsidy reports year 0, while
            ' design mode gives 1.
            If lk Is Nothing Then Return Nothing
            Return lk.FromSchoolYear
        End Get
    End Property
    Public ReadOnly Property Subsidy_FromSchoolYear_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_FromSchoolYear", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shown in every mode in the Default case, even when the year reads as 0.
    ''' </summary>
    Public ReadOnly Property Subsidy_FromSchoolYear_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "ToSchoolYear")> _
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = Me.Subsidy_SubsidyLK
            ' Same conversion as the from-year: an unresolved subsidy gives 0.
            If lk Is Nothing Then Return Nothing
            Return lk.ToSchoolYear
        End Get
    End Property
    ''' <summary>
    ''' Label for the to-year, using the same user-override-then-language-string rule as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToSchoolYear_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("Subsidy_ToSchoolYear", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
        End Get
    End Property

#End Region

End Class
