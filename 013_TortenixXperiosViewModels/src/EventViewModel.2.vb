' Exposes the stored fields of an event record as bindable properties, each with a label, a
' visibility flag and a tooltip. Reads come from ItemModel when it is set, otherwise from
' LKEventViewModel by column name, and a design-mode placeholder comes before both. Writes go only
' to ItemModel: ChangePropertyValue's result decides whether change notifications are raised, and
' PropertyModified is then given the old value. Labels, tooltips and visibility first ask
' user-code hooks, then fall back to XperiosLanguage strings or to a rule based on ViewMode and
' the field's current value. The two nullable user keys also have an IsChecked toggle that sets or
' clears the key.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region " Event Properties "


#Region " AgeTo "
    ''' <summary>
    ''' The attribute carries the table name and the column name this property maps to. The getter's
    ''' lookup fallback uses the same column name as a plain string.
    ''' </summary>
    <VSEditor("tblEvent", "AgeTo")>
    Public Property AgeTo As Byte
        Get
            ' In design mode every getter here returns a fixed placeholder before touching
            ' ItemModel or LKEventViewModel, so a designer can render the field with nothing
            ' loaded.
            If IsDesignMode Then Return (1)

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                ' ItemModel takes priority. When an item is loaded, its stored value is returned
                ' and LKEventViewModel is not consulted.
                Return ItemModel.AgeTo
            Else
                ' With no item, the value is read by column name from LKEventViewModel. The
                ' literal "AgeTo" is not produced by NameOf, so renaming the property leaves this
                ' key unchanged and it must be kept in step by hand.
                Return LKEventViewModel?.GetValue(Of Byte)("AgeTo")
            End If
        End Get
        Set(value As Byte)
            ' The setter writes only when an item is loaded. With ItemModel Nothing the assignment
            ' has no effect, so a value shown from the lookup fallback cannot be changed through
            ' this property.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives what the field held before the write.
                Dim oOldValue As Byte = ItemModel.AgeTo

                ' ChangePropertyValue is given the model's field, the new value and the property
                ' name. The change notification is raised only when it returns True.
                If Me.ChangePropertyValue(ItemModel.AgeTo, value, NameOf(AgeTo)) Then
                    RaisePropertyChanged(NameOf(AgeTo))
                End If

                ' PropertyModified runs whether or not ChangePropertyValue returned True, so it
                ' also sees writes that raised no notification. NameOf on the qualified member
                ' yields the plain string "AgeTo", the same key used above.
                PropertyModified(Of Byte)(NameOf(ViewModels.EventViewModel.AgeTo), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ageto 
    ''' </summary>
    Public ReadOnly Property AgeTo_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            ' UserGetLabelDsc fills sDesc through its second argument and returns True when user
            ' code supplies a label. That text then wins over the language lookup, whose key is
            ' the bare property name.
            If UserGetLabelDsc(NameOf(AgeTo), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(AgeTo), "Age To")
        End Get
    End Property
    ''' <summary>
    ''' Visible property for AgeTo
    ''' </summary>
    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            ' A user-code hook keyed by the property name decides visibility first. Hide gives
            ' False and Show gives True.
            Select Case UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' For this Byte field, Notspecified shows the field in every mode. The current
                ' value is not tested, so an AgeTo of 0 is still shown in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Any hook result other than the three handled members falls through to False, which
            ' hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for ageto
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(AgeTo))
            ' In Visual Basic a Nothing string compares equal to String.Empty, so a hook returning
            ' Nothing also falls back to the language string. That lookup uses the key
            ' "AgeTo_ToolTip", not the label's key "AgeTo".
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(AgeTo_ToolTip), "Enter Age To")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' AgeTo

