' Exposes read-only display properties for one package row, drawn from two related records: the
' pupil's contact record reached through PupilID_PupilLK, and the academic year resolved by
' AcademicYear_AcademicYearLK. Most fields come as a value with matching _Label and _Visible
' properties, and a few add _Formatted text. Labels and formatted text first ask user-code hooks
' (UserGetLabelDsc, UserGetFormattedValue), then fall back to EnsembleViewModel.GetTextString or a
' fixed format; visibility first asks UserCodeCheckVisibility and, on DoesNotCare, hides empty
' values only in Read mode. When Bootstrapper.isDesignMode is set, the value getters here return
' fixed placeholders instead of reading either lookup. Academic year values depend on the
' AcademicYear ID, the parent collection and its lookup list, so setting the lookup or changing
' AcademicYear can alter what the AcademicYear_ properties return.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Threading

Partial Public Class PackageViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Lookup Collections"

    ''' <summary>
    ''' Lookup item for the row's academic year. Setting it copies the item's ID into AcademicYear.
    ''' Reading it resolves the item from the parent record card, the parent collection's list or
    ''' the row's own list, in that order.
    ''' </summary>
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Set(value As LKAcademicYearViewModel)
            ' The field is written before the ID comparison, so the cache holds the assigned item
            ' even when its ID already equals AcademicYear and nothing else changes.
            m_AcademicYear_AcademicYearLK = value
            ' Assigning Nothing clears the cache but leaves AcademicYear and both Modified flags
            ' as they were. The next read then looks the year up again by its existing ID.
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                ' Picking the year the row already holds changes nothing and raises no Modified
                ' flag.
                If AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
                    ' Example: with AcademicYear at 3, assigning an item whose ID is 5 sets
                    ' AcademicYear to 5 and raises exactly one Modified flag, while assigning an
                    ' item whose ID is 3 changes only the cache.
                    AcademicYear = m_AcademicYear_AcademicYearLK.ID
                    ' When Attached, the change is flagged on ParentCollection rather than on the
                    ' row. Only a row that is not Attached sets its own Modified.
                    If Attached Then
                        ' Only one of the two flags is raised per change, so code that watches the
                        ' row's own Modified sees nothing for an Attached row.
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
        Get

            ' The getter checks sources in a fixed order. A parent record card whose exact runtime
            ' type is AcademicYearViewModel wins outright. Its own lookup is returned whatever
            ' AcademicYear or the cached field hold. The test is an exact type match, so a
            ' subclass of that view model falls through to the later branches.
            If Me.ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing _
               AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(AcademicYearViewModel) Then
                ' On this path the cache field is neither read nor updated, and the lookup lists
                ' are not searched, so the row's AcademicYear value plays no part in the result.
                Return CType(ParentCollection.ParentRecordCardViewModel, AcademicYearViewModel).LKAcademicYearViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK Is Nothing Then
                ' A parent collection without a lookup list yields Nothing here even if the cache
                ' field still holds an item assigned earlier through the setter.
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
                ' With no parent collection, the row's own AcademicYearLK list is the only source;
                ' when that list is Nothing the read gives Nothing regardless of the cache.
                Return Nothing
            Else
                ' The cached lookup is reused only while its ID still equals AcademicYear. If
                ' AcademicYear is changed by another route, the next read searches the list again.
                If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                    ' Clearing first means an ID that matches no list item reads as Nothing rather
                    ' than returning the stale item left over from an earlier ID.
                    m_AcademicYear_AcademicYearLK = Nothing
                    ' When a parent collection exists, only its list is searched; the row's own
                    ' list is ignored even if the parent's list lacks the current ID.
                    If Me.ParentCollection IsNot Nothing Then
                        ' The first item whose ID matches is taken. Later items with the same ID
                        ' are never reached.
                        For Each childitem As LKAcademicYearViewModel In ParentCollection.AcademicYearLK
                            ' Example: AcademicYear 7 against list IDs 5, 7, 7 stops at the second
                            ' item, and that item is what later reads reuse while AcademicYear
                            ' stays 7.
                            If childitem.ID = AcademicYear Then
                                m_AcademicYear_AcademicYearLK = childitem
                                Exit For
                            End If
                        Next
                    Else
                        ' Same first-match search, used only for a row with no parent collection,
                        ' over the list checked for Nothing in the branch above.
                        For Each childitem As LKAcademicYearViewModel In AcademicYearLK
                            If childitem.ID = AcademicYear Then
                                m_AcademicYear_AcademicYearLK = childitem
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Gives the matched item or Nothing; a hit stays cached, so repeated reads with an
                ' unchanged AcademicYear skip the list scan.
                Return m_AcademicYear_AcademicYearLK
            End If
        End Get
    End Property
#End Region

#Region "CodeOnly Properties"
    ''' <summary>
    ''' Turns the pupil's single-letter gender code into a caption, unless a user-code hook supplies
    ''' the text first.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Formatted As String
        Get
            Dim valueformatted As String = ""
            ' A user-code hook may supply the text, and the code table applies only when the hook
            ' returns False. Codes F, M, R and T map to fixed English captions. Anything else,
            ' including Nothing, gives an empty string.
            If UserGetFormattedValue("PupilID_Gender", valueformatted) = False Then
                ' Example: a code of M gives Male and a code of X gives an empty string; the
                ' letters are compared as exact strings.
                Select Case PupilID_Gender
                    Case "F"
                        valueformatted = "Female"
                    Case "M"
                        valueformatted = "Male"
                    Case "R"
                        valueformatted = "Rather no say"
                    Case "T"
                        valueformatted = "Trans Gender"
                    ' Testing a String against Nothing with = is also true for an empty string, so
                    ' a blank code lands here; either way the result matches Case Else.
                    Case Nothing
                        valueformatted = ""
                    Case Else
                        valueformatted = ""
                End Select
            End If
            ' When the hook returns True the code table is skipped, and valueformatted is returned
            ' as the hook call left it.
            Return valueformatted
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim labelValue As String = ""
            ' The user-code label takes precedence. Otherwise the caption comes from
            ' GetTextString, with the key and an English default.
            If UserGetLabelDsc("PupilID_Gender", labelValue) = False Then
                ' The hook receives the prefixed property name, while GetTextString receives only
                ' the bare column name as its key, with the English caption as fallback.
                labelValue = EnsembleViewModel.GetTextString("Gender", "Gender")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            ' This visibility rule is shared by the fields below. A user-code answer of Visible or
            ' NotVisible is final. DoesNotCare falls back to the value test, and any other answer
            ' hides the field.
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    ' Only Read mode looks at the value; any other ViewMode leaves this branch and
                    ' reaches the unconditional True after it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In VB, comparing a string with "" is also true for Nothing. The field is
                        ' therefore hidden in Read mode both when the pupil lookup is missing and
                        ' when the value is blank. In every other view mode it stays visible even
                        ' when empty.
                        If PupilID_Gender = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    ' Any answer other than the three named ones, including a value added to the
                    ' enum later, hides the field rather than showing it.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblContact FirstName column with a 30-character limit; this
    ''' read-only getter does not check the length itself.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            ' At design time a placeholder is shown in place of data. At run time a missing pupil
            ' lookup gives Nothing.
            Return If(Bootstrapper.isDesignMode, "(FirstName Value)", PupilID_PupilLK?.FirstName)
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_FirstName", labelValue) = False Then
                ' The fallback caption differs from the key by a space, so the key and the
                ' displayed text are not interchangeable.
                labelValue = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Example: in Read mode with no pupil lookup, PupilID_FirstName is
                        ' Nothing, Nothing = "" is True, and the field is hidden.
                        If PupilID_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            ' The property holds no copy of the value; each read goes back to PupilID_PupilLK, so
            ' a new pupil lookup shows up on the next read.
            Return If(Bootstrapper.isDesignMode, "(AddressLine1 Value)", PupilID_PupilLK?.AddressLine1)
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_AddressLine1", labelValue) = False Then
                labelValue = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' A value made only of spaces is not equal to an empty string, so it
                        ' counts as filled and the field stays visible in Read mode.
                        If PupilID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            ' Same pass-through as AddressLine1, returning Nothing when no pupil lookup is present
            ' outside design mode.
            Return If(Bootstrapper.isDesignMode, "(AddressLine2 Value)", PupilID_PupilLK?.AddressLine2)
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_AddressLine2", labelValue) = False Then
                labelValue = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Hidden in Read mode when the second address line is Nothing or empty,
                        ' which leaves no gap when a pupil has only one line.
                        If PupilID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            ' In design mode the placeholder text is never empty, so the Read-mode test below
            ' keeps every text field visible on a design surface.
            Return If(Bootstrapper.isDesignMode, "(Town Value)", PupilID_PupilLK?.Town)
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_Town", labelValue) = False Then
                ' Key and fallback are the same word here, so the caption reads Town unless
                ' GetTextString supplies different text for that key.
                labelValue = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If PupilID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            ' Pass-through like the other contact fields; the 50-character limit is carried only
            ' by the attribute.
            Return If(Bootstrapper.isDesignMode, "(County Value)", PupilID_PupilLK?.County)
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_County", labelValue) = False Then
                labelValue = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If PupilID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            ' The 10-character limit from the attribute is not applied here; whatever text the
            ' lookup holds is returned unchanged.
            Return If(Bootstrapper.isDesignMode, "(PostCode Value)", PupilID_PupilLK?.PostCode)
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_PostCode", labelValue) = False Then
                labelValue = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If PupilID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute allows 3 characters, but the getter returns the lookup's text as it stands.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            Return If(Bootstrapper.isDesignMode, "(CountryCode Value)", PupilID_PupilLK?.CountryCode)
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_CountryCode", labelValue) = False Then
                ' The fallback caption inserts a space into the column name; the bare name stays
                ' the lookup key.
                labelValue = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If PupilID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            ' Email is returned as stored; no format check takes place on this path.
            Return If(Bootstrapper.isDesignMode, "(Email Value)", PupilID_PupilLK?.Email)
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_Email", labelValue) = False Then
                labelValue = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If PupilID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            ' Design mode shows a placeholder naming the column; at run time the lookup's Mobile1
            ' text or Nothing is returned.
            Return If(Bootstrapper.isDesignMode, "(Mobile1 Value)", PupilID_PupilLK?.Mobile1)
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_Mobile1", labelValue) = False Then
                labelValue = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If PupilID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            ' Same null-conditional read, so a row without a pupil lookup shows no land line and,
            ' in Read mode, hides the field.
            Return If(Bootstrapper.isDesignMode, "(LandLine1 Value)", PupilID_PupilLK?.LandLine1)
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_LandLine1", labelValue) = False Then
                labelValue = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If PupilID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Nullable(Of Guid)
        Get
            ' Outside design mode a missing pupil lookup gives a Nullable with no value; in design
            ' mode the result always has a value, so Read mode shows it.
            Return If(Bootstrapper.isDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), PupilID_PupilLK?.ZendevioContactID)
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_ZendevioContactID", labelValue) = False Then
                ' The hook key keeps the PupilID_ prefix, while the text key is the bare column
                ' name, as for every label here.
                labelValue = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The test is HasValue, so in Read mode the field is hidden only when no
                        ' pupil lookup supplies a value.
                        If PupilID_ZendevioContactID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' The null-conditional read yields Nothing when no pupil lookup is loaded. That falls
            ' back to False, so a missing pupil reads as not blocked.
            Return If(Bootstrapper.isDesignMode, False, If(PupilID_PupilLK?.BlockAllCommunication, False))
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", labelValue) = False Then
                ' The fallback caption spells out the column name with spaces, and the hook can
                ' still replace it per field.
                labelValue = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    ' A Boolean has no empty value, so under DoesNotCare this field shows in every
                    ' view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            ' As above, a missing pupil lookup falls back to False, so the pupil reads as not
            ' archived.
            Return If(Bootstrapper.isDesignMode, False, If(PupilID_PupilLK?.Archive, False))
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("PupilID_Archive", labelValue) = False Then
                labelValue = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            ' A user-code answer still decides first, so only NotVisible or an unknown answer
            ' hides the Archive flag.
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    ' As with BlockAllCommunication, under DoesNotCare this flag shows in every
                    ' view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Every AcademicYear_ property reads through AcademicYear_AcademicYearLK. Each call may
    ''' therefore rescan the lookup list when the cached item is stale.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            ' DisplayName goes through the same resolution as the other year fields, so the
            ' parent-card rule and cache apply to it too.
            Return If(Bootstrapper.isDesignMode, "(DisplayName)", AcademicYear_AcademicYearLK?.DisplayName)
        End Get
    End Property
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            ' Returns Nothing when no year resolves, which the visibility test below counts as
            ' empty.
            Return If(Bootstrapper.isDesignMode, "(AcademicYearDsc Value)", AcademicYear_AcademicYearLK?.AcademicYearDsc)
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", labelValue) = False Then
                ' The fallback caption is Academic Year rather than a spaced copy of the column
                ' name.
                labelValue = EnsembleViewModel.GetTextString("AcademicYearDsc", "Academic Year")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' A missing year lookup gives Nothing, which also counts as empty here.
                        If AcademicYear_AcademicYearDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            ' With no year lookup the result falls back to 0. The Read-mode check below compares
            ' with Nothing, which for an Integer is 0, so a year number of 0 is hidden just like a
            ' missing lookup.
            Return If(Bootstrapper.isDesignMode, 1, If(AcademicYear_AcademicYearLK?.AcademicYearNo, 0))
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", labelValue) = False Then
                labelValue = EnsembleViewModel.GetTextString("AcademicYearNo", "Academic Year No")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' For an Integer, Nothing is 0.
                        If AcademicYear_AcademicYearNo = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As DateTime
        Get
            ' The design-mode text is converted to a DateTime on return, and a missing year lookup
            ' ends as DateTime's default value, which the Read-mode test treats as empty.
            Return If(Bootstrapper.isDesignMode, "01-Jan-2000", AcademicYear_AcademicYearLK?.DefaultFirstSession)
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim valueformatted As String = ""
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", valueformatted) = False Then
                ' Formatting uses the UI culture, so the month abbreviation follows the display
                ' language. The pattern gives a two-digit day, the abbreviated month and a
                ' two-digit year, separated by hyphens.
                valueformatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return valueformatted
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", labelValue) = False Then
                ' Same label pattern; the prefixed name goes to the hook and the bare column name
                ' to GetTextString.
                labelValue = EnsembleViewModel.GetTextString("DefaultFirstSession", "Default First Session")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Nothing for a DateTime is its default value, DateTime.MinValue. Only
                        ' that value hides the field in Read mode.
                        If AcademicYear_DefaultFirstSession = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            ' With no year lookup the Byte result is 0.
            Return If(Bootstrapper.isDesignMode, 1, If(AcademicYear_AcademicYearLK?.DefaultSessions, 0))
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", labelValue) = False Then
                ' The fallback caption adds a space to the column name; a hook answer overrides
                ' it.
                labelValue = EnsembleViewModel.GetTextString("DefaultSessions", "Default Sessions")
            End If
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotCare
                    ' Under DoesNotCare, DefaultSessions shows in every view mode, even when it is
                    ' 0.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    End If
                    ' Reached outside Read mode; both branches return True, so the value never
                    ' affects this result.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblAcademicYear", "DefaultMaxSessions")>
    Public ReadOnly Property AcademicYear_DefaultMaxSessions As Integer
        Get
            ' With no year lookup the Integer result is 0.
            Return If(Bootstrapper.isDesignMode, 1, If(AcademicYear_AcademicYearLK?.DefaultMaxSessions, 0))
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Label As String
        Get
            Dim labelValue As String = ""
            If UserGetLabelDsc("AcademicYear_DefaultMaxSessions", labelValue) = False Then
                ' The caption follows the same hook-then-GetTextString order as every label here.
                labelValue = EnsembleViewModel.GetTextString("DefaultMaxSessions", "Default Max Sessions")
            End If
            Return labelValue
        End Get
    End Property

#End Region

#Region "Methods"


#End Region

End Class
