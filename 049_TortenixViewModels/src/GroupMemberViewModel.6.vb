' Gives a group member's related pupil, subject and booker records as read-only values that a view
' can bind to, with a label and a visibility flag for each field. Each value reads from a lookup
' object: PupilID_PupilLK, Subject_SubjectLK or Booker_BookerLK. It returns Nothing when that
' lookup is unset, and a placeholder when Bootstrapper.isDesignMode is set. A label uses
' UserGetLabelDsc when that supplies one, otherwise EnsembleViewModel.GetTextString with an
' English default. Visibility asks UserCodeCheckVisibility first and, in Auto mode, hides empty
' values only while ViewMode is Display. The subject lookup is found in a local list and cached,
' while the booker lookup is fetched in the background and announced through RaisePropertyChanged.
#Region "Imports"

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
#End Region

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Declarations"

#End Region

#Region "Public Properties"

#Region "Pupil"

#Region "PupilID"

#Region "County"

    ''' <summary>
    ''' Decides whether the pupil's county is shown. A Hide or Show answer from
    ''' UserCodeCheckVisibility settles it outright, and only Auto looks at the view mode and the
    ''' value.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Visible() As Boolean
        Get
            ' The key passed in is the property name without the _Visible suffix, so a user rule
            ' written for "PupilID_County" affects this field alone.
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Only Display mode hides empty values; in any other view mode the field stays
                    ' visible even when blank, so the user can still see or fill it. Example:
                    ' County "" in Display gives False, and the same value in another mode gives
                    ' True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB's = treats Nothing as equal to "", so a county of Nothing is hidden
                        ' here just like an empty string.
                        If Me.PupilID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any result other than Hide, Show or Auto hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'County


#Region "PostCode"

    ''' <summary>
    ''' The attribute records the source as the tblContact PostCode column with a 10-character
    ''' maximum.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode() As String
        Get
            ' No data is loaded in the designer, so a fixed placeholder text is returned to give
            ' the bound control something to display.
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                ' Reads through the pupil lookup record; when that lookup is unset the post code
                ' is Nothing rather than an exception.
                If Not PupilID_PupilLK Is Nothing Then
                    Return PupilID_PupilLK.PostCode
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' A description from UserGetLabelDsc wins. When it returns False, the localised text for key
    ''' "PostCode" is used, defaulting to "Post Code".
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("PupilID_PostCode", v_Label) Then
                v_Label = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If

            Return v_Label
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the county, applied to PupilID_PostCode.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Example: with no pupil lookup, PupilID_PostCode is Nothing, which
                        ' compares equal to "", so Auto in Display mode returns False.
                        If Me.PupilID_PostCode = "" Then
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
#End Region 'PostCode


#Region "CountryCode"

    ''' <summary>
    ''' Country code column of tblContact, limited to 3 characters.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CountryCode Value)"
            Else
                ' A missing pupil lookup gives Nothing, which the visibility check below treats as
                ' empty.
                If Not PupilID_PupilLK Is Nothing Then
                    Return PupilID_PupilLK.CountryCode
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the "CountryCode" text key with "Country Code" as the default wording.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("PupilID_CountryCode", v_Label) Then
                v_Label = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If

            Return v_Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the country code; Auto hides it in Display mode when it is Nothing or "".
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.PupilID_CountryCode = "" Then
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
#End Region 'CountryCode


#Region "Email"

    ''' <summary>
    ''' Email column of tblContact, limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                ' Reads the pupil lookup's Email; an unset lookup gives Nothing.
                If Not PupilID_PupilLK Is Nothing Then
                    Return PupilID_PupilLK.Email
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The text key and the default wording are both "Email"; a UserGetLabelDsc description still
    ''' takes precedence.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("PupilID_Email", v_Label) Then
                v_Label = EnsembleViewModel.GetTextString("Email", "Email")
            End If

            Return v_Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the email; Auto hides a blank or missing address only in Display mode.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Example: Email "a" in Display mode gives True; Email Nothing gives False
                        ' because Nothing = "" is True.
                        If Me.PupilID_Email = "" Then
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
#End Region 'Email


#Region "Mobile1"

    ''' <summary>
    ''' First mobile number from tblContact, limited to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' An unset pupil lookup gives Nothing.
                If Not PupilID_PupilLK Is Nothing Then
                    Return PupilID_PupilLK.Mobile1
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label() As String
        Get
            Dim v_Label As String = ""

            ' User label override first, then the "Mobile1" text key with "Mobile 1" as the
            ' default.
            If Not UserGetLabelDsc("PupilID_Mobile1", v_Label) Then
                v_Label = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If

            Return v_Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the first mobile number, using the same Hide / Show / Auto rule as the other
    ''' pupil contact fields.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.PupilID_Mobile1 = "" Then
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
#End Region 'Mobile1


