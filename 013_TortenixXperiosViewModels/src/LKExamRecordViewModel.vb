' Exposes one exam record to a UI. Each field of an LKExamRecordModel is offered as a read-only
' value, a label and a visibility flag, and the pass date also gets a formatted string. The model
' lives in the base class's LKBaseModel slot and is reached through the typed LKExamRecordModel
' property, which every value getter reads. Value getters return placeholders while design mode is
' reported or no model is set, so a view can render without data. EnsureItemLoadedAsync fills the
' model once through ExamRecordProxy, and the setter then raises the change notification.
#Region " Imports "

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

#End Region

''' <summary>
''' The class keeps no fields of its own. All state is the model held by the base class, so swapping
''' the model through LKExamRecordModel changes what every value getter returns at once.
''' </summary>
Public Class LKExamRecordViewModel
    Inherits LKBaseViewModel
    Implements ILKExamRecordViewModel

#Region " Constructor "

    ''' <summary>
    ''' Nothing is set up here. The model stays Nothing until LKExamRecordModel is assigned or
    ''' EnsureItemLoadedAsync succeeds, and until then every value getter returns its placeholder.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region " ViewModel Properties "

    ''' <summary>
    ''' Typed view of the base model slot. A Nothing in the slot comes back as Nothing, but a model
    ''' of another type in the slot makes the CType cast throw instead of yielding Nothing.
    ''' </summary>
    Public Property LKExamRecordModel As LKExamRecordModel Implements ILKExamRecordViewModel.LKExamRecordModel
        Get
            return CType(Me.LKBaseModel, LKExamRecordModel)
        End Get
        Set(value as LKExamRecordModel)
            Me.LKBaseModel = value
            ' Only this property's name is announced. Fields such as ExamCode or ExamCode_Visible
            ' are not named here, so whether a bound view re-reads them after a model swap depends
            ' on the base class and the binding.
            RaisePropertyChanged("LKExamRecordModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID so that it comes from the exam record. With no model it yields the
    ''' fixed Guid constant instead of dereferencing a Nothing model.
    ''' </summary>
    Public Overrides Readonly property ID as Guid
        Get

            ' OrElse short-circuits, so in design mode the model is never touched. Outside design
            ' mode, the Nothing check is what keeps the Else branch from throwing a
            ' NullReferenceException.
            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                
                Return Me.LKExamRecordModel.ID
            End If
            
        End Get
    End Property


#Region " ExamRecord Properties "

    ''' <summary>
    ''' Labels are looked up in a fixed order. A user-defined description for the key "ExamRecord"
    ''' wins; otherwise GetLanguageString is asked for the same key, with "Exam Record" passed as
    ''' default text. Every *_Label property below repeats this order with its own key and default.
    ''' </summary>
    Public ReadOnly Property ExamRecord_Label As String
        Get
            Dim user_label As String = ""
            ' The local starts as an empty string and is returned only when the call reports True.
            ' The code therefore relies on UserGetLabelDsc filling it on success, and its content
            ' is ignored on False.
            If (Not UserGetLabelDsc("ExamRecord", user_label)) Then
                Return XperiosLanguage.GetLanguageString("ExamRecord", "Exam Record")
            Else
                Return user_label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the visibility setting for the key "ExamRecord" to a Boolean. Hide gives False, Show
    ''' gives True, Notspecified gives True, and any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property ExamRecord_Visible As Boolean
        Get

            ' The key passed is the field name, and the base hook decides the setting per key.
            ' Each *_Visible property asks with its own key.
            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamRecord")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' This entry has no value of its own to test, unlike the data fields below, so an
                ' unspecified setting shows it unconditionally.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                ' Any enum value not named above hides the element. This holds for every *_Visible
                ' property in the class.
                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " PupilID Properties "


    ''' <summary>
    ''' PupilID is a plain Guid, not a nullable one. With no model it cannot return Nothing, so it
    ''' yields the fixed constant.
    ''' </summary>
    Public ReadOnly Property PupilID as Guid Implements ILKExamRecordViewModel.PupilID
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                
                Return Me.LKExamRecordModel.PupilID
            End If
            
        End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("PupilID", user_label)) Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return user_label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, PupilID is shown unconditionally, because a non-nullable Guid has no
    ''' Nothing state to test.
    ''' </summary>
    Public ReadOnly Property PupilID_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " ExamCode Properties "

    ''' <summary>
    ''' Design mode or a missing model gives the literal "(ExamCode Value)". Otherwise the model's
    ''' string is returned as is, and that string may itself be Nothing or empty.
    ''' </summary>
    Public ReadOnly Property ExamCode() As String Implements ILKExamRecordViewModel.ExamCode
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel Is Nothing) Then
                Return "(ExamCode Value)"
            Else
                Return Me.LKExamRecordModel.ExamCode
            End If

        End Get
    End Property

    Public ReadOnly Property ExamCode_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("ExamCode", user_label)) Then
                Return XperiosLanguage.GetLanguageString("ExamCode", "Exam Code")
            Else
                Return user_label
            End If
        End Get
    End Property

    ''' <summary>
    ''' For Notspecified, this field is shown only when ExamCode has content, so an empty code
    ''' disappears from the view unless the setting says Show.
    ''' </summary>
    Public ReadOnly Property ExamCode_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamCode")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: with no explicit setting, an ExamCode of Nothing or "" hides the
                    ' field, while "A1" shows it. In design mode the placeholder text is
                    ' non-empty, so the field shows. Each test reads the ExamCode getter again.
                    If (Me.ExamCode  is Nothing OrElse Me.ExamCode = String.Empty ) Then
                            Return False
                    Else
                            Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region


#Region " DatePassed Properties "

    ''' <summary>
    ''' Design mode or a missing model gives the date CDate builds from the string "01-Jan-2000".
    ''' Otherwise the model's DatePassed is returned unchanged.
    ''' </summary>
    Public ReadOnly Property DatePassed As DateTime Implements ILKExamRecordViewModel.DatePassed
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel  is Nothing) 
                Return CDATE("01-Jan-2000")
            Else
                Return Me.LKExamRecordModel.DatePassed
            End If
        End Get
    End Property

    ''' <summary>
    ''' A formatted value supplied by the user hook for "DatePassed" is returned unchanged.
    ''' Otherwise the date is formatted with the pattern dd-MMM-yy. Example: 5 March 2021 under an
    ''' English UI culture becomes "05-Mar-21", and the month abbreviation follows the culture.
    ''' </summary>
    Public ReadOnly Property DatePassed_Formatted As String
        Get
            Dim user_str As String = ""
            If(Not UserGetFormattedValue("DatePassed", user_str))
                ' The culture passed is CurrentUICulture, the display-language culture, rather
                ' than CurrentCulture. Month names therefore follow the UI language.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DatePassed)
            Else
                Return user_str
            End If

        End Get
    End Property

    Public ReadOnly Property DatePassed_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("DatePassed", user_label)) Then
                Return XperiosLanguage.GetLanguageString("DatePassed", "Date Passed")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property DatePassed_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("DatePassed")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a DateTime with Nothing compares it with the default DateTime,
                    ' midnight on 1 January 0001. Only that exact value hides the field when
                    ' nothing is specified; any other date shows it, including the design-mode
                    ' date.
                    If (Me.DatePassed = Nothing) Then
                            Return False
                    Else
                            Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " TuitionApplicant Properties "


    ''' <summary>
    ''' A nullable Guid reference. In design mode or with no model, the Guid constant is returned
    ''' wrapped as a value, so the field counts as set. With a model, the model's nullable is passed
    ''' through, and it is Nothing when the model holds no value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant as Nullable(Of Guid) Implements ILKExamRecordViewModel.TuitionApplicant
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Inside this Else the model is already known to be non-Nothing. Which branch runs
                ' therefore depends only on whether the model's TuitionApplicant holds a value.
                If(Me.LKExamRecordModel IsNot Nothing) AndAlso (Me.LKExamRecordModel.TuitionApplicant IsNot Nothing) Then
                    Return Me.LKExamRecordModel.TuitionApplicant
                Else 
                    Return Nothing
                End If
                
            End If
            
        End Get
    End Property

  
    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("TuitionApplicant", user_label)) Then
                Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TuitionApplicant")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Is Nothing on a Nullable(Of Guid) is True when it holds no value. An unset
                    ' reference hides the field under Notspecified, while any Guid shows it,
                    ' including the design-time constant.
                    If (Me.TuitionApplicant is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " GroupMemberID Properties "


    ''' <summary>
    ''' Same shape as TuitionApplicant. It returns the Guid constant in design mode or without a
    ''' model, and otherwise passes through the model's nullable GroupMemberID.
    ''' </summary>
    Public ReadOnly Property GroupMemberID as Nullable(Of Guid) Implements ILKExamRecordViewModel.GroupMemberID
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If(Me.LKExamRecordModel IsNot Nothing) AndAlso (Me.LKExamRecordModel.GroupMemberID IsNot Nothing) Then
                    Return Me.LKExamRecordModel.GroupMemberID
                Else 
                    Return Nothing
                End If
                
            End If
            
        End Get
    End Property

  
    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("GroupMemberID", user_label)) Then
                Return XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("GroupMemberID")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unset GroupMemberID hides the field when no explicit setting exists; a
                    ' present Guid shows it.
                    If (Me.GroupMemberID is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " ExamSessionApplicant Properties "


    ''' <summary>
    ''' Same shape as the other nullable references. It returns the constant when there is no real
    ''' model to read, and otherwise returns the model's ExamSessionApplicant, which may be Nothing.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant as Nullable(Of Guid) Implements ILKExamRecordViewModel.ExamSessionApplicant
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If(Me.LKExamRecordModel IsNot Nothing) AndAlso (Me.LKExamRecordModel.ExamSessionApplicant IsNot Nothing) Then
                    Return Me.LKExamRecordModel.ExamSessionApplicant
                Else 
                    Return Nothing
                End If
                
            End If
            
        End Get
    End Property

  
    Public ReadOnly Property ExamSessionApplicant_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("ExamSessionApplicant", user_label)) Then
                Return XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamSessionApplicant")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing ExamSessionApplicant hides the field under Notspecified.
                    If (Me.ExamSessionApplicant is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " ExamBoard Properties "


    ''' <summary>
    ''' Nullable reference read from the model's ExamBoard. Design mode or a missing model gives the
    ''' fixed constant, so the visibility test below sees a value.
    ''' </summary>
    Public ReadOnly Property ExamBoard as Nullable(Of Guid) Implements ILKExamRecordViewModel.ExamBoard
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If(Me.LKExamRecordModel IsNot Nothing) AndAlso (Me.LKExamRecordModel.ExamBoard IsNot Nothing) Then
                    Return Me.LKExamRecordModel.ExamBoard
                Else 
                    Return Nothing
                End If
                
            End If
            
        End Get
    End Property

  
    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("ExamBoard", user_label)) Then
                Return XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamBoard")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ExamBoard is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " ExamBoardGrade Properties "


    ''' <summary>
    ''' Nullable reference read from the model's ExamBoardGrade, following the same design-mode and
    ''' Nothing rules as ExamBoard.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade as Nullable(Of Guid) Implements ILKExamRecordViewModel.ExamBoardGrade
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If(Me.LKExamRecordModel IsNot Nothing) AndAlso (Me.LKExamRecordModel.ExamBoardGrade IsNot Nothing) Then
                    Return Me.LKExamRecordModel.ExamBoardGrade
                Else 
                    Return Nothing
                End If
                
            End If
            
        End Get
    End Property

  
    Public ReadOnly Property ExamBoardGrade_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("ExamBoardGrade", user_label)) Then
                Return XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamBoardGrade")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The grade field shows under Notspecified only when a grade reference is
                    ' present.
                    If (Me.ExamBoardGrade is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " ExamBoardSubject Properties "


    ''' <summary>
    ''' Nullable reference read from the model's ExamBoardSubject. The design-mode constant keeps
    ''' the field visible in a designer.
    ''' </summary>
    Public ReadOnly Property ExamBoardSubject as Nullable(Of Guid) Implements ILKExamRecordViewModel.ExamBoardSubject
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If(Me.LKExamRecordModel IsNot Nothing) AndAlso (Me.LKExamRecordModel.ExamBoardSubject IsNot Nothing) Then
                    Return Me.LKExamRecordModel.ExamBoardSubject
                Else 
                    Return Nothing
                End If
                
            End If
            
        End Get
    End Property

  
    Public ReadOnly Property ExamBoardSubject_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("ExamBoardSubject", user_label)) Then
                Return XperiosLanguage.GetLanguageString("ExamBoardSubject", "Exam Board Subject")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardSubject_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamBoardSubject")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ExamBoardSubject is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region


