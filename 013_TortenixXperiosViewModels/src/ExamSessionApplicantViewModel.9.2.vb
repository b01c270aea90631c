Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Public Properties"

#Region "Bursary2_BursaryLK"
    ''' <summary>
    ''' Cache of the lookup that matches Bursary2. It is only valid while its ID equals
    ''' Bursary2, and the getter checks that again on every read.
    ''' </summary>
    Dim m_Bursary2_BursaryLK As LKBursaryViewModel
    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            If Not Bursary2.HasValue Then Return Nothing
            ' GetType Is matches the exact type only, so a subclass of BursaryViewModel falls
            ' through to the list search. When it matches, the parent's own lookup is returned
            ' without comparing its ID with Bursary2.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
            End If
            ' Inside a collection, the collection's list is the only source. If that list is
            ' Nothing, the result is Nothing even when a lookup was assigned through the
            ' setter.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                Return Nothing
            End If
            ' Outside a collection, the item's own BursaryLK list is searched instead.
            If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                Return Nothing
            End If
            ' This drops a cached lookup left over from an earlier Bursary2 value, so a failed
            ' search below cannot return it. Example: the cache holds ID 3, Bursary2 is now 7,
            ' and 7 is not in the list, so the result is Nothing, not the ID 3 item.
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso
                m_Bursary2_BursaryLK.ID <> Bursary2 Then
                m_Bursary2_BursaryLK = Nothing
            End If
            ' The first match wins, so with duplicate IDs the later items are never returned.
            ' If nothing matches, a cached item whose ID equals Bursary2 is kept and returned,
            ' even though it is not in the list.
            If ParentCollection IsNot Nothing Then
                For Each itm In ParentCollection.BursaryLK
                    If itm.ID = Bursary2 Then
                        m_Bursary2_BursaryLK = itm
                        Exit For
                    End If
                Next
            Else
                For Each itm In BursaryLK
                    If itm.ID = Bursary2 Then
                        m_Bursary2_BursaryLK = itm
                        Exit For
                    End If
                Next
            End If
            Return m_Bursary2_BursaryLK
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing only clears the cache. Bursary2 keeps its value, and the next
            ' read searches the list again.
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing Then
                ' Comparing against a null Bursary2 yields Nothing rather than True, so the
                ' HasValue test is what makes the first assignment happen. Example: Bursary2
                ' is Nothing and value.ID is 5, so Bursary2 becomes 5 and the record is marked
                ' modified.
                If Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Not Bursary2.HasValue Then
                    Bursary2 = m_Bursary2_BursaryLK.ID
                    ' Modified is raised only when the ID actually changes. Assigning the same
                    ' lookup again leaves the dirty state as it was. When attached, the parent
                    ' collection is marked rather than this item.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            ' In design mode a placeholder is returned before the lookup is read, so the
            ' designer never runs the list search.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim objLkup = Bursary2_BursaryLK
            ' The result is Nothing when Bursary2 is unset, the lookup list is missing, or no
            ' item carries the ID.
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.DisplayName
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            Dim objLkup = Bursary2_BursaryLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.BursaryDsc
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim strRet As String = ""
            ' When UserGetLabelDsc returns True, strRet holds the user's label; otherwise the
            ' language string is used. The key is the property name written as text, so
            ' renaming the property does not rename the key.
            If Not UserGetLabelDsc("Bursary2_BursaryDsc", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        ' In Visual Basic a Nothing string compares equal to "", so in view
                        ' mode a missing lookup and an empty description both hide the field.
                        ' In edit mode the field is always shown.
                        If Bursary2_BursaryDsc = "" Then Return False
                    End If
                    Return True
            End Select
            ' This is reached only for a CheckVisibilityEnum value other than the three
            ' handled above, and it hides the field.
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim objLkup = Bursary2_BursaryLK
            ' A missing lookup reads as False, the same as a lookup whose Archive is False, so
            ' the two cases cannot be told apart from this property.
            If objLkup Is Nothing Then Return False
            Return objLkup.Archive
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Bursary2_Archive", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    ' There is no empty test here. A Boolean always has a value and a missing
                    ' lookup reads as False, so under the standard rule this field is always
                    ' shown.
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region 'Bursary2_BursaryLK


#Region "Booker_ContactLK"
    ''' <summary>
    ''' Cache of the contact that matches Booker. Only the setter fills it with a non-null
    ''' value; the getter only clears it or reads it.
    ''' </summary>
    Private m_Booker_ContactLK As LKContactViewModel
    ''' <summary>
    ''' Select Case False runs the first Case whose expression is False, so the branch below
    ''' runs only when a contact is already cached. With no cached contact this method does
    ''' nothing.
    ''' </summary>
    Public Async Function EnsureBooker_ContactLKLoadedAsync() As Task
        'Useful Function for loading ForeignKey Lookup object in UI Layer,
        'because property load function will be executed on UI Thread -
        'if missing lookup value, the database will be queried
        Select Case False
            Case m_Booker_ContactLK Is Nothing
                ' This runs only when the cached contact's ID differs from Booker. The awaited
                ' task assigns Nothing through the setter, which clears the cache. Booker and
                ' Modified stay untouched, because the setter acts only on a non-null value.
                If Not m_Booker_ContactLK.ID = Booker Then
                    Await Task.Run(Async Function() As Task
                                       'Load Foreign Key Cache
                                       Me.Booker_ContactLK = Nothing
                                   End Function)
                End If
        End Select
    End Function
    Public Property Booker_ContactLK As LKContactViewModel
        Get
            ' Clearing here stops a contact from an earlier Booker value from surviving after
            ' Booker is set to Nothing.
            If Not Booker.HasValue Then
                m_Booker_ContactLK = Nothing
                Return m_Booker_ContactLK
            End If
            If m_Booker_ContactLK Is Nothing OrElse
                    m_Booker_ContactLK.ID <> Booker Then
                ' The task is not awaited, so the getter returns at once with whatever is
                ' cached right now. That can be Nothing or the contact of an earlier Booker
                ' value. Every read made while the cache is empty or mismatched starts another
                ' task, so each Booker_ field read in one binding pass can start its own.
                Task.Run(Async Function() As Task
                             'Load Foreign Key Cache
                             Me.Booker_ContactLK = Nothing
                         End Function)
            End If
            Return m_Booker_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Assigning Nothing only clears the cache and leaves Booker as it is. The next
            ' read with Booker set then starts a background task.
            m_Booker_ContactLK = value
            If m_Booker_ContactLK IsNot Nothing Then
                ' A null Booker compared with an ID yields Nothing, not True, so the HasValue
                ' test is needed for the first assignment to copy the ID. Assigning a contact
                ' with the same ID leaves Modified unchanged.
                If Booker <> m_Booker_ContactLK.ID OrElse Not Booker.HasValue Then
                    Booker = m_Booker_ContactLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Booker_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Reading Booker_ContactLK can start a background load and return Nothing until a
            ' contact is cached. This field and the other Booker_ fields can therefore be
            ' Nothing on the first read even when Booker is set.
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.DisplayName
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.ContactName
        End Get
    End Property
    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim strRet As String = ""
            ' A user label saved under Booker_ContactName applies only to this property. The
            ' language key ContactName is the fallback for every screen that has no override.
            If Not UserGetLabelDsc("Booker_ContactName", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        ' A Nothing name equals "" here, so while the contact is still
                        ' unloaded the field is hidden in view mode. It appears only after a
                        ' later read finds a contact.
                        If Booker_ContactName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim objLkup = Booker_ContactLK
            ' A missing contact reads as False, so an unloaded contact and a contact that is
            ' not an individual look the same.
            If objLkup Is Nothing Then Return False
            Return objLkup.Individual
        End Get
    End Property
    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_Individual", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    ' Booker_Individual is False when no contact is cached, and under the
                    ' standard rule the field is still shown.
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.Title
        End Get
    End Property
    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_Title", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_Title = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.FirstName
        End Get
    End Property
    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_FirstName", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_FirstName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Booker_MiddleName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.MiddleName
        End Get
    End Property
    Public ReadOnly Property Booker_MiddleName_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_MiddleName", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_MiddleName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_MiddleName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.LastName
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_LastName", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_LastName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Booker_KnownAs As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.KnownAs
        End Get
    End Property
    Public ReadOnly Property Booker_KnownAs_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_KnownAs", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_KnownAs")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_KnownAs = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.Email
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_Email", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_Email = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Booker_WorkEmail As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.WorkEmail
        End Get
    End Property
    Public ReadOnly Property Booker_WorkEmail_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_WorkEmail", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_WorkEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_WorkEmail = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Booker_WebSiteURL As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property Booker_WebSiteURL_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_WebSiteURL", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_WebSiteURL")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_WebSiteURL = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.LandLine1
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_LandLine1", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_LandLine1 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine2 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.LandLine2
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine2_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_LandLine2", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return strRet
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine2")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideProp : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowProp : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
                    'Standard Check is not Hide when Value Null in View Mode
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.IsViewMode Then
                        If Booker_LandLine2 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <Tortenix.Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Dim objLkup = Booker_ContactLK
            If objLkup Is Nothing Then Return Nothing
            Return objLkup.Mobile1
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim strRet As String = ""
            If Not UserGetLabelDsc("Booker_Mobile1", strRet) Then
                strRet = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strRet
        End Get
    End Property
#End Region 'Booker_ContactLK


#End Region 'Public Properties

End Class
