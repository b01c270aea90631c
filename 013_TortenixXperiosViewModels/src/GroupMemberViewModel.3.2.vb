' Exposes the VAT rate and VAT value of a group member, plus their labels and tooltips, and
' whether the linked academic year has progression open. The value getters read from the item
' model when one is attached. Without an item model they fall back to the lookup view model, and
' then to zero. The setters write through to the model, raise change notifications, and flag the
' item, the parent collection and this view model as modified. Labels and tooltips prefer
' user-defined text and otherwise use language strings with built-in defaults.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel

    Public Overrides Property VATRate As Single
        Get
            ' Design mode returns a fixed 1.0 so designers show a value without a loaded model.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                If Not ItemModel Is Nothing Then
                    ' The getter reads through a PupilActivityModel cast, while the setter writes
                    ' through a GroupMemberModel cast, so ItemModel must be compatible with both.
                    Return CType(ItemModel, PupilActivityModel).VATRate
                Else
                    If Not LKGroupMemberViewModel Is Nothing Then
                        Return LKGroupMemberViewModel.GetValue(Of Single)("VATRate")
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(value As Single)
            If Not ItemModel Is Nothing Then
                ' The old value is captured before the change so that PropertyModified can report
                ' the previous value.
                Dim OldValue As Single = CType(ItemModel, PupilActivityModel).VATRate
                ' Notifications for the raw and the formatted property are raised only when
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(CType(ItemModel, GroupMemberModel).VATRate, value, "VATRate") Then
                    RaisePropertyChanged("VATRate")
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ' These modification flags and the PropertyModified call run even when
                ' ChangePropertyValue returns False.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VATRate", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim Dsc As String = ""
            ' A user-defined label description in Dsc overrides the language string. Otherwise the
            ' key "VATRate" is looked up, with "VATRate" as its default text.
            If UserGetLabelDsc("VATRate", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim Txt As String = UserDefinedToolTip("VATRate")
            ' An empty user tooltip falls back to the language string, whose default is "Enter
            ' VATRate".
            If Txt = "" Then Txt = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            Return Txt
        End Get
    End Property
    ''' <summary>
    ''' Follows the same fallback order and modification steps as VATRate, but with Decimal values
    ''' and a design-mode value of 1.
    ''' </summary>
    Public Overrides Property VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return CType(ItemModel, PupilActivityModel).VATValue
                Else
                    If Not LKGroupMemberViewModel Is Nothing Then
                        Return LKGroupMemberViewModel.GetValue(Of Decimal)("VATValue")
                    Else
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Decimal = CType(ItemModel, PupilActivityModel).VATValue
                If ChangePropertyValue(CType(ItemModel, GroupMemberModel).VATValue, value, "VATValue") Then
                    RaisePropertyChanged("VATValue")
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VATValue", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("VATValue", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim Txt As String = UserDefinedToolTip("VATValue")
            If Txt = "" Then Txt = XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            Return Txt
        End Get
    End Property











    ''' <summary>
    ''' The null-conditional access yields Nothing instead of throwing when no academic year lookup
    ''' is loaded.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return AcademicYear_AcademicYearLK?.OpenProgression
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYear_OpenPupilProgression", Dsc) = False Then
                Return XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            Else
                Return Dsc
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
        Get
            ' Hide returns False, and both Show and Notspecified return True. Any other result
            ' reaches the final Return False.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select on ViewMode has no cases, so Notspecified always ends in True.
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Creates a lookup view model holding a new, empty LKGroupMemberModel and stores it in
    ''' LKViewModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKViewModel As New LKGroupMemberViewModel With {
            .LKGroupMemberModel = New LKGroupMemberModel()
        }
        Me.LKViewModel = LKViewModel
    End Sub

End Class
