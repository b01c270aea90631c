' Exposes, on a schedule-line list item, read-only projections of two related contact-activity
' records: one reached through CardTransaction4FailedEmail_ContactActivityItemLK and one through
' CardTransactionSuccessEmail_ContactActivityItemLK. Each projected field comes as a value, a
' caption and a visibility flag. Every value getter returns a fixed placeholder in design mode,
' otherwise reads its lookup and returns the type's default when the lookup is Nothing. Captions
' try a per-user override first and then a shared text table keyed by the bare field name.
' Visibility follows the per-user visibility setting, and some Mandatory fields hide in Display
' mode when empty.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class CardScheduleLineViewModel

    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel


    ''' <summary>
    ''' UserGetLabelDsc fills label and returns True when a per-user caption exists for the full
    ''' key. When it returns False, the shared text table is asked for "ContactActivity" with an
    ''' English fallback. The text key drops the CardTransaction4FailedEmail_ prefix, so the failed
    ''' and success sections share the same caption entries unless a user override separates them.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_ContactActivity_Label As String
        Get
            ' Starts empty so the variable holds a defined value before UserGetLabelDsc gets a
            ' chance to set it.
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_ContactActivity", label) = False Then _
                    label = EnsembleViewModel.GetTextString("ContactActivity", "Contact Activity")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' The visibility rule used by every _Visible property: Optional hides, Visible shows, and
    ''' Mandatory is then split by ViewMode. For this field both ViewMode branches return True, so a
    ''' Mandatory ContactActivity shows in every view mode whatever its value.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_ContactActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_ContactActivity")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display : Return True
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when the per-user setting matches none of the three listed cases, so
            ' any other setting hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this projection with the ContactID column of tblContactActivityItem.
    ''' Because Guid is a value type, Return Nothing below yields the Guid default rather than a
    ''' null, so callers cannot tell a missing lookup from a stored default.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactID")>
    Public ReadOnly Property CardTransaction4FailedEmail_ContactID() As System.Guid
        Get
            ' Design mode returns a fixed parsed Guid and never reads the lookup, so the designer
            ' needs no loaded record.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup is read once into a local, so the null check and the member read use the
            ' same instance.
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.ContactID
        End Get
    End Property
    ''' <summary>
    ''' Same two-step caption resolution as the other _Label properties. The shared text key is
    ''' "ContactID" with "Contact ID" as the fallback.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_ContactID_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_ContactID", label) = False Then _
                    label = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Like ContactActivity, a Mandatory ContactID has no empty-value check and shows in both
    ''' Display and any other view mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_ContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_ContactID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 512 is declared on the attribute only; this getter does not enforce it. When the
    ''' lookup is Nothing the result is a null String, not an empty one.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
    Public ReadOnly Property CardTransaction4FailedEmail_ToAddress() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ToAddress Value)"
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.ToAddress
        End Get
    End Property
    ''' <summary>
    ''' Caption falls back to the "ToAddress" text entry when no per-user caption exists.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_ToAddress_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_ToAddress", label) = False Then _
                    label = EnsembleViewModel.GetTextString("ToAddress", "To Address")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Mandatory fields with an empty-value check hide only in Display mode. Every other view mode
    ''' shows them whatever their value.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_ToAddress_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_ToAddress")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            ' VB's string = "" comparison is also True for Nothing. So the field
                            ' hides both when the address is blank and when the lookup is Nothing
                            ' and the getter returns Nothing.
                            If CardTransaction4FailedEmail_ToAddress = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same lookup projection as ToAddress, with MaxLength 10000 on the attribute. The design-mode
    ''' placeholder is a fixed literal, so designers never see real substitution data.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
    Public ReadOnly Property CardTransaction4FailedEmail_SubstitutionValues() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SubstitutionValues Value)"
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.SubstitutionValues
        End Get
    End Property
    Public ReadOnly Property CardTransaction4FailedEmail_SubstitutionValues_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_SubstitutionValues", label) = False Then _
                    label = EnsembleViewModel.GetTextString("SubstitutionValues", "Substitution Values")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Visibility matches ToAddress: Optional hides, Visible shows, and Mandatory hides only in
    ''' Display mode when the value is empty.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_SubstitutionValues_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_SubstitutionValues")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            ' Reads the SubstitutionValues getter again, so the lookup is
                            ' evaluated a second time here. A blank or Nothing value hides the
                            ' field.
                            If CardTransaction4FailedEmail_SubstitutionValues = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Annotation follows the same projection pattern, with MaxLength 10000 on the attribute.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
    Public ReadOnly Property CardTransaction4FailedEmail_Annotation() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Annotation Value)"
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.Annotation
        End Get
    End Property
    Public ReadOnly Property CardTransaction4FailedEmail_Annotation_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_Annotation", label) = False Then _
                    label = EnsembleViewModel.GetTextString("Annotation", "Annotation")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Shares the empty-string rule for Mandatory fields in Display mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_Annotation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_Annotation")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            ' A null or empty annotation both compare equal to "" here, so either
                            ' hides the field.
                            If CardTransaction4FailedEmail_Annotation = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' LinkType is an Integer, so Return Nothing on a missing lookup yields 0. Design mode returns
    ''' 1 instead.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "LinkType")>
    Public ReadOnly Property CardTransaction4FailedEmail_LinkType() As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            ' The lookup's LinkType is returned as is, with no range check in this getter.
            Return lk.LinkType
        End Get
    End Property
    Public ReadOnly Property CardTransaction4FailedEmail_LinkType_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_LinkType", label) = False Then _
                    label = EnsembleViewModel.GetTextString("LinkType", "Link Type")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Mandatory LinkType uses a numeric emptiness test in Display mode rather than a string test.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_LinkType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_LinkType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            ' Comparing an Integer with Nothing compares it with 0. A stored
                            ' LinkType of 0 and a missing lookup, which also gives 0, therefore
                            ' both hide the field; 1 or any other non-zero value shows it.
                            If CardTransaction4FailedEmail_LinkType = Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' LinkID is Nullable(Of Guid), so a missing lookup gives a result with no value rather than a
    ''' default Guid. Here Nothing is distinguishable from a stored id.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "LinkID")>
    Public ReadOnly Property CardTransaction4FailedEmail_LinkID() As System.Nullable(Of System.Guid)
        Get
            ' The design-mode Guid is widened to the nullable return type, so HasValue is True in
            ' the designer.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.LinkID
        End Get
    End Property
    Public ReadOnly Property CardTransaction4FailedEmail_LinkID_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_LinkID", label) = False Then _
                    label = EnsembleViewModel.GetTextString("LinkID", "Link ID")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' In Display mode, a Mandatory LinkID hides only when the nullable has no value.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_LinkID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_LinkID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            ' HasValue is False both when the lookup is Nothing and when the
                            ' record's LinkID is itself empty.
                            If Not CardTransaction4FailedEmail_LinkID.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' For a Boolean return, Return Nothing gives False. A missing lookup and a stored False
    ''' therefore look the same to callers.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "CCopy")>
    Public ReadOnly Property CardTransaction4FailedEmail_CCopy() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.CCopy
        End Get
    End Property
    Public ReadOnly Property CardTransaction4FailedEmail_CCopy_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_CCopy", label) = False Then _
                    label = EnsembleViewModel.GetTextString("CCopy", "CCopy")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Boolean fields have no emptiness test. A Mandatory CCopy shows in every view mode, since
    ''' False is a real value here.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_CCopy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_CCopy")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' BCCopy follows the same Boolean pattern as CCopy: design mode and a missing lookup both give
    ''' False.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "BCCopy")>
    Public ReadOnly Property CardTransaction4FailedEmail_BCCopy() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.BCCopy
        End Get
    End Property
    Public ReadOnly Property CardTransaction4FailedEmail_BCCopy_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_BCCopy", label) = False Then _
                    label = EnsembleViewModel.GetTextString("BCCopy", "BCCopy")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Same rule as CCopy: only Optional, or a setting outside the three cases, hides BCCopy.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_BCCopy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_BCCopy")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The nullable Date return lets a missing lookup give no value, which the _Formatted and
    ''' _Visible properties test with HasValue.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ViewedDate")>
    Public ReadOnly Property CardTransaction4FailedEmail_ViewedDate() As System.Nullable(Of Date)
        Get
            ' The design-mode placeholder is a string literal that VB converts implicitly to a
            ' Date for the nullable return.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.ViewedDate
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue gets the first chance to supply the display text. Otherwise a present
    ''' date is formatted with the dd-MMM-yy pattern under the current UI culture: two-digit day,
    ''' that culture's abbreviated month name, then a two-digit year. A missing date leaves the
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_ViewedDate_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("CardTransaction4FailedEmail_ViewedDate", value) = False Then
                ' ViewedDate is read twice, once for HasValue and once for Value, so the lookup is
                ' evaluated on each read.
                If CardTransaction4FailedEmail_ViewedDate.HasValue Then _
                        value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction4FailedEmail_ViewedDate.Value)
            End If
            ' The result is never Nothing: it is either the formatter's text, the formatted date
            ' or "".
            Return value
        End Get
    End Property
    Public ReadOnly Property CardTransaction4FailedEmail_ViewedDate_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_ViewedDate", label) = False Then _
                    label = EnsembleViewModel.GetTextString("ViewedDate", "Viewed Date")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' A Mandatory ViewedDate hides in Display mode when there is no date, including when the
    ''' lookup is Nothing.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_ViewedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_ViewedDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            If Not CardTransaction4FailedEmail_ViewedDate.HasValue Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Archive is another Boolean projection, so a missing lookup reads as False.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Archive")>
    Public ReadOnly Property CardTransaction4FailedEmail_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.Archive
        End Get
    End Property
    Public ReadOnly Property CardTransaction4FailedEmail_Archive_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_Archive", label) = False Then _
                    label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' No emptiness test for this Boolean, so Mandatory shows Archive in every view mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_Archive")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other projections, this attribute names no table, only the ContactName field with
    ''' MaxLength 100.
    ''' </summary>
    <VSEditor("", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CardTransaction4FailedEmail_ContactName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            Dim lk As LKContactActivityItemViewModel = CardTransaction4FailedEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.ContactName
        End Get
    End Property
    Public ReadOnly Property CardTransaction4FailedEmail_ContactName_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransaction4FailedEmail_ContactName", label) = False Then _
                    label = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' ContactName uses the same string emptiness rule as ToAddress in Display mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction4FailedEmail_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction4FailedEmail_ContactName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            ' A blank name and an unavailable lookup both hide the field here.
                            If CardTransaction4FailedEmail_ContactName = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Lazy lookup for the success-email record. The getter compares the cached view model's ID
    ''' with the CardTransactionSuccessEmail key. When the key has a value and the cache is empty or
    ''' holds another ID, it starts EnsureCardTransactionSuccessEmail_ContactActivityItemLKLoaded on
    ''' a thread-pool task without waiting, then returns the cache as it stands. So the first read
    ''' after the key changes gives Nothing or the previous record, and each read before the load
    ''' finishes starts another load.
    ''' </summary>
    Public Property CardTransactionSuccessEmail_ContactActivityItemLK() As LKContactActivityItemViewModel
        Get
            ' The key is captured once so the HasValue test and the ID comparison use the same
            ' value.
            Dim usedID As System.Nullable(Of System.Guid) = CardTransactionSuccessEmail
            If usedID.HasValue Then
                If m_CardTransactionSuccessEmail_ContactActivityItemLK Is Nothing OrElse _
                        m_CardTransactionSuccessEmail_ContactActivityItemLK.ID <> usedID Then
                    ' Task.Run returns immediately and the task is neither stored nor awaited, so
                    ' the getter never blocks on the load.
                    System.Threading.Tasks.Task.Run(async Function()
                                                        Await EnsureCardTransactionSuccessEmail_ContactActivityItemLKLoaded()
                                                    End Function)
                End If
            End If
            ' Also reached when the key has no value. In that case no load starts and whatever is
            ' cached is returned unchanged.
            Return m_CardTransactionSuccessEmail_ContactActivityItemLK
        End Get
        Set(ByVal value As LKContactActivityItemViewModel)
            ' The cache is replaced first, even with Nothing. Assigning Nothing leaves the key as
            ' it was, so the next get with a key value starts a reload.
            m_CardTransactionSuccessEmail_ContactActivityItemLK = value
            ' A record is adopted only when the key is empty or names a different ID. For example,
            ' with the key at A, assigning a record with ID B moves the key to B and sets the
            ' modified flag. Assigning that record again changes neither the key nor any flag.
            If Not m_CardTransactionSuccessEmail_ContactActivityItemLK Is Nothing AndAlso _
                (Not CardTransactionSuccessEmail.HasValue OrElse _
                 CardTransactionSuccessEmail <> m_CardTransactionSuccessEmail_ContactActivityItemLK.ID OrElse _
                 Not CardTransactionSuccessEmail.HasValue) Then
                ' Updating the key before flagging the change means later gets find a matching ID
                ' and start no background load.
                CardTransactionSuccessEmail = m_CardTransactionSuccessEmail_ContactActivityItemLK.ID
                ' An attached item reports the change on its parent collection; a detached item
                ' flags only itself.
                If Attached Then
                    ' Signals the entire collection as having been modified
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same projection pattern as the fields below, but without an editor attribute. The
    ''' design-mode placeholder is a fixed literal.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim lk As LKContactActivityItemViewModel = CardTransactionSuccessEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Each success-email projection reads through
    ''' CardTransactionSuccessEmail_ContactActivityItemLK, so any read can start the background
    ''' load. Until the load completes, reads return the type default or values from the previously
    ''' cached record.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactActivity")>
    Public ReadOnly Property CardTransactionSuccessEmail_ContactActivity() As System.Guid
        Get
            ' Design mode returns early, before the lookup getter runs, so no background load
            ' starts in the designer.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKContactActivityItemViewModel = CardTransactionSuccessEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.ContactActivity
        End Get
    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_ContactActivity_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransactionSuccessEmail_ContactActivity", label) = False Then _
                    label = EnsembleViewModel.GetTextString("ContactActivity", "Contact Activity")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Mandatory ContactActivity on the success side has no empty check and shows in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_ContactActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransactionSuccessEmail_ContactActivity")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' As with the Guid projections above, a missing lookup returns the Guid default rather than a
    ''' null.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactID")>
    Public ReadOnly Property CardTransactionSuccessEmail_ContactID() As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKContactActivityItemViewModel = CardTransactionSuccessEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.ContactID
        End Get
    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_ContactID_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransactionSuccessEmail_ContactID", label) = False Then _
                    label = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Mandatory ContactID shows in both view-mode branches, matching its failed-email counterpart.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_ContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransactionSuccessEmail_ContactID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A missing lookup returns a null String, which the Visible check below treats as empty.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
    Public ReadOnly Property CardTransactionSuccessEmail_ToAddress() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ToAddress Value)"
            Dim lk As LKContactActivityItemViewModel = CardTransactionSuccessEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.ToAddress
        End Get
    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_ToAddress_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransactionSuccessEmail_ToAddress", label) = False Then _
                    label = EnsembleViewModel.GetTextString("ToAddress", "To Address")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Display-mode Mandatory visibility depends on the address being non-empty. Reading it here
    ''' can itself trigger the background lookup load.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_ToAddress_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransactionSuccessEmail_ToAddress")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            ' Nothing and "" both hide the field, so an unloaded lookup hides it
                            ' until the record arrives.
                            If CardTransactionSuccessEmail_ToAddress = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 10000 on the attribute. The design-mode literal keeps the designer away from real
    ''' data.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
    Public ReadOnly Property CardTransactionSuccessEmail_SubstitutionValues() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SubstitutionValues Value)"
            Dim lk As LKContactActivityItemViewModel = CardTransactionSuccessEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.SubstitutionValues
        End Get
    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_SubstitutionValues_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransactionSuccessEmail_SubstitutionValues", label) = False Then _
                    label = EnsembleViewModel.GetTextString("SubstitutionValues", "Substitution Values")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Same emptiness rule as ToAddress for Mandatory fields in Display mode.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_SubstitutionValues_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransactionSuccessEmail_SubstitutionValues")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            ' Evaluating the value here goes through the lookup getter again,
                            ' which may start another load while one is pending.
                            If CardTransactionSuccessEmail_SubstitutionValues = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Annotation projection for the success record, capped by the attribute at MaxLength 10000.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
    Public ReadOnly Property CardTransactionSuccessEmail_Annotation() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Annotation Value)"
            Dim lk As LKContactActivityItemViewModel = CardTransactionSuccessEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            Return lk.Annotation
        End Get
    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_Annotation_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransactionSuccessEmail_Annotation", label) = False Then _
                    label = EnsembleViewModel.GetTextString("Annotation", "Annotation")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Visibility hides a Mandatory blank or unavailable annotation in Display mode only.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_Annotation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransactionSuccessEmail_Annotation")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Optional : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display
                            ' A null annotation compares equal to "" under VB string rules, so an
                            ' unloaded record hides the field.
                            If CardTransactionSuccessEmail_Annotation = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A missing lookup yields 0 for this Integer, and design mode yields 1.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "LinkType")>
    Public ReadOnly Property CardTransactionSuccessEmail_LinkType() As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim lk As LKContactActivityItemViewModel = CardTransactionSuccessEmail_ContactActivityItemLK
            If lk Is Nothing Then Return Nothing
            ' Returned unchanged; any range rules for LinkType live outside this getter.
            Return lk.LinkType
        End Get
    End Property
    ''' <summary>
    ''' Caption for the success-side LinkType. It shares the "LinkType" text entry with the
    ''' failed-email side unless a per-user caption overrides it.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_LinkType_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("CardTransactionSuccessEmail_LinkType", label) = False Then _
                    label = EnsembleViewModel.GetTextString("LinkType", "Link Type")
            Return label
        End Get
    End Property

End Class
