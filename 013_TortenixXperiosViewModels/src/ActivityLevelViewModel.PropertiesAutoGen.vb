' Presents the activity level record to the UI: each data property reads from the loaded item
' model, falls back to the lookup view model when no item is loaded, and returns fixed values in
' design mode. Setters write only into the item model, raise change notification when
' ChangePropertyValue reports a change, and always report the edit through PropertyModified. For
' each field, the _Label, _Visible and _ToolTip properties first ask the user-code hooks and use
' language-string defaults only when those give nothing. DisplayName and AbbrvDsc build on the
' same precedence, so the caption follows the description field unless user code or a lookup view
' model supplies one.
#Region "Imports Statements"
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
#End Region

Partial Public Class ActivityLevelViewModel
    '  Extract ActivityLevel
    '  Extract ActivityLevelDsc
#Region "Properties"


    <VSEditor("tblActivityLevel", "ActivityLevel")>
    Public Property ActivityLevel As System.Guid
        Get

            ' Precedence is design mode, then the loaded ItemModel, then the lookup view model's
            ' "ID" value. If neither model exists, Nothing gives the Guid structure's default
            ' value.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ActivityLevel
            ElseIf Me.LKActivityLevelViewModel IsNot Nothing Then
                Return Me.LKActivityLevelViewModel.GetValue(Of System.Guid)("ID")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As System.Guid)

            ' With no ItemModel loaded, the assignment is silently dropped. The lookup view model
            ' is read-only from this property.
            If (Me.ItemModel IsNot Nothing) Then

                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value that stood before the edit.
                Dim oldValue = Me.ItemModel.ActivityLevel

                If ChangePropertyValue(Me.ItemModel.ActivityLevel, value, "ActivityLevel") Then
                    RaisePropertyChanged("ActivityLevel")
                End If

                ' PropertyModified runs even when ChangePropertyValue reported no change. Only the
                ' PropertyChanged event depends on that result.
                PropertyModified(Of System.Guid)("ActivityLevel", oldValue, True)

            End If

        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Label As String
        Get

            ' UserGetLabelDsc fills strLabelDsc when user code defines a label, and returns False
            ' otherwise. In that case the language default replaces it.
            Dim strLabelDsc As String = ""

            'Check user defined lable/visibility.
            If UserGetLabelDsc("ActivityLevel", strLabelDsc) = False Then

                'Return default enumeration lable.
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")

            End If

            Return strLabelDsc

        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get

            ' Hide and Show from user code win outright. Under Notspecified every view mode shows
            ' the field. Any other enum value falls through to the final Return False.
            Select Case UserCodeCheckVisibility("ActivityLevel")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else

                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get

            'Check user defined tool tips.
            Dim strTip As String = UserDefinedToolTip("ActivityLevel")

            ' Under VB string comparison, Nothing equals "", so a Nothing tip also falls back to
            ' the language string.
            If strTip = "" Then
                strTip = XperiosLanguage.GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level")
            End If

            Return strTip

        End Get
    End Property

    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public Property ActivityLevelDsc As String
        Get

            If Bootstrapper.IsDesignMode Then
                ' Design mode shows the field name in brackets, for example "(ActivityLevelDsc
                ' Value)".
                Return "(" & "ActivityLevelDsc" & " Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ActivityLevelDsc
            ElseIf Me.LKActivityLevelViewModel IsNot Nothing Then
                Return Me.LKActivityLevelViewModel.GetValue(Of String)("ActivityLevelDsc")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)

            ' Unlike the ActivityLevel setter, assigning Nothing is ignored here, so the stored
            ' description can't be cleared to Nothing through this property.
            If value IsNot Nothing AndAlso (Me.ItemModel IsNot Nothing) Then

                Dim oldValue = Me.ItemModel.ActivityLevelDsc

                If ChangePropertyValue(Me.ItemModel.ActivityLevelDsc, value, "ActivityLevelDsc") Then
                    RaisePropertyChanged("ActivityLevelDsc")
                End If

                PropertyModified(Of String)("ActivityLevelDsc", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ActivityLevelDsc_Label As String
        Get

            Dim strLabelDsc As String = ""

            'Check user defined lable/visibility.
            If UserGetLabelDsc("ActivityLevelDsc", strLabelDsc) = False Then

                'Return default enumeration lable.
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityLevelDsc", "Activity Level")

            End If

            Return strLabelDsc

        End Get
    End Property

    Public ReadOnly Property ActivityLevelDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityLevelDsc")

                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        ' In read-only view mode an empty description hides the field. Because
                        ' Nothing = "" is True in VB, a missing description hides it too. Every
                        ' other mode shows it.
                        Case TortenixCoreEnums.ViewModeEnum.View

                            If ActivityLevelDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else

                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ActivityLevelDsc_ToolTip As String
        Get

            'Check user defined tool tips.
            Dim strTip As String = UserDefinedToolTip("ActivityLevelDsc")

            If strTip = "" Then
                strTip = XperiosLanguage.GetLanguageString("ActivityLevelDsc_ToolTip", "Enter Activity Level")
            End If

            Return strTip

        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get

            ' Design mode short-circuits before any user code or lookup access.
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            End If

            'Check user defined lable/visibility.
            Dim strAbbrvDsc As String = GetAbbrv()

            ' Fallback order: a user-code abbreviation, then the lookup view model's own AbbrvDsc,
            ' then an abbreviation built from DisplayName.
            If strAbbrvDsc = "" Then

                If Me.LKViewModel Is Nothing Then
                    strAbbrvDsc = Tortenix.Xperios.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    strAbbrvDsc = Me.LKViewModel.AbbrvDsc
                End If

            End If

            Return strAbbrvDsc

        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get

            'Check user defined lable/visibility.
            Dim strDisplayName As String = GetDisplayName()

            ' When user code gives no name, a lookup view model's DisplayName takes priority over
            ' the description. Without one, a blank description on a newly added item becomes
            ' "Adding New Record".
            If strDisplayName = "" Then

                If Me.LKViewModel Is Nothing Then
                    strDisplayName = If(ActivityLevelDsc Is Nothing, "", ActivityLevelDsc)

                    If strDisplayName = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded = True Then
                        strDisplayName = "Adding New Record"

                    End If
                Else
                    strDisplayName = Me.LKViewModel.DisplayName
                End If

            End If

            Return strDisplayName

        End Get

    End Property
#End Region
#Region "Readonly Properties"

    ''' <summary>
    ''' The property getters above read through this typed view of LKViewModel when no ItemModel is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property LKActivityLevelViewModel As LKActivityLevelViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#End Region
End Class