#Region " ApplicantsRequireApproval "
    ''' <summary>
    ''' Same read and write path as AgeTo, for a Boolean whose design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblEvent", "ApplicantsRequireApproval")>
    Public Property ApplicantsRequireApproval As Boolean
        Get
            If IsDesignMode Then Return (False)

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicantsRequireApproval
            Else
                ' The column name is again a literal string that must match the key
                ' LKEventViewModel stores this value under.
                Return LKEventViewModel?.GetValue(Of Boolean)("ApplicantsRequireApproval")
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oOldValue As Boolean = ItemModel.ApplicantsRequireApproval

                If Me.ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, NameOf(ApplicantsRequireApproval)) Then
                    RaisePropertyChanged(NameOf(ApplicantsRequireApproval))
                End If

                ' The modification is recorded with the Boolean that ItemModel held before the
                ' write, even when ChangePropertyValue reported no change.
                PropertyModified(Of Boolean)(NameOf(ViewModels.EventViewModel.ApplicantsRequireApproval), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for applicantsrequireapproval 
    ''' </summary>
    Public ReadOnly Property ApplicantsRequireApproval_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            If UserGetLabelDsc(NameOf(ApplicantsRequireApproval), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(ApplicantsRequireApproval), "Applicants Require Approval")
        End Get
    End Property
    ''' <summary>
    ''' Visible property for ApplicantsRequireApproval
    ''' </summary>
    Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
        Get
            ' Neither True nor False counts as empty here. The field is hidden only when user code
            ' returns Hide or an unhandled value.
            Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for applicantsrequireapproval
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ApplicantsRequireApproval_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ApplicantsRequireApproval))
            ' As with the other tooltips, both an empty and a Nothing hook result lead to the
            ' language entry keyed by the _ToolTip name.
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ApplicantsRequireApproval_ToolTip), "Enter Applicants Require Approval")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' ApplicantsRequireApproval

#Region " ApprovedBy "
    ''' <summary>
    ''' ApprovedBy is a nullable Guid in which Nothing means no approver is recorded.
    ''' ApprovedBy_IsChecked below switches it between Nothing and a chosen user, and
    ''' ApprovedBy_UserLK is refreshed alongside it.
    ''' </summary>
    <VSEditor("tblEvent", "ApprovedBy")>
    Public Property ApprovedBy As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                ' Both branches give back the model's value as it stands: the Guid when one is
                ' present, otherwise Nothing.
                If ItemModel.ApprovedBy.HasValue Then
                    Return ItemModel.ApprovedBy
                End If
                Return Nothing
            Else
                ' If LKEventViewModel is also Nothing, the null-conditional call yields Nothing,
                ' which this nullable type reads as no approver.
                Return LKEventViewModel?.GetValue(Of System.Nullable(Of System.Guid))("ApprovedBy")
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oOldValue As System.Nullable(Of System.Guid) = ItemModel.ApprovedBy

                ' A successful change also refreshes ApprovedBy_Visible, whose View-mode rule
                ' tests HasValue, and ApprovedBy_UserLK, so a bound user picker follows the new
                ' key.
                If Me.ChangePropertyValue(ItemModel.ApprovedBy, value, NameOf(ApprovedBy)) Then
                    RaisePropertyChanged(NameOf(ApprovedBy))
                    RaisePropertyChanged(NameOf(ApprovedBy_Visible))
                    RaisePropertyChanged(NameOf(ApprovedBy_UserLK))

                End If

                ' PropertyModified is given the previous nullable value, which can be Nothing when
                ' an approver is first set.
                PropertyModified(Of System.Nullable(Of System.Guid))(NameOf(ViewModels.EventViewModel.ApprovedBy), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for approvedby 
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            ' The label found here is also used in the title text of the no-users message shown by
            ' ApprovedBy_IsChecked.
            If UserGetLabelDsc(NameOf(ApprovedBy), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(ApprovedBy), "Approved By")
        End Get
    End Property

    ''' <summary>
    ''' Check or modify the existence of a foreign key
    ''' </summary>
    Public Property ApprovedBy_IsChecked As Boolean
        Get
            ' The checkbox reads as ticked exactly when ApprovedBy holds a value.
            Return ApprovedBy IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checkbox state before any change is kept for the PropertyModified call at the
            ' end of the setter.
            Dim bOldValue As Boolean = ApprovedBy IsNot Nothing

            ' Unticking clears the key through the ApprovedBy setter. When the value actually
            ' changed, that setter itself raises the ApprovedBy, ApprovedBy_Visible and
            ' ApprovedBy_UserLK notifications and records an ApprovedBy modification.
            If value = False Then
                ApprovedBy = Nothing
            ElseIf Me.AvailableUserLK.Count = 0 Then
                ' With no users to choose from, a message is shown and ApprovedBy stays Nothing.
                ' The IsChecked notification raised below makes a bound checkbox re-read the
                ' getter, so it returns to unticked.
                BaseViewModel.DisplayMessage("Select " & ApprovedBy_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
            Else
                ' Ticking assigns the first entry of AvailableUserLK through ApprovedBy_UserLK.
                ' For example, with three users listed, the one at index 0 is chosen.
                ApprovedBy_UserLK = Me.AvailableUserLK(0)

                '
                ' Refresh controls as the associated lookup item may have been selected
                '
                RaisePropertyChanged(NameOf(ApprovedBy_UserLK))
            End If

            ' These two notifications are raised on all three paths, including the no-users path,
            ' so the checkbox and the field's visibility always re-read their getters after a
            ' toggle.
            RaisePropertyChanged(NameOf(ApprovedBy_IsChecked))
            RaisePropertyChanged(NameOf(ApprovedBy_Visible))
            ' This is recorded under the name "ApprovedBy_IsChecked" with the prior checkbox
            ' state, in addition to any ApprovedBy record made by the inner setter.
            PropertyModified(Of Boolean)(NameOf(ApprovedBy_IsChecked), bOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Visible property for ApprovedBy
    ''' </summary>
    Public ReadOnly Property ApprovedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApprovedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code decision, View mode shows the field only when an approver
                    ' is set. Every other mode shows it even when empty.
                    If ViewMode = ControlMode.View Then
                        ' For example, in View mode with ApprovedBy Nothing this returns False,
                        ' and after a Guid is assigned it returns True. This is why the setter
                        ' raises ApprovedBy_Visible.
                        If Not ApprovedBy.HasValue Then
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
    ''' Tooltip for approvedby
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ApprovedBy_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(ApprovedBy))
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(ApprovedBy_ToolTip), "Enter Approved By")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' ApprovedBy

