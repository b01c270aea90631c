' Wraps one ExamSessionApplicant_SelectByContactModel row so a list view can bind to it. Each
' model field has a bindable property and companion _Label, _Visible and _ToolTip properties, and
' each date field also has a _Formatted property. Getters read straight from ItemModel, or return
' fixed values when isDesignMode is set. Every setter writes through ChangePropertyValue and
' raises change notifications, then flags the model, this item and, when Attached, the
' ParentCollection as modified, and finally reports the old value to PropertyModified. Captions,
' visibility, tooltips, formatted text and form size each ask a User* hook first and fall back to
' built-in defaults.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ExamSessionApplicant_SelectByContactViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Owning collection. The constructor assigns it only outside design mode. Setters use it to
    ''' propagate the modified flag when Attached, and ParentRecordCardViewModel and
    ''' ParentContainerViewModel read through it, so those two return Nothing while it is unset.
    ''' </summary>
    Public Property ParentCollection As ExamSessionApplicant_SelectByContactViewModelCollection

    Public Property ItemModel As ExamSessionApplicant_SelectByContactModel
        Get
            ' DirectCast passes Nothing through unchanged, which the field getters test for. It
            ' throws InvalidCastException if ItemModelBase holds an object of another type.
            Return DirectCast(ItemModelBase, ExamSessionApplicant_SelectByContactModel)
        End Get
        Set(value As ExamSessionApplicant_SelectByContactModel)
            ' Stores into the base-class slot, so this typed property and any base-class code that
            ' uses ItemModelBase share one model object.
            ItemModelBase = value
        End Set
    End Property


    '-- tblExamSessionApplicant
    <VSEditor("tblExamSessionApplicant", "ExamSessionApplicant")>
    Public Property ExamSessionApplicant As Guid
        Get
            ' The design-mode test runs before the ItemModel test, so a designer gets this fixed
            ' Guid even when no model has been assigned.
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ExamSessionApplicant
            Else
                ' For a value-type property, returning Nothing yields the type's default value
                ' rather than a null reference. Bindings therefore cannot tell a missing model
                ' from a model that holds the default.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' There is no Nothing check on ItemModel here, unlike the getter, so ItemModel must be
            ' assigned before this setter runs. The prior value is read first so that
            ' PropertyModified at the end receives it.
            Dim oldValue As Guid = ItemModel.ExamSessionApplicant
            ' Only the notification depends on ChangePropertyValue's result. The marking steps
            ' after End If run on every assignment, so writing back the same value still flags the
            ' row and its collection as modified.
            If ChangePropertyValue(ItemModel.ExamSessionApplicant, value, NameOf(ItemModel.ExamSessionApplicant)) Then
                RaisePropertyChanged(NameOf(ItemModel.ExamSessionApplicant))
            End If
            ItemModel.MarkAsModified()
            ' The Attached guard keeps detached items, built with Attach False, from dirtying the
            ' collection. It also keeps the setter off ParentCollection in design mode, where the
            ' constructor never assigns it.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            ' Called last, after the model, collection and item flags are all set, so anything it
            ' triggers already sees this row marked modified.
            PropertyModified(NameOf(ItemModel.ExamSessionApplicant), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property ExamSessionApplicant_Label As String
        Get
            Dim strReturn As String = ""
            ' When UserGetLabelDsc returns True, whatever it left in strReturn becomes the
            ' caption. Otherwise GetLanguageString is asked with the property name as key and the
            ' literal English caption as its second argument.
            If Not UserGetLabelDsc(NameOf(ItemModel.ExamSessionApplicant), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.ExamSessionApplicant), "Exam Session Applicant")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property ExamSessionApplicant_Visible As Boolean
        Get
            ' The hook's answer is resolved three ways: NotVisible hides the field, Visible shows
            ' it, and UseInView defers to the current ViewMode.
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.ExamSessionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    ' For this Guid field the Edit case and the fall-through both return True, so
                    ' UseInView always means visible. The inner Select only matters for fields
                    ' that add an emptiness test between the markers.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' members handled above, and then the field is hidden.
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property ExamSessionApplicant_ToolTip As String
        Get
            ' The tooltip hook is keyed by the property name. VB's string = treats Nothing as
            ' equal to "", so both an empty reply and a Nothing reply fall back to the generic
            ' "Enter ..." text.
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.ExamSessionApplicant))
            If strReturn = "" Then
                strReturn = "Enter ExamSessionApplicant"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSessionApplicant
    <VSEditor("tblExamSessionApplicant", "PupilId")>
    Public Property PupilId As Guid
        Get
            ' Same precedence as the other Guid getters: the fixed design-mode value wins, then
            ' the model value, then the Guid default when no model is attached.
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilId
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Like every Guid, DateTime and Boolean setter here, this one has no early exit,
            ' because a value type cannot arrive as Nothing. The whole marking sequence always
            ' runs.
            Dim oldValue As Guid = ItemModel.PupilId
            If ChangePropertyValue(ItemModel.PupilId, value, NameOf(ItemModel.PupilId)) Then
                RaisePropertyChanged(NameOf(ItemModel.PupilId))
            End If
            ItemModel.MarkAsModified()
            ' Propagation is one way: this sets the collection's flag to True, and nothing in this
            ' class ever clears it.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.PupilId), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property PupilId_Label As String
        Get
            Dim strReturn As String = ""
            ' Uses the same label resolution as every field: a user override first, then the
            ' language lookup keyed by NameOf, so renaming the model property changes the lookup
            ' key too.
            If Not UserGetLabelDsc(NameOf(ItemModel.PupilId), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.PupilId), "Pupil Id")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property PupilId_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.PupilId))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    ' No emptiness test sits in the Edit branch, so PupilId stays visible under
                    ' UseInView in every view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property PupilId_ToolTip As String
        Get
            ' If the hook returns text, including whitespace, it is used as is. Only an empty or
            ' Nothing reply produces "Enter PupilId".
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.PupilId))
            If strReturn = "" Then
                strReturn = "Enter PupilId"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSessionApplicant
    <VSEditor("tblExamSessionApplicant", "Debtor")>
    Public Property Debtor As Guid
        Get
            ' Debtor follows the same getter pattern. With no model attached it reads back as the
            ' Guid default, like the other key fields.
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' ItemModel must be non-null here, so the Debtor setter must not be bound to a row
            ' whose model has not yet been assigned.
            Dim oldValue As Guid = ItemModel.Debtor
            If ChangePropertyValue(ItemModel.Debtor, value, NameOf(ItemModel.Debtor)) Then
                RaisePropertyChanged(NameOf(ItemModel.Debtor))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.Debtor), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.Debtor), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.Debtor), "Debtor")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Resolution for Debtor ends in True on both UseInView paths, so only a NotVisible
            ' answer or an unhandled enum value hides it.
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            ' Keyed by NameOf(ItemModel.Debtor). Unlike the contact-name tooltips further down,
            ' this key is not shared with any other property.
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.Debtor))
            If strReturn = "" Then
                strReturn = "Enter Debtor"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSessionApplicant
    <VSEditor("tblExamSessionApplicant", "Booker")>
    Public Property Booker As Guid
        Get
            ' Booker's getter mirrors Debtor's: a fixed value in design mode, otherwise the model
            ' field or the Guid default.
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Booker
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim oldValue As Guid = ItemModel.Booker
            If ChangePropertyValue(ItemModel.Booker, value, NameOf(ItemModel.Booker)) Then
                RaisePropertyChanged(NameOf(ItemModel.Booker))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.Booker), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property Booker_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.Booker), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.Booker), "Booker")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            ' Booker carries no Edit-mode emptiness rule, so under UseInView it is always shown.
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.Booker))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property Booker_ToolTip As String
        Get
            ' Each Guid field's tooltip is resolved independently by its own property name.
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.Booker))
            If strReturn = "" Then
                strReturn = "Enter Booker"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSessionApplicant
    <VSEditor("tblExamSessionApplicant", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            ' The sample text is returned as is in design mode. Neither getter nor setter applies
            ' the attribute's MaxLength of 1.
            If isDesignMode Then Return "(Status Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Status
            Else
                ' On the string fields, unlike the value-type fields, this Nothing is a real null
                ' reference, so bound consumers may receive null when no model is attached.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value leaves before anything is read or marked, so a null from a binding
            ' changes neither the model nor any modified flag. An empty string is accepted and
            ' stored.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.Status
            ' The setter does no length check against MaxLength:=1, so a longer string reaches the
            ' model unchanged.
            If ChangePropertyValue(ItemModel.Status, value, NameOf(ItemModel.Status)) Then
                RaisePropertyChanged(NameOf(ItemModel.Status))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.Status), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property Status_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.Status), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.Status), "Status")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If Status = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property Status_ToolTip As String
        Get
            ' Tooltip override keyed by "Status". The default text names the raw property, not the
            ' translated label.
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.Status))
            If strReturn = "" Then
                strReturn = "Enter Status"
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' A user hook can supply the whole string. Otherwise the value is formatted as two-digit day,
    ''' abbreviated month name and two-digit year, with the month name taken from the thread's UI
    ''' culture rather than its formatting culture.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Formatted() As String
        Get
            Dim strReturn As String = ""
            If Not UserGetFormattedValue(NameOf(ItemModel.ApplicationDateTime), strReturn) Then
                ' This reads the ApplicationDateTime property, not ItemModel directly, so design
                ' mode formats the fixed design date and a missing model formats the DateTime
                ' default.
                strReturn = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSessionApplicant
    <VSEditor("tblExamSessionApplicant", "ApplicationDateTime")>
    Public Property ApplicationDateTime As DateTime
        Get
            ' CDate converts this text using the current culture's date parsing rules.
            If isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationDateTime
            Else
                ' Nothing for a DateTime is its default, the minimum date, which is the value the
                ' Edit-mode visibility test compares against.
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            Dim oldValue As DateTime = ItemModel.ApplicationDateTime
            ' Both the raw and the formatted notification are raised only on an actual change, so
            ' the formatted text stays in step with the value. Any new property derived from this
            ' date needs its own raise here.
            If ChangePropertyValue(ItemModel.ApplicationDateTime, value, NameOf(ItemModel.ApplicationDateTime)) Then
                RaisePropertyChanged(NameOf(ItemModel.ApplicationDateTime))
                RaisePropertyChanged(NameOf(ApplicationDateTime_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ApplicationDateTime), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.ApplicationDateTime), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.ApplicationDateTime), "Application Date Time")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.ApplicationDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    ' In Edit mode, an ApplicationDateTime equal to Nothing, the DateTime default,
                    ' is hidden. A real date, or any non-Edit view, is shown.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If ApplicationDateTime = Nothing Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            ' If no tooltip override is found, the fallback text is used whatever the date's value
            ' is.
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.ApplicationDateTime))
            If strReturn = "" Then
                strReturn = "Enter ApplicationDateTime"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSessionApplicant
    <VSEditor("tblExamSessionApplicant", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef As String
        Get
            ' The design-mode string ignores MaxLength:=20 just as the setter does.
            If isDesignMode Then Return "(ApplicationRef Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationRef
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Null guard: a Nothing assignment is dropped silently, leaving the previous reference
            ' and all flags as they were.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ApplicationRef
            ' The reference is 20 characters at most per the attribute, but the value goes to
            ' ChangePropertyValue without any truncation.
            If ChangePropertyValue(ItemModel.ApplicationRef, value, NameOf(ItemModel.ApplicationRef)) Then
                RaisePropertyChanged(NameOf(ItemModel.ApplicationRef))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ApplicationRef), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.ApplicationRef), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.ApplicationRef), "Application Ref")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.ApplicationRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    ' ApplicationRef in Edit mode is shown only when non-empty. Outside Edit,
                    ' UseInView always shows it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If ApplicationRef = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property ApplicationRef_ToolTip As String
        Get
            ' The tooltip key is the property name, so an override for ApplicationRef affects only
            ' this field.
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.ApplicationRef))
            If strReturn = "" Then
                strReturn = "Enter ApplicationRef"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSession
    <VSEditor("tblExamSession", "ExamSession")>
    Public Property ExamSession As Guid
        Get
            ' ExamSession is attributed to tblExamSession, yet its getter and setter use the same
            ' single ItemModel as the applicant fields.
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ExamSession
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The ExamSession setter marks the row and its collection modified like any other
            ' field.
            Dim oldValue As Guid = ItemModel.ExamSession
            If ChangePropertyValue(ItemModel.ExamSession, value, NameOf(ItemModel.ExamSession)) Then
                RaisePropertyChanged(NameOf(ItemModel.ExamSession))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ExamSession), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.ExamSession), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.ExamSession), "Exam Session")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.ExamSession))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    ' As with the other Guid fields, ExamSession has no emptiness rule in Edit
                    ' mode, so UseInView shows it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property ExamSession_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.ExamSession))
            If strReturn = "" Then
                strReturn = "Enter ExamSession"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSession
    <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
    Public Property ExamSessionStatus As String
        Get
            ' Another one-character status, with the same unchecked MaxLength and null-skipping
            ' setter as Status.
            If isDesignMode Then Return "(ExamSessionStatus Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ExamSessionStatus
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing leaves before oldValue is read, so no PropertyModified call is made for a
            ' rejected null.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ExamSessionStatus
            If ChangePropertyValue(ItemModel.ExamSessionStatus, value, NameOf(ItemModel.ExamSessionStatus)) Then
                RaisePropertyChanged(NameOf(ItemModel.ExamSessionStatus))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ExamSessionStatus), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property ExamSessionStatus_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.ExamSessionStatus), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.ExamSessionStatus), "Exam Session Status")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property ExamSessionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.ExamSessionStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    ' An empty ExamSessionStatus is hidden only in Edit mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If ExamSessionStatus = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property ExamSessionStatus_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.ExamSessionStatus))
            If strReturn = "" Then
                strReturn = "Enter ExamSessionStatus"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSession
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
    Public Property ExamSessionDsc As String
        Get
            ' The design-mode string is returned even though it exceeds nothing here. Length
            ' limits are never checked by these accessors.
            If isDesignMode Then Return "(ExamSessionDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ExamSessionDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The null skip applies here as on every String setter in this class.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.ExamSessionDsc
            If ChangePropertyValue(ItemModel.ExamSessionDsc, value, NameOf(ItemModel.ExamSessionDsc)) Then
                RaisePropertyChanged(NameOf(ItemModel.ExamSessionDsc))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ExamSessionDsc), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property ExamSessionDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.ExamSessionDsc), strReturn) Then
                ' This literal caption is the same one ExamSession_Label uses, so unless a
                ' language entry or user label overrides it, both fields show the same text.
                strReturn = GetLanguageString(NameOf(ItemModel.ExamSessionDsc), "Exam Session")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property ExamSessionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.ExamSessionDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' In Edit mode an empty description hides the field, and in any other mode
                        ' it stays visible.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If ExamSessionDsc = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property ExamSessionDsc_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.ExamSessionDsc))
            If strReturn = "" Then
                strReturn = "Enter ExamSessionDsc"
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Same two-stage formatting as ApplicationDateTime_Formatted: the hook first, then the
    ''' dd-MMM-yy pattern under the UI culture, applied to the StartDate property.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim strReturn As String = ""
            If Not UserGetFormattedValue(NameOf(ItemModel.StartDate), strReturn) Then
                strReturn = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSession
    <VSEditor("tblExamSession", "StartDate")>
    Public Property StartDate As DateTime
        Get
            ' The design-mode date is parsed by CDate under the current culture, the same as for
            ' the other date fields.
            If isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            Dim oldValue As DateTime = ItemModel.StartDate
            ' StartDate_Formatted is notified along with StartDate only when ChangePropertyValue
            ' reports a change, so formatted bindings refresh exactly when the raw value does.
            If ChangePropertyValue(ItemModel.StartDate, value, NameOf(ItemModel.StartDate)) Then
                RaisePropertyChanged(NameOf(ItemModel.StartDate))
                RaisePropertyChanged(NameOf(StartDate_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.StartDate), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.StartDate), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.StartDate), "Start Date")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    ' An unset StartDate, equal to the DateTime default, is hidden in Edit mode
                    ' and shown in every other mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If StartDate = Nothing Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.StartDate))
            If strReturn = "" Then
                strReturn = "Enter StartDate"
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' The EndDate formatter reads the EndDate property, so it follows the same design-mode and
    ''' missing-model paths as the getter.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted() As String
        Get
            Dim strReturn As String = ""
            If Not UserGetFormattedValue(NameOf(ItemModel.EndDate), strReturn) Then
                strReturn = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return strReturn
        End Get
    End Property

    '-- tblExamSession
    <VSEditor("tblExamSession", "EndDate")>
    Public Property EndDate As DateTime
        Get
            If isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EndDate
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            Dim oldValue As DateTime = ItemModel.EndDate
            ' As with the other date setters, two notifications are raised on change, and the
            ' marking steps afterwards run unconditionally.
            If ChangePropertyValue(ItemModel.EndDate, value, NameOf(ItemModel.EndDate)) Then
                RaisePropertyChanged(NameOf(ItemModel.EndDate))
                RaisePropertyChanged(NameOf(EndDate_Formatted))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.EndDate), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property EndDate_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.EndDate), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.EndDate), "End Date")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.EndDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    ' The Edit-mode emptiness test matches StartDate's, so an empty range shows
                    ' neither date while editing.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If EndDate = Nothing Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property EndDate_ToolTip As String
        Get
            Dim strReturn As String = UserDefinedToolTip(NameOf(ItemModel.EndDate))
            If strReturn = "" Then
                strReturn = "Enter EndDate"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
    Public Property DebtorTitle As String
        Get
            ' DebtorTitle and BookerTitle return identical design-mode text, so the two columns
            ' look the same in a designer.
            If isDesignMode Then Return "(Title Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorTitle
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Null assignments to DebtorTitle are ignored, and the attribute's 10-character limit
            ' is not checked by the setter.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.DebtorTitle
            If ChangePropertyValue(ItemModel.DebtorTitle, value, NameOf(ItemModel.DebtorTitle)) Then
                RaisePropertyChanged(NameOf(ItemModel.DebtorTitle))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.DebtorTitle), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property DebtorTitle_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.DebtorTitle), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.DebtorTitle), "Debtor Title")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property DebtorTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.DebtorTitle))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' In Edit mode an empty debtor title hides the field.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If DebtorTitle = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property DebtorTitle_ToolTip As String
        Get
            ' The tooltip key is the literal "Title" rather than NameOf, so DebtorTitle and
            ' BookerTitle share one override. Changing it changes both, while their labels stay
            ' separate.
            Dim strReturn As String = UserDefinedToolTip("Title")
            If strReturn = "" Then
                strReturn = "Enter Title"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName As String
        Get
            ' All three FirstName properties, Debtor, Booker and Pupil, return the same
            ' design-mode text.
            If isDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is skipped. An empty string clears the stored name and marks the row
            ' modified.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.DebtorFirstName
            If ChangePropertyValue(ItemModel.DebtorFirstName, value, NameOf(ItemModel.DebtorFirstName)) Then
                RaisePropertyChanged(NameOf(ItemModel.DebtorFirstName))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.DebtorFirstName), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.DebtorFirstName), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.DebtorFirstName), "Debtor First Name")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.DebtorFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' An empty first name is hidden only in Edit mode.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If DebtorFirstName = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            ' The "FirstName" key is shared by DebtorFirstName, BookerFirstName and
            ' PupilFirstName, so one UserDefinedToolTip answer serves all three.
            Dim strReturn As String = UserDefinedToolTip("FirstName")
            If strReturn = "" Then
                strReturn = "Enter FirstName"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName As String
        Get
            If isDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The null skip keeps a cleared binding from overwriting the last name with Nothing.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.DebtorLastName
            If ChangePropertyValue(ItemModel.DebtorLastName, value, NameOf(ItemModel.DebtorLastName)) Then
                RaisePropertyChanged(NameOf(ItemModel.DebtorLastName))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.DebtorLastName), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.DebtorLastName), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.DebtorLastName), "Debtor Last Name")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.DebtorLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' In Edit mode an empty DebtorLastName is hidden.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If DebtorLastName = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            ' "LastName" is shared by the debtor, booker and pupil last-name tooltips.
            Dim strReturn As String = UserDefinedToolTip("LastName")
            If strReturn = "" Then
                strReturn = "Enter LastName"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public Property DebtorContactName As String
        Get
            If isDesignMode Then Return "(ContactName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorContactName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A 100-character limit is declared on the attribute, but only the null check is
            ' applied here.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.DebtorContactName
            If ChangePropertyValue(ItemModel.DebtorContactName, value, NameOf(ItemModel.DebtorContactName)) Then
                RaisePropertyChanged(NameOf(ItemModel.DebtorContactName))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.DebtorContactName), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property DebtorContactName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.DebtorContactName), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.DebtorContactName), "Debtor Contact Name")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.DebtorContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' An empty contact name is hidden while editing.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If DebtorContactName = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property DebtorContactName_ToolTip As String
        Get
            ' The key "ContactName" is not prefixed with Debtor, unlike the label lookup.
            Dim strReturn As String = UserDefinedToolTip("ContactName")
            If strReturn = "" Then
                strReturn = "Enter ContactName"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "DebtorIndividual")>
    Public Property DebtorIndividual As Boolean
        Get
            ' In design mode the flag reads False without consulting the model.
            If isDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorIndividual
            Else
                ' For Boolean, Nothing converts to False, so a missing model reads as not
                ' individual.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' A Boolean setter cannot receive Nothing, so it has no early exit and always marks
            ' the row modified.
            Dim oldValue As Boolean = ItemModel.DebtorIndividual
            If ChangePropertyValue(ItemModel.DebtorIndividual, value, NameOf(ItemModel.DebtorIndividual)) Then
                RaisePropertyChanged(NameOf(ItemModel.DebtorIndividual))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.DebtorIndividual), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property DebtorIndividual_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.DebtorIndividual), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.DebtorIndividual), "Debtor Individual")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property DebtorIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.DebtorIndividual))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    ' There is no empty test for this flag, so a False value stays visible in Edit
                    ' mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property DebtorIndividual_ToolTip As String
        Get
            ' Keyed as "Individual", not by the full property name.
            Dim strReturn As String = UserDefinedToolTip("Individual")
            If strReturn = "" Then
                strReturn = "Enter Individual"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "BookerTitle", MaxLength:=10)>
    Public Property BookerTitle As String
        Get
            ' BookerTitle uses the same design text as DebtorTitle.
            If isDesignMode Then Return "(Title Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.BookerTitle
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nulls are dropped here just as in the debtor setters.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.BookerTitle
            If ChangePropertyValue(ItemModel.BookerTitle, value, NameOf(ItemModel.BookerTitle)) Then
                RaisePropertyChanged(NameOf(ItemModel.BookerTitle))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.BookerTitle), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property BookerTitle_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.BookerTitle), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.BookerTitle), "Booker Title")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property BookerTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.BookerTitle))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' An empty booker title is hidden only in Edit mode.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If BookerTitle = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property BookerTitle_ToolTip As String
        Get
            ' This shares the "Title" tooltip key with DebtorTitle_ToolTip.
            Dim strReturn As String = UserDefinedToolTip("Title")
            If strReturn = "" Then
                strReturn = "Enter Title"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "BookerFirstName", MaxLength:=30)>
    Public Property BookerFirstName As String
        Get
            If isDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.BookerFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value for the booker's first name leaves the model untouched.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.BookerFirstName
            If ChangePropertyValue(ItemModel.BookerFirstName, value, NameOf(ItemModel.BookerFirstName)) Then
                RaisePropertyChanged(NameOf(ItemModel.BookerFirstName))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.BookerFirstName), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property BookerFirstName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.BookerFirstName), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.BookerFirstName), "Booker First Name")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property BookerFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.BookerFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' In Edit mode an empty BookerFirstName returns False.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If BookerFirstName = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property BookerFirstName_ToolTip As String
        Get
            ' One of the three tooltips driven by the shared "FirstName" key.
            Dim strReturn As String = UserDefinedToolTip("FirstName")
            If strReturn = "" Then
                strReturn = "Enter FirstName"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "BookerLastName", MaxLength:=30)>
    Public Property BookerLastName As String
        Get
            If isDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.BookerLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The setter follows the same null guard and unconditional marking as the other
            ' contact names.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.BookerLastName
            If ChangePropertyValue(ItemModel.BookerLastName, value, NameOf(ItemModel.BookerLastName)) Then
                RaisePropertyChanged(NameOf(ItemModel.BookerLastName))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.BookerLastName), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property BookerLastName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.BookerLastName), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.BookerLastName), "Booker Last Name")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property BookerLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.BookerLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' An empty BookerLastName is hidden while editing.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If BookerLastName = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property BookerLastName_ToolTip As String
        Get
            ' This shares the "LastName" tooltip key with the debtor and pupil last names.
            Dim strReturn As String = UserDefinedToolTip("LastName")
            If strReturn = "" Then
                strReturn = "Enter LastName"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If isDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A null pupil first name is ignored, and an empty string is stored.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.PupilFirstName
            If ChangePropertyValue(ItemModel.PupilFirstName, value, NameOf(ItemModel.PupilFirstName)) Then
                RaisePropertyChanged(NameOf(ItemModel.PupilFirstName))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.PupilFirstName), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.PupilFirstName), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.PupilFirstName), "Pupil First Name")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.PupilFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' In Edit mode an empty pupil first name is hidden.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If PupilFirstName = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' This tooltip comes from the same "FirstName" key as the debtor and booker names.
            Dim strReturn As String = UserDefinedToolTip("FirstName")
            If strReturn = "" Then
                strReturn = "Enter FirstName"
            End If
            Return strReturn
        End Get
    End Property

    '-- tblContact
    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If isDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value for the pupil's last name is dropped before any flag is set.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.PupilLastName
            If ChangePropertyValue(ItemModel.PupilLastName, value, NameOf(ItemModel.PupilLastName)) Then
                RaisePropertyChanged(NameOf(ItemModel.PupilLastName))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.PupilLastName), oldValue, True)
        End Set
    End Property

    '-- prop label
    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc(NameOf(ItemModel.PupilLastName), strReturn) Then
                strReturn = GetLanguageString(NameOf(ItemModel.PupilLastName), "Pupil Last Name")
            End If
            Return strReturn
        End Get
    End Property

    '-- prop visible
    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ItemModel.PupilLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseInView
                    Select Case ViewMode
                        ' An empty PupilLastName hides the field only in Edit mode.
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            '-- modify
                            If PupilLastName = "" Then Return False
                            '-- modify
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    '-- prop tooltip
    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' This completes the set of three last-name tooltips that read the shared "LastName"
            ' key.
            Dim strReturn As String = UserDefinedToolTip("LastName")
            If strReturn = "" Then
                strReturn = "Enter LastName"
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property FormWidth() As Integer
        Get
            ' The hook is called twice, once to test and once to return, so it should give the
            ' same answer both times. For example, a hook value of 1024 returns 1024, while 0 or
            ' any negative number falls back to 800.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight() As Integer
        Get
            ' Same rule as FormWidth: a positive hook value wins, and otherwise the height is 300.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 300
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            ' When there is no ParentCollection, as in design mode, this returns Nothing instead
            ' of throwing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' The container is read through the collection, so this item never holds its own
            ' reference to it.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    Public Sub New(ParentCollection As ExamSessionApplicant_SelectByContactViewModelCollection, Attach As Boolean)

        ' In design mode neither ParentCollection nor Attached is assigned and the item is not
        ' added to any list. Outside design mode, Attach True requires a non-null collection
        ' because vmList is read without a check.
        If Not isDesignMode Then
            ' Always child of a collection
            Me.ParentCollection = ParentCollection
            ' Self attach if required
            Me.Attached = Attach
            ' -- if attaching then add this viewmodel to the list in the collection viewmodel (vmList)
            If Attach Then Me.ParentCollection.vmList.Add(Me)
        End If

        ' This span will contain code that must not be altered by CodeBuilder and would normally be placed in New()
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Runs from the constructor in both modes. The tab index and item type description are set
    ''' first so they exist even in a designer.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "ExamSessionApplicant_SelectByContacts"

        ' Everything below this point runs only at runtime.
        If isDesignMode Then Exit Sub

        ' The toolbar is built only outside design mode, after ItemTypeDsc has been set.
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Each read builds a fresh collection and item, so callers get a new object every time rather
    ''' than a shared instance.
    ''' </summary>
    Public Shared ReadOnly Property ExamSessionApplicant_SelectByContactViewModel_DesignMode As ExamSessionApplicant_SelectByContactViewModel
        Get
            ' initialise a ExamSessionApplicant_SelectByContactViewModel - used for design mode data binding
            Dim ret As New ExamSessionApplicant_SelectByContactViewModel(New ExamSessionApplicant_SelectByContactViewModelCollection(), True)
            ' whilst in design - the itemcontroller's ItemsModel may be nothing
            Dim m As New ExamSessionApplicant_SelectByContactModel
            ' The constructor never sets ItemModel, so the model is assigned here. Without it the
            ' setters would fail on their unguarded ItemModel reads.
            ret.ItemModel = m
            ' The returned item is attached to its own throwaway collection when not in design
            ' mode, because it was built with Attach True.
            Return ret
        End Get
    End Property


End Class