#Region "LandLine1"

    ''' <summary>
    ''' First landline number from tblContact, limited to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' An unset pupil lookup gives Nothing.
                If Not PupilID_PupilLK Is Nothing Then
                    Return PupilID_PupilLK.LandLine1
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("PupilID_LandLine1", v_Label) Then
                v_Label = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If

            Return v_Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the first landline, using the same Hide / Show / Auto rule.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.PupilID_LandLine1 = "" Then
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
#End Region 'LandLine1


#Region "ZendevioContactID"

    ''' <summary>
    ''' A nullable Guid column of tblContact; no MaxLength is given because it is not text.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID() As System.Nullable(Of Guid)
        Get
            ' In the designer a fixed Guid is returned so the property has a value to show.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not PupilID_PupilLK Is Nothing Then
                    Return PupilID_PupilLK.ZendevioContactID
                Else
                    ' Return Nothing in a Nullable(Of Guid) property gives a value with no Guid,
                    ' and the visibility check below tests exactly that.
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("PupilID_ZendevioContactID", v_Label) Then
                v_Label = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return v_Label
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Uses Is Nothing instead of = "" because the value is a nullable Guid; a
                        ' value with no Guid is hidden in Display mode.
                        If Me.PupilID_ZendevioContactID Is Nothing Then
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
#End Region 'ZendevioContactID

#End Region 'PupilID


#Region "BlockAllCommunication"

    ''' <summary>
    ''' A Boolean flag from tblContact, read through the pupil lookup.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If Not PupilID_PupilLK Is Nothing Then
                    Return PupilID_PupilLK.BlockAllCommunication
                Else
                    ' In a Boolean property Return Nothing yields False, so a missing pupil lookup
                    ' reads the same as communication not being blocked.
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label() As String
        Get
            Dim v_Label As String = ""

            ' User label override first, then the "BlockAllCommunication" text key.
            If Not UserGetLabelDsc("PupilID_BlockAllCommunication", v_Label) Then
                v_Label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If

            Return v_Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the block flag; only a Hide result, or a result outside the three handled
    ''' values, hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Both branches return True because a Boolean always has a value, so Auto has
                    ' no empty state to hide in any view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'BlockAllCommunication


#Region "Archive"

    ''' <summary>
    ''' Unlike the other pupil fields here, this flag comes from tblPupil rather than tblContact.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If Not PupilID_PupilLK Is Nothing Then
                    Return PupilID_PupilLK.Archive
                Else
                    ' Return Nothing yields False, so a missing pupil lookup reads as not
                    ' archived.
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("PupilID_Archive", v_Label) Then
                v_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return v_Label
        End Get
    End Property
    ''' <summary>
    ''' Like the block flag, the archive flag is never hidden by Auto, only by Hide or an unhandled
    ''' result.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Archive

#End Region 'Pupil


#Region "Subject"

#Region "SubjectID"

#Region "SubjectDsc"

    ''' <summary>
    ''' Visibility of the subject description. Reading Subject_SubjectDsc goes through
    ''' Subject_SubjectLK, so this check can start the lookup search described below.
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An unresolved subject makes Subject_SubjectDsc Nothing, which equals "",
                        ' so the field is hidden in Display mode.
                        If Me.Subject_SubjectDsc = "" Then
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
#End Region 'SubjectDsc


#Region "SubjectImage"

    ''' <summary>
    ''' Visibility of the subject image, which is a nullable Guid.
    ''' </summary>
    Public ReadOnly Property Subject_SubjectImage_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectImage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A value with no Guid, including the case where the subject lookup is
                        ' unset, hides the image in Display mode.
                        If Me.Subject_SubjectImage Is Nothing Then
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
#End Region 'SubjectImage


#Region "Archive"

    ''' <summary>
    ''' Boolean archive flag of the subject; Auto never hides it.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Archive

#End Region 'SubjectID


