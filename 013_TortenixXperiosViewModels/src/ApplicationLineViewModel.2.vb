' Exposes the columns of an application line to data binding by wrapping an ItemModel, giving each
' field a value property plus label, visibility and tooltip companions. Reads come straight from
' ItemModel, or from sample values in design mode so designers render without a model. Each setter
' follows the same sequence: it captures the old value and calls ChangePropertyValue, raising
' notifications only on a real change. It then marks the model, the parent collection when
' attached, and the row as modified before reporting the old value to PropertyModified. Labels,
' visibility, tooltips and the formatted status text each call a user-code hook first and
' otherwise use built-in defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

    ''' <summary>
    ''' Returns the current value of the AdditionalInformationXML property.
    ''' If value is set, all controls bound to this property will dynamically update with the new value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "AdditionalInformationXML", MaxLength:=10000)> _
    Public Property AdditionalInformationXML As String
        Get
            ' Design mode returns placeholder text so bound controls show something without a
            ' loaded model; at run time the value is read straight from ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            Else
                ' With no ItemModel the getter returns Nothing; comparisons against "" still
                ' match, because VB string equality treats Nothing as an empty string.
                If Not IsNothing(ItemModel) Then
                    Return ItemModel.AdditionalInformationXML
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' A Nothing value or a missing model leaves the stored text untouched and raises
            ' nothing, so this setter can write "" but can never clear the field to Nothing.
            If value Is Nothing OrElse IsNothing(ItemModel) Then Return
            ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
            ' below receives the text as it was before the assignment rather than the new text.
            Dim oldValue As String = ItemModel.AdditionalInformationXML
            ' Notifications fire only when ChangePropertyValue returns True; the _Formatted name
            ' is raised too, so anything bound to the formatted form of this field re-reads it
            ' after the raw value changes.
            If ChangePropertyValue(Of String)(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
                RaisePropertyChanged("AdditionalInformationXML")
                RaisePropertyChanged("AdditionalInformationXML_Formatted")
            End If

            ' The modified bookkeeping from here down runs whether or not the value actually
            ' changed, so assigning identical text still flags the model, the row and, when
            ' attached, its collection.
            ItemModel.MarkAsModified()

            ' The parent collection's flag is set only while the row is Attached; a detached row
            ' records the change on itself and its model alone.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' Reports the field name and pre-change value; every setter in this class passes True
            ' as the last argument.
            PropertyModified("AdditionalInformationXML", oldValue, True)

        End Set
    End Property

    ''' <summary>Returns the language defined default label for AdditionalInformationXML</summary>
    Public ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim strReturnValue As String = ""
            ' UserGetLabelDsc fills strReturnValue and returns True when user code supplies a
            ' label; otherwise the label comes from XperiosLanguage using the property name as
            ' key, with a spaced-out English text as the second argument.
            If UserGetLabelDsc("AdditionalInformationXML", strReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return strReturnValue
        End Get
    End Property


    ''' <summary>True if the property is visible, otherwise false.</summary>
    Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
        Get

            ' Visibility is decided in two layers: the user-code access check answers first,
            ' NoAccess hides and FullAccess shows, while UserCode falls through to the view-mode
            ' rule; any other result hides the field.
            Select Case UserCodeCheckVisibility("AdditionalInformationXML")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    ' In Search view the field shows only when it holds text; for example, with no
                    ' model the getter gives Nothing, which equals "", so the field is hidden.
                    ' Outside Search it is always shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If AdditionalInformationXML = "" Then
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


    ''' <summary>Returns the ToolTip associated with the property in the requested language</summary>
    Public ReadOnly Property AdditionalInformationXML_ToolTip As String
        Get
            ' The tooltip comes only from UserDefinedToolTip, with no language-table fallback as
            ' the label has, so whatever that hook returns, including an empty string, reaches the
            ' binding as is.
            Dim returnString As String = UserDefinedToolTip("AdditionalInformationXML")

            If returnString = "" Then
                returnString = ""
            End If

            Return returnString

        End Get
    End Property


    ''' <summary>
    ''' Returns the current value of the Adult property.
    ''' If value is set, all controls bound to this property will dynamically update with the new value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Adult")> _
    Public Property Adult As Boolean
        Get
            ' A Boolean cannot hold Nothing, so Nothing converts to False here; design mode and a
            ' missing model therefore both read as False.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                If Not IsNothing(ItemModel) Then
                    Return ItemModel.Adult
                Else
                    Return False
                End If
            End If
        End Get

        Set(value As Boolean)
            ' Unlike the string setters there is no guard on value, only on the model, so both
            ' True and False are written through to ItemModel.
            If IsNothing(ItemModel) Then Return
            Dim oldValue As Boolean = ItemModel.Adult
            ' Only the Adult name is raised; this field has no dependent formatted name to
            ' refresh.
            If ChangePropertyValue(Of Boolean)(ItemModel.Adult, value, "Adult") Then
                RaisePropertyChanged("Adult")
            End If

            ' As with every setter here, the row is flagged modified even when the assigned value
            ' equals the stored one.
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("Adult", oldValue, True)

        End Set
    End Property

    ''' <summary>Returns the language defined default label for Adult</summary>
    Public ReadOnly Property Adult_Label As String
        Get
            Dim strReturnValue As String = ""
            ' With no user-defined label this resolves the language key "Adult", with "Adult" as
            ' the second argument.
            If UserGetLabelDsc("Adult", strReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return strReturnValue
        End Get
    End Property


    ''' <summary>True if the property is visible, otherwise false.</summary>
    Public ReadOnly Property Adult_Visible As Boolean
        Get

            ' Under UserCode access the field is visible in every view mode, including Search; a
            ' False value does not hide it the way empty text hides the string fields.
            Select Case UserCodeCheckVisibility("Adult")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>Returns the ToolTip associated with the property in the requested language</summary>
    Public ReadOnly Property Adult_ToolTip As String
        Get
            ' Same tooltip source as the other fields: only the user-defined text for the "Adult"
            ' key.
            Dim returnString As String = UserDefinedToolTip("Adult")

            If returnString = "" Then
                returnString = ""
            End If

            Return returnString

        End Get
    End Property


    ''' <summary>
    ''' Returns the current value of the ApplicantsRequireApproval property.
    ''' If value is set, all controls bound to this property will dynamically update with the new value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ApplicantsRequireApproval")> _
    Public Property ApplicantsRequireApproval As Boolean
        Get
            ' Design mode and a missing model both produce False, the first through the
            ' Nothing-to-Boolean conversion.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                If Not IsNothing(ItemModel) Then
                    Return ItemModel.ApplicantsRequireApproval
                Else
                    Return False
                End If
            End If
        End Get

        Set(value As Boolean)
            ' Only a missing model stops the write; the Boolean value itself is never filtered.
            If IsNothing(ItemModel) Then Return
            Dim oldValue As Boolean = ItemModel.ApplicantsRequireApproval
            ' Notification is raised only for a real change, but the modified flags below are set
            ' regardless.
            If ChangePropertyValue(Of Boolean)(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then
                RaisePropertyChanged("ApplicantsRequireApproval")
            End If

            ItemModel.MarkAsModified()

            ' Collection-level modification is propagated only for attached rows.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("ApplicantsRequireApproval", oldValue, True)

        End Set
    End Property

    ''' <summary>Returns the language defined default label for ApplicantsRequireApproval</summary>
    Public ReadOnly Property ApplicantsRequireApproval_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplicantsRequireApproval", strReturnValue) = False Then
                ' Without a user-defined label this uses the language key
                ' "ApplicantsRequireApproval", with "Applicants Require Approval" as the second
                ' argument.
                Return XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            End If
            Return strReturnValue
        End Get
    End Property


    ''' <summary>True if the property is visible, otherwise false.</summary>
    Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                ' UserCode access leaves this field visible in every view mode, including Search.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>Returns the ToolTip associated with the property in the requested language</summary>
    Public ReadOnly Property ApplicantsRequireApproval_ToolTip As String
        Get
            ' Tooltip text comes solely from user-defined data for this field name.
            Dim returnString As String = UserDefinedToolTip("ApplicantsRequireApproval")

            If returnString = "" Then
                returnString = ""
            End If

            Return returnString

        End Get
    End Property


    ''' <summary>
    ''' Returns the current value of the ApplicantsTeacherEmail property.
    ''' If value is set, all controls bound to this property will dynamically update with the new value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ApplicantsTeacherEmail", MaxLength:=256)> _
    Public Property ApplicantsTeacherEmail As String
        Get
            ' Design mode shows placeholder text; the VSEditor attribute gives this column a
            ' MaxLength of 256, but neither accessor here trims or checks the length.
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicantsTeacherEmail Value)"
            Else
                If Not IsNothing(ItemModel) Then
                    Return ItemModel.ApplicantsTeacherEmail
                Else
                    ' A missing model yields Nothing, which the Search visibility rule treats as
                    ' empty.
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Assigning Nothing is ignored without any notification; only non-null text reaches
            ' ChangePropertyValue.
            If value Is Nothing OrElse IsNothing(ItemModel) Then Return
            ' Captured first so PropertyModified can report what the email held before this
            ' assignment.
            Dim oldValue As String = ItemModel.ApplicantsTeacherEmail
            If ChangePropertyValue(Of String)(ItemModel.ApplicantsTeacherEmail, value, "ApplicantsTeacherEmail") Then
                RaisePropertyChanged("ApplicantsTeacherEmail")
            End If

            ItemModel.MarkAsModified()

            ' The parent collection is marked only when this row is attached to it.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' Called after all flags are set, with the field name and the pre-change value.
            PropertyModified("ApplicantsTeacherEmail", oldValue, True)

        End Set
    End Property

    ''' <summary>Returns the language defined default label for ApplicantsTeacherEmail</summary>
    Public ReadOnly Property ApplicantsTeacherEmail_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplicantsTeacherEmail", strReturnValue) = False Then
                ' Falls back to the language key "ApplicantsTeacherEmail", with "Applicants
                ' Teacher Email" as the second argument, when no user label exists.
                Return XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail", "Applicants Teacher Email")
            End If
            Return strReturnValue
        End Get
    End Property


    ''' <summary>True if the property is visible, otherwise false.</summary>
    Public ReadOnly Property ApplicantsTeacherEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicantsTeacherEmail")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' In Search view an empty or missing email hides the field and any
                        ' non-empty text shows it; in other view modes it is always visible.
                        If ApplicantsTeacherEmail = "" Then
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


    ''' <summary>Returns the ToolTip associated with the property in the requested language</summary>
    Public ReadOnly Property ApplicantsTeacherEmail_ToolTip As String
        Get
            ' No default tooltip is supplied; the user-defined text is returned unchanged.
            Dim returnString As String = UserDefinedToolTip("ApplicantsTeacherEmail")

            If returnString = "" Then
                returnString = ""
            End If

            Return returnString

        End Get
    End Property


    ''' <summary>
    ''' Returns the current value of the ApplicantsTeacherName property.
    ''' If value is set, all controls bound to this property will dynamically update with the new value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ApplicantsTeacherName", MaxLength:=256)> _
    Public Property ApplicantsTeacherName As String
        Get
            ' Design-mode placeholder text; at run time the name is read directly from ItemModel,
            ' or Nothing without one.
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicantsTeacherName Value)"
            Else
                If Not IsNothing(ItemModel) Then
                    Return ItemModel.ApplicantsTeacherName
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing values are dropped and the stored name is kept, so the field cannot be
            ' nulled through binding.
            If value Is Nothing OrElse IsNothing(ItemModel) Then Return
            Dim oldValue As String = ItemModel.ApplicantsTeacherName
            ' Notifies only on a real change; the flags below are set whether or not the name
            ' changed.
            If ChangePropertyValue(Of String)(ItemModel.ApplicantsTeacherName, value, "ApplicantsTeacherName") Then
                RaisePropertyChanged("ApplicantsTeacherName")
            End If

            ItemModel.MarkAsModified()

            ' Skipped for a detached row, which keeps its modification local.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("ApplicantsTeacherName", oldValue, True)

        End Set
    End Property

    ''' <summary>Returns the language defined default label for ApplicantsTeacherName</summary>
    Public ReadOnly Property ApplicantsTeacherName_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplicantsTeacherName", strReturnValue) = False Then
                ' The default label uses the language key "ApplicantsTeacherName", with
                ' "Applicants Teacher Name" as the second argument.
                Return XperiosLanguage.GetLanguageString("ApplicantsTeacherName", "Applicants Teacher Name")
            End If
            Return strReturnValue
        End Get
    End Property


    ''' <summary>True if the property is visible, otherwise false.</summary>
    Public ReadOnly Property ApplicantsTeacherName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicantsTeacherName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' Search view hides the field while the name is empty or Nothing; other
                        ' view modes always show it.
                        If ApplicantsTeacherName = "" Then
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


    ''' <summary>Returns the ToolTip associated with the property in the requested language</summary>
    Public ReadOnly Property ApplicantsTeacherName_ToolTip As String
        Get
            ' Tooltip comes only from user-defined text for this field.
            Dim returnString As String = UserDefinedToolTip("ApplicantsTeacherName")

            If returnString = "" Then
                returnString = ""
            End If

            Return returnString

        End Get
    End Property


    ''' <summary>
    ''' Returns the current value of the ApplicationID property.
    ''' If value is set, all controls bound to this property will dynamically update with the new value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ApplicationID")> _
    Public Property ApplicationID As System.Guid
        Get
            ' Design mode returns a fixed Guid parsed from a literal so the designer gets a value
            ' of the right type.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not IsNothing(ItemModel) Then
                    Return ItemModel.ApplicationID
                Else
                    ' Nothing here is converted to the default Guid structure, never a null
                    ' reference, because Guid is a value type.
                    Return Nothing
                End If
            End If
        End Get

        Set(value As System.Guid)
            ' Guid values are never filtered; only a missing model stops the write.
            If IsNothing(ItemModel) Then Return
            Dim oldValue As System.Guid = ItemModel.ApplicationID
            If ChangePropertyValue(Of System.Guid)(ItemModel.ApplicationID, value, "ApplicationID") Then
                RaisePropertyChanged("ApplicationID")
                ' The dependent ApplicationID_ApplicationIDLK name is raised with the ID, so
                ' bindings to that name refresh whenever the ID changes.
                RaisePropertyChanged("ApplicationID_ApplicationIDLK")
            End If

            ItemModel.MarkAsModified()

            ' Marks the owning collection modified only while attached.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' Reports the previous Guid, captured before ChangePropertyValue ran.
            PropertyModified("ApplicationID", oldValue, True)

        End Set
    End Property

    ''' <summary>Returns the language defined default label for ApplicationID</summary>
    Public ReadOnly Property ApplicationID_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplicationID", strReturnValue) = False Then
                ' Defaults to the language key "ApplicationID", with "Application ID" as the
                ' second argument.
                Return XperiosLanguage.GetLanguageString("ApplicationID", "Application ID")
            End If
            Return strReturnValue
        End Get
    End Property


    ''' <summary>True if the property is visible, otherwise false.</summary>
    Public ReadOnly Property ApplicationID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                ' Under UserCode access the ID is visible in every view mode, including Search.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>Returns the ToolTip associated with the property in the requested language</summary>
    Public ReadOnly Property ApplicationID_ToolTip As String
        Get
            ' User-defined tooltip only, with no default text.
            Dim returnString As String = UserDefinedToolTip("ApplicationID")

            If returnString = "" Then
                returnString = ""
            End If

            Return returnString

        End Get
    End Property


    ''' <summary>
    ''' Returns the current value of the ApplicationLine property.
    ''' If value is set, all controls bound to this property will dynamically update with the new value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ApplicationLine")> _
    Public Property ApplicationLine As System.Guid
        Get
            ' Design mode returns a fixed parsed Guid; at run time the value comes from ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not IsNothing(ItemModel) Then
                    Return ItemModel.ApplicationLine
                Else
                    ' Without a model the Guid default value is returned rather than Nothing.
                    Return Nothing
                End If
            End If
        End Get

        Set(value As System.Guid)
            ' Any Guid is accepted; the only early exit is a missing model.
            If IsNothing(ItemModel) Then Return
            Dim oldValue As System.Guid = ItemModel.ApplicationLine
            ' Only ApplicationLine is raised; no dependent name is refreshed for this field.
            If ChangePropertyValue(Of System.Guid)(ItemModel.ApplicationLine, value, "ApplicationLine") Then
                RaisePropertyChanged("ApplicationLine")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ' Collection flag set only for attached rows.
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("ApplicationLine", oldValue, True)

        End Set
    End Property

    ''' <summary>Returns the language defined default label for ApplicationLine</summary>
    Public ReadOnly Property ApplicationLine_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplicationLine", strReturnValue) = False Then
                ' Falls back to the language key "ApplicationLine", with "Application Line" as the
                ' second argument.
                Return XperiosLanguage.GetLanguageString("ApplicationLine", "Application Line")
            End If
            Return strReturnValue
        End Get
    End Property


    ''' <summary>True if the property is visible, otherwise false.</summary>
    Public ReadOnly Property ApplicationLine_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationLine")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                ' UserCode access keeps this field visible in every view mode.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Dim CurrentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>Returns the ToolTip associated with the property in the requested language</summary>
    Public ReadOnly Property ApplicationLine_ToolTip As String
        Get
            ' Returns the user-defined tooltip text unchanged.
            Dim returnString As String = UserDefinedToolTip("ApplicationLine")

            If returnString = "" Then
                returnString = ""
            End If

            Return returnString

        End Get
    End Property


    ''' <summary>
    ''' Returns the current value of the ApplicationLineNo property.
    ''' If value is set, all controls bound to this property will dynamically update with the new value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ApplicationLineNo")> _
    Public Property ApplicationLineNo As Integer
        Get
            ' Design mode shows 1 so the designer has a sample line number; without a model,
            ' Nothing converts to 0 for an Integer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not IsNothing(ItemModel) Then
                    Return ItemModel.ApplicationLineNo
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Integer)
            ' No range check is applied to the number; zero and negative values are written like
            ' any other.
            If IsNothing(ItemModel) Then Return
            Dim oldValue As Integer = ItemModel.ApplicationLineNo
            ' Raises ApplicationLineNo only when ChangePropertyValue reports a change.
            If ChangePropertyValue(Of Integer)(ItemModel.ApplicationLineNo, value, "ApplicationLineNo") Then
                RaisePropertyChanged("ApplicationLineNo")
            End If

            ItemModel.MarkAsModified()

            ' Only attached rows push the modified flag up to their collection.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("ApplicationLineNo", oldValue, True)

        End Set
    End Property

    ''' <summary>Returns the language defined default label for ApplicationLineNo</summary>
    Public ReadOnly Property ApplicationLineNo_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplicationLineNo", strReturnValue) = False Then
                ' Defaults to the language key "ApplicationLineNo", with "Application Line No" as
                ' the second argument.
                Return XperiosLanguage.GetLanguageString("ApplicationLineNo", "Application Line No")
            End If
            Return strReturnValue
        End Get
    End Property


    ''' <summary>True if the property is visible, otherwise false.</summary>
    Public ReadOnly Property ApplicationLineNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationLineNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' In Search view 0 counts as empty: with no model the getter gives 0 and
                        ' the field is hidden, while a line number of 3 shows it. Outside Search
                        ' it is always visible.
                        If ApplicationLineNo = 0 Then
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


    ''' <summary>Returns the ToolTip associated with the property in the requested language</summary>
    Public ReadOnly Property ApplicationLineNo_ToolTip As String
        Get
            ' Tooltip comes only from user-defined text.
            Dim returnString As String = UserDefinedToolTip("ApplicationLineNo")

            If returnString = "" Then
                returnString = ""
            End If

            Return returnString

        End Get
    End Property


    ''' <summary>
    ''' Turns the one-character status code into display text. User code gets the first say through
    ''' UserGetFormattedValue, which fills strReturnValue and returns True when it formats the field
    ''' itself.
    ''' </summary>
    Public ReadOnly Property ApplicationLineStatus_Formatted As String

        Get
            Dim strReturnValue As String = ""
            If UserGetFormattedValue("ApplicationLineStatus", strReturnValue) = False Then

                ' A Nothing status, such as when no model is loaded, becomes empty text before the
                ' code lookup runs.
                If ApplicationLineStatus Is Nothing Then
                    Return ""
                Else
                    ' Maps each known code to fixed text, for example "Q" gives "Queued for
                    ' Schedule" and "W" gives "On The Waiting List". These texts are returned
                    ' directly, without passing through XperiosLanguage as labels do.
                    Select Case ApplicationLineStatus
                        Case "A"
                            Return "Active"
                        Case "E"
                            Return "Two Tier Event"
                        Case "G"
                            Return "Group Direct Purchase"
                        Case "H"
                            Return "Hire Direct Purchase"
                        Case "Q"
                            Return "Queued for Schedule"
                        Case "T"
                            Return "Tuition Direct Purchase"
                        Case "U"
                            Return "UploadEvidence"
                        Case "V"
                            Return "Requires Verification"
                        Case "W"
                            Return "On The Waiting List"
                        ' Any code not listed, including an empty string, formats as empty text.
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            ' Reached only when the user-code formatter supplied the text.
            Return strReturnValue
        End Get

    End Property


    ''' <summary>
    ''' Returns the current value of the ApplicationLineStatus property.
    ''' If value is set, all controls bound to this property will dynamically update with the new value.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ApplicationLineStatus", MaxLength:=1)> _
    Public Property ApplicationLineStatus As String
        Get
            ' Design mode returns "A", which the formatted property displays as "Active".
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                If Not IsNothing(ItemModel) Then
                    Return ItemModel.ApplicationLineStatus
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As String)
            ' Nothing is ignored; any other string, regardless of the attribute's MaxLength of 1,
            ' is handed to ChangePropertyValue unchecked here.
            If value Is Nothing OrElse IsNothing(ItemModel) Then Return
            Dim oldValue As String = ItemModel.ApplicationLineStatus
            If ChangePropertyValue(Of String)(ItemModel.ApplicationLineStatus, value, "ApplicationLineStatus") Then
                RaisePropertyChanged("ApplicationLineStatus")
                ' The formatted name is derived from this code, so it is raised with it to keep
                ' the displayed status text in step with the raw value.
                RaisePropertyChanged("ApplicationLineStatus_Formatted")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' Reports the previous status code after the model, collection and row are flagged.
            PropertyModified("ApplicationLineStatus", oldValue, True)

        End Set
    End Property

    ''' <summary>Returns the language defined default label for ApplicationLineStatus</summary>
    Public ReadOnly Property ApplicationLineStatus_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplicationLineStatus", strReturnValue) = False Then
                ' Defaults to the language key "ApplicationLineStatus", with "Application Line
                ' Status" as the second argument.
                Return XperiosLanguage.GetLanguageString("ApplicationLineStatus", "Application Line Status")
            End If
            Return strReturnValue
        End Get
    End Property


    ''' <summary>True if the property is visible, otherwise false.</summary>
    Public ReadOnly Property ApplicationLineStatus_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationLineStatus")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' Search view hides the status when it is empty or Nothing; other view
                        ' modes always show it.
                        If ApplicationLineStatus = "" Then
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

    ''' <summary>
    ''' Each status option has its own visibility key, formed from the field name and the option's
    ''' display text, so user code can hide single options. Under UserCode access this option is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property ApplicationLineStatus_Active_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationLineStatus_Active")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "E" option, keyed as ApplicationLineStatus_TwoTierEvent; shown under
    ''' UserCode access.
    ''' </summary>
    Public ReadOnly Property ApplicationLineStatus_TwoTierEvent_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationLineStatus_TwoTierEvent")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "G" option; NoAccess and unknown results hide it, FullAccess and UserCode
    ''' show it.
    ''' </summary>
    Public ReadOnly Property ApplicationLineStatus_GroupDirectPurchase_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationLineStatus_GroupDirectPurchase")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "H" option, resolved through the same access check as the other options.
    ''' </summary>
    Public ReadOnly Property ApplicationLineStatus_HireDirectPurchase_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplicationLineStatus_HireDirectPurchase")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoAccess
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FullAccess
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
