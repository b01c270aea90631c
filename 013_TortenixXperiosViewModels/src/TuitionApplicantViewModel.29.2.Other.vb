' Lines of another version moved out of TuitionApplicantViewModel.29.2.vb (out of the build, see the vbproj)
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' This works the same way as AdditionalInformationForm_TortenixFormLK, keyed on
    ''' HireInformationForm and caching into its own field, so changes to one should be mirrored
    ''' in the other.
    ''' </summary>
    Public Property HireInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            Dim oGuid As Guid? = HireInformationForm
            If oGuid IsNot Nothing Then
                ' Inside a form view model, this returns the parent's own lookup entry, just
                ' as for the additional-information form, so both forms resolve to that same
                ' entry there.
                If ParentCollection?.ParentUpdateableViewModel?.GetType Is GetType(TortenixFormViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is refreshed only when it is empty or its ID no longer matches
                    ' HireInformationForm.
                    If m_HireInformationForm_TortenixFormLK Is Nothing _
                        OrElse m_HireInformationForm_TortenixFormLK.ID <> HireInformationForm Then

                        If ParentCollection IsNot Nothing Then
                            For Each oTortenixForm In ParentCollection.TortenixFormLK
                                If oTortenixForm.ID = HireInformationForm Then
                                    m_HireInformationForm_TortenixFormLK = oTortenixForm
                                    Exit For
                                End If
                            Next
                        Else
                            For Each oTortenixForm In TortenixFormLK
                                If oTortenixForm.ID = HireInformationForm Then
                                    m_HireInformationForm_TortenixFormLK = oTortenixForm
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_HireInformationForm_TortenixFormLK
                End If
            End If
            Return Nothing
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Assigning Nothing clears only the cached entry, not the stored
            ' HireInformationForm key.
            m_HireInformationForm_TortenixFormLK = value
            ' The Is Nothing test is needed because comparing a key that is Nothing with <>
            ' yields Nothing, which counts as False.
            If m_HireInformationForm_TortenixFormLK IsNot Nothing _
                AndAlso (HireInformationForm <> m_HireInformationForm_TortenixFormLK.ID _
                OrElse HireInformationForm Is Nothing) Then

                HireInformationForm = m_HireInformationForm_TortenixFormLK.ID
                ' This relies on ParentCollection being set whenever Attached is True.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property HireInformationForm_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.HireInformationForm_TortenixFormLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property HireInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                Return Me.HireInformationForm_TortenixFormLK?.TortenixFormDsc
            End If
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormDsc_Label As String
        Get
            Dim sStr As String = ""
            If UserGetLabelDsc("HireInformationForm_TortenixFormDsc", sStr) = False Then
                sStr = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return sStr
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A description that is Nothing equals "" in VB, so both hide the
                        ' field in View mode.
                        If HireInformationForm_TortenixFormDsc = "" Then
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
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property HireInformationForm_TortenixFormType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' With no linked hire form, the type reads 0.
                Return If(Me.HireInformationForm_TortenixFormLK?.TortenixFormType, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_Formatted As String
        Get
            Dim sStr As String = ""
            ' A user-configured formatted value overrides the built-in names. Numbers outside
            ' 1 to 8 give "".
            If UserGetFormattedValue("HireInformationForm_TortenixFormType", sStr) Then Return sStr
            Select Case HireInformationForm_TortenixFormType
                Case 1
                    Return "Audition Application"
                Case 2
                    Return "Event Application"
                Case 3
                    Return "Exam Application"
                Case 4
                    Return "Group Application"
                Case 5
                    Return "Tuition Application"
                Case 6
                    Return "Hire Application"
                Case 7
                    Return "Record Card"
                Case 8
                    Return "Note Of Interest"
            End Select

            Return ""
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_Label As String
        Get
            Dim sStr As String = ""
            If UserGetLabelDsc("HireInformationForm_TortenixFormType", sStr) = False Then
                sStr = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return sStr
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A type of 0 means no linked form, so the field is hidden in View
                        ' mode under VisibleOnEdit.
                        If HireInformationForm_TortenixFormType = 0 Then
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
    Public ReadOnly Property HireInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            ' VisibleOnEdit shows this option in every ViewMode. Any unhandled visibility
            ' value hides it.
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property HireInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnEdit
                    Return True
            End Select

            Return False
        End Get
    End Property

End Class