#Region "Subject_SubjectLK"
    ''' <summary>
    ''' Resolves the Subject key to its lookup view model. It first checks whether the parent record
    ''' card is itself a SubjectViewModel. Otherwise it searches the parent collection's SubjectLK
    ''' list, or the member's own SubjectLK list when it has no parent collection. A found item is
    ''' cached in m_Subject_SubjectLK and reused for as long as its ID equals Subject.
    ''' </summary>
    Public Property Subject_SubjectLK() As LKSubjectViewModel
        Get

            ' With no Subject key, Nothing is returned without touching the cache.
            If Not Me.Subject Is Nothing Then
                ' The type test is exact (GetType() Is GetType), so a parent card that is a
                ' subclass of SubjectViewModel does not take this path. On a match the parent's
                ' own LKSubjectViewModel is returned directly, with no ID comparison and no
                ' caching.
                If Not (Me.ParentCollection Is Nothing) AndAlso Not (Me.ParentCollection.ParentRecordCardViewModel Is Nothing) AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(SubjectViewModel) Then
                    Return CType(Me.ParentCollection.ParentRecordCardViewModel, SubjectViewModel).LKSubjectViewModel
                ElseIf Not (Me.ParentCollection Is Nothing) AndAlso Me.ParentCollection.SubjectLK Is Nothing Then
                    Return Nothing
                ElseIf (Me.ParentCollection Is Nothing) AndAlso Me.SubjectLK Is Nothing Then
                    Return Nothing
                End If

                ' The cache counts as valid only while its ID equals Subject. Example: cached ID 5
                ' and Subject 7 clears the cache and searches for 7. If no item has ID 7, the
                ' cache stays Nothing and each later read searches again.
                If m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Me.Subject Then
                    m_Subject_SubjectLK = Nothing
                    ' A member in a collection always uses the collection's list, even when it has
                    ' its own SubjectLK.
                    If Not (Me.ParentCollection Is Nothing) Then
                        'this block will be called when the lookup data is from an RSG i.e. linked data
                        For Each LKSubjectViewModel As LKSubjectViewModel In ParentCollection.SubjectLK
                            If LKSubjectViewModel.ID = Me.Subject Then
                                m_Subject_SubjectLK = LKSubjectViewModel
                                Exit For
                            End If
                        Next
                    Else
                        'this is where lookup data is from the parent viewmodel's lookup list
                        For Each LKSubjectViewModel As LKSubjectViewModel In SubjectLK
                            If LKSubjectViewModel.ID = Me.Subject Then
                                m_Subject_SubjectLK = LKSubjectViewModel
                                Exit For
                            End If
                        Next
                    End If
                End If
            Else
                Return Nothing
            End If
            ' Returns the cached item, which is Nothing when the search found no match.
            Return m_Subject_SubjectLK
        End Get
        Set
            ' The cache is replaced even by Nothing. Assigning Nothing does not clear the Subject
            ' key, so the next read can find the item again from that key.
            m_Subject_SubjectLK = Value

            ' The key and the dirty flag change only for a non-null item whose ID differs from the
            ' current Subject. Reassigning the item that already matches leaves Modified
            ' untouched.
            If Not m_Subject_SubjectLK Is Nothing AndAlso (Me.Subject Is Nothing OrElse Me.Subject <> m_Subject_SubjectLK.ID) Then
                Me.Subject = m_Subject_SubjectLK.ID

                ' An attached member reports the change on ParentCollection.Modified, and a
                ' detached one sets its own Modified flag.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property


#Region "DisplayName"

    ''' <summary>
    ''' Display name of the resolved subject; Nothing when the lookup is unset, and placeholder text
    ''' in the designer.
    ''' </summary>
    Public ReadOnly Property Subject_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                If Not Subject_SubjectLK Is Nothing Then
                    Return Subject_SubjectLK.DisplayName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
#End Region 'DisplayName


#Region "SubjectLK_SubjectDsc"

    ''' <summary>
    ''' Subject description column of tblSubject, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SubjectDsc Value)"
            Else
                If Not Subject_SubjectLK Is Nothing Then
                    ' Each read of Subject_SubjectLK runs its getter again, which is cheap while
                    ' the cached ID still matches.
                    Return Subject_SubjectLK.SubjectDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Subject_SubjectDsc_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("Subject_SubjectDsc", v_Label) Then
                ' The text key is "SubjectDsc", but the default wording is "Subject" rather than a
                ' spelled-out column name.
                v_Label = EnsembleViewModel.GetTextString("SubjectDsc", "Subject")
            End If

            Return v_Label
        End Get
    End Property
#End Region 'SubjectLK_SubjectDsc


