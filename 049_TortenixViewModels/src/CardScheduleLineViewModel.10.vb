' Exposes the contact activity items linked to a card schedule line through its failed-email keys,
' using lazily loaded lookup view models. Each ContactActivityItemLK property compares the cached
' lookup's ID with its key. When they differ it starts a background load and returns the cached
' object at once. Outside design mode, the field properties read through that getter and fall back
' to a default when the lookup is Nothing. Each field has _Label and _Visible companions, plus
' _Formatted for dates. These ask user-code hooks first, then apply standard text or ViewMode
' rules. Assigning a lookup writes its ID back to the key and raises a Modified flag.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core

Partial Public Class CardScheduleLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Fields "

#End Region 'Fields

#Region " Methods "
#Region "  CardTransaction2FailedEmail_ContactActivityItemLK.ViewedDate"


    ''' <summary>
    ''' Viewed date of the activity item behind the second failed-email key. It is read through the
    ''' CardTransaction2FailedEmail_ContactActivityItemLK getter, so reading it can start that
    ''' lookup's background load.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ViewedDate")>
    Public ReadOnly Property CardTransaction2FailedEmail_ViewedDate As Nullable(Of Date)
        Get
            ' In the designer no data context exists, so a fixed sample value is returned before
            ' the lookup getter is touched.
            If Bootstrapper.isDesignMode Then
                ' The string literal is turned into a Nullable(Of Date) by Visual Basic's implicit
                ' conversion, not parsed explicitly here.
                Return "01-Jan-2000"
            End If
            ' The lookup is read once into a local, so the null check and the member read below
            ' use the same object even if a background load replaces the field meanwhile.
            Dim m As LKContactActivityItemViewModel = CardTransaction2FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                ' While the key is empty or the lookup has not been loaded yet, the date is
                ' reported as no value rather than as a default date.
                Return Nothing
            Else
                Return m.ViewedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text shown for the viewed date. A user-code hook may supply it. Otherwise a short
    ''' day-month-year form is used, and an absent date gives an empty string.
    ''' </summary>
    Public ReadOnly Property CardTransaction2FailedEmail_ViewedDate_Formatted As String
        Get
            Dim rVal As String = ""
            ' UserGetFormattedValue fills rVal by reference. Only when it returns False does the
            ' standard formatting below overwrite the empty default.
            If Not UserGetFormattedValue("CardTransaction2FailedEmail_ViewedDate", rVal) Then
                'standard formatting - modify
                If CardTransaction2FailedEmail_ViewedDate.HasValue Then
                    ' The pattern gives a two-digit day, the UI culture's abbreviated month name
                    ' and a two-digit year. The value property is read again here, which goes
                    ' through the lookup getter a second time.
                    rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction2FailedEmail_ViewedDate)
                End If
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Caption for the viewed date. A user-code label hook wins. Otherwise the text comes from
    ''' EnsembleViewModel.GetTextString, passed the column name and a spaced fallback.
    ''' </summary>
    Public ReadOnly Property CardTransaction2FailedEmail_ViewedDate_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction2FailedEmail_ViewedDate", rVal) Then
                rVal = EnsembleViewModel.GetTextString("ViewedDate", "Viewed Date")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the viewed-date field is shown. A user-code hook can force it on or off.
    ''' With no decision from the hook, a Results view hides it when no date exists, and other views
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property CardTransaction2FailedEmail_ViewedDate_Visible As Boolean
        Get
            ' The hook is keyed by the full property name, so each linked item's copy of a field
            ' can be controlled separately.
            Select Case UserCodeCheckVisibility("CardTransaction2FailedEmail_ViewedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    ' Only the Results view mode hides empty values. Edit or other modes keep the
                    ' field so it can be seen even when blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        Return If(CardTransaction2FailedEmail_ViewedDate.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
            ' Reached only if the hook returns an enum value not handled above. Such a field is
            ' hidden.
            Return False
        End Get
    End Property

#End Region 'CardTransaction2FailedEmail_ContactActivityItemLK.ViewedDate
#Region "  CardTransaction2FailedEmail_ContactActivityItemLK.Archive"


    ''' <summary>
    ''' Archive flag of the second failed-email activity item. Being a plain Boolean, it cannot
    ''' express "not loaded", so a missing lookup reads as False.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Archive")>
    Public ReadOnly Property CardTransaction2FailedEmail_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction2FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                ' A missing lookup is indistinguishable from an unarchived item for callers of
                ' this property.
                Return False
            Else
                Return m.Archive
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the archive flag, resolved like the other labels: the user hook first, then
    ''' GetTextString with the column name and fallback text.
    ''' </summary>
    Public ReadOnly Property CardTransaction2FailedEmail_Archive_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction2FailedEmail_Archive", rVal) Then
                rVal = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the archive flag. Under the default rule both view modes show it, because a
    ''' Boolean has no empty state to hide.
    ''' </summary>
    Public ReadOnly Property CardTransaction2FailedEmail_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction2FailedEmail_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Both branches return True, so with the Ignore result the field is visible
                ' whatever the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Fallback for unhandled hook results: the field is hidden.
            Return False
        End Get
    End Property