#Region " LevelAchieved Properties "

    ''' <summary>
    ''' Free-text level. Design mode or a missing model gives "(LevelAchieved Value)"; otherwise the
    ''' model's text is returned, which may be Nothing or empty.
    ''' </summary>
    Public ReadOnly Property LevelAchieved() As String Implements ILKExamRecordViewModel.LevelAchieved
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel Is Nothing) Then
                Return "(LevelAchieved Value)"
            Else
                Return Me.LKExamRecordModel.LevelAchieved
            End If

        End Get
    End Property

    Public ReadOnly Property LevelAchieved_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("LevelAchieved", user_label)) Then
                Return XperiosLanguage.GetLanguageString("LevelAchieved", "Level Achieved")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property LevelAchieved_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("LevelAchieved")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as ExamCode. Nothing or "" hides the field when no setting exists,
                    ' while text such as "Grade 5" shows it.
                    If (Me.LevelAchieved  is Nothing OrElse Me.LevelAchieved = String.Empty ) Then
                            Return False
                    Else
                            Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " TeacherID Properties "


    ''' <summary>
    ''' Nullable reference read from the model's TeacherID, with the constant returned when there is
    ''' no real model.
    ''' </summary>
    Public ReadOnly Property TeacherID as Nullable(Of Guid) Implements ILKExamRecordViewModel.TeacherID
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If(Me.LKExamRecordModel IsNot Nothing) AndAlso (Me.LKExamRecordModel.TeacherID IsNot Nothing) Then
                    Return Me.LKExamRecordModel.TeacherID
                Else 
                    Return Nothing
                End If
                
            End If
            
        End Get
    End Property

  
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("TeacherID", user_label)) Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TeacherID")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.TeacherID is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " Activity Properties "


    ''' <summary>
    ''' Nullable reference read from the model's Activity. It is Nothing whenever the loaded model
    ''' has no activity.
    ''' </summary>
    Public ReadOnly Property Activity as Nullable(Of Guid) Implements ILKExamRecordViewModel.Activity
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If(Me.LKExamRecordModel IsNot Nothing) AndAlso (Me.LKExamRecordModel.Activity IsNot Nothing) Then
                    Return Me.LKExamRecordModel.Activity
                Else 
                    Return Nothing
                End If
                
            End If
            
        End Get
    End Property

  
    Public ReadOnly Property Activity_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("Activity", user_label)) Then
                Return XperiosLanguage.GetLanguageString("Activity", "Activity")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property Activity_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Activity")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.Activity is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " Subject Properties "


    ''' <summary>
    ''' Nullable reference read from the model's Subject, following the same pattern as the other
    ''' Guid references.
    ''' </summary>
    Public ReadOnly Property Subject as Nullable(Of Guid) Implements ILKExamRecordViewModel.Subject
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel is Nothing) 
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If(Me.LKExamRecordModel IsNot Nothing) AndAlso (Me.LKExamRecordModel.Subject IsNot Nothing) Then
                    Return Me.LKExamRecordModel.Subject
                Else 
                    Return Nothing
                End If
                
            End If
            
        End Get
    End Property

  
    Public ReadOnly Property Subject_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("Subject", user_label)) Then
                Return XperiosLanguage.GetLanguageString("Subject", "Subject")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Subject")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.Subject is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region " Notes Properties "

    ''' <summary>
    ''' Free-text notes. Design mode or a missing model gives "(Notes Value)"; otherwise the model's
    ''' text is returned unchanged.
    ''' </summary>
    Public ReadOnly Property Notes() As String Implements ILKExamRecordViewModel.Notes
        Get

            If (Bootstrapper.IsDesignMode OrElse Me.LKExamRecordModel Is Nothing) Then
                Return "(Notes Value)"
            Else
                Return Me.LKExamRecordModel.Notes
            End If

        End Get
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim user_label As String = ""
            If (Not UserGetLabelDsc("Notes", user_label)) Then
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            Else
                Return user_label
            End If
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get

            Dim checkvis as TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Notes")
            Select Case checkvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing notes hide the field when visibility is not specified, so a
                    ' record without notes shows no empty notes area by default.
                    If (Me.Notes  is Nothing OrElse Me.Notes = String.Empty ) Then
                            Return False
                    Else
                            Return True
                    End If

                Case Else 
                    Return False

            End Select

        End Get
    End Property