#Region "SubjectLK_SubjectImage"

    ''' <summary>
    ''' Subject image as a nullable Guid from tblSubject.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectImage")>
    Public ReadOnly Property Subject_SubjectImage() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not Subject_SubjectLK Is Nothing Then
                    ' An unset subject lookup gives a value with no Guid.
                    Return Subject_SubjectLK.SubjectImage
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Subject_SubjectImage_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("Subject_SubjectImage", v_Label) Then
                ' User label override first, then the "SubjectImage" text key.
                v_Label = EnsembleViewModel.GetTextString("SubjectImage", "Subject Image")
            End If

            Return v_Label
        End Get
    End Property
#End Region 'SubjectLK_SubjectImage


#Region "SubjectLK_Archive"

    ''' <summary>
    ''' Archive flag of tblSubject; a missing lookup yields False through Return Nothing.
    ''' </summary>
    <VSEditor("tblSubject", "Archive")>
    Public ReadOnly Property Subject_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If Not Subject_SubjectLK Is Nothing Then
                    Return Subject_SubjectLK.Archive
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Subject_Archive_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("Subject_Archive", v_Label) Then
                ' Shares the "Archive" text key with PupilID_Archive_Label, so one translation of
                ' that key changes both labels unless UserGetLabelDsc overrides one of them.
                v_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return v_Label
        End Get
    End Property
#End Region 'SubjectLK_Archive

#End Region 'Subject_SubjectLK

#End Region 'Subject


#Region "Booker"

#Region "BookerID"

#Region "ContactName"

    ''' <summary>
    ''' Visibility of the booker's contact name. Reading Booker_ContactName reads Booker_BookerLK,
    ''' which can start a background fetch.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Until the booker lookup arrives, the name is Nothing, which equals "",
                        ' so the field is hidden in Display mode.
                        If Me.Booker_ContactName = "" Then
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
#End Region 'ContactName


#Region "Individual"

    ''' <summary>
    ''' Boolean flag of the booker; Auto never hides it.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'Individual


#Region "ContactCategory"

    ''' <summary>
    ''' Visibility of the booker's contact category, which is an Integer.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Compares with 0 because Return Nothing in an Integer property gives 0. A
                        ' booker that is not loaded yet is therefore hidden in Display mode, and
                        ' so is a real category of 0.
                        If Me.Booker_ContactCategory = 0 Then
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
#End Region 'ContactCategory


#Region "Title"

    ''' <summary>
    ''' Visibility of the booker's title, using the Nothing-or-"" rule for strings.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Booker_Title = "" Then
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
#End Region 'Title


#Region "FirstName"

    ''' <summary>
    ''' Visibility of the booker's first name, using the same string rule.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Booker_FirstName = "" Then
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
#End Region 'FirstName