#Region " Audience "
    ''' <summary>
    ''' The attribute's MaxLength of 10000 is not checked by this getter or setter. Audience strings
    ''' of any length pass through to ItemModel.
    ''' </summary>
    <VSEditor("tblEvent", "Audience", MaxLength:=10000)>
    Public Property Audience As String
        Get
            If IsDesignMode Then Return ("(Audience Value)")

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                Return ItemModel.Audience
            Else
                ' For this String property, a missing LKEventViewModel makes the null-conditional
                ' call return Nothing.
                Return LKEventViewModel?.GetValue(Of String)("Audience")
            End If
        End Get
        Set(value As String)
            If ItemModel IsNot Nothing Then
                Dim oOldValue As String = ItemModel.Audience

                ' The notification is raised only on a True result. PropertyModified below
                ' receives the previous text, which may be Nothing for a new item.
                If Me.ChangePropertyValue(ItemModel.Audience, value, NameOf(Audience)) Then
                    RaisePropertyChanged(NameOf(Audience))
                End If

                PropertyModified(Of String)(NameOf(ViewModels.EventViewModel.Audience), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for audience 
    ''' </summary>
    Public ReadOnly Property Audience_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            If UserGetLabelDsc(NameOf(Audience), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(Audience), "Audience")
        End Get
    End Property
    ''' <summary>
    ''' Visible property for Audience
    ''' </summary>
    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlMode.View Then
                        ' In Visual Basic the comparison with "" is True for both an empty and a
                        ' Nothing string. An Audience that was never set is therefore hidden in
                        ' View mode, just like an empty one.
                        If Audience = "" Then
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
    ''' Tooltip for audience
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Audience_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(Audience))
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(Audience_ToolTip), "Enter Audience")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' Audience

#Region " Capacity "
    ''' <summary>
    ''' Same pattern for an Integer, with a design-mode placeholder of 1.
    ''' </summary>
    <VSEditor("tblEvent", "Capacity")>
    Public Property Capacity As Integer
        Get
            If IsDesignMode Then Return (1)

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                Return ItemModel.Capacity
            Else
                Return LKEventViewModel?.GetValue(Of Integer)("Capacity")
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oOldValue As Integer = ItemModel.Capacity

                ' Only ItemModel.Capacity is changed here. No other derived property needs
                ' refreshing, since none in this file is computed from Capacity except
                ' Capacity_Visible, which is not raised.
                If Me.ChangePropertyValue(ItemModel.Capacity, value, NameOf(Capacity)) Then
                    RaisePropertyChanged(NameOf(Capacity))
                End If

                PropertyModified(Of Integer)(NameOf(ViewModels.EventViewModel.Capacity), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for capacity 
    ''' </summary>
    Public ReadOnly Property Capacity_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            If UserGetLabelDsc(NameOf(Capacity), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(Capacity), "Capacity")
        End Get
    End Property
    ''' <summary>
    ''' Visible property for Capacity
    ''' </summary>
    Public ReadOnly Property Capacity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlMode.View Then
                        ' Zero counts as empty. In View mode a Capacity of 0 hides the field,
                        ' while 1 or any other nonzero value, including a negative one, shows it.
                        If Capacity = 0 Then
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
    ''' Tooltip for capacity
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Capacity_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(Capacity))
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(Capacity_ToolTip), "Enter Capacity")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' Capacity

#Region " CentreID (Look Up)"
    ''' <summary>
    ''' CentreID is a non-nullable Guid. Unlike ApprovedBy and CreatedBy, it has no IsChecked toggle
    ''' and no HasValue test.
    ''' </summary>
    <VSEditor("tblEvent", "CentreID")>
    Public Property CentreID As System.Guid
        Get
            If IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                Return ItemModel.CentreID
            Else
                Return LKEventViewModel?.GetValue(Of System.Guid)("CentreID")
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim oOldValue As System.Guid = ItemModel.CentreID

                ' A successful change also refreshes CentreID_CentreLK, so a bound centre picker
                ' tracks the new key.
                If Me.ChangePropertyValue(ItemModel.CentreID, value, NameOf(CentreID)) Then
                    RaisePropertyChanged(NameOf(CentreID))
                    RaisePropertyChanged(NameOf(CentreID_CentreLK))

                End If

                PropertyModified(Of System.Guid)(NameOf(ViewModels.EventViewModel.CentreID), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for centreid 
    ''' </summary>
    Public ReadOnly Property CentreID_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            ' If user code gives no label, the language fallback for this field is "Centre ID".
            If UserGetLabelDsc(NameOf(CentreID), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(CentreID), "Centre ID")
        End Get
    End Property

    ''' <summary>
    ''' Visible property for CentreID
    ''' </summary>
    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Notspecified shows CentreID in every mode, View mode included, because this rule
                ' never inspects the current value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for centreid
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CentreID_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(CentreID))
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(CentreID_ToolTip), "Enter Centre ID")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' CentreID (Look Up)

#Region " CloseDate "

    ''' <summary>
    ''' Close Date [Formatted as String]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CloseDate_Formatted As String
        Get
            '
            ' Check to see if the User-code has inserted a different value for this field
            '
            Dim sFormatted As String = String.Empty
            ' UserGetFormattedValue lets user code supply the whole display string. Otherwise
            ' CloseDate is formatted with CurrentUICulture as a two-digit day, an abbreviated
            ' month name in that culture's language and a two-digit year, joined by hyphens.
            If UserGetFormattedValue(NameOf(CloseDate), sFormatted) Then Return sFormatted

            '
            ' Else return default 
            '
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CloseDate)
        End Get
    End Property

    ''' <summary>
    ''' Same pattern for a Date. With an item loaded, an unset CloseDate reads as Date.MinValue, the
    ''' value the View-mode rule treats as empty.
    ''' </summary>
    <VSEditor("tblEvent", "CloseDate")>
    Public Property CloseDate As Date
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                Return ItemModel.CloseDate
            Else
                Return LKEventViewModel?.GetValue(Of Date)("CloseDate")
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oOldValue As Date = ItemModel.CloseDate

                ' A successful change also raises CloseDate_Formatted, because that string is
                ' derived from CloseDate and would otherwise still show the old date.
                If Me.ChangePropertyValue(ItemModel.CloseDate, value, NameOf(CloseDate)) Then
                    RaisePropertyChanged(NameOf(CloseDate))
                    RaisePropertyChanged(NameOf(CloseDate_Formatted))
                End If

                ' The old Date is recorded even when ChangePropertyValue returned False.
                PropertyModified(Of Date)(NameOf(ViewModels.EventViewModel.CloseDate), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for closedate 
    ''' </summary>
    Public ReadOnly Property CloseDate_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            If UserGetLabelDsc(NameOf(CloseDate), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(CloseDate), "Close Date")
        End Get
    End Property
    ''' <summary>
    ''' Visible property for CloseDate
    ''' </summary>
    Public ReadOnly Property CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlMode.View Then
                        ' Date.MinValue, the default of an unset Date, counts as empty. In View
                        ' mode it hides the field, and any other date shows it.
                        If CloseDate = Date.MinValue Then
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
    ''' Tooltip for closedate
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CloseDate_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(CloseDate))
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(CloseDate_ToolTip), "Enter Close Date")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' CloseDate

