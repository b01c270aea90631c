' Wraps one Diary_UpdatePupilOffsetModel as a list row whose single editable value, Result, is
' read from and written to that model. A write to Result marks the model, this row and, if
' attached, the owning Diary_UpdatePupilOffsetViewModelCollection as modified, and passes the old
' value to PropertyModified. The label, visibility and tooltip properties use a user-defined
' setting when one exists and otherwise fall back to language strings. The constructor links the
' parent collection only outside design mode, so ParentCollection and RootViewModel depend on it
' having run that way.
Option Explicit On
Option Infer Off
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class Diary_UpdatePupilOffsetViewModel
    Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection() As Diary_UpdatePupilOffsetViewModelCollection
        Get
            ' Nothing when ParentListCollection was never set, which is the case when the
            ' constructor ran in design mode.
            Return CType(Me.ParentListCollection, Diary_UpdatePupilOffsetViewModelCollection)
        End Get
    End Property

    Public Property ItemModel() As Diary_UpdatePupilOffsetModel
        Get
            Return CType(Me.ItemModelBase, Diary_UpdatePupilOffsetModel)
        End Get
        Set(ByVal value As Diary_UpdatePupilOffsetModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "Result"
    <VSEditor("", "Result")>
    Public Property Result() As Integer
        Get
            ' Design mode always yields 1; with no model, Nothing converts to the Integer 0.
            If (BootStrapper.IsDesignMode = True) Then Return 1
            If (Not ItemModel Is Nothing) Then Return ItemModel.Result
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If (Not ItemModel Is Nothing) Then
                ' The old value is read before ChangePropertyValue runs so that PropertyModified
                ' can be given it.
                Dim PreviousValue As Integer = ItemModel.Result
                If ChangePropertyValue(ItemModel.Result, value, "Result") Then
                    RaisePropertyChanged("Result")
                End If
                ' These steps run whether or not ChangePropertyValue reported a change, so writing
                ' the same value still marks the model, the row and, if attached, the parent as
                ' modified.
                ItemModel.MarkAsModified()
                ' A detached row never flags its parent collection.
                If Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Result", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Result_Label() As String
        Get
            Dim sValue As String = ""
            If Not UserGetLabelDsc("Result", sValue) Then
                sValue = XperiosLanguage.GetLanguageString("Result", "Result")
            End If
            Return sValue
        End Get
    End Property

    Public ReadOnly Property Result_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Result")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Edit mode hides a zero Result. For example, Result 0 gives False and Result
                    ' 3 gives True, while every other view mode shows the field.
                    If (Me.ViewMode = FormViewModeEnum.Edit) Then

                        If (Me.Result = 0) Then
                            Return False
                        End If

                        Return True
                    End If

                    Return True

                ' Any visibility value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Result_ToolTip() As String
        Get
            Dim sResult As String = Me.UserDefinedToolTip("Result")
            If sResult = "" Then sResult = XperiosLanguage.GetLanguageString("Result_ToolTip", "Enter Result")
            Return sResult
        End Get
    End Property
#End Region

    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' A row with no parent collection has no root.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    Sub New(ByVal ParentCollection As Diary_UpdatePupilOffsetViewModelCollection, ByVal Attach As Boolean)

        ' In design mode no parent is linked and nothing is added to a list, but the item type is
        ' still set and initialisation still runs.
        If (BootStrapper.IsDesignMode = False) Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' An attached row adds itself to the parent's VmList here, so the caller does not need
            ' to add it.
            If (Attach = True) Then Me.ParentCollection.VmList.Add(Me)
        End If

        Me.ItemTypeDsc = "Diary_UpdatePupilOffsets"
        InitialiseViewModel()
    End Sub
End Class
