' Exposes the first and second contact columns of an application line as bindable view-model
' properties backed by ItemModel. These cover the share-info question date and flags, relationship
' type, title, names, phone numbers and email. Each value property reads straight from ItemModel,
' or returns a fixed placeholder in design mode. Each write goes through ChangePropertyValue, then
' flags the item, the parent collection (while attached) and this view model as modified, and
' reports the old value to PropertyModified. The _Label, _Visible, _ToolTip and _IsChecked
' companions first ask the user-customisation hooks in the base class, then fall back to built-in
' text or rules.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel


#Region " Properties "

#Region " Database table fields "

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "ContactShareInfoQuestionDate")>
    Public Overridable Property ContactShareInfoQuestionDate As System.DateTime?
        Get
            ' In design mode the getter never touches ItemModel and returns a fixed placeholder,
            ' so a designer surface can render the field with no data loaded; the string literal
            ' is converted to the nullable date on return.
            If (Bootstrapper.isDesignMode = True) Then
                Return ("01-Jan-2000")
            End If
            '''<!-- [ContactShareInfoQuestionDate:None:No Code] --> 
            If (Me.ItemModel IsNot Nothing) Then
                ' Nothing comes back both when no ItemModel is present and when the stored date is
                ' empty, so callers cannot tell these cases apart; _IsChecked and _Visible both
                ' depend only on HasValue of this result.
                If (Me.ItemModel.ContactShareInfoQuestionDate.HasValue) Then
                    Return Me.ItemModel.ContactShareInfoQuestionDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.DateTime?)
            ' The previous date is captured before ChangePropertyValue runs, because
            ' PropertyModified at the end needs the value as it was before the assignment.
            Dim oldValue As System.DateTime? = Me.ItemModel.ContactShareInfoQuestionDate

            ' Notifications are raised only when ChangePropertyValue returns True; both the raw
            ' name and the "_Formatted" name are announced so bindings to either refresh together.
            If Me.ChangePropertyValue(Of System.DateTime?)(Me.ItemModel.ContactShareInfoQuestionDate, value, "ContactShareInfoQuestionDate") Then
                RaisePropertyChanged("ContactShareInfoQuestionDate")
                RaisePropertyChanged("ContactShareInfoQuestionDate_Formatted")
            End If

            ' These marking steps sit outside the If, so they run on every assignment, including
            ' one that writes the same date again; the row is always reported as modified after
            ' any set.
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is Attached, so an item edited
            ' before being added to a collection leaves that collection's Modified state
            ' untouched.
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            ' The old value captured above is handed over here; the final True argument is the
            ' same on every setter in this class.
            PropertyModified(Of System.DateTime?)("ContactShareInfoQuestionDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactShareInfoQuestionDate_Label As String
        Get
            ' Starts empty so that, if no custom label is supplied, only the lookup below decides
            ' the text.
            Dim strCustomLabel As String = ""
            ' UserGetLabelDsc gets the first chance; when it returns True, the text it wrote into
            ' strCustomLabel is used as-is and the built-in caption is never consulted.
            If Not Me.UserGetLabelDsc("ContactShareInfoQuestionDate", strCustomLabel) Then
                ' GetTextString is asked for the column key, with the spaced caption as the
                ' fallback text when no entry exists for that key.
                strCustomLabel = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return strCustomLabel
        End Get
    End Property

    ''' <summary>
    ''' Presents the nullable date as a checkbox: checked means a date is stored, unchecked means
    ''' the column is empty.
    ''' </summary>
    Public Property ContactShareInfoQuestionDate_IsChecked As Boolean
        Get
            Return Me.ContactShareInfoQuestionDate.HasValue
        End Get

        Set(ByVal value As Boolean)
            ' The previous checked state is read before any change so it can be reported to
            ' PropertyModified afterwards.
            Dim bValue = Me.ContactShareInfoQuestionDate.HasValue

            ' Unchecking clears the date. Checking always writes today's date at midnight, so
            ' setting True on a row that already holds an earlier date replaces it with the
            ' current day.
            If value = False Then
                ' This goes through the main property setter, so the item, the collection and this
                ' view model are all flagged as modified as a side effect.
                Me.ContactShareInfoQuestionDate = Nothing
            Else
                Me.ContactShareInfoQuestionDate = Date.Now.Date
            End If

            RaisePropertyChanged("ContactShareInfoQuestionDate_IsChecked")
            ' Visibility is re-announced because, in View mode under VisibleWhenData, the field's
            ' visibility depends on whether a date is now present.
            RaisePropertyChanged("ContactShareInfoQuestionDate_Visible")

            ' The pre-change checked state is reported under the _IsChecked name, separately from
            ' the date change already recorded by the main setter.
            PropertyModified("ContactShareInfoQuestionDate_IsChecked", bValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactShareInfoQuestionDate_Visible As Boolean
        Get
            ' UserCodeCheckVisibility supplies the visibility mode for this column. Hidden gives
            ' False and Visible gives True. VisibleWhenData gives False only in View mode with no
            ' date stored; for example, in View mode with an empty date it returns False, while in
            ' any other view mode it returns True.
            Select Case MyBase.UserCodeCheckVisibility("ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ContactShareInfoQuestionDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Any mode outside the three handled values hides the field.
                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property ContactShareInfoQuestionDate_ToolTip As String
        Get
            ' UserDefinedToolTip supplies a custom tooltip for the column when one is defined.
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("ContactShareInfoQuestionDate")
            ' VB string "=" treats Nothing as equal to "", so a missing or empty custom tooltip
            ' both fall back to the generated "Enter <column>" text.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter ContactShareInfoQuestionDate"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact1ShareInfoAllowed")>
    Public Overridable Property Contact1ShareInfoAllowed As System.Boolean
        Get
            ' The design-mode placeholder for this flag is False.
            If (Bootstrapper.isDesignMode = True) Then
                Return (False)
            End If
            '''<!-- [Contact1ShareInfoAllowed:None:No Code] --> 
            If (Me.ItemModel IsNot Nothing) Then
                ' The stored Boolean is returned directly; there is no nullable layer here, unlike
                ' the date and relationship columns.
                Return Me.ItemModel.Contact1ShareInfoAllowed
            Else
                ' Nothing assigned to a Boolean return becomes False in VB, so a view model
                ' without an ItemModel reads as not allowed.
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Boolean)
            ' A Boolean value cannot be Nothing, so this setter has no early exit, unlike the
            ' string setters further down.
            Dim oldValue As System.Boolean = Me.ItemModel.Contact1ShareInfoAllowed

            ' Only the raw property name is announced; this column has no formatted companion.
            If Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.Contact1ShareInfoAllowed, value, "Contact1ShareInfoAllowed") Then
                RaisePropertyChanged("Contact1ShareInfoAllowed")
            End If

            ' As with the date, the modified flags are set on every assignment, whether or not
            ' ChangePropertyValue reported a change.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.Boolean)("Contact1ShareInfoAllowed", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1ShareInfoAllowed_Label As String
        Get
            Dim strCustomLabel As String = ""
            If Not Me.UserGetLabelDsc("Contact1ShareInfoAllowed", strCustomLabel) Then
                ' The spaced caption is only the fallback for GetTextString; a configured text for
                ' the key or a user label overrides it.
                strCustomLabel = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return strCustomLabel
        End Get
    End Property

    Public ReadOnly Property Contact1ShareInfoAllowed_Visible As Boolean
        Get
            ' The same three-way visibility rule applies, but the VisibleWhenData branch below
            ' returns True in both view modes, because a Boolean always has a value to show.
            Select Case MyBase.UserCodeCheckVisibility("Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    ' Modes other than the three listed hide the field.
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ShareInfoAllowed_ToolTip As String
        Get
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("Contact1ShareInfoAllowed")
            ' Falls back to the generated text when the custom tooltip is empty or Nothing.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter Contact1ShareInfoAllowed"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact1RelationshipType")>
    Public Overridable Property Contact1RelationshipType As System.Nullable(Of Guid)
        Get
            ' In design mode a fixed parsed placeholder is returned instead of reading ItemModel.
            If (Bootstrapper.isDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            '''<!--Contact Relationship to Applicant Type dropdown.-->
            If (Me.ItemModel IsNot Nothing) Then
                ' The stored relationship is returned when one is selected; otherwise, or with no
                ' ItemModel, the result is Nothing.
                If (Me.ItemModel.Contact1RelationshipType.HasValue) Then
                    Return Me.ItemModel.Contact1RelationshipType
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            ' The previous selection is captured so PropertyModified can report it after the
            ' change.
            Dim oldValue As System.Nullable(Of Guid) = Me.ItemModel.Contact1RelationshipType

            ' The nullable Guid setter accepts Nothing, so assigning Nothing clears the selection;
            ' the _IsChecked setter relies on this when unchecking.
            If Me.ChangePropertyValue(Of System.Nullable(Of Guid))(Me.ItemModel.Contact1RelationshipType, value, "Contact1RelationshipType") Then
                RaisePropertyChanged("Contact1RelationshipType")
            End If

            ' Marking runs unconditionally, as in the other setters.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.Nullable(Of Guid))("Contact1RelationshipType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1RelationshipType_Label As String
        Get
            Dim strCustomLabel As String = ""
            ' A user-defined label wins; otherwise the text lookup is used with the spaced caption
            ' as its default.
            If Not Me.UserGetLabelDsc("Contact1RelationshipType", strCustomLabel) Then
                strCustomLabel = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return strCustomLabel
        End Get
    End Property

    Public Property Contact1RelationshipType_IsChecked As Boolean
        Get
            ' Checked simply mirrors whether a relationship Guid is stored.
            Return Me.Contact1RelationshipType.HasValue
        End Get

        Set(ByVal value As Boolean)
            ' The checked state before the change is kept for PropertyModified.
            Dim bValue = Me.Contact1RelationshipType.HasValue

            ' Only unchecking writes a value. Checking leaves the stored relationship as it is, so
            ' the getter stays False until a relationship is chosen through the main property, yet
            ' the notifications and PropertyModified below still run.
            If value = False Then
                Me.Contact1RelationshipType = Nothing
            Else
            End If

            RaisePropertyChanged("Contact1RelationshipType_IsChecked")
            ' Visibility is re-announced because, under VisibleWhenData in View mode, it depends
            ' on whether a relationship is stored.
            RaisePropertyChanged("Contact1RelationshipType_Visible")

            PropertyModified("Contact1RelationshipType_IsChecked", bValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1RelationshipType_Visible As Boolean
        Get
            ' Same rule as the date: under VisibleWhenData the field hides only in View mode with
            ' no relationship selected.
            Select Case MyBase.UserCodeCheckVisibility("Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Contact1RelationshipType.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    ' Unrecognised visibility modes hide the field.
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1RelationshipType_ToolTip As String
        Get
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("Contact1RelationshipType")
            ' The generated fallback text covers both an empty and a Nothing custom tooltip.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter Contact1RelationshipType"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact1Title", MaxLength:=10)>
    Public Overridable Property Contact1Title As System.String
        Get
            ' The design-mode placeholder embeds the column name, so each text field is
            ' recognisable on a design surface.
            If (Bootstrapper.isDesignMode = True) Then
                Return ("(Contact1Title Value)")
            End If
            '''<!-- [Contact1Title:None:No Code] --> 
            If (Me.ItemModel IsNot Nothing) Then
                ' The stored text is returned unchanged and may be Nothing.
                Return Me.ItemModel.Contact1Title
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.String)
            ' Assigning Nothing returns at once: the title stays as it was and nothing is marked
            ' modified. To clear the field, a caller must assign an empty string instead.
            If value Is Nothing Then Exit Property
            ' The old title is read only after the Nothing check, so a skipped assignment records
            ' nothing.
            Dim oldValue As System.String = Me.ItemModel.Contact1Title

            ' When ChangePropertyValue reports a change, only the raw name is announced; no
            ' formatted companion exists for text columns here.
            If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Contact1Title, value, "Contact1Title") Then
                RaisePropertyChanged("Contact1Title")
            End If

            ' These steps run even when the new title equals the old one, so any non-Nothing
            ' assignment flags the row as modified.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.String)("Contact1Title", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1Title_Label As String
        Get
            Dim strCustomLabel As String = ""
            If Not Me.UserGetLabelDsc("Contact1Title", strCustomLabel) Then
                ' The fallback caption is used only when neither a user label nor a configured
                ' text entry exists for the key.
                strCustomLabel = EnsembleViewModel.GetTextString("Contact1Title", "Contact 1Title")
            End If
            Return strCustomLabel
        End Get
    End Property

    Public ReadOnly Property Contact1Title_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Contact1Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB "=" treats Nothing as "", so in View mode a title that is either
                        ' Nothing or empty hides the field under VisibleWhenData.
                        If Me.Contact1Title = "" Then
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

    Public ReadOnly Property Contact1Title_ToolTip As String
        Get
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("Contact1Title")
            ' Falls back to the generated "Enter Contact1Title" text when no custom tooltip is
            ' defined.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter Contact1Title"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact1FirstName", MaxLength:=30)>
    Public Overridable Property Contact1FirstName As System.String
        Get
            If (Bootstrapper.isDesignMode = True) Then
                ' Design-mode placeholder text built from the column name.
                Return ("(Contact1FirstName Value)")
            End If
            '''<!-- [Contact1FirstName:None:No Code] --> 
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Contact1FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.String)
            ' As with the title, Nothing is ignored rather than clearing the first name; an empty
            ' string clears it.
            If value Is Nothing Then Exit Property
            Dim oldValue As System.String = Me.ItemModel.Contact1FirstName

            ' The change notification fires only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Contact1FirstName, value, "Contact1FirstName") Then
                RaisePropertyChanged("Contact1FirstName")
            End If

            ' The row, its collection (while attached) and this view model are flagged after every
            ' non-Nothing assignment.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.String)("Contact1FirstName", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1FirstName_Label As String
        Get
            Dim strCustomLabel As String = ""
            If Not Me.UserGetLabelDsc("Contact1FirstName", strCustomLabel) Then
                ' Default caption used only as the GetTextString fallback.
                strCustomLabel = EnsembleViewModel.GetTextString("Contact1FirstName", "Contact 1First Name")
            End If
            Return strCustomLabel
        End Get
    End Property

    Public ReadOnly Property Contact1FirstName_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Contact1FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as no data here, hiding the field in View mode
                        ' under VisibleWhenData.
                        If Me.Contact1FirstName = "" Then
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

    Public ReadOnly Property Contact1FirstName_ToolTip As String
        Get
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("Contact1FirstName")
            ' The generated tooltip is used when the custom one is empty or Nothing.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter Contact1FirstName"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact1LastName", MaxLength:=30)>
    Public Overridable Property Contact1LastName As System.String
        Get
            If (Bootstrapper.isDesignMode = True) Then
                ' Design-mode placeholder text for the last name.
                Return ("(Contact1LastName Value)")
            End If
            '''<!-- [Contact1LastName:None:No Code] --> 
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Contact1LastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.String)
            ' Nothing is ignored, so the last name can be cleared only by assigning an empty
            ' string.
            If value Is Nothing Then Exit Property
            Dim oldValue As System.String = Me.ItemModel.Contact1LastName

            If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Contact1LastName, value, "Contact1LastName") Then
                RaisePropertyChanged("Contact1LastName")
            End If

            ' Marking runs regardless of whether the value actually changed.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.String)("Contact1LastName", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1LastName_Label As String
        Get
            Dim strCustomLabel As String = ""
            ' A user label takes precedence over the text lookup.
            If Not Me.UserGetLabelDsc("Contact1LastName", strCustomLabel) Then
                strCustomLabel = EnsembleViewModel.GetTextString("Contact1LastName", "Contact 1Last Name")
            End If
            Return strCustomLabel
        End Get
    End Property

    Public ReadOnly Property Contact1LastName_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Contact1LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or Nothing last name hides the field under
                        ' VisibleWhenData; in other view modes it stays visible.
                        If Me.Contact1LastName = "" Then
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

    Public ReadOnly Property Contact1LastName_ToolTip As String
        Get
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("Contact1LastName")
            ' The generated tooltip covers both a missing and an empty custom tooltip.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter Contact1LastName"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact1LandLine", MaxLength:=20)>
    Public Overridable Property Contact1LandLine As System.String
        Get
            If (Bootstrapper.isDesignMode = True) Then
                ' Design-mode placeholder text for the land-line number.
                Return ("(Contact1LandLine Value)")
            End If
            '''<!-- [Contact1LandLine:None:No Code] --> 
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Contact1LandLine
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.String)
            ' Nothing is ignored; an empty string is needed to clear the land line.
            If value Is Nothing Then Exit Property
            Dim oldValue As System.String = Me.ItemModel.Contact1LandLine

            ' The stored text is passed through as given; this setter applies no formatting or
            ' validation.
            If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Contact1LandLine, value, "Contact1LandLine") Then
                RaisePropertyChanged("Contact1LandLine")
            End If

            ' The row is flagged as modified after any non-Nothing assignment.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.String)("Contact1LandLine", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1LandLine_Label As String
        Get
            Dim strCustomLabel As String = ""
            If Not Me.UserGetLabelDsc("Contact1LandLine", strCustomLabel) Then
                ' Fallback caption for the land-line label.
                strCustomLabel = EnsembleViewModel.GetTextString("Contact1LandLine", "Contact 1Land Line")
            End If
            Return strCustomLabel
        End Get
    End Property

    Public ReadOnly Property Contact1LandLine_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Contact1LandLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or Nothing land line hides the field in View mode under
                        ' VisibleWhenData.
                        If Me.Contact1LandLine = "" Then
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

    Public ReadOnly Property Contact1LandLine_ToolTip As String
        Get
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("Contact1LandLine")
            ' The generated tooltip is used when no custom tooltip is defined.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter Contact1LandLine"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact1Mobile", MaxLength:=20)>
    Public Overridable Property Contact1Mobile As System.String
        Get
            If (Bootstrapper.isDesignMode = True) Then
                ' Design-mode placeholder text for the mobile number.
                Return ("(Contact1Mobile Value)")
            End If
            '''<!-- [Contact1Mobile:None:No Code] --> 
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Contact1Mobile
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.String)
            ' Nothing is ignored; assign an empty string to clear the mobile number.
            If value Is Nothing Then Exit Property
            Dim oldValue As System.String = Me.ItemModel.Contact1Mobile

            ' The notification is raised only when ChangePropertyValue reports a change.
            If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Contact1Mobile, value, "Contact1Mobile") Then
                RaisePropertyChanged("Contact1Mobile")
            End If

            ' The modified flags are set on every non-Nothing assignment.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.String)("Contact1Mobile", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1Mobile_Label As String
        Get
            Dim strCustomLabel As String = ""
            If Not Me.UserGetLabelDsc("Contact1Mobile", strCustomLabel) Then
                ' Fallback caption for the mobile label.
                strCustomLabel = EnsembleViewModel.GetTextString("Contact1Mobile", "Contact 1Mobile")
            End If
            Return strCustomLabel
        End Get
    End Property

    Public ReadOnly Property Contact1Mobile_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Contact1Mobile")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or Nothing mobile number hides the field in View mode under
                        ' VisibleWhenData.
                        If Me.Contact1Mobile = "" Then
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

    Public ReadOnly Property Contact1Mobile_ToolTip As String
        Get
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("Contact1Mobile")
            ' The generated tooltip covers an empty or missing custom tooltip.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter Contact1Mobile"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact1Email", MaxLength:=100)>
    Public Overridable Property Contact1Email As System.String
        Get
            If (Bootstrapper.isDesignMode = True) Then
                ' Design-mode placeholder text for the email.
                Return ("(Contact1Email Value)")
            End If
            '''<!-- [Contact1Email:None:No Code] --> 
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Contact1Email
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.String)
            ' Nothing is ignored; an empty string clears the email.
            If value Is Nothing Then Exit Property
            Dim oldValue As System.String = Me.ItemModel.Contact1Email

            ' The email is stored as given, with no checks applied by this setter.
            If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Contact1Email, value, "Contact1Email") Then
                RaisePropertyChanged("Contact1Email")
            End If

            ' The row is flagged as modified on every non-Nothing assignment, even an unchanged
            ' one.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.String)("Contact1Email", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1Email_Label As String
        Get
            Dim strCustomLabel As String = ""
            If Not Me.UserGetLabelDsc("Contact1Email", strCustomLabel) Then
                ' Fallback caption for the email label.
                strCustomLabel = EnsembleViewModel.GetTextString("Contact1Email", "Contact 1Email")
            End If
            Return strCustomLabel
        End Get
    End Property

    Public ReadOnly Property Contact1Email_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Contact1Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or Nothing email hides the field in View mode under
                        ' VisibleWhenData.
                        If Me.Contact1Email = "" Then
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

    Public ReadOnly Property Contact1Email_ToolTip As String
        Get
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("Contact1Email")
            ' The generated tooltip is used when the custom one is empty or Nothing.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter Contact1Email"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact2ShareInfoAllowed")>
    Public Overridable Property Contact2ShareInfoAllowed As System.Boolean
        Get
            ' The design-mode placeholder is False, matching the first contact's flag.
            If (Bootstrapper.isDesignMode = True) Then
                Return (False)
            End If
            '''<!-- [Contact2ShareInfoAllowed:None:No Code] --> 
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Contact2ShareInfoAllowed
            Else
                ' Nothing converts to False for a Boolean, so with no ItemModel the second contact
                ' reads as not allowed.
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Boolean)
            ' The Boolean setter needs no Nothing guard, unlike the text setters.
            Dim oldValue As System.Boolean = Me.ItemModel.Contact2ShareInfoAllowed

            If Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.Contact2ShareInfoAllowed, value, "Contact2ShareInfoAllowed") Then
                RaisePropertyChanged("Contact2ShareInfoAllowed")
            End If

            ' Marking runs unconditionally after the change check.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.Boolean)("Contact2ShareInfoAllowed", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2ShareInfoAllowed_Label As String
        Get
            Dim strCustomLabel As String = ""
            If Not Me.UserGetLabelDsc("Contact2ShareInfoAllowed", strCustomLabel) Then
                ' Fallback caption for the second contact's flag.
                strCustomLabel = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return strCustomLabel
        End Get
    End Property

    Public ReadOnly Property Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                ' For this Boolean field VisibleWhenData returns True in both branches, so it
                ' behaves like Visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenData
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    ' Unrecognised visibility modes hide the field.
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2ShareInfoAllowed_ToolTip As String
        Get
            Dim strCustomToolTip As String = Me.UserDefinedToolTip("Contact2ShareInfoAllowed")
            ' The generated tooltip is used when no custom tooltip is defined.
            If strCustomToolTip = "" Then strCustomToolTip = "Enter Contact2ShareInfoAllowed"
            Return strCustomToolTip
        End Get
    End Property

    ''' <remarks>
    ''' Use this element to populate the table element.
    ''' </remarks>
    <VSEditor("tblApplicationLine", "Contact2RelationshipType")>
    Public Overridable Property Contact2RelationshipType As System.Nullable(Of Guid)
        Get
            ' In design mode a fixed parsed placeholder is returned instead of the stored
            ' relationship.
            If (Bootstrapper.isDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            '''<!--Contact Relationship to Applicant Type dropdown.-->
            If (Me.ItemModel IsNot Nothing) Then
                ' Returns the stored selection, or Nothing when no relationship is chosen or no
                ' ItemModel is present.
                If (Me.ItemModel.Contact2RelationshipType.HasValue) Then
                    Return Me.ItemModel.Contact2RelationshipType
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            ' The previous selection is captured before the change for PropertyModified.
            Dim oldValue As System.Nullable(Of Guid) = Me.ItemModel.Contact2RelationshipType

            ' Nothing is accepted here, so assigning Nothing clears the second contact's
            ' relationship.
            If Me.ChangePropertyValue(Of System.Nullable(Of Guid))(Me.ItemModel.Contact2RelationshipType, value, "Contact2RelationshipType") Then
                RaisePropertyChanged("Contact2RelationshipType")
            End If

            ' The row, its collection (while attached) and this view model are flagged on every
            ' assignment.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            MyBase.Modified = True
            PropertyModified(Of System.Nullable(Of Guid))("Contact2RelationshipType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2RelationshipType_Label As String
        Get
            Dim strCustomLabel As String = ""
            ' A user-defined label wins; otherwise the text lookup for the column key is used,
            ' with the spaced caption below as its default.
            If Not Me.UserGetLabelDsc("Contact2RelationshipType", strCustomLabel) Then
                strCustomLabel = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return strCustomLabel
        End Get
    End Property

#End Region

#End Region

End Class