#Region " Cost "

    ''' <summary>
    ''' String.Format without a format provider uses the thread's CurrentCulture, unlike the date
    ''' strings here, which pass CurrentUICulture. For example, 12.5 formats as "£12.50" under en-GB
    ''' and "$12.50" under en-US.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim sFormatted As String = String.Empty
            ' A True result from the user-code hook replaces the currency formatting completely.
            If UserGetFormattedValue(NameOf(Cost), sFormatted) Then Return sFormatted

            Return String.Format("{0:c}", Me.Cost)
        End Get
    End Property

    <VSEditor("tblEvent", "Cost")>
    Public Property Cost As Decimal
        Get
            ' The design-mode placeholder 1 is widened to Decimal 1.
            If IsDesignMode Then Return 1

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            Else
                Return LKEventViewModel?.GetValue(Of Decimal)("Cost")
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oOldValue As Decimal = ItemModel.Cost

                ' Cost_Formatted is raised together with Cost so a bound display of the currency
                ' text refreshes after a successful change.
                If Me.ChangePropertyValue(ItemModel.Cost, value, NameOf(Cost)) Then
                    RaisePropertyChanged(NameOf(Cost))
                    RaisePropertyChanged(NameOf(Cost_Formatted))
                End If

                PropertyModified(Of Decimal)(NameOf(ViewModels.EventViewModel.Cost), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for cost 
    ''' </summary>
    Public ReadOnly Property Cost_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            If UserGetLabelDsc(NameOf(Cost), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(Cost), "Cost")
        End Get
    End Property
    ''' <summary>
    ''' Visible property for Cost
    ''' </summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlMode.View Then
                        ' Exactly 0 counts as empty. In View mode a Cost of 0 is hidden, while
                        ' 0.01 or a negative amount is shown.
                        If Cost = 0 Then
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
    ''' Tooltip for cost
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Cost_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(Cost))
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(Cost_ToolTip), "Enter Cost")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' Cost

#Region " CreatedBy "
    ''' <summary>
    ''' CreatedBy follows the same pattern as ApprovedBy: a nullable Guid, a user lookup, an
    ''' IsChecked toggle and a HasValue visibility rule.
    ''' </summary>
    <VSEditor("tblEvent", "CreatedBy")>
    Public Property CreatedBy As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                If ItemModel.CreatedBy.HasValue Then
                    Return ItemModel.CreatedBy
                End If
                Return Nothing
            Else
                Return LKEventViewModel?.GetValue(Of System.Nullable(Of System.Guid))("CreatedBy")
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oOldValue As System.Nullable(Of System.Guid) = ItemModel.CreatedBy

                ' A successful change refreshes CreatedBy_Visible and CreatedBy_UserLK as well as
                ' CreatedBy, for the same reasons as ApprovedBy.
                If Me.ChangePropertyValue(ItemModel.CreatedBy, value, NameOf(CreatedBy)) Then
                    RaisePropertyChanged(NameOf(CreatedBy))
                    RaisePropertyChanged(NameOf(CreatedBy_Visible))
                    RaisePropertyChanged(NameOf(CreatedBy_UserLK))

                End If

                PropertyModified(Of System.Nullable(Of System.Guid))(NameOf(ViewModels.EventViewModel.CreatedBy), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for createdby 
    ''' </summary>
    Public ReadOnly Property CreatedBy_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            If UserGetLabelDsc(NameOf(CreatedBy), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(CreatedBy), "Created By")
        End Get
    End Property

    ''' <summary>
    ''' Check or modify the existence of a foreign key
    ''' </summary>
    Public Property CreatedBy_IsChecked As Boolean
        Get
            Return CreatedBy IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean = CreatedBy IsNot Nothing

            If value = False Then
                ' Clearing goes through the CreatedBy setter, so the field's own notifications and
                ' its PropertyModified call fire only when the value actually changed.
                CreatedBy = Nothing
            ElseIf Me.AvailableUserLK.Count = 0 Then
                ' This is the same no-users message as in ApprovedBy_IsChecked. CreatedBy_Label is
                ' placed in the first argument so the text names this field, and CreatedBy stays
                ' Nothing.
                BaseViewModel.DisplayMessage("Select " & CreatedBy_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
            Else
                ' The default creator is the user at index 0 of AvailableUserLK, the same list the
                ' ApprovedBy toggle draws from.
                CreatedBy_UserLK = Me.AvailableUserLK(0)

                '
                ' Refresh controls as the associated lookup item may have been selected
                '
                RaisePropertyChanged(NameOf(CreatedBy_UserLK))
            End If

            ' Raised on every path, so a checkbox ticked with no users available returns to
            ' unticked when it re-reads the getter.
            RaisePropertyChanged(NameOf(CreatedBy_IsChecked))
            RaisePropertyChanged(NameOf(CreatedBy_Visible))
            PropertyModified(Of Boolean)(NameOf(CreatedBy_IsChecked), bOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Visible property for CreatedBy
    ''' </summary>
    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlMode.View Then
                        ' In View mode a CreatedBy of Nothing hides the field. Outside View mode
                        ' it is shown whether or not it has a value.
                        If Not CreatedBy.HasValue Then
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
    ''' Tooltip for createdby
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CreatedBy_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(CreatedBy))
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(CreatedBy_ToolTip), "Enter Created By")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' CreatedBy

#Region " Deposit "

    ''' <summary>
    ''' This is derived in the same way as Cost_Formatted: user code may override it, otherwise it
    ''' uses the current culture's currency format.
    ''' </summary>
    Public ReadOnly Property Deposit_Formatted As String
        Get
            Dim sFormatted As String = String.Empty
            If UserGetFormattedValue(NameOf(Deposit), sFormatted) Then Return sFormatted

            ' For example, a Deposit of 250 appears as "£250.00" under en-GB. Under a culture
            ' whose currency has no decimals, the fraction is dropped.
            Return String.Format("{0:c}", Me.Deposit)
        End Get
    End Property

    <VSEditor("tblEvent", "Deposit")>
    Public Property Deposit As Decimal
        Get
            ' The placeholder 1 is widened to Decimal, as for Cost.
            If IsDesignMode Then Return 1

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                Return ItemModel.Deposit
            Else
                Return LKEventViewModel?.GetValue(Of Decimal)("Deposit")
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oOldValue As Decimal = ItemModel.Deposit

                ' On a True result both Deposit and Deposit_Formatted are refreshed.
                ' Deposit_Visible is not raised, so a View-mode binding re-reads it only on its
                ' own.
                If Me.ChangePropertyValue(ItemModel.Deposit, value, NameOf(Deposit)) Then
                    RaisePropertyChanged(NameOf(Deposit))
                    RaisePropertyChanged(NameOf(Deposit_Formatted))
                End If

                PropertyModified(Of Decimal)(NameOf(ViewModels.EventViewModel.Deposit), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for deposit 
    ''' </summary>
    Public ReadOnly Property Deposit_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            If UserGetLabelDsc(NameOf(Deposit), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(Deposit), "Deposit")
        End Get
    End Property
    ''' <summary>
    ''' Visible property for Deposit
    ''' </summary>
    Public ReadOnly Property Deposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Deposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlMode.View Then
                        ' A Deposit of 0 is hidden in View mode. Any nonzero amount, positive or
                        ' negative, is shown.
                        If Deposit = 0 Then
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
    ''' Tooltip for deposit
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Deposit_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(Deposit))
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(Deposit_ToolTip), "Enter Deposit")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' Deposit

