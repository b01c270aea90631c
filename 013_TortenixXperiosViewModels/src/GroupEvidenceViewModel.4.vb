Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupEvidenceViewModel

    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "Fields"

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_Tags'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Tags_Visible As Boolean
        Get
            ' The user visibility hook takes precedence: Hide and Show are final. Only
            ' Notspecified falls through to the view-mode rule, and any other value the hook
            ' returns hides the field.
            Select Case UserCodeCheckVisibility("GroupMemberID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Search mode the field is shown only when it holds text. VB's =
                        ' operator treats Nothing like a zero-length string, so a missing value
                        ' also hides it. In every other view mode it is always shown.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_Tags = "", False, True)
                        Case Else : Return True
                    End Select
                ' Any hook result other than the three handled values hides the field. A new
                ' member of CheckVisibilityEnum will hide this field until it is handled here.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AcademicYear.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroupMember"/>
    <VSEditor("tblGroupMember", "AcademicYear")>
    Public ReadOnly Property GroupMemberID_AcademicYear As Guid?
        Get
            ' Design mode returns a fixed GUID so the designer never touches the lookup. At run
            ' time, Nothing comes back when GroupMemberID_GroupMemberLK is not set.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.AcademicYear)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_AcademicYear'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AcademicYear_Label As String
        Get
            Dim label_value = ""

            ' The user label hook comes first. Only when it returns False is the localised string
            ' for the key "AcademicYear" used, with the English text as the fallback.
            If UserGetLabelDsc("GroupMemberID_AcademicYear", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_AcademicYear'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Search mode the academic year is shown only when the lookup supplies
                        ' one. Nothing hides it.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_AcademicYear Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' OfferDate.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroupMember"/>
    <VSEditor("tblGroupMember", "OfferDate")>
    Public ReadOnly Property GroupMemberID_OfferDate As Date?
        Get
            ' Design mode returns a fixed sample date. At run time the value is Nothing when there
            ' is no lookup or no offer date.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), GroupMemberID_GroupMemberLK?.OfferDate)
        End Get
    End Property

    ''' <summary>
    ''' Formatted property for field 'GroupMemberID_OfferDate'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Formatted As String
        Get
            Dim formattedValue = ""
            ' A user formatting hook takes precedence. When it returns True, whatever it left in
            ' formattedValue is returned as is, and the built-in pattern below is skipped.
            If UserGetFormattedValue("GroupMemberID_OfferDate", formattedValue) = False Then
                ' With no offer date, for example when no group member row is loaded, the
                ' formatted text stays empty rather than showing a placeholder date.
                If Me.GroupMemberID_OfferDate IsNot Nothing Then
#Disable Warning BC42016, BC42016
                    ' With no user formatter, the date is written as day, abbreviated month and
                    ' two-digit year in the current UI culture, so month names follow the user's
                    ' language. For example, 1 January 2000 gives "01-Jan-00" under an English UI
                    ' culture.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_OfferDate)
#Enable Warning BC42016, BC42016
                End If
            End If

            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_OfferDate'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Label As String
        Get
            Dim label_value = ""

            ' When the hook returns True, whatever it left in label_value is shown, even if that
            ' is empty.
            If UserGetLabelDsc("GroupMemberID_OfferDate", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_OfferDate'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Search mode the offer date is shown only when it has a value, so an
                        ' empty date takes no space on the screen.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_OfferDate Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term1InvoiceLineID.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroupMember"/>
    <VSEditor("tblGroupMember", "Term1InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID As Guid?
        Get
            ' Design mode returns a fixed GUID. At run time the value is Nothing when there is no
            ' lookup or no term 1 line.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term1InvoiceLineID)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_Term1InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Label As String
        Get
            Dim label_value = ""

            ' The language key matches the field suffix, and the English fallback spells it out
            ' with spaces.
            If UserGetLabelDsc("GroupMemberID_Term1InvoiceLineID", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_Term1InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Search mode the term 1 invoice line is shown only when the lookup
                        ' supplies one. Nothing hides it.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_Term1InvoiceLineID Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term2InvoiceLineID.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroupMember"/>
    <VSEditor("tblGroupMember", "Term2InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term2InvoiceLineID)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_Term2InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_Term2InvoiceLineID", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_Term2InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Search mode the term 2 invoice line is shown only when the lookup
                        ' supplies one.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_Term2InvoiceLineID Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term3InvoiceLineID.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroupMember"/>
    <VSEditor("tblGroupMember", "Term3InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term3InvoiceLineID)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_Term3InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_Term3InvoiceLineID", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_Term3InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Search mode the term 3 invoice line is shown only when the lookup
                        ' supplies one.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_Term3InvoiceLineID Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term4InvoiceLineID.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroupMember"/>
    <VSEditor("tblGroupMember", "Term4InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term4InvoiceLineID)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_Term4InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_Term4InvoiceLineID", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_Term4InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Search mode the term 4 invoice line is shown only when the lookup
                        ' supplies one.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_Term4InvoiceLineID Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term5InvoiceLineID.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroupMember"/>
    <VSEditor("tblGroupMember", "Term5InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term5InvoiceLineID)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_Term5InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_Term5InvoiceLineID", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_Term5InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Search mode the term 5 invoice line is shown only when the lookup
                        ' supplies one.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_Term5InvoiceLineID Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term6InvoiceLineID.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroupMember"/>
    <VSEditor("tblGroupMember", "Term6InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term6InvoiceLineID)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_Term6InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_Term6InvoiceLineID", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_Term6InvoiceLineID'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Search mode the term 6 invoice line is shown only when the lookup
                        ' supplies one.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_Term6InvoiceLineID Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATCode.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroupMember"/>
    <VSEditor("tblGroupMember", "VATCode")>
    Public ReadOnly Property GroupMemberID_VATCode As Guid
        Get
            ' When no group member lookup is loaded, the nullable result falls back to Guid.Empty.
            ' Callers therefore never get Nothing, but they cannot tell a missing lookup from that
            ' value.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(GroupMemberID_GroupMemberLK?.VATCode, Guid.Empty))
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_VATCode'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_VATCode_Label As String
        Get
            Dim label_value = ""

            ' The language key is also the fallback text, so an untranslated label shows the key
            ' itself.
            If UserGetLabelDsc("GroupMemberID_VATCode", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_VATCode'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' There is no Search-mode rule here. VATCode is a non-nullable Guid, so an
                        ' unset value cannot be told apart, and the field is shown in every view
                        ' mode unless the user hook hides it.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GroupDsc.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroup"/>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupMemberID_GroupDsc As String
        Get
            ' Design mode shows a bracketed sample string. At run time the value is Nothing when
            ' the lookup is missing.
            Return If(Bootstrapper.IsDesignMode, "(GroupDsc Value)", GroupMemberID_GroupMemberLK?.GroupDsc)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_GroupDsc'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_GroupDsc_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_GroupDsc", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_GroupDsc'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Search mode hides the group description when it has no text. Because
                        ' VB's = treats Nothing like a zero-length string, a missing group member
                        ' lookup hides it too.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_GroupDsc = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceType.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblGroup"/>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupMemberID_ServiceType As Guid
        Get
            ' A missing lookup falls back to Guid.Empty, so this property never returns Nothing.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(GroupMemberID_GroupMemberLK?.ServiceType, Guid.Empty))
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_ServiceType'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceType_Label As String
        Get
            Dim label_value = ""

            ' This default text is shared with ServiceTypeDsc. Change both if they must differ.
            If UserGetLabelDsc("GroupMemberID_ServiceType", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_ServiceType'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' ServiceType is a non-nullable Guid with no Search-mode emptiness test.
                        ' Unless the user hook decides, it is shown in every view mode.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceTypeDsc.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblServiceType"/>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc As String
        Get
            ' Design mode shows a bracketed sample string. At run time the value is Nothing when
            ' the lookup is missing.
            Return If(Bootstrapper.IsDesignMode, "(ServiceTypeDsc Value)", GroupMemberID_GroupMemberLK?.ServiceTypeDsc)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_ServiceTypeDsc'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Label As String
        Get
            Dim label_value = ""

            ' This default text matches the ServiceType label, so both fields read "Service Type"
            ' unless the language table or the user hook tells them apart.
            If UserGetLabelDsc("GroupMemberID_ServiceTypeDsc", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_ServiceTypeDsc'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Search mode hides the service type description when it has no text, and
                        ' also when the lookup is missing, because VB's = treats Nothing like a
                        ' zero-length string.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_ServiceTypeDsc = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceTypeCategory.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblServiceType"/>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory As Byte
        Get
            ' A missing lookup falls back to 0. In design mode the fixed value 1 is returned
            ' instead.
            Return If(Bootstrapper.IsDesignMode, CByte(1), If(GroupMemberID_GroupMemberLK?.ServiceTypeCategory, CByte(0)))
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_ServiceTypeCategory'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_ServiceTypeCategory", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_ServiceTypeCategory'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' ServiceTypeCategory is a non-nullable Byte, so an unset value reads as 0
                        ' rather than Nothing. Unless the user hook decides, it is shown in every
                        ' view mode.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseOfferProcess.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblServiceType"/>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property GroupMemberID_UseOfferProcess As Boolean
        Get
            ' A missing lookup reads as False, the same as a stored False.
            Return If(Bootstrapper.IsDesignMode, False, If(GroupMemberID_GroupMemberLK?.UseOfferProcess, False))
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_UseOfferProcess'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_UseOfferProcess_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_UseOfferProcess", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_UseOfferProcess'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' UseOfferProcess is a plain Boolean, so False cannot be told apart from
                        ' an unset value. Unless the user hook decides, it is shown in every view
                        ' mode.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' InvoiceFrequency.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblServiceType"/>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency As String
        Get
            ' Design mode shows a bracketed sample string. At run time the value is Nothing when
            ' the lookup is missing.
            Return If(Bootstrapper.IsDesignMode, "(InvoiceFrequency Value)", GroupMemberID_GroupMemberLK?.InvoiceFrequency)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_InvoiceFrequency'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_InvoiceFrequency", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_InvoiceFrequency'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Search mode hides the invoice frequency when it has no text, and also
                        ' when the lookup is missing, because VB's = treats Nothing like a
                        ' zero-length string.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_InvoiceFrequency = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DirectPurchase.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblServiceType"/>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property GroupMemberID_DirectPurchase As Boolean
        Get
            ' A missing lookup reads as False, the same as a stored False.
            Return If(Bootstrapper.IsDesignMode, False, If(GroupMemberID_GroupMemberLK?.DirectPurchase, False))
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_DirectPurchase'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DirectPurchase_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_DirectPurchase", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_DirectPurchase'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' DirectPurchase is a plain Boolean with no emptiness test. Unless the
                        ' user hook decides, it is shown in every view mode.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblContact"/>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_FirstName As String
        Get
            ' Design mode shows a bracketed sample string. At run time the value is Nothing when
            ' the lookup is missing.
            Return If(Bootstrapper.IsDesignMode, "(FirstName Value)", GroupMemberID_GroupMemberLK?.FirstName)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_FirstName'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FirstName_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_FirstName", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_FirstName'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Search mode hides the first name when it has no text, and also when the
                        ' lookup is missing, because VB's = treats Nothing like a zero-length
                        ' string.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_FirstName = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LastName.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblContact"/>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_LastName As String
        Get
            ' Design mode shows a bracketed sample string. At run time the value is Nothing when
            ' the lookup is missing.
            Return If(Bootstrapper.IsDesignMode, "(LastName Value)", GroupMemberID_GroupMemberLK?.LastName)
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_LastName'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LastName_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_LastName", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_LastName'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Search mode hides the last name when it has no text, and also when the
                        ' lookup is missing, because VB's = treats Nothing like a zero-length
                        ' string.
                        Case TortenixCoreEnums.ViewModeEnum.Search : Return If(Me.GroupMemberID_LastName = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BlockAllCommunication.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    ''' <seealso cref="tblContact"/>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication As Boolean
        Get
            ' A missing lookup reads as False. Code that relies on this flag sees an unloaded
            ' contact as not blocked.
            Return If(Bootstrapper.IsDesignMode, False, If(GroupMemberID_GroupMemberLK?.BlockAllCommunication, False))
        End Get
    End Property

    ''' <summary>
    ''' Label property for field 'GroupMemberID_BlockAllCommunication'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Label As String
        Get
            Dim label_value = ""

            If UserGetLabelDsc("GroupMemberID_BlockAllCommunication", label_value) = False Then
                ' Provide a system default if the user did not specify anything useful
                label_value = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return label_value
        End Get
    End Property

    ''' <summary>
    ''' Visible property for field 'GroupMemberID_BlockAllCommunication'.
    ''' <para>Category: Search. Tab: Default</para>
    ''' </summary>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' BlockAllCommunication is a plain Boolean, so an unset value reads as
                        ' False. Unless the user hook decides, it is shown in every view mode.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