#End Region

#End Region

#Region " ViewModel Methods "

    ''' <summary>
    ''' Defers entirely to GetDisplayName. Nothing specific to exam records is added here.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return Me.GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the record only when no model is present. If a model is already set, the method
    ''' returns at once without comparing the passed ID to that model's ID, so a later call with
    ''' another ID keeps the current record. Callers must await it before the value getters return
    ''' real data.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        ' This early return reports through a freshly constructed ServerReplyContext, the same
        ' kind the success path returns.
        If (Me.LKExamRecordModel IsNot Nothing) Then Return New ServerReplyContext()

#Region " Get Data Rows For UI Collections "

        ' A new proxy is created on each call; the view model keeps no proxy instance.
        Dim proxy as New ExamRecordProxy()

        ' The proxy lookup is awaited. Its reply carries both a success flag and the typed model.
        Dim replyContext as ServerLKModelReplyContext(Of LKExamRecordModel) = Await proxy.ExamRecordLookupItemAsync(ID)
        ' On failure the model slot stays Nothing, so the value getters keep returning
        ' placeholders. The failed reply is converted to the plain ServerReplyContext type for the
        ' caller.
        If (Not replyContext.Success) Then Return replyContext.ToServerReplyContext()

        ' Assigning through the property rather than the base slot raises the change notification
        ' for LKExamRecordModel.
        Me.LKExamRecordModel = replyContext.Model
        ' A successful fetch and the already-loaded path both return a newly constructed reply.
        ' The result alone does not show whether a fetch happened.
        Return New ServerReplyContext()

#End Region

    End Function

#End Region

End Class
