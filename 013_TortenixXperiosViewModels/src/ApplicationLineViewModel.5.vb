' Exposes ApplicationLine model fields to a UI as bindable properties, each with companion label,
' visibility and tooltip properties, and adds checkbox-style switches for the two nullable Guid
' fields. Value properties read from and write to ItemModel. Each write goes through
' ChangePropertyValue and raises a change notice only when that call reports a change. It then
' marks the model, the parent collection (when Attached) and this view model as modified, and
' passes the old value to PropertyModified. Companion properties first ask for user-level
' overrides through UserGetLabelDsc, UserCodeCheckVisibility and UserDefinedToolTip, then fall
' back to language strings or to rules based on ViewMode and the current value. Under
' Bootstrapper.IsDesignMode the value getters return fixed placeholders instead of touching
' ItemModel.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Properties based on model"

    ''' <summary>
    ''' A user-defined label takes precedence. When UserGetLabelDsc returns True, vResult is
    ''' returned as it stands after that call. On False, the text comes from
    ''' XperiosLanguage.GetLanguageString, keyed by the property name with the literal as default
    ''' text. Every _Label property in this class part uses this same two-step lookup; only the key
    ''' and default text differ.
    ''' </summary>
    Public ReadOnly Property Contact1ShareInfoAllowed_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact1ShareInfoAllowed), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact1ShareInfoAllowed), "Contact 1Share Info Allowed")
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility decides first: Hide gives False and Show gives True. Any result
    ''' other than the three listed cases also gives False, so an unrecognised value hides the field
    ''' instead of showing it.
    ''' </summary>
    Public ReadOnly Property Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Dim vResult As Boolean

            Select Case UserCodeCheckVisibility(NameOf(Contact1ShareInfoAllowed))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Only UseDefault reaches this ViewMode rule. It has nothing but Case Else, so
                    ' this flag field is shown in every view mode, unlike the text fields, whose
                    ' List case hides empty values.
                    Select Case ViewMode()
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Only a user-defined tooltip is offered; no built-in default text exists for this field.
    ''' </summary>
    Public ReadOnly Property Contact1ShareInfoAllowed_ToolTip As String
        Get
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact1ShareInfoAllowed))
            ' VB's = operator treats Nothing as equal to "", so this assignment turns a Nothing
            ' result from UserDefinedToolTip into an empty string. Bindings therefore receive ""
            ' and never Nothing from any _ToolTip property here.
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property


    ''' <summary>
    ''' The attribute ties the property to column Contact1Title of tblApplicationLine with MaxLength
    ''' 10. The setter passes the value through without checking its length.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact1Title", MaxLength:=(10))>
    Public Property Contact1Title As String
        Get
            ' Design mode returns a placeholder and never reads ItemModel. At run time, a missing
            ' ItemModel makes the getter return Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(Contact1Title Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact1Title
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' An assigned Nothing is ignored entirely: no model write, no notice, no modified
            ' flags. Clearing a text field through this property therefore means assigning "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old value is read before ChangePropertyValue writes the model field, so
                    ' PropertyModified receives the prior text and not the new one.
                    Dim vOldValue As String = ItemModel.Contact1Title
                    ' Only this notice depends on ChangePropertyValue reporting a change. The
                    ' lines after it run on every non-Nothing assignment, even when the new text
                    ' equals the old, so assigning the same title still marks everything modified.
                    If ChangePropertyValue(Of String)(ItemModel.Contact1Title, value, NameOf(Contact1Title)) Then RaisePropertyChanged(NameOf(Contact1Title))
                    ItemModel.MarkAsModified()
                    ' ParentCollection is touched only when Attached() is True, so a line not
                    ' attached to a collection updates only its own and its model's flags.
                    If Attached() Then ParentCollection.Modified = True
                    Modified = True
                    ' PropertyModified is called last, after the model and all flags are updated,
                    ' with the property name, the captured old value and True.
                    PropertyModified(Of String)(NameOf(Contact1Title), vOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1Title_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact1Title), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact1Title), "Contact 1Title")
            End If
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact1Title_Visible As Boolean
        Get
            Dim vResult As Boolean

            ' Same override order as the other _Visible properties: Hide, Show, then UseDefault
            ' falls through to the view-mode rule.
            Select Case UserCodeCheckVisibility(NameOf(Contact1Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In List view an empty title hides the field. Contact1Title = "" is True both
                    ' for "" and for Nothing, so a Nothing title gives False, while a title such
                    ' as "Dr" gives True. Every other view mode shows the field regardless of
                    ' content.
                    Select Case ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Contact1Title = "" Then
                                vResult = False
                            Else
                                vResult = True
                            End If
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact1Title_ToolTip As String
        Get
            ' Same tooltip rule as above: user text if any, otherwise "".
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact1Title))
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Declares MaxLength 100 for column Contact2Email; as with the other text columns, the setter
    ''' enforces no length.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact2Email", MaxLength:=(100))>
    Public Property Contact2Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact2Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact2Email
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' Nothing is dropped here too, so the email cannot be reset to Nothing through the
            ' binding.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim vOldValue As String = ItemModel.Contact2Email
                    ' Only Contact2Email itself is announced. Contact2Email_Visible, which reads
                    ' this value in List mode, gets no notice from this setter, whereas the Guid
                    ' setters below also raise their _Visible names.
                    If ChangePropertyValue(Of String)(ItemModel.Contact2Email, value, NameOf(Contact2Email)) Then RaisePropertyChanged(NameOf(Contact2Email))
                    ItemModel.MarkAsModified()
                    ' Same flag order as every setter here: model, then attached collection, then
                    ' this view model.
                    If Attached() Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)(NameOf(Contact2Email), vOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2Email_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact2Email), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact2Email), "Contact 2Email")
            End If
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2Email_Visible As Boolean
        Get
            Dim vResult As Boolean

            Select Case UserCodeCheckVisibility(NameOf(Contact2Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Example in List view: an email of "" or Nothing hides the field; any
                            ' non-empty text shows it.
                            If Contact2Email = "" Then
                                vResult = False
                            Else
                                vResult = True
                            End If
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2Email_ToolTip As String
        Get
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact2Email))
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Column Contact2FirstName with MaxLength 30, the same limit as Contact2LastName.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact2FirstName", MaxLength:=(30))>
    Public Property Contact2FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact2FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact2FirstName
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The prior first name is captured before ChangePropertyValue overwrites the
                    ' model field.
                    Dim vOldValue As String = ItemModel.Contact2FirstName
                    ' The notice depends on ChangePropertyValue's result; MarkAsModified and the
                    ' flags that follow do not.
                    If ChangePropertyValue(Of String)(ItemModel.Contact2FirstName, value, NameOf(Contact2FirstName)) Then RaisePropertyChanged(NameOf(Contact2FirstName))
                    ItemModel.MarkAsModified()
                    If Attached() Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)(NameOf(Contact2FirstName), vOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2FirstName_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact2FirstName), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact2FirstName), "Contact 2First Name")
            End If
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2FirstName_Visible As Boolean
        Get
            Dim vResult As Boolean

            Select Case UserCodeCheckVisibility(NameOf(Contact2FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In List view an empty first name hides the field; other modes always show
                    ' it.
                    Select Case ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Contact2FirstName = "" Then
                                vResult = False
                            Else
                                vResult = True
                            End If
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2FirstName_ToolTip As String
        Get
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact2FirstName))
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column, so the attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact2ID")>
    Public Property Contact2ID As Guid?
        Get
            ' Design mode returns a fixed non-null Guid instead of Nothing, so
            ' Contact2ID_IsChecked reads True and Contact2ID_Visible shows the field in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both inner branches yield the model's own value or Nothing. An unset model field
                ' and a missing ItemModel therefore read the same, as Nothing.
                If ItemModel.Contact2ID.HasValue Then
                    Return ItemModel.Contact2ID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid?)
            ' Unlike the string setters, this setter has no Nothing guard: assigning Nothing
            ' clears the model field, and that is how Contact2ID_IsChecked unchecks.
            If ItemModel IsNot Nothing Then
                Dim vOldValue As Guid? = ItemModel.Contact2ID
                ' When the value changes, three notices go out: the value itself,
                ' Contact2ID_Visible (which depends on HasValue in List mode), and
                ' Contact2ID_ContactLK. The last is named by a string literal, so renaming that
                ' property is not checked by the compiler.
                If ChangePropertyValue(Of Guid?)(ItemModel.Contact2ID, value, NameOf(Contact2ID)) Then
                    RaisePropertyChanged(NameOf(Contact2ID))
                    RaisePropertyChanged(NameOf(Contact2ID_Visible))
                    RaisePropertyChanged("Contact2ID_ContactLK")
                End If
                ' These modified flags are set even when ChangePropertyValue reports no change,
                ' for example when assigning the ID it already holds.
                ItemModel.MarkAsModified()
                If Attached() Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(Contact2ID), vOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2ID_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact2ID), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact2ID), "Contact 2ID")
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether Contact2ID is set; it reads True exactly when Contact2ID.HasValue.
    ''' Setting Contact2ID directly raises no notice for this property.
    ''' </summary>
    Public Property Contact2ID_IsChecked As Boolean
        Get
            Return Contact2ID.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any clearing, so PropertyModified records the checked state from
            ' before this assignment.
            Dim vOldValue As Boolean = Contact2ID.HasValue
            ' Only unchecking acts on the value. False assigns Nothing through the Contact2ID
            ' setter, with all of its notices and modified flags. True leaves Contact2ID untouched
            ' and does not create an ID, so the box reads False again until an ID is assigned.
            If Not (value) Then
                Contact2ID = CType(Nothing, Guid?)
            End If
            ' These notices and PropertyModified run on every assignment, including True and
            ' repeated False. Example: with Contact2ID set, assigning False records old value
            ' True, clears the ID, and IsChecked then reads False.
            RaisePropertyChanged(NameOf(Contact2ID_IsChecked))
            RaisePropertyChanged(NameOf(Contact2ID_Visible))
            PropertyModified(Of Boolean)(NameOf(Contact2ID_IsChecked), vOldValue, True)
        End Set
    End Property


    Public ReadOnly Property Contact2ID_Visible As Boolean
        Get
            Dim vResult As Boolean

            ' Visibility override for Contact2ID; Hide, Show and UseDefault are handled as for the
            ' text fields.
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' List view hides the field when no ID is set. This is why both the
                            ' Contact2ID setter and the IsChecked setter raise Contact2ID_Visible.
                            If Not Contact2ID.HasValue Then
                                vResult = False
                            Else
                                vResult = True
                            End If
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property


    Public ReadOnly Property Contact2ID_ToolTip As String
        Get
            ' User tooltip only; a Nothing result is normalised to "" below.
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact2ID))
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Boolean column, so no MaxLength applies.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact2IncludeInCorrespondence")>
    Public Property Contact2IncludeInCorrespondence As Boolean
        Get
            ' Design mode returns False. Without an ItemModel, Return Nothing converts to False in
            ' VB, so a missing model and an unset flag both read False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact2IncludeInCorrespondence
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Boolean)
            ' No Nothing check is needed: a Boolean value is never Nothing, so only ItemModel
            ' guards the write.
            If ItemModel IsNot Nothing Then
                Dim vOldValue As Boolean = ItemModel.Contact2IncludeInCorrespondence
                ' The notice fires only on an actual change; the flag updates below run on every
                ' assignment.
                If ChangePropertyValue(Of Boolean)(ItemModel.Contact2IncludeInCorrespondence, value, NameOf(Contact2IncludeInCorrespondence)) Then RaisePropertyChanged(NameOf(Contact2IncludeInCorrespondence))
                ItemModel.MarkAsModified()
                If Attached() Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified receives the Boolean captured before ChangePropertyValue ran.
                PropertyModified(Of Boolean)(NameOf(Contact2IncludeInCorrespondence), vOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2IncludeInCorrespondence_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact2IncludeInCorrespondence), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact2IncludeInCorrespondence), "Contact 2Include In Correspondence")
            End If
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Dim vResult As Boolean

            Select Case UserCodeCheckVisibility(NameOf(Contact2IncludeInCorrespondence))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Only Case Else exists, so under UseDefault this flag shows in every view
                    ' mode, including List, even when False.
                    Select Case ViewMode()
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2IncludeInCorrespondence_ToolTip As String
        Get
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact2IncludeInCorrespondence))
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Boolean column with the same getter, setter and visibility pattern as
    ''' Contact2IncludeInCorrespondence.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact2IsBooker")>
    Public Property Contact2IsBooker As Boolean
        Get
            ' Placeholder False in design mode; the Nothing return below likewise yields False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact2IsBooker
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Captured before the model write so PropertyModified sees the previous booker
                ' flag.
                Dim vOldValue As Boolean = ItemModel.Contact2IsBooker
                If ChangePropertyValue(Of Boolean)(ItemModel.Contact2IsBooker, value, NameOf(Contact2IsBooker)) Then RaisePropertyChanged(NameOf(Contact2IsBooker))
                ItemModel.MarkAsModified()
                If Attached() Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Boolean)(NameOf(Contact2IsBooker), vOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2IsBooker_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact2IsBooker), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact2IsBooker), "Contact 2Is Booker")
            End If
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2IsBooker_Visible As Boolean
        Get
            Dim vResult As Boolean

            Select Case UserCodeCheckVisibility(NameOf(Contact2IsBooker))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' No List-mode rule applies: a False booker flag still shows when visibility
                    ' is UseDefault.
                    Select Case ViewMode()
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2IsBooker_ToolTip As String
        Get
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact2IsBooker))
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Column Contact2LandLine with MaxLength 20, the same limit as Contact2Mobile.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact2LandLine", MaxLength:=(20))>
    Public Property Contact2LandLine As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact2LandLine Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact2LandLine
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; assign "" to clear the land line.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim vOldValue As String = ItemModel.Contact2LandLine
                    ' Notice only on change; the modified flags and PropertyModified follow
                    ' regardless.
                    If ChangePropertyValue(Of String)(ItemModel.Contact2LandLine, value, NameOf(Contact2LandLine)) Then RaisePropertyChanged(NameOf(Contact2LandLine))
                    ItemModel.MarkAsModified()
                    If Attached() Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)(NameOf(Contact2LandLine), vOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2LandLine_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact2LandLine), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact2LandLine), "Contact 2Land Line")
            End If
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2LandLine_Visible As Boolean
        Get
            Dim vResult As Boolean

            Select Case UserCodeCheckVisibility(NameOf(Contact2LandLine))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Example in List view: Nothing or "" hides the land line; any number
                            ' text shows it.
                            If Contact2LandLine = "" Then
                                vResult = False
                            Else
                                vResult = True
                            End If
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2LandLine_ToolTip As String
        Get
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact2LandLine))
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Column Contact2LastName with MaxLength 30.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact2LastName", MaxLength:=(30))>
    Public Property Contact2LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact2LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact2LastName
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' A Nothing assignment leaves the last name and every modified flag unchanged.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim vOldValue As String = ItemModel.Contact2LastName
                    If ChangePropertyValue(Of String)(ItemModel.Contact2LastName, value, NameOf(Contact2LastName)) Then RaisePropertyChanged(NameOf(Contact2LastName))
                    ItemModel.MarkAsModified()
                    If Attached() Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)(NameOf(Contact2LastName), vOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2LastName_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact2LastName), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact2LastName), "Contact 2Last Name")
            End If
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2LastName_Visible As Boolean
        Get
            Dim vResult As Boolean

            Select Case UserCodeCheckVisibility(NameOf(Contact2LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' List view hides an empty last name; Nothing counts as empty under VB
                            ' string comparison.
                            If Contact2LastName = "" Then
                                vResult = False
                            Else
                                vResult = True
                            End If
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2LastName_ToolTip As String
        Get
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact2LastName))
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Column Contact2Mobile with MaxLength 20.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact2Mobile", MaxLength:=(20))>
    Public Property Contact2Mobile As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Contact2Mobile Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Contact2Mobile
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' As with the other text setters, Nothing is dropped before any model access.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim vOldValue As String = ItemModel.Contact2Mobile
                    If ChangePropertyValue(Of String)(ItemModel.Contact2Mobile, value, NameOf(Contact2Mobile)) Then RaisePropertyChanged(NameOf(Contact2Mobile))
                    ItemModel.MarkAsModified()
                    If Attached() Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)(NameOf(Contact2Mobile), vOldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2Mobile_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact2Mobile), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact2Mobile), "Contact 2Mobile")
            End If
            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2Mobile_Visible As Boolean
        Get
            Dim vResult As Boolean

            Select Case UserCodeCheckVisibility(NameOf(Contact2Mobile))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    vResult = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    vResult = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In List view an empty mobile hides the field; other view modes
                            ' always show it.
                            If Contact2Mobile = "" Then
                                vResult = False
                            Else
                                vResult = True
                            End If
                        Case Else
                            vResult = True
                    End Select
                Case Else
                    vResult = False
            End Select

            Return vResult
        End Get
    End Property

    Public ReadOnly Property Contact2Mobile_ToolTip As String
        Get
            Dim vResult As String = UserDefinedToolTip(NameOf(Contact2Mobile))
            If vResult = "" Then
                vResult = ""
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column, handled like Contact2ID.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact2RelationshipType")>
    Public Property Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The fixed design-mode Guid makes Contact2RelationshipType_IsChecked read True in
                ' the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the model's value or Nothing; a missing ItemModel also gives Nothing.
                If ItemModel.Contact2RelationshipType.HasValue Then
                    Return ItemModel.Contact2RelationshipType
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid?)
            ' Nothing is accepted and clears the relationship type;
            ' Contact2RelationshipType_IsChecked relies on this.
            If ItemModel IsNot Nothing Then
                Dim vOldValue As Guid? = ItemModel.Contact2RelationshipType
                ' On change, raises the value and its _Visible name, but no third notice like the
                ' one for Contact2ID_ContactLK.
                If ChangePropertyValue(Of Guid?)(ItemModel.Contact2RelationshipType, value, NameOf(Contact2RelationshipType)) Then
                    RaisePropertyChanged(NameOf(Contact2RelationshipType))
                    RaisePropertyChanged(NameOf(Contact2RelationshipType_Visible))
                End If
                ' Modified flags are set whether or not ChangePropertyValue reported a change.
                ItemModel.MarkAsModified()
                If Attached() Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(Contact2RelationshipType), vOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact2RelationshipType_Label As String
        Get
            Dim vResult As String = ""
            If Not (UserGetLabelDsc(NameOf(Contact2RelationshipType), vResult)) Then
                vResult = XperiosLanguage.GetLanguageString(NameOf(Contact2RelationshipType), "Contact 2Relationship Type")
            End If
            Return vResult
        End Get
    End Property

    ''' <summary>
    ''' Reads True exactly when a relationship type is set. Assignments to Contact2RelationshipType
    ''' itself raise no notice for this property; this setter raises its own.
    ''' </summary>
    Public Property Contact2RelationshipType_IsChecked As Boolean
        Get
            Return Contact2RelationshipType.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the assignment, so PropertyModified records the prior checked
            ' state.
            Dim vOldValue As Boolean = Contact2RelationshipType.HasValue
            ' Only False acts on the value, clearing it through the Contact2RelationshipType
            ' setter. True does not invent a type, so the box reads False again until one is
            ' assigned.
            If Not (value) Then
                Contact2RelationshipType = CType(Nothing, Guid?)
            End If
            ' Raised on every assignment, so bindings refresh even when True was set and the value
            ' stayed Nothing.
            RaisePropertyChanged(NameOf(Contact2RelationshipType_IsChecked))
            RaisePropertyChanged(NameOf(Contact2RelationshipType_Visible))
            PropertyModified(Of Boolean)(NameOf(Contact2RelationshipType_IsChecked), vOldValue, True)
        End Set
    End Property

#End Region

End Class