#Region "LastName"

    ''' <summary>
    ''' Visibility of the booker's last name, using the same string rule.
    ''' </summary>
    Public ReadOnly Property Booker_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Booker_LastName = "" Then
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
#End Region 'LastName

#End Region 'BookerID


#Region "Booker_BookerLK"
    ''' <summary>
    ''' Booker lookup that is loaded from the server rather than from a local list. The getter never
    ''' waits: it returns the current cache, and a fresh item arrives later through the setter.
    ''' </summary>
    Public Property Booker_BookerLK() As LKBookerViewModel
        Get

            ' With no Booker key no fetch is started, and the cached field is returned unchanged.
            If Not Me.Booker Is Nothing Then
                ' A fetch starts when the cache is empty or holds an item for a different ID than
                ' Booker.
                If m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> Me.Booker Then

                    ' Task.Run moves the request off the calling thread. Until it completes, this
                    ' read and others return the old cached value, which is often Nothing.
                    Task.Run(Async Function() As Task
                                 ' Booker.Value is safe to read here because the outer check has
                                 ' already confirmed that Booker has a value.
                                 Dim reply = Await New Tortenix.DataProxy.BookerProxy().BookerLookupItemAsync(Me.Booker.Value, False)
                                 ' The assignment goes through the setter. When the loaded item's
                                 ' ID equals Booker, the setter leaves the key and Modified alone.
                                 ' A failed reply leaves the cache as it was.
                                 If reply.Success Then Me.Booker_BookerLK = New LKBookerViewModel With {.LKBookerModel = reply.Model}
                                 ' Raised whether or not the reply succeeded, and from the
                                 ' background task, so bindings on Booker_BookerLK read the
                                 ' property again.
                                 RaisePropertyChanged("Booker_BookerLK")
                             End Function)

                End If
            End If
            Return m_Booker_BookerLK
        End Get
        Set
            ' The item is stored as given. When its ID differs from Booker, that ID becomes the
            ' new key.
            m_Booker_BookerLK = Value

            If Not m_Booker_BookerLK Is Nothing AndAlso (Me.Booker Is Nothing OrElse Me.Booker <> m_Booker_BookerLK.ID) Then
                Me.Booker = m_Booker_BookerLK.ID

                ' As with the subject, an attached member marks its parent collection modified,
                ' and a detached one marks itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property


#Region "DisplayName"

    ''' <summary>
    ''' Display name of the booker. Reading it goes through Booker_BookerLK and may start a fetch,
    ''' and it stays Nothing until the reply arrives.
    ''' </summary>
    Public ReadOnly Property Booker_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                If Not Booker_BookerLK Is Nothing Then
                    Return Booker_BookerLK.DisplayName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
#End Region 'DisplayName


#Region "BookerLK_ContactName"

    ''' <summary>
    ''' Contact name column of tblContact, limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            Else
                If Not Booker_BookerLK Is Nothing Then
                    ' Nothing until the booker lookup has loaded.
                    Return Booker_BookerLK.ContactName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_ContactName_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("Booker_ContactName", v_Label) Then
                ' User label override first, then the "ContactName" text key with "Contact Name"
                ' as the default.
                v_Label = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If

            Return v_Label
        End Get
    End Property
#End Region 'BookerLK_ContactName


#Region "BookerLK_Individual"

    ''' <summary>
    ''' Boolean column of tblContact for the booker.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If Not Booker_BookerLK Is Nothing Then
                    Return Booker_BookerLK.Individual
                Else
                    ' Return Nothing gives False, so an unloaded booker reads as not an
                    ' individual.
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Individual_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("Booker_Individual", v_Label) Then
                ' User label override first, then the "Individual" text key.
                v_Label = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If

            Return v_Label
        End Get
    End Property
#End Region 'BookerLK_Individual


#Region "BookerLK_ContactCategory"

    ''' <summary>
    ''' Integer category column of tblContact for the booker.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' In design mode a fixed non-zero value is returned, so
                ' Booker_ContactCategory_Visible keeps the field visible in the designer.
                Return 1
            Else
                If Not Booker_BookerLK Is Nothing Then
                    Return Booker_BookerLK.ContactCategory
                Else
                    ' Return Nothing in an Integer property gives 0, the value the visibility
                    ' check treats as empty.
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_ContactCategory_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("Booker_ContactCategory", v_Label) Then
                ' User label override first, then the "ContactCategory" text key with "Contact
                ' Category" as the default.
                v_Label = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If

            Return v_Label
        End Get
    End Property
#End Region 'BookerLK_ContactCategory


#Region "BookerLK_Title"

    ''' <summary>
    ''' Title column of tblContact for the booker, limited to 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                If Not Booker_BookerLK Is Nothing Then
                    ' Nothing until the booker lookup has loaded.
                    Return Booker_BookerLK.Title
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Title_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("Booker_Title", v_Label) Then
                ' User label override first, then the "Title" text key.
                v_Label = EnsembleViewModel.GetTextString("Title", "Title")
            End If

            Return v_Label
        End Get
    End Property
#End Region 'BookerLK_Title


#Region "BookerLK_FirstName"

    ''' <summary>
    ''' First name column of tblContact for the booker, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If Not Booker_BookerLK Is Nothing Then
                    ' Nothing until the booker lookup has loaded.
                    Return Booker_BookerLK.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_FirstName_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("Booker_FirstName", v_Label) Then
                ' User label override first, then the "FirstName" text key with "First Name" as
                ' the default.
                v_Label = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If

            Return v_Label
        End Get
    End Property
#End Region 'BookerLK_FirstName


#Region "BookerLK_LastName"

    ''' <summary>
    ''' Last name column of tblContact for the booker, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                If Not Booker_BookerLK Is Nothing Then
                    ' Nothing until the booker lookup has loaded.
                    Return Booker_BookerLK.LastName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Label() As String
        Get
            Dim v_Label As String = ""

            If Not UserGetLabelDsc("Booker_LastName", v_Label) Then
                ' User label override first, then the "LastName" text key with "Last Name" as the
                ' default.
                v_Label = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If

            Return v_Label
        End Get
    End Property
#End Region 'BookerLK_LastName

#End Region 'Booker_BookerLK

#End Region 'Booker


#End Region 'Public Properties
End Class
