Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Lazy lookup of the contact behind the Booker ID. The getter never waits for loading.
    ''' Right after Booker changes it returns Nothing or the previously cached contact, and
    ''' every read that finds a missing or mismatched cache starts another background load.
    ''' </summary>
    Public Property Booker_BookerLK As LKBookerViewModel
        Get
            If Booker.HasValue Then
                ' OrElse stops before .ID is read on a missing cache. A cached contact is kept
                ' only while its ID equals Booker.
                If m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> Booker Then
                    ' The returned task is not awaited. The getter goes on at once and returns
                    ' whatever is cached at that moment.
                    Task.Run(Function() LoadBooker_BookerLKAsync())
                End If
            Else
                ' An empty Booker clears the cache on every read. All Booker_* values below
                ' then fall back to Nothing, False or 0.
                m_Booker_BookerLK = Nothing
            End If
            Return m_Booker_BookerLK
        End Get
        Set(value As LKBookerViewModel)
            ' Assigning Nothing clears only the cache. Booker keeps its ID and nothing is
            ' marked modified, so the next read sees the missing cache and starts a load for
            ' that same ID again.
            m_Booker_BookerLK = value
            If m_Booker_BookerLK IsNot Nothing Then
                ' When Booker is empty, Booker <> ID evaluates to Nothing rather than True,
                ' and If treats that as False. The Not Booker.HasValue test is what lets a
                ' contact be assigned to an empty Booker. Equal IDs skip the assignment, so
                ' setting the same contact again leaves the Modified flags untouched.
                If Booker <> m_Booker_BookerLK.ID OrElse Not Booker.HasValue Then
                    ' The cache is set before Booker changes. Any read after this assignment
                    ' finds a matching ID and starts no load.
                    Booker = m_Booker_BookerLK.ID
                    ' An attached item reports the change on its ParentCollection rather than
                    ' on itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' DisplayName has no label or visibility rule of its own. With no contact loaded it is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Booker_DisplayName As String
        Get
            ' Design mode returns placeholder text so the designer shows a filled field. It
            ' also skips the lookup getter and its background load.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading this or any Booker_* value below goes through Booker_BookerLK. Even
                ' a visibility check can therefore start a contact load.
                Return Booker_BookerLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata names the source table and column and caps input at 100 characters. The
    ''' property itself is read-only, so these values change only when a different contact is
    ''' assigned through Booker_BookerLK.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                Return Booker_BookerLK?.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim label As String = ""
            ' A label override for the full property name wins. Otherwise the caption comes
            ' from the language strings under the column name, without the Booker_ prefix.
            ' Every *_Label below follows this pattern.
            If Not UserGetLabelDsc("Booker_ContactName", label) Then
                label = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            ' A user override of Hidden or Visible wins. Auto hides the field only in View
            ' mode when it holds no value, and always shows it while editing. The same rule is
            ' repeated for each *_Visible below.
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = on strings treats Nothing as equal to "". The field is hidden
                        ' both when the contact has no value and when no contact is loaded
                        ' yet.
                        If Booker_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' Any other result from the override check hides the field.
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Without a loaded contact this returns False, the same as a contact whose
                ' flag is cleared.
                Return If(Booker_BookerLK?.Individual, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_Individual", label) Then
                label = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Individual is a plain Boolean with no empty state, so Auto always shows
                    ' it, even in View mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' 0 stands both for no loaded contact and for a contact with category 0. The
                ' visibility rule below treats either as empty.
                Return If(Booker_BookerLK?.ContactCategory, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_ContactCategory", label) Then
                label = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Category 0 counts as empty, matching the fallback above.
                        If Booker_ContactCategory = 0 Then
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

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Return Booker_BookerLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_Title", label) Then
                label = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_Title = "" Then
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

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return Booker_BookerLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_FirstName", label) Then
                label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_FirstName = "" Then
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

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return Booker_BookerLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_LastName", label) Then
                label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_LastName = "" Then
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

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return Booker_BookerLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_AddressLine1", label) Then
                label = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_AddressLine1 = "" Then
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

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return Booker_BookerLK?.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_AddressLine2", label) Then
                label = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_AddressLine2 = "" Then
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

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return Booker_BookerLK?.Town
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_Town", label) Then
                label = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_Town = "" Then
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

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                Return Booker_BookerLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_County", label) Then
                label = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_County = "" Then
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

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Return Booker_BookerLK?.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_PostCode", label) Then
                label = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_PostCode = "" Then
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

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return Booker_BookerLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_Email", label) Then
                label = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_Email = "" Then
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

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return Booker_BookerLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_Mobile1", label) Then
                label = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_Mobile1 = "" Then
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

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return Booker_BookerLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_LandLine1", label) Then
                label = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker_LandLine1 = "" Then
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

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            ' In design mode a Guid is always returned, so the Auto rule below treats the
            ' field as filled in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Booker_BookerLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_ZendevioContactID", label) Then
                label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The Guid itself is not inspected; only whether one is set decides
                        ' visibility.
                        If Not Booker_ZendevioContactID.HasValue Then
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

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Without a loaded contact this reads as False, the same as a contact that
                ' allows communication.
                Return If(Booker_BookerLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_BlockAllCommunication", label) Then
                label = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' A Boolean flag with no empty state, so Auto always shows it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag maps to tblBooker, while the other fields here map to tblContact.
    ''' </summary>
    <VSEditor("tblBooker", "Archive")>
    Public ReadOnly Property Booker_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Without a loaded contact this reads as False, the same as a booker that is
                ' not archived.
                Return If(Booker_BookerLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' A Boolean flag with no empty state, so Auto always shows it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
