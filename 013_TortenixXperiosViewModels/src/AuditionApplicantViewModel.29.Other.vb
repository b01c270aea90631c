Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

Partial Public Class AuditionApplicantViewModel
    '--------------------------------------------------------
    '----- Class Member: AuditionApplicant.AuditionTimeSlot
    '--------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "AuditionTimeSlot")>
    Public Property AuditionTimeSlot As Guid?
        Get
            If BootStrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.AuditionTimeSlot.HasValue Then
                    Return ItemModel.AuditionTimeSlot
                Else
                    Return Nothing
                End If
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("AuditionTimeSlot")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then

                Dim oldValue As Guid? = ItemModel.AuditionTimeSlot
                If ChangePropertyValue(ItemModel.AuditionTimeSlot, value, "AuditionTimeSlot") Then
                    RaisePropertyChanged("AuditionTimeSlot")
                    ' Insert-mode visibility and the lookup property both follow this key, so they
                    ' are refreshed with it.
                    RaisePropertyChanged("AuditionTimeSlot_Visible")
                    RaisePropertyChanged("AuditionTimeSlot_AuditionTimeSlotLK")
                End If

                ItemModel.MarkAsModified()

                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AuditionTimeSlot", oldValue, True)
            End If

        End Set

    End Property


    Public ReadOnly Property AuditionTimeSlot_Label As String
        Get
            Dim Val As String = ""

            If Not UserGetLabelDsc("AuditionTimeSlot", Val) Then
                Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
            Else
                Return Val
            End If

        End Get
    End Property


    Public Property AuditionTimeSlot_IsChecked As Boolean
        Get
            ' The box reflects only whether a slot is set; it has no state of its own.
            Return AuditionTimeSlot.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = AuditionTimeSlot_IsChecked
            ' Checking the box assigns no time slot, so the getter keeps returning False until a
            ' slot is set through AuditionTimeSlot itself.
            If value = False Then
                AuditionTimeSlot = Nothing
            End If

            ' Raised unconditionally so a bound check box re-reads HasValue. After a True
            ' assignment with no slot, it reverts to unchecked.
            RaisePropertyChanged("AuditionTimeSlot_IsChecked")
            RaisePropertyChanged("AuditionTimeSlot_Visible")
            PropertyModified("AuditionTimeSlot_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionTimeSlot_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessApplication
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertItem Then
                        ' A new item hides the time slot until one is chosen. Existing items
                        ' always show it under this rule.
                        If Not AuditionTimeSlot.HasValue Then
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

    Public ReadOnly Property AuditionTimeSlot_ToolTip As String
        Get
            Dim Val As String = UserDefinedToolTip("AuditionTimeSlot")
            If Val = "" Then Val = ""
            Return Val
        End Get
    End Property


End Class
