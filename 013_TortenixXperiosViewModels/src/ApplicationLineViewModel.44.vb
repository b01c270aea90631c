' Adds to the application line view model read-only mirrors of fields from the transferred-from
' lookup object and from the VAT code lookup, and a helper that loads the item on demand. Most
' fields come as a group: a value property, a _Label property and a _Visible property. Each label
' or visibility getter first asks a user hook for an override and only falls back to built-in
' defaults when the hook declines. The VAT fields all read through VATCode_VATCodeLK, which
' resolves and caches the lookup row matching VATCode in m_VATCode_VATCodeLK. Setting that
' property writes the chosen ID back into VATCode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

''' <summary>
''' A ViewModel for the Table [tblApplicationLine]
''' </summary>
Partial Public Class ApplicationLineViewModel


    ''' <summary>
    ''' Visibility is decided in layers: an explicit Hidden or Visible from UserCodeCheckVisibility
    ''' wins, and any enum value not listed falls to Case Else and hides. Under UseDefault, view
    ''' mode hides the field only when its value equals 0. Outside view mode, the field is always
    ''' shown.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ContactTimeEquiv_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With a nullable value, Nothing = 0 yields Nothing, which If treats as
                        ' False. A missing value therefore takes the Else branch and stays
                        ' visible, while only an explicit 0 hides it, e.g. value 0 → False, value
                        ' Nothing → True, value 5 → True.
                        If Me.TransferedFrom_ContactTimeEquiv = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TransferedFrom_BandTimeEquivType() As Boolean?
        Get
            ' Design mode returns a fixed sample so the property has something to show without a
            ' loaded lookup object.
            If (Bootstrapper.IsDesignMode()) Then
                Return False
            End If
            ' The null-conditional access returns Nothing when the transferred-from lookup object
            ' is not set, instead of throwing.
            Return Me.TransferedFrom_TuitionApplicantLK?.BandTimeEquivType
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BandTimeEquivType_Label() As String
        Get
            Dim returnValue As String = ""
            ' UserGetLabelDsc fills returnValue through its second argument and returns True when
            ' it supplies a label. Otherwise the language string keyed by the bare column name is
            ' used, with the English text as the fallback, so this label shares its entry with the
            ' underlying column.
            If Not Me.UserGetLabelDsc("TransferedFrom_BandTimeEquivType", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BandTimeEquivType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both UseDefault branches return True, so this Boolean field is shown in
                    ' every view mode unless the user hook hides it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils() As Integer?
        Get
            If (Bootstrapper.IsDesignMode()) Then
                ' The design-time sample 1 is non-zero, so the matching _Visible property shows
                ' the field under UseDefault in view mode.
                Return 1
            End If
            Return Me.TransferedFrom_TuitionApplicantLK?.ContactTimeBand1Pupils
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ContactTimeBand1Pupils", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1Pupils")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Pupils_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same zero test as the other numeric fields: a Nothing count leaves the
                        ' field visible in view mode, and only a stored 0 hides it.
                        If Me.TransferedFrom_ContactTimeBand1Pupils = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration() As Integer?
        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return 1
            End If
            Return Me.TransferedFrom_TuitionApplicantLK?.ContactTimeBand1Duration
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ContactTimeBand1Duration", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1Duration")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand1Duration_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode a duration of exactly 0 hides the field, while an unset
                        ' duration keeps it shown.
                        If Me.TransferedFrom_ContactTimeBand1Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration() As Integer?
        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return 1
            End If
            Return Me.TransferedFrom_TuitionApplicantLK?.ContactTimeBand2Duration
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ContactTimeBand2Duration", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2Duration")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ContactTimeBand2Duration_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Follows the Band 1 duration rule: only an explicit 0 hides it in view
                        ' mode under UseDefault.
                        If Me.TransferedFrom_ContactTimeBand2Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ActivityDsc() As String
        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return "(ActivityDsc Value)"
            End If
            ' Returns Nothing when no transferred-from lookup object is set. The _Visible check
            ' below treats that the same as an empty string.
            Return Me.TransferedFrom_TuitionApplicantLK?.ActivityDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityDsc_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ActivityDsc", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a missing or empty
                        ' description hides the field in view mode.
                        If Me.TransferedFrom_ActivityDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A ViewModel for the LK [tblVATCode]
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            ' Without a VATCode there is nothing to match, so no lookup is resolved and the cache
            ' is left untouched.
            If Not (Me.VATCode.HasValue) Then
                Return Nothing
            End If
            ' The type test uses GetType Is, so only a parent view model whose runtime type is
            ' exactly VATCodeViewModel qualifies, not a derived type. In that case the lookup
            ' comes from that parent's LKVATCodeViewModel, and the list search below is skipped.
            If (Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(VATCodeViewModel)) Then
                Return CType(Me.ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
            ElseIf (Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.VATCodeLK Is Nothing) Then
                Return Nothing
            ElseIf (Me.ParentCollection Is Nothing AndAlso Me.VATCodeLK Is Nothing) Then
                Return Nothing
            End If
            ' The cached row is reused only while its ID still equals VATCode. Example: cache
            ' holds ID 2 and VATCode is now 3, so the cache is cleared and the list is searched
            ' again.
            If Not (Me.m_VATCode_VATCodeLK Is Nothing OrElse Me.m_VATCode_VATCodeLK.ID <> Me.VATCode) Then
                Return Me.m_VATCode_VATCodeLK
            End If
            ' The cache is cleared before searching, so a VATCode with no matching row leaves
            ' m_VATCode_VATCodeLK as Nothing rather than holding a stale row.
            Me.m_VATCode_VATCodeLK = Nothing
            If (Not Me.ParentCollection Is Nothing) Then
                ' Linear scan of the shared collection list. The first row with a matching ID
                ' wins, so duplicate IDs resolve to the earliest one.
                For Each item In Me.ParentCollection.VATCodeLK
                    If (item.ID = Me.VATCode) Then
                        Me.m_VATCode_VATCodeLK = item
                        Exit For
                    End If
                Next

            Else
                ' A standalone line (no parent collection) searches its own VATCodeLK list with
                ' the same first-match rule.
                For Each item In Me.VATCodeLK
                    If (item.ID = Me.VATCode) Then
                        Me.m_VATCode_VATCodeLK = item
                        Exit For
                    End If
                Next
            End If
            Return Me.m_VATCode_VATCodeLK
        End Get
        Set(value As LKVATCodeViewModel)
            ' Assigning Nothing only clears the cache and leaves VATCode as it was, so the next
            ' read resolves the row again from VATCode.
            Me.m_VATCode_VATCodeLK = value
            If Not (Me.m_VATCode_VATCodeLK Is Nothing) Then
                ' VATCode is written only when it is empty or differs from the new row's ID, so
                ' reassigning the same row does not mark anything modified.
                If ((Not Me.VATCode.HasValue) OrElse Me.VATCode.Value <> Me.m_VATCode_VATCodeLK.ID) Then
                    Me.VATCode = Me.m_VATCode_VATCodeLK.ID
                    ' An attached line reports the change on its parent collection's Modified
                    ' flag; a detached line sets its own.
                    If (Me.Attached) Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If

                End If
            End If

        End Set
    End Property


    ''' <summary>
    ''' A Display value for the LK [tblVATCode]
    ''' </summary>
    Public ReadOnly Property VATCode_DisplayName() As String
        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return "(DisplayName)"
            End If
            ' DisplayName is Nothing whenever the lookup cannot be resolved (no VATCode, no list,
            ' or no matching ID).
            Return Me.VATCode_VATCodeLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc() As String
        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return "(VATCodeDsc Value)"
            End If
            ' Shares the resolution path of VATCode_VATCodeLK, so each read may trigger the
            ' cached-or-scan lookup above.
            Return Me.VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("VATCode_VATCodeDsc", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing description from an unresolved lookup compares equal to "", so
                        ' the field is hidden in view mode.
                        If Me.VATCode_VATCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate() As Single
        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return 1.0
            End If
            ' Reads the rate from the resolved VAT lookup row through the null-conditional
            ' operator into a non-nullable Single.
            Return Me.VATCode_VATCodeLK?.VATRate
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted() As String
        Get
            Dim returnValue As String = ""
            ' UserGetFormattedValue may supply the display text. Otherwise the raw rate is
            ' formatted with the current culture, e.g. 20.5 renders as "20.5" or "20,5" depending
            ' on the culture's decimal separator.
            If Not Me.UserGetFormattedValue("VATCode_VATRate", returnValue) Then
                returnValue = String.Format("{0}", Me.VATCode_VATRate)
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("VATCode_VATRate", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A rate of exactly 0 hides the field in view mode under UseDefault. Any
                        ' other rate, e.g. 20, keeps it shown.
                        If Me.VATCode_VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive() As Boolean
        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return False
            End If
            ' Like VATCode_VATRate, the nullable result of the lookup access is returned as a
            ' plain Boolean.
            Return Me.VATCode_VATCodeLK?.Archive
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("VATCode_Archive", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the other Boolean fields, UseDefault shows the archive flag in
                        ' every view mode.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Loads the item only when ItemModel has not been set and returns the server reply from
        ' GetItemAsync(0). When the item is already present, no request is made and a new, empty
        ' ServerReplyContext is returned instead.
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function


End Class
