' Wraps one School_UpdateLastSLANotificationModel as a list item whose only editable field,
' LinesUpdated, comes with a label, visibility rule and tooltip. When built with Attach set
' outside design mode, the item links to its School_UpdateLastSLANotificationViewModelCollection
' and appends itself to that collection's VmList. Edits to LinesUpdated flow into the model and
' then mark the model, the item and, when attached, the parent collection as modified. The parent
' updateable and container view models are reached only through the parent collection.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core
Imports System.ComponentModel

Public Class School_UpdateLastSLANotificationViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Casts the base ParentListCollection; this is Nothing for items built in design mode, because
    ''' the constructor skips assigning it there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As School_UpdateLastSLANotificationViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

#Region "NEW TEMPLATE"

    ''' <summary>
    ''' Typed view over ItemModelBase, which holds the reference, so setting either one changes what
    ''' the other returns.
    ''' </summary>
    Public Property ItemModel As School_UpdateLastSLANotificationModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As School_UpdateLastSLANotificationModel)
            Me.ItemModelBase = value
        End Set
    End Property

    Public Sub New(ByVal ParentCollection As School_UpdateLastSLANotificationViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()

        ' In design mode the item is neither linked nor attached, so it gets no VmList entry and
        ' Attached keeps its default.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach

            ' The item registers itself here, so the collection's Add method and its load loop
            ' only construct items and never add them to VmList.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        Me.ItemTypeDsc = "School_UpdateLastSLANotifications"

        Me.InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property School_UpdateLastSLANotificationViewModel_DesignMode As School_UpdateLastSLANotificationViewModel
        Get
            Dim DesignViewModel As School_UpdateLastSLANotificationViewModel

            ' Attach is passed as True, but in design mode the constructor ignores both arguments,
            ' so the new collection gets no entry.
            DesignViewModel = New School_UpdateLastSLANotificationViewModel(New School_UpdateLastSLANotificationViewModelCollection, True)
            Dim schooll_updatelastslanotificationmodel As New School_UpdateLastSLANotificationModel
            DesignViewModel.ItemModelBase = schooll_updatelastslanotificationmodel

            Return DesignViewModel
        End Get
    End Property
#End Region

    <VSEditor("", "LinesUpdated")>
    Public Property LinesUpdated As Integer
        Get
            ' Design surfaces show a fixed sample value of 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Nothing converts to the Integer default, so an item without a model reads 0.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.LinesUpdated
        End Get
        Set(ByVal value As Integer)
            ' With no model the assignment is dropped and nothing is marked modified.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim PrevVal = Me.ItemModel.LinesUpdated
            ' PrevVal is taken first so that PropertyModified below receives the old value. The
            ' change notice is raised only when ChangePropertyValue reports a change; for example,
            ' setting 5 over 5 raises none.
            If ChangePropertyValue(Me.ItemModel.LinesUpdated, value, "LinesUpdated") Then
                RaisePropertyChanged("LinesUpdated")
            End If
            ' Every call that gets this far sets the flags below, even when the value did not
            ' change.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If


            Me.Modified = True
            PropertyModified("LinesUpdated", PrevVal)
        End Set
    End Property

    Public ReadOnly Property LinesUpdated_Label As String
        Get
            Dim FieldCaption As String = ""
            ' A user-defined caption wins; otherwise the language string for "LinesUpdated" is
            ' looked up, with "Lines Updated" passed as the default text.
            If UserGetLabelDsc("LinesUpdated", FieldCaption) Then Return FieldCaption
            Return XperiosLanguage.GetLanguageString("LinesUpdated", "Lines Updated")
        End Get
    End Property


    Public ReadOnly Property LinesUpdated_Visible As Boolean
        Get
            ' User code decides first, and only ClearOrDefault looks at the view mode. In Clear
            ' mode a value of 0 hides the field and any other value, such as 3, shows it; outside
            ' Clear mode the field is shown. Any result not matched falls through to False.
            Select Case UserCodeCheckVisibility("LinesUpdated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible_InUserCode, TortenixCoreEnums.CheckVisibilityEnum.NotDefined_InUserCode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_InUserCode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ClearOrDefault_InUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Clear Then
                        If LinesUpdated = 0 Then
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

    Public ReadOnly Property LinesUpdated_ToolTip As String
        Get
            Dim Tip As String
            Tip = UserDefinedToolTip("LinesUpdated")
            ' An empty user tooltip falls back to a fixed prompt.
            If Tip = "" Then Return "Enter LinesUpdated"
            Return Tip
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Both parent accessors return Nothing for a detached or design-mode item instead of
            ' failing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
End Class
