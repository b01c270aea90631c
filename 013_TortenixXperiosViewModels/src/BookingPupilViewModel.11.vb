Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports SQLitePCL

Partial Public Class BookingPupilViewModel
    Inherits ListModifyItemBaseViewModel


#Region "LookupProperty -  Contact2ID (Contact)"


#Region "SourceProperty - Contact2ID.Notes (Notes)"
    ''' <summary>
    ''' Contact Notes
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Contact2ID_Notes As String
        Get
            ' The designer has no loaded contact. Every value property in this class therefore
            ' returns a fixed sample in design mode and never touches Contact2ID_ContactLK, so the
            ' layout can be viewed with content in place.
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"

            Else
                ' The null-conditional access returns Nothing when no contact is linked instead of
                ' throwing. Binding and visibility rules then read that as an empty note.
                Return Contact2ID_ContactLK?.Notes
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_Notes_Label As String

        Get
            Dim sRet As String = ""
            ' A True result means the hook has supplied the label, and whatever it left in sRet is
            ' returned unchanged. Only on False does the language lookup for "Notes" fill it in.
            If Not Me.UserGetLabelDsc("Contact2ID_Notes", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_Notes_Visible As Boolean
        Get
            ' The hook's answer takes priority. Hide and Show are final, and the value-based
            ' default rule below runs only for Notspecified. The key string repeats the property
            ' name, so renaming the property means renaming the key as well to keep them matched.
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_Notes")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 

                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_Notes = "" = False OrElse Me.ViewMode <> ViewModeEnum.View
                ' Any result other than Hide, Show or Notspecified hides the field. A member added
                ' to CheckVisibilityEnum later is therefore hidden by every visibility property
                ' here until it is given its own case.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.ZendevioContactID (ZendevioContactID)"
    ''' <summary>
    ''' ZendevioContactID
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Contact2ID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                ' Guid? carries Nothing straight through when no contact is linked. The visibility
                ' rule below depends on this.
                Return Contact2ID_ContactLK?.ZendevioContactID
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_ZendevioContactID_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_ZendevioContactID", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_ZendevioContactID_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_ZendevioContactID")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 

                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_ZendevioContactID Is Nothing = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.BusinessType (BusinessType)"
    ''' <summary>
    ''' BusinessType
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Contact2ID_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                Return Contact2ID_ContactLK?.BusinessType
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_BusinessType_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_BusinessType", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_BusinessType_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_BusinessType")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_BusinessType Is Nothing = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.Longitude (Longitude)"
    ''' <summary>
    ''' Longitude
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Contact2ID_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            Else
                ' If() turns the Nothing from ?. into 0.0F, so this property never returns
                ' Nothing. As a result, callers cannot tell "no contact" apart from a stored
                ' longitude of 0.
                Return If(Contact2ID_ContactLK?.Longitude, 0.0F)
            End If

        End Get
    End Property

    ''' <summary>
    ''' The hook can override the text completely, and otherwise the raw Single is formatted. The
    ''' property is read-only and is recomputed on every read.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Longitude_Formatted As String

        Get
            Dim sRet As String = ""
            ' When the hook returns True its text is used as it is and the default formatting is
            ' skipped. This means a custom format also decides how a 0 longitude appears.
            If Not Me.UserGetFormattedValue("Contact2ID_Longitude", sRet) Then
                ' With no format provider, String.Format uses the current culture's default
                ' formatting for the Single. For example, 51.5 becomes "51.5" or "51,5" depending
                ' on the culture's decimal separator, and a missing contact shows "0".
                sRet = String.Format("{0}", Contact2ID_Longitude)
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Longitude_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_Longitude", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_Longitude_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_Longitude")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_Longitude = 0 = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.Latitude (Latitude)"
    ''' <summary>
    ''' Latitude
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Contact2ID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            Else
                ' If() turns a missing contact into 0.0F, so this Single never carries Nothing and
                ' a stored 0 looks the same as no contact.
                Return If(Contact2ID_ContactLK?.Latitude, 0.0F)
            End If

        End Get
    End Property

    ''' <summary>
    ''' This works the same way as the longitude text. The hook's text is used when it returns True,
    ''' and otherwise the culture-formatted Single is used.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Latitude_Formatted As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetFormattedValue("Contact2ID_Latitude", sRet) Then
                ' This uses the same culture-dependent default formatting as longitude. For
                ' example, -0.25 shows as "-0.25" or "-0,25", and a missing contact shows "0".
                sRet = String.Format("{0}", Contact2ID_Latitude)
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Latitude_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_Latitude", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_Latitude_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_Latitude")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_Latitude = 0 = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.BlockAllCommunication (BlockAllCommunication)"
    ''' <summary>
    ''' BlockAllCommunication
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Contact2ID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                ' If no contact is linked the flag reads False. In View mode it is still shown,
                ' because Boolean fields are never hidden by their value.
                Return If(Contact2ID_ContactLK?.BlockAllCommunication, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_BlockAllCommunication_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_BlockAllCommunication", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_BlockAllCommunication_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_BlockAllCommunication")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode falls into Case Else, so without a custom rule this flag
                        ' is shown in all modes, whether it is True or False. A Boolean has no
                        ' empty state, so there is nothing to hide it on.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.Tags (Tags)"
    ''' <summary>
    ''' Contact Tags
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Contact2ID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"

            Else
                ' The null-conditional access gives Nothing when no contact is linked, and the
                ' tags visibility rule treats that the same as empty text.
                Return Contact2ID_ContactLK?.Tags
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_Tags_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_Tags", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_Tags_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_Tags")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 

                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_Tags = "" = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.Archive (Archive)"


    ''' <summary>
    ''' This region has only a label and a visibility rule. The visibility rule decides on the view
    ''' mode and the hook result alone.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Archive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_Archive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_Archive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_Archive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the archive row is always shown unless
                        ' the hook returns Hide.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.AnonymisedDate (AnonymisedDate)"
    ''' <summary>
    ''' Anonymised Date
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Contact2ID_AnonymisedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")

            Else
                ' Date? keeps Nothing when no contact is linked or no date is stored. Both the
                ' formatted text and the visibility rule test for that.
                Return Contact2ID_ContactLK?.AnonymisedDate
            End If

        End Get
    End Property

    ''' <summary>
    ''' The hook's text is used when it returns True. Otherwise the text is "" for no date or the
    ''' pattern below.
    ''' </summary>
    Public ReadOnly Property Contact2ID_AnonymisedDate_Formatted As String

        Get
            Dim sRet As String = ""
            ' The formatted-value hook takes priority over the built-in date pattern. A True
            ' result returns its text even when the date is Nothing.
            If Not Me.UserGetFormattedValue("Contact2ID_AnonymisedDate", sRet) Then
                ' Text is written only when a date is present, so a missing date leaves the
                ' formatted value as "". The provider is CurrentUICulture rather than
                ' CurrentCulture, so the abbreviated month name follows the display language. The
                ' pattern gives a two-digit day, the short month name and a two-digit year,
                ' separated by hyphens.
                If Not Contact2ID_AnonymisedDate Is Nothing Then sRet = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_AnonymisedDate)
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property Contact2ID_AnonymisedDate_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_AnonymisedDate", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_AnonymisedDate_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_AnonymisedDate")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 

                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_AnonymisedDate Is Nothing = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.UserArchive (UserArchive)"
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Contact2ID_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                ' If no contact is linked the flag reads False rather than Nothing.
                Return If(Contact2ID_ContactLK?.UserArchive, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_UserArchive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_UserArchive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_UserArchive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_UserArchive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the flag is shown in all modes whatever
                        ' its value.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.DebtorArchive (DebtorArchive)"
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Contact2ID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                Return If(Contact2ID_ContactLK?.DebtorArchive, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_DebtorArchive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_DebtorArchive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_DebtorArchive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_DebtorArchive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the flag is shown in all modes whatever
                        ' its value.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.SchoolArchive (SchoolArchive)"
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Contact2ID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                Return If(Contact2ID_ContactLK?.SchoolArchive, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_SchoolArchive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_SchoolArchive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_SchoolArchive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_SchoolArchive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the flag is shown in all modes whatever
                        ' its value.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.CentreArchive (CentreArchive)"
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Contact2ID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                Return If(Contact2ID_ContactLK?.CentreArchive, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_CentreArchive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_CentreArchive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_CentreArchive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_CentreArchive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the flag is shown in all modes whatever
                        ' its value.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.TeacherArchive (TeacherArchive)"
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Contact2ID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                Return If(Contact2ID_ContactLK?.TeacherArchive, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_TeacherArchive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_TeacherArchive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_TeacherArchive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_TeacherArchive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the flag is shown in all modes whatever
                        ' its value.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.BookerArchive (BookerArchive)"
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Contact2ID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                Return If(Contact2ID_ContactLK?.BookerArchive, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_BookerArchive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_BookerArchive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_BookerArchive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_BookerArchive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the flag is shown in all modes whatever
                        ' its value.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.PupilArchive (PupilArchive)"
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Contact2ID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                Return If(Contact2ID_ContactLK?.PupilArchive, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_PupilArchive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_PupilArchive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_PupilArchive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_PupilArchive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the flag is shown in all modes whatever
                        ' its value.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.RepairerArchive (RepairerArchive)"
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Contact2ID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                Return If(Contact2ID_ContactLK?.RepairerArchive, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_RepairerArchive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_RepairerArchive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_RepairerArchive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_RepairerArchive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the flag is shown in all modes whatever
                        ' its value.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.CustomerArchive (CustomerArchive)"
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Contact2ID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False

            Else
                Return If(Contact2ID_ContactLK?.CustomerArchive, False)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_CustomerArchive_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_CustomerArchive", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_CustomerArchive_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_CustomerArchive")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Select Case Me.ViewMode
                        ' Every view mode ends up here, so the flag is shown in all modes whatever
                        ' its value.
                        Case Else
                            Return True     'default BIT! 
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.AccountNo (AccountNo)"
    ''' <summary>
    ''' Account Number
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"

            Else
                ' The null-conditional access gives Nothing for an unlinked contact, and the
                ' visibility rule treats that the same as "".
                Return Contact2ID_ContactLK?.AccountNo
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_AccountNo_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_AccountNo", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_AccountNo_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_AccountNo")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_AccountNo = "" = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.CustomerNo (CustomerNo)"
    ''' <summary>
    ''' CustomerNo
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Contact2ID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            Else
                ' If no contact is linked this returns 0, which is also the value the visibility
                ' rule treats as empty.
                Return If(Contact2ID_ContactLK?.CustomerNo, 0)
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_CustomerNo_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_CustomerNo", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_CustomerNo_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_CustomerNo")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_CustomerNo = 0 = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.SchoolArea (SchoolArea)"
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property Contact2ID_SchoolArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                ' This is a Guid? passed through without change, so an unlinked contact and an
                ' unset area both give Nothing.
                Return Contact2ID_ContactLK?.SchoolArea
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_SchoolArea_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_SchoolArea", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_SchoolArea_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_SchoolArea")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_SchoolArea Is Nothing = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SourceProperty - Contact2ID.CentreArea (CentreArea)"
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property Contact2ID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                ' This is a Guid? passed through without change, so an unlinked contact and an
                ' unset area both give Nothing.
                Return Contact2ID_ContactLK?.CentreArea
            End If

        End Get
    End Property

    Public ReadOnly Property Contact2ID_CentreArea_Label As String

        Get
            Dim sRet As String = ""
            If Not Me.UserGetLabelDsc("Contact2ID_CentreArea", sRet) Then
                'cannot convert resX to vb code, so we manually translate 
                sRet = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Shows/Hide the editor in the UI
    ''' </summary>
    Public ReadOnly Property Contact2ID_CentreArea_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility("Contact2ID_CentreArea")             'get custom code results 
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL = no custom code - so we use the default logic: 
                    Return Me.ViewMode = ViewModeEnum.View AndAlso Me.Contact2ID_CentreArea Is Nothing = False OrElse Me.ViewMode <> ViewModeEnum.View
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region


End Class