#Region " EndDate "

    ''' <summary>
    ''' End Date [Formatted as String]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EndDate_Formatted As String
        Get
            '
            ' Check to see if the User-code has inserted a different value for this field
            '
            Dim sFormatted As String = String.Empty
            ' As with CloseDate, a user-code string takes precedence. Otherwise the day,
            ' abbreviated month and two-digit year are rendered under CurrentUICulture, so the
            ' month name follows the interface language.
            If UserGetFormattedValue(NameOf(EndDate), sFormatted) Then Return sFormatted

            '
            ' Else return default 
            '
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EndDate)
        End Get
    End Property

    <VSEditor("tblEvent", "EndDate")>
    Public Property EndDate As Date
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                Return ItemModel.EndDate
            Else
                Return LKEventViewModel?.GetValue(Of Date)("EndDate")
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oOldValue As Date = ItemModel.EndDate

                ' EndDate_Formatted is raised with EndDate because it is derived from this value.
                If Me.ChangePropertyValue(ItemModel.EndDate, value, NameOf(EndDate)) Then
                    RaisePropertyChanged(NameOf(EndDate))
                    RaisePropertyChanged(NameOf(EndDate_Formatted))
                End If

                ' PropertyModified receives the Date that ItemModel held before the write.
                PropertyModified(Of Date)(NameOf(ViewModels.EventViewModel.EndDate), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for enddate 
    ''' </summary>
    Public ReadOnly Property EndDate_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            If UserGetLabelDsc(NameOf(EndDate), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(EndDate), "End Date")
        End Get
    End Property
    ''' <summary>
    ''' Visible property for EndDate
    ''' </summary>
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlMode.View Then
                        ' Date.MinValue hides EndDate in View mode, the same empty rule as
                        ' CloseDate. The two dates are not compared with each other anywhere here.
                        If EndDate = Date.MinValue Then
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
    ''' Tooltip for enddate
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property EndDate_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(EndDate))
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(EndDate_ToolTip), "Enter End Date")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' EndDate

#Region " EventCode "
    ''' <summary>
    ''' MaxLength 30 is attribute metadata only. The setter below passes any length through to
    ''' ChangePropertyValue.
    ''' </summary>
    <VSEditor("tblEvent", "EventCode", MaxLength:=30)>
    Public Property EventCode As String
        Get
            If IsDesignMode Then Return ("(EventCode Value)")

            '
            ' Else return class value
            '
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventCode
            Else
                ' Without an item, the code is read from LKEventViewModel under the literal key
                ' "EventCode", and it comes back Nothing if that object is absent.
                Return LKEventViewModel?.GetValue(Of String)("EventCode")
            End If
        End Get
        Set(value As String)
            If ItemModel IsNot Nothing Then
                Dim oOldValue As String = ItemModel.EventCode

                ' The EventCode notification is raised only when ChangePropertyValue returns True.
                If Me.ChangePropertyValue(ItemModel.EventCode, value, NameOf(EventCode)) Then
                    RaisePropertyChanged(NameOf(EventCode))
                End If

                PropertyModified(Of String)(NameOf(ViewModels.EventViewModel.EventCode), oOldValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for eventcode 
    ''' </summary>
    Public ReadOnly Property EventCode_Label As String
        Get
            ' try to get user-defined description
            Dim sDesc As String = String.Empty

            If UserGetLabelDsc(NameOf(EventCode), sDesc) Then Return sDesc

            ' else return a default value
            Return XperiosLanguage.GetLanguageString(NameOf(EventCode), "Event Code")
        End Get
    End Property
    ''' <summary>
    ''' Visible property for EventCode
    ''' </summary>
    Public ReadOnly Property EventCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ControlMode.View Then
                        ' Empty and Nothing codes both compare equal to "" in Visual Basic, so
                        ' either one hides EventCode in View mode. Outside View mode the field
                        ' stays visible.
                        If EventCode = "" Then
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
    ''' Tooltip for eventcode
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property EventCode_ToolTip As String
        Get
            '
            ' Try and get a user-defined ToolTip first
            '
            Dim sToolTip As String = UserDefinedToolTip(NameOf(EventCode))
            ' The fallback tooltip comes from the language key "EventCode_ToolTip", with "Enter
            ' Event Code" as its default text.
            If sToolTip = String.Empty Then
                '
                ' If not specified, get the language tooltip
                '
                sToolTip = XperiosLanguage.GetLanguageString(NameOf(EventCode_ToolTip), "Enter Event Code")
            End If
            Return sToolTip
        End Get
    End Property

#End Region ' EventCode


#End Region

End Class
