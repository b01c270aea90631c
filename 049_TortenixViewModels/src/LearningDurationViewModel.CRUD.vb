' Exposes each field of a learning duration record card as bindable properties. Each value
' property reads from `ItemModel` first and from the lookup view model when no model is loaded.
' Writes go through `ChangePropertyValue`, raise a change notification, and report the old value
' to `PropertyModified`. Companion `_Label`, `_Visible` and `_ToolTip` properties ask the
' user-code hooks first and fall back to built-in defaults. `DisplayName`, `AbbrvDsc` and the form
' size properties derive captions and dialog dimensions the same way.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models

Partial Public Class LearningDurationViewModel

    Inherits RecordCardBaseViewModel(Of LearningDurationModel)


    <VSEditor("tblLearningDuration", "LearningDuration")>
    Public Property LearningDuration As Guid
        Set(value As Guid)
            ' The old value is captured before the change so `PropertyModified` can record it.
            ' Unlike the getter, the setter dereferences `ItemModel` without a check, so a model
            ' must already be loaded.
            Dim oldValue As Guid = ItemModel.LearningDuration
            If ChangePropertyValue(ItemModel.LearningDuration, value) Then
                RaisePropertyChanged(NameOf(LearningDuration))
            End If
            ' This runs even when `ChangePropertyValue` reports no change, so setting the same
            ' value still reaches `PropertyModified`.
            PropertyModified(NameOf(LearningDuration), oldValue, True)
        End Set
        Get

            ' A fixed placeholder lets the designer render the card without any data source.
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If


            ' The loaded record wins; the lookup view model only supplies a value when `ItemModel`
            ' is Nothing, as after `GetLookupItem` alone.
            If ItemModel IsNot Nothing Then Return ItemModel.LearningDuration

            If LKLearningDurationViewModel IsNot Nothing Then
                Return LKLearningDurationViewModel.GetValue(Of Guid)("ID")
            End If

            ' Returning Nothing from a Guid property yields the default Guid.
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property LearningDuration_Label As String
        Get
            Dim s As String = ""
            ' A label from the user hook takes priority; otherwise the ensemble text lookup is
            ' used, with "Learning Duration" as the fallback text.
            If Not UserGetLabelDsc(NameOf(LearningDuration), s) Then
                s = EnsembleViewModel.GetTextString(NameOf(LearningDuration), "Learning Duration")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property LearningDuration_Visible As Boolean
        Get
            ' `Hidden` gives False and `Show` gives True; `IfDataExists` depends on the view mode.
            ' Any other result reaches End Get and yields False.
            Select Case UserCodeCheckVisibility(NameOf(LearningDuration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDataExists
                    ' For the key field, both view-mode branches show the field, so `IfDataExists`
                    ' behaves like `Show`.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly : Return True
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property LearningDuration_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(LearningDuration))
            ' Without a user tooltip, the text is built from the property name, giving "Enter
            ' LearningDuration".
            If s = "" Then s = "Enter " & NameOf(LearningDuration)
            Return s
        End Get
    End Property


    <VSEditor("tblLearningDuration", "LearningDurationDsc", MaxLength:=30)>
    Public Property LearningDurationDsc As String
        Set(value As String)
            ' A Nothing value is ignored entirely, so no old value is recorded and nothing is
            ' raised; an empty string is still written.
            If value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.LearningDurationDsc
            If ChangePropertyValue(ItemModel.LearningDurationDsc, value) Then
                RaisePropertyChanged(NameOf(LearningDurationDsc))
            End If
            PropertyModified(NameOf(LearningDurationDsc), oldValue, True)
        End Set
        Get

            If isDesignMode Then Return "(LearningDurationDsc Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.LearningDurationDsc

            If LKLearningDurationViewModel IsNot Nothing Then
                Return LKLearningDurationViewModel.GetValue(Of String)("LearningDurationDsc")
            End If

            Return Nothing

        End Get
    End Property

    Public ReadOnly Property LearningDurationDsc_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(LearningDurationDsc), s) Then
                s = EnsembleViewModel.GetTextString(NameOf(LearningDurationDsc), "Learning Duration")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property LearningDurationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LearningDurationDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDataExists
                    Select Case ViewMode
                        ' In a read-only view an empty or Nothing description hides the field; in
                        ' every other mode it stays visible.
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly : Return If(String.IsNullOrEmpty(LearningDurationDsc), False, True)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property LearningDurationDsc_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(LearningDurationDsc))
            If s = "" Then s = "Enter " & NameOf(LearningDurationDsc)
            Return s
        End Get
    End Property


    <VSEditor("tblLearningDuration", "Position")>
    Public Property Position As Integer
        Set(value As Integer)
            Dim oldValue As Integer = ItemModel.Position
            If ChangePropertyValue(ItemModel.Position, value) Then
                RaisePropertyChanged(NameOf(Position))
            End If
            PropertyModified(NameOf(Position), oldValue, True)
        End Set
        Get

            If isDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.Position

            If LKLearningDurationViewModel IsNot Nothing Then
                Return LKLearningDurationViewModel.GetValue(Of Integer)("Position")
            End If

            ' Nothing in an Integer property becomes 0.
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(Position), s) Then
                s = EnsembleViewModel.GetTextString(NameOf(Position), "Position")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Position))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfDataExists
                    Select Case ViewMode
                        ' Comparing with Nothing here means comparing with 0, so a record at
                        ' position 0 hides this field in a read-only view, while position 3 shows
                        ' it.
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly : Return If(Position = Nothing, False, True)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property Position_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(Position))
            If s = "" Then s = "Enter " & NameOf(Position)
            Return s
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get

            If isDesignMode Then Return "AB"

            ' Precedence is the user abbreviation, then the lookup view model's abbreviation, then
            ' one computed from `DisplayName`.
            Dim s As String = GetAbbrv()
            If s = "" Then
                If LKViewModel Is Nothing Then
                    s = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    s = LKViewModel.AbbrvDsc
                End If
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get

            ' Precedence is the user display name, then the lookup view model's name, then the
            ' description. A newly added record with an empty description shows "Adding New
            ' Record".
            Dim s As String = GetDisplayName()
            If s = "" Then
                If LKViewModel Is Nothing Then
                    s = IIf(LearningDurationDsc Is Nothing, "", LearningDurationDsc)
                    If s = "" AndAlso Not ItemModel Is Nothing AndAlso ItemModel.IsAdded Then s = "Adding New Record"
                Else
                    s = LKViewModel.DisplayName
                End If
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width is used as is; zero or a negative value falls back to 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as the width: a non-positive user height falls back to 320.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 320
            End If
        End Get
    End Property

End Class
