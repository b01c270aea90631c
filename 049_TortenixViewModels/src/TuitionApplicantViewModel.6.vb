' Exposes fields of the booker and pupil lookup records as flat read-only properties on the
' applicant view model, most with a _Label and a _Visible companion and a few with _Formatted
' text. Each value getter returns a fixed placeholder when Bootstrapper.isDesignMode is set.
' Otherwise it reads Booker_BookerLK or PupilID_PupilLK through ?., giving Nothing, False or 0
' when no record is cached. Labels come from UserGetLabelDsc when it returns True, else from
' EnsembleViewModel.GetTextString, and visibility comes from UserCodeCheckVisibility, with
' AutoHide also weighing ViewMode and the current value. Booker_BookerLK is the one settable
' property: its getter starts a background load when the cached record doesn't match Booker, and
' its setter writes the record's ID back to Booker and sets a Modified flag.
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Cached booker lookup record kept beside the Booker key; every Booker_* value property below
    ''' reads through this getter, so any of those reads can start the background load.
    ''' </summary>
    Public Property Booker_BookerLK() As LKBookerViewModel
        Get
            ' A load starts only when Booker has a value and the cache is empty or holds a record
            ' with another ID; e.g. after Booker changes from key A to key B, the cached A record
            ' fails the ID test and a load is started, while a Booker of Nothing never starts one.
            If Booker IsNot Nothing AndAlso (m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> Booker) Then
                ' The fetch writes the field directly, not through the setter, so a fetched
                ' record never changes Booker and never raises the Modified flags.
                System.Threading.Tasks.Task.Run(Function() EnsureBooker_BookerLKLoaded())
            End If

            ' Returns whatever is cached at this moment, which is Nothing or the previous record
            ' until the load above replaces it; the Task.Run is not awaited, and every read made
            ' while the cache still doesn't match starts another one.
            Return m_Booker_BookerLK
        End Get
        Set(value As LKBookerViewModel)
            ' The field is stored before the comparison below so that the test uses the new
            ' record; assigning Nothing clears the cache but leaves Booker and both Modified flags
            ' as they were.
            m_Booker_BookerLK = value
            ' Booker is written only when it is Nothing or differs from the new record's ID, so
            ' assigning a record that already matches Booker changes nothing else and raises no
            ' flag.
            If m_Booker_BookerLK IsNot Nothing AndAlso (Booker Is Nothing OrElse Booker <> m_Booker_BookerLK.ID) Then
                Booker = m_Booker_BookerLK.ID

                ' Exactly one flag is set: an attached item marks its ParentCollection as
                ' modified, while a detached item marks itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Booker_DisplayName As String
        Get
            ' The design-mode test comes first, so in a designer Booker_BookerLK is never read and
            ' its background load never starts.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DisplayName)"

            ' Nothing when no booker record is cached yet, including the moment just after Booker
            ' changes and before the load completes.
            Return Booker_BookerLK?.DisplayName
        End Get
    End Property


    ''' <summary>
    ''' The attribute carries the tblContact table name, the ContactName column and a MaxLength of
    ''' 100; the getter itself does no length check on the value it returns.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "ContactName", MaxLength:=100)> _
    Public ReadOnly Property Booker_ContactName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(ContactName Value)"

            Return Booker_BookerLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim result As String = ""
            ' A True return from UserGetLabelDsc means the text left in result is used as it
            ' stands; only on False is the label built from GetTextString with key "ContactName"
            ' and the text "Contact Name". The same two-step lookup serves every _Label property
            ' in this file, and nothing is cached, so each read asks again.
            If Not UserGetLabelDsc("Booker_ContactName", result) Then
                result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            ' The code returned for key "Booker_ContactName" decides the result; any value other
            ' than the three handled cases hides the field.
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Under AutoHide the field is hidden only in ReadOnly view mode and only when
                    ' the name is empty; VB string <> treats Nothing as "", so a booker not yet
                    ' loaded also hides it. In every other view mode it stays visible so it can be
                    ' edited. Reading Booker_ContactName here can itself start the booker load.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, Booker_ContactName <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblContact", "Individual")> _
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return False

            ' The ?. operator gives Nothing when no record is cached. In that case the property
            ' returns False.
            Return If(Booker_BookerLK?.Individual, False)
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_Individual", result) Then
                result = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Both branches of this If give True, so under AutoHide this Boolean field is
                    ' shown in every view mode, including ReadOnly, whether or not a record is
                    ' cached.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, True, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblContact", "ContactCategory")> _
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            ' In design mode the category reads as 1 rather than the 0 given when no record is
            ' cached.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return 1

            ' The ?. operator gives Nothing when no record is cached. In that case the property
            ' returns 0.
            Return If(Booker_BookerLK?.ContactCategory, 0)
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Booker_ContactCategory", result) Then
                result = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the text fields: under AutoHide in ReadOnly mode the nationality code is hidden
    ''' when it is Nothing or "", and shown in any other view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_NationalityCode <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblPupil", "EthnicGroup")> _
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Reads the pupil lookup record rather than the booker record; Nothing when no pupil
            ' record is cached.
            Return PupilID_PupilLK?.EthnicGroup
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_EthnicGroup", result) Then
                result = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' For this Guid? value AutoHide tests for Nothing instead of comparing with
                    ' "", so in ReadOnly mode the field shows whenever any value is present.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_EthnicGroup IsNot Nothing, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblPupil", "DOB")> _
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            ' A fixed date so the designer has something to format; through PupilID_DOB_Formatted
            ' with an English UI culture it shows as "01-Jan-00".
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return #1/1/2000#

            Return PupilID_PupilLK?.DOB
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue takes precedence; only when it returns False is the date
            ' formatted here, and a DOB of Nothing then leaves result as "".
            If Not UserGetFormattedValue("PupilID_DOB", result) Then
                ' The pattern dd-MMM-yy with the current UI culture gives a two-digit day, the
                ' culture's abbreviated month name and a two-digit year; e.g. 5 March 2012 in an
                ' English culture becomes "05-Mar-12".
                If PupilID_DOB IsNot Nothing Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_DOB", result) Then
                result = EnsembleViewModel.GetTextString("DOB", "DOB")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Tests the raw Date? rather than the formatted text, so under AutoHide in
                    ' ReadOnly mode the DOB is hidden only when it is Nothing.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_DOB IsNot Nothing, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength is 1 here, and PupilID_Gender_Formatted maps single-letter values of this property
    ''' to words.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Gender", MaxLength:=1)> _
    Public ReadOnly Property PupilID_Gender As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "F"

            Return PupilID_PupilLK?.Gender
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PupilID_Gender", result) Then
                ' Case Nothing uses VB string equality, where Nothing and "" compare equal, so
                ' both yield "". Any letter other than F, M, R or T, e.g. "X", also yields "", and
                ' these words are fixed English strings that are not passed through GetTextString.
                Select Case PupilID_Gender
                    Case Nothing
                        result = ""
                    Case "F"
                        result = "Female"
                    Case "M"
                        result = "Male"
                    Case "R"
                        result = "Rather no say"
                    Case "T"
                        result = "Trans Gender"
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property


    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Gender", result) Then
                result = EnsembleViewModel.GetTextString("Gender", "Gender")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Tests the raw code, not PupilID_Gender_Formatted: in ReadOnly mode under
                    ' AutoHide the field hides only when the code is Nothing or "".
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_Gender <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The column belongs to tblContact although the value is read from the pupil lookup record;
    ''' the address, phone and communication fields below do the same.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(FirstName Value)"

            Return PupilID_PupilLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_FirstName", result) Then
                result = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_FirstName <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The address properties from here down follow one shape: a placeholder in design mode, the
    ''' pupil record's field or Nothing, a label from the two-step lookup, and AutoHide hiding the
    ''' field in ReadOnly mode when the text is Nothing or "".
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"

            Return PupilID_PupilLK?.AddressLine1
        End Get
    End Property


    Public ReadOnly Property PupilID_AddressLine1_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine1", result) Then
                ' The key passed to GetTextString is the column name without spaces, while the
                ' second argument is the spaced English text.
                result = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_AddressLine1 <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"

            Return PupilID_PupilLK?.AddressLine2
        End Get
    End Property


    Public ReadOnly Property PupilID_AddressLine2_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine2", result) Then
                result = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' E.g. in ReadOnly mode under AutoHide, a second address line of "" or Nothing
                    ' hides the field, while any non-empty text such as a single space keeps it
                    ' visible.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_AddressLine2 <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Town Value)"

            Return PupilID_PupilLK?.Town
        End Get
    End Property


    Public ReadOnly Property PupilID_Town_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Town", result) Then
                result = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_Town <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(County Value)"

            Return PupilID_PupilLK?.County
        End Get
    End Property


    Public ReadOnly Property PupilID_County_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_County", result) Then
                result = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_County <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 10 is carried by the attribute only; the value is returned exactly as stored on
    ''' the pupil record.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(PostCode Value)"

            Return PupilID_PupilLK?.PostCode
        End Get
    End Property


    Public ReadOnly Property PupilID_PostCode_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_PostCode", result) Then
                result = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_PostCode <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(CountryCode Value)"

            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_CountryCode", result) Then
                result = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Country code follows the same AutoHide rule: in ReadOnly mode it is hidden
                    ' when Nothing or "", and otherwise shown.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_CountryCode <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Email Value)"

            Return PupilID_PupilLK?.Email
        End Get
    End Property


    Public ReadOnly Property PupilID_Email_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Email", result) Then
                result = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' VB treats Nothing as "" here, so a missing pupil record and a stored empty
                    ' email both hide the field in ReadOnly mode under AutoHide.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_Email <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"

            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Mobile1", result) Then
                result = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' The visibility key "PupilID_Mobile1" matches the property name, as it does
                    ' for every _Visible property in this file.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_Mobile1 <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"

            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property


    Public ReadOnly Property PupilID_LandLine1_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_LandLine1", result) Then
                result = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_LandLine1 <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID() As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The Guid? passes straight through from the pupil record; it is Nothing when no
            ' record is cached.
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property


    Public ReadOnly Property PupilID_ZendevioContactID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_ZendevioContactID", result) Then
                result = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return result
        End Get
    End Property


    Public ReadOnly Property PupilID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' As with EthnicGroup, AutoHide tests the Guid? for Nothing, so in ReadOnly
                    ' mode the field shows whenever a value is present.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, PupilID_ZendevioContactID IsNot Nothing, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblContact", "BlockAllCommunication")> _
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return False

            ' If turns the Nothing from ?. into False, so a missing pupil record reads the same as
            ' a stored False.
            Return If(PupilID_PupilLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_BlockAllCommunication", result) Then
                result = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Both branches give True, so under AutoHide this flag is shown in every view
                    ' mode, and only AlwaysHide or an unhandled code hides it.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, True, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblPupil", "Archive")> _
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then Return False

            ' This is a tblPupil column, like DOB and Gender. The ?. operator gives Nothing when
            ' no record is cached; the property then returns False.
            Return If(PupilID_PupilLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilID_Archive", result) Then
                result = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' As with the other Boolean fields, both branches give True, so AutoHide never
                    ' hides the archive flag.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly, True, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