#End Region 'CardTransaction2FailedEmail_ContactActivityItemLK.Archive
#Region "  CardTransaction2FailedEmail_ContactActivityItemLK.ContactName"


    ''' <summary>
    ''' Contact name of the second failed-email activity item. Unlike the neighbouring fields, its
    ''' VSEditor attribute names no table, only the column and a MaxLength of 100.
    ''' </summary>
    <VSEditor("", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CardTransaction2FailedEmail_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction2FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                ' Returns Nothing, not an empty string, when the lookup is missing. The visibility
                ' check below treats both the same.
                Return Nothing
            Else
                Return m.ContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact name, from the user label hook or else GetTextString with the column
    ''' name and fallback text.
    ''' </summary>
    Public ReadOnly Property CardTransaction2FailedEmail_ContactName_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction2FailedEmail_ContactName", rVal) Then
                rVal = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the contact name, decided by the user hook or, under the default rule, hidden
    ''' in Results mode when the name is missing.
    ''' </summary>
    Public ReadOnly Property CardTransaction2FailedEmail_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction2FailedEmail_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        ' In Visual Basic, comparing Nothing with "" is True, so both a null and
                        ' an empty name hide the field in Results mode.
                        If CardTransaction2FailedEmail_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region 'CardTransaction2FailedEmail_ContactActivityItemLK.ContactName
#Region "  CardTransaction3FailedEmail_ContactActivityItemLK"


    ''' <summary>
    ''' Lookup view model for the activity item whose ID is stored in CardTransaction3FailedEmail.
    ''' The getter never blocks. It returns the cached lookup and, if that lookup does not match the
    ''' key, starts a load on the thread pool.
    ''' </summary>
    Public Property CardTransaction3FailedEmail_ContactActivityItemLK As LKContactActivityItemViewModel
        Get
            ' An empty key triggers no load. The cached field is returned as it stands, which may
            ' still hold a previously assigned lookup.
            If CardTransaction3FailedEmail Is Nothing Then
            ElseIf m_CardTransaction3FailedEmail_ContactActivityItemLK Is Nothing OrElse m_CardTransaction3FailedEmail_ContactActivityItemLK.ID <> CardTransaction3FailedEmail Then
                ' The task is started without being awaited, so this call returns the old or
                ' missing lookup. The load's result becomes visible only to later reads.
                System.Threading.Tasks.Task.Run(Async Function()
                                                    Await EnsureCardTransaction3FailedEmail_ContactActivityItemLKLoaded()
                                                End Function)
            End If
            ' Because of the background load, the same read can give Nothing now and an object
            ' later. Dependent properties must tolerate Nothing.
            Return m_CardTransaction3FailedEmail_ContactActivityItemLK
        End Get
        Set(ByVal value As LKContactActivityItemViewModel)
            ' The new lookup is cached first, so the getter sees a matching ID and starts no
            ' redundant load after the key is updated below.
            m_CardTransaction3FailedEmail_ContactActivityItemLK = value
            ' Assigning Nothing, or a lookup whose ID already equals the key, changes only the
            ' cache. The key stays as it was and nothing is flagged as modified.
            If m_CardTransaction3FailedEmail_ContactActivityItemLK IsNot Nothing AndAlso (CardTransaction3FailedEmail Is Nothing OrElse CardTransaction3FailedEmail <> m_CardTransaction3FailedEmail_ContactActivityItemLK.ID) Then
                ' Writing the key keeps it and the cached lookup in step. For example, assigning a
                ' lookup with a new ID replaces the old key with that ID.
                CardTransaction3FailedEmail = m_CardTransaction3FailedEmail_ContactActivityItemLK.ID
                ' When the row belongs to a collection, the change is recorded on
                ' ParentCollection. A detached row records it on itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the third failed-email activity item. It returns Nothing until the lookup is
    ''' loaded, and a placeholder in design mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                Return Nothing
            Else
                Return m.DisplayName
            End If
        End Get
    End Property


    ''' <summary>
    ''' Contact activity ID of the third failed-email item, read through the lookup getter.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactActivity")>
    Public ReadOnly Property CardTransaction3FailedEmail_ContactActivity As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                ' Guid is a value type, so Return Nothing yields Guid's default value rather than
                ' a null. Callers cannot tell "not loaded" apart from that value.
                Return Nothing
            Else
                Return m.ContactActivity
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact activity field, from the user label hook or else GetTextString with
    ''' the column name and fallback text.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_ContactActivity_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_ContactActivity", rVal) Then
                rVal = EnsembleViewModel.GetTextString("ContactActivity", "Contact Activity")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the contact activity ID. The hook can force it, and otherwise it is always
    ''' shown, since both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_ContactActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Contact ID of the third failed-email item. Like ContactActivity, it is a non-nullable Guid,
    ''' so a missing lookup gives Guid's default value.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactID")>
    Public ReadOnly Property CardTransaction3FailedEmail_ContactID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                ' Nothing converts to the Guid default here, not to a null reference.
                Return Nothing
            Else
                Return m.ContactID
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_ContactID_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_ContactID", rVal) Then
                rVal = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the contact ID. Under the default rule it is shown in every view mode because
    ''' a non-nullable Guid is never treated as empty.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Recipient address of the third failed-email item, limited by its VSEditor attribute to 512
    ''' characters.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
    Public ReadOnly Property CardTransaction3FailedEmail_ToAddress As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ToAddress Value)"
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                ' Nothing when the lookup is missing, which the visibility check treats as empty.
                Return Nothing
            Else
                Return m.ToAddress
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_ToAddress_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_ToAddress", rVal) Then
                rVal = EnsembleViewModel.GetTextString("ToAddress", "To Address")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the address. The default rule hides a null or empty address in Results mode
    ''' and shows it in other modes.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_ToAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_ToAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        If CardTransaction3FailedEmail_ToAddress = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Substitution values of the third failed-email item, with a VSEditor MaxLength of 10000.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
    Public ReadOnly Property CardTransaction3FailedEmail_SubstitutionValues As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SubstitutionValues Value)"
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                Return Nothing
            Else
                Return m.SubstitutionValues
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_SubstitutionValues_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_SubstitutionValues", rVal) Then
                rVal = EnsembleViewModel.GetTextString("SubstitutionValues", "Substitution Values")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the substitution values. Under the default rule a null or empty string is
    ''' hidden in Results mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_SubstitutionValues_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_SubstitutionValues")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        If CardTransaction3FailedEmail_SubstitutionValues = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Annotation text of the third failed-email item, with a VSEditor MaxLength of 10000.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
    Public ReadOnly Property CardTransaction3FailedEmail_Annotation As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Annotation Value)"
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                Return Nothing
            Else
                Return m.Annotation
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_Annotation_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_Annotation", rVal) Then
                rVal = EnsembleViewModel.GetTextString("Annotation", "Annotation")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the annotation, following the same empty-string rule as the other text fields.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_Annotation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_Annotation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        If CardTransaction3FailedEmail_Annotation = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Link type of the third failed-email item. The design-mode sample is 1, which is non-zero and
    ''' so keeps the field visible in Results mode.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "LinkType")>
    Public ReadOnly Property CardTransaction3FailedEmail_LinkType As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                ' Integer is a value type, so Return Nothing gives 0 when the lookup is missing.
                Return Nothing
            Else
                Return m.LinkType
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_LinkType_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_LinkType", rVal) Then
                rVal = EnsembleViewModel.GetTextString("LinkType", "Link Type")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the link type. Zero counts as empty, so in Results mode an unloaded lookup
    ''' (giving 0) and a stored 0 both hide the field.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_LinkType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_LinkType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        ' Example: lookup still loading, so the link type reads 0, and with
                        ' ViewMode Results and the Ignore result this branch returns False.
                        If CardTransaction3FailedEmail_LinkType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Link ID of the third failed-email item. Unlike ContactID it is a nullable Guid, so a missing
    ''' lookup yields a real "no value".
    ''' </summary>
    <VSEditor("tblContactActivityItem", "LinkID")>
    Public ReadOnly Property CardTransaction3FailedEmail_LinkID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                ' With a Guid? return type, Nothing gives an empty nullable, so HasValue is False
                ' in the visibility check below.
                Return Nothing
            Else
                Return m.LinkID
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_LinkID_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_LinkID", rVal) Then
                rVal = EnsembleViewModel.GetTextString("LinkID", "Link ID")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the link ID. The default rule hides it in Results mode when it has no value,
    ''' whether the link is absent or the lookup is not loaded.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_LinkID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_LinkID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        Return If(CardTransaction3FailedEmail_LinkID.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' CCopy flag of the third failed-email item. It is a plain Boolean, so an unloaded lookup
    ''' reads as False.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "CCopy")>
    Public ReadOnly Property CardTransaction3FailedEmail_CCopy As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                Return False
            Else
                Return m.CCopy
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_CCopy_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_CCopy", rVal) Then
                rVal = EnsembleViewModel.GetTextString("CCopy", "CCopy")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the CCopy flag. It is always shown unless the hook hides it, since both
    ''' view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_CCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_CCopy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' BCCopy flag of the third failed-email item, with the same False default as the other flags
    ''' when the lookup is missing.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "BCCopy")>
    Public ReadOnly Property CardTransaction3FailedEmail_BCCopy As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                Return False
            Else
                Return m.BCCopy
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_BCCopy_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_BCCopy", rVal) Then
                rVal = EnsembleViewModel.GetTextString("BCCopy", "BCCopy")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the BCCopy flag. It is shown in every view mode unless the user hook returns
    ''' Invisible or an unhandled value.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_BCCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_BCCopy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Viewed date of the third failed-email item, as a Nullable(Of Date) so a missing lookup or an
    ''' unviewed item gives no value.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ViewedDate")>
    Public ReadOnly Property CardTransaction3FailedEmail_ViewedDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode sample is a string literal, converted implicitly to the nullable
                ' date return type.
                Return "01-Jan-2000"
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                Return Nothing
            Else
                Return m.ViewedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Viewed date as text. The user-code hook may supply it. Otherwise the same short
    ''' day-month-year pattern is used, and an empty string is returned when there is no date.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_ViewedDate_Formatted As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("CardTransaction3FailedEmail_ViewedDate", rVal) Then
                'standard formatting - modify
                If CardTransaction3FailedEmail_ViewedDate.HasValue Then
                    ' Formatted with CurrentUICulture, so the month abbreviation follows the UI
                    ' language. This reads the value property, and so the lookup getter, a second
                    ' time.
                    rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction3FailedEmail_ViewedDate)
                End If
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_ViewedDate_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_ViewedDate", rVal) Then
                rVal = EnsembleViewModel.GetTextString("ViewedDate", "Viewed Date")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the viewed date. In Results mode the default rule shows it only when a date is
    ''' present.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_ViewedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_ViewedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        Return If(CardTransaction3FailedEmail_ViewedDate.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Archive flag of the third failed-email item, False both in design mode and when the lookup
    ''' is missing.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Archive")>
    Public ReadOnly Property CardTransaction3FailedEmail_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                Return False
            Else
                Return m.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_Archive_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_Archive", rVal) Then
                rVal = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the archive flag. It stays visible under the default rule in every view mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Contact name of the third failed-email item, declared with an empty table name in VSEditor,
    ''' like the second item's contact name.
    ''' </summary>
    <VSEditor("", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CardTransaction3FailedEmail_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction3FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                Return Nothing
            Else
                Return m.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_ContactName_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail_ContactName", rVal) Then
                rVal = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return rVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the contact name. In Results mode it is hidden when the name is Nothing or
    ''' empty.
    ''' </summary>
    Public ReadOnly Property CardTransaction3FailedEmail_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ignore
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Results Then
                        ' The "=" comparison treats Nothing as equal to "", so an unloaded lookup
                        ' also hides the name here.
                        If CardTransaction3FailedEmail_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region 'CardTransaction3FailedEmail_ContactActivityItemLK
#Region "  CardTransaction4FailedEmail_ContactActivityItemLK"

    ''' <summary>
    ''' Lookup for the activity item keyed by CardTransaction4FailedEmail. Like the third item's
    ''' lookup, it starts a non-blocking background load whenever the cached lookup's ID differs
    ''' from the key.
    ''' </summary>
    Public Property CardTransaction4FailedEmail_ContactActivityItemLK As LKContactActivityItemViewModel
        Get
            If CardTransaction4FailedEmail Is Nothing Then
            ElseIf m_CardTransaction4FailedEmail_ContactActivityItemLK Is Nothing OrElse m_CardTransaction4FailedEmail_ContactActivityItemLK.ID <> CardTransaction4FailedEmail Then
                ' Not awaited, so repeated reads before the cache matches the key can each start
                ' another load.
                System.Threading.Tasks.Task.Run(Async Function()
                                                    Await EnsureCardTransaction4FailedEmail_ContactActivityItemLKLoaded()
                                                End Function)
            End If
            ' Returns the cached lookup immediately, which is Nothing on the first read after a
            ' key change if no lookup was cached before.
            Return m_CardTransaction4FailedEmail_ContactActivityItemLK
        End Get
        Set(ByVal value As LKContactActivityItemViewModel)
            ' The value is cached before the key is synchronised, so the getter sees matching IDs
            ' and skips a reload.
            m_CardTransaction4FailedEmail_ContactActivityItemLK = value
            ' Only a non-null lookup whose ID differs from the key, or with the key empty, updates
            ' the key and flags a modification.
            If m_CardTransaction4FailedEmail_ContactActivityItemLK IsNot Nothing AndAlso (CardTransaction4FailedEmail Is Nothing OrElse CardTransaction4FailedEmail <> m_CardTransaction4FailedEmail_ContactActivityItemLK.ID) Then
                CardTransaction4FailedEmail = m_CardTransaction4FailedEmail_ContactActivityItemLK.ID
                ' The Modified flag goes to the owning collection for an attached row, otherwise
                ' to this row.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the fourth failed-email item. It is Nothing until the lookup is loaded, and
    ''' a placeholder in design mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                Return Nothing
            Else
                Return m.DisplayName
            End If
        End Get
    End Property


    ''' <summary>
    ''' Contact activity ID of the fourth failed-email item, read through its lookup getter.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactActivity")>
    Public ReadOnly Property CardTransaction4FailedEmail_ContactActivity As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim m As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If m Is Nothing Then
                ' As a non-nullable Guid, a missing lookup yields Guid's default value rather than
                ' a null.
                Return Nothing
            Else
                Return m.ContactActivity
            End If
        End Get
    End Property

#End Region 'CardTransaction4FailedEmail_ContactActivityItemLK
#End Region ' Methods

End Class
