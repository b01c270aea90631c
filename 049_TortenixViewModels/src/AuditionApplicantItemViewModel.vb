' Resolves four lookup keys on an audition applicant list item (Subject, ExamBoard, ExamBoardGrade
' and ExamBoardGradeCurrentEstimate) into lookup view models, and exposes their fields with a
' label and a visibility flag for each. Each lookup getter takes the matching entry from the
' parent collection's lookup list, or from the item's own list when it has no collection, and
' keeps the match in a private field until the key changes. Every field property reads through
' that getter, so a changed key shows up on the next read. Writing a lookup copies its ID back
' into the key and marks the collection or the item as modified. Both grade keys search the same
' ExamBoardGrade lookup list but keep separate cached matches.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.Models.ScoobleEnsembleEnums
Imports Tortenix.Core.VSEditor
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models.TortenixExceptions
Imports Zendevio.Models
Imports Zendevio.ViewModels

#Region "ViewModel"
Partial Public Class AuditionApplicantItemViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Loookup model properties."

#Region "Subject"
  ''' <summary>
  ''' Last Subject lookup that was resolved. The getter reuses it only while its ID still equals
  ''' Subject and searches again otherwise.
  ''' </summary>
  Private m_Subject_SubjectLK As LKSubjectViewModel

  ''' <summary>
  ''' Read order is: no key gives Nothing, then the parent record card's own lookup, then a missing
  ''' list gives Nothing, then the cached match, then a linear search. The setter is the only place
  ''' where choosing a lookup writes the key.
  ''' </summary>
  Public Property Subject_SubjectLK As LKSubjectViewModel
    Get
      If Subject IsNot Nothing Then
        ' The exact type is compared, not type compatibility, so a subclass of SubjectViewModel
        ' does not take this branch. When the list sits under a Subject record card, that card's
        ' lookup is returned without checking it against Subject, and the cache is left unchanged.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(SubjectViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, SubjectViewModel).LKSubjectViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubjectLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then
          Return Nothing
        End If

        ' Cache hit: the stored lookup still matches the key, so nothing is searched. The empty
        ' Then branch is there only so that the Else branch handles the miss.
        If (m_Subject_SubjectLK IsNot Nothing) AndAlso (m_Subject_SubjectLK.ID = Subject) Then

        Else
          ' Cleared before searching so that a key with no match gives Nothing and not the
          ' previous lookup. An unmatched key is therefore searched again on every read.
          m_Subject_SubjectLK = Nothing
          If ParentCollection IsNot Nothing Then
            ' The search is linear and stops at the first entry whose ID matches, so if the list
            ' holds duplicate IDs the earliest one wins. For example, if Subject is G and the list
            ' is A, G, G, the second entry is cached.
            For Each _LKObject In ParentCollection.SubjectLK
              If _LKObject.ID = Subject Then
                m_Subject_SubjectLK = _LKObject
                Exit For
              End If
            Next
          Else
            For Each _LKObject In SubjectLK
              If _LKObject.ID = Subject Then
                m_Subject_SubjectLK = _LKObject
                Exit For
              End If
            Next
          End If

        End If

        Return m_Subject_SubjectLK

      Else
        Return Nothing
      End If

    End Get
    Set(value As LKSubjectViewModel)
      ' The value is cached before the key is compared. Assigning Nothing clears the cache and
      ' leaves Subject as it was, so the next read resolves the lookup again from the existing
      ' key.
      m_Subject_SubjectLK = value
      ' Subject is nullable, so when it is Nothing the lifted <> gives Nothing and not True. The
      ' explicit Is Nothing test is what makes a first assignment to an empty key count. Choosing
      ' the lookup that already matches changes nothing and sets no Modified flag.
      If (m_Subject_SubjectLK IsNot Nothing) AndAlso (Subject <> m_Subject_SubjectLK.ID OrElse Subject Is Nothing) Then
        Subject = m_Subject_SubjectLK.ID
        ' An attached item reports the change on its parent collection. An item not yet in a
        ' collection carries the flag itself.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True 'This object has not yet been added to a collection so a simple assignment will suffice.
        End If
      End If
    End Set
  End Property


  Public ReadOnly Property Subject_DisplayName As String
    Get
      ' In the designer this shows placeholder text, and no lookup is resolved, because the
      ' collection and lookup lists may not exist there.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      ' This goes through the lookup getter, so an unmatched key costs a full list search on each
      ' read.
      Dim _Obj = Subject_SubjectLK
      If _Obj Is Nothing Then
        Return Nothing
      End If
      Return _Obj.DisplayName
    End Get
  End Property

#Region "SubjectDsc"
  <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
Public ReadOnly Property Subject_SubjectDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SubjectDsc Value)"
      End If
      Dim _Obj = Subject_SubjectLK
      If _Obj Is Nothing Then
        Return Nothing
      End If
      Return _Obj.SubjectDsc
    End Get
  End Property

  ''' <summary>
  ''' The caption comes from UserGetLabelDsc, which is keyed by the property name and may supply its
  ''' own text through the ByRef argument. Only when it returns False does the text come from
  ''' GetTextString, keyed by the field name, with the English default.
  ''' </summary>
  Public ReadOnly Property Subject_SubjectDsc_Label As String
    Get
      Dim _LabelTxt = ""
      If Not UserGetLabelDsc("Subject_SubjectDsc", _LabelTxt) Then
        _LabelTxt = EnsembleViewModel.GetTextString("SubjectDsc", "Subject")
      End If
      Return _LabelTxt
    End Get
  End Property

  Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
    Get
      ' Hidden and Visible are fixed answers. Auto depends on the view mode, and any other enum
      ' value hides the field.
      Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If ViewMode = ViewModeEnum.ReadOnlyView Then
            ' In Visual Basic, comparing a Nothing string with "" with = gives True. In a
            ' read-only view, Auto therefore hides the description both when no lookup resolves
            ' and when the description is empty.
            If Subject_SubjectDsc = "" Then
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
#End Region

#Region "SubjectImage"
  ''' <summary>
  ''' The image reference is nullable, and Nothing is what an unresolved Subject or a lookup without
  ''' an image gives.
  ''' </summary>
  <VSEditor("tblSubject", "SubjectImage")>
Public ReadOnly Property Subject_SubjectImage As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.isDesignMode Then
        ' The designer gets a fixed placeholder Guid, so bound controls have a non-null value to
        ' show.
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim _Obj = Subject_SubjectLK
      If _Obj Is Nothing Then
        Return Nothing
      End If
      Return _Obj.SubjectImage
    End Get
  End Property

  Public ReadOnly Property Subject_SubjectImage_Label As String
    Get
      Dim _LabelTxt = ""
      If Not UserGetLabelDsc("Subject_SubjectImage", _LabelTxt) Then
        _LabelTxt = EnsembleViewModel.GetTextString("SubjectImage", "Subject Image")
      End If
      Return _LabelTxt
    End Get
  End Property

  Public ReadOnly Property Subject_SubjectImage_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject_SubjectImage")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If ViewMode = ViewModeEnum.ReadOnlyView Then
            ' In a read-only view, Auto hides the image when there is no reference, whether the
            ' lookup is missing or has no image.
            If Subject_SubjectImage Is Nothing Then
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
#End Region

#Region "Archive"
  <VSEditor("tblSubject", "Archive")>
Public ReadOnly Property Subject_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' An unresolved lookup reads as False, so callers cannot tell "not archived" apart from "no
      ' Subject".
      Dim _Obj = Subject_SubjectLK
      If _Obj Is Nothing Then
        Return False
      End If
      Return _Obj.Archive
    End Get
  End Property

  Public ReadOnly Property Subject_Archive_Label As String
    Get
      Dim _LabelTxt = ""
      If Not UserGetLabelDsc("Subject_Archive", _LabelTxt) Then
        _LabelTxt = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return _LabelTxt
    End Get
  End Property

  Public ReadOnly Property Subject_Archive_Visible As Boolean
    Get
      ' Auto returns True in both view modes, so Archive is hidden only when the override says
      ' Hidden or gives a value outside the enum.
      Select Case UserCodeCheckVisibility("Subject_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If ViewMode = ViewModeEnum.ReadOnlyView Then
            Return True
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

#Region "ExamBoard"
  ''' <summary>
  ''' Cached ExamBoard lookup. Its getter and setter follow the same resolution and write-back rules
  ''' as Subject_SubjectLK.
  ''' </summary>
  Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel

  Public Property ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Get
      If ExamBoard IsNot Nothing Then
        ' Under an ExamBoard record card, this returns that card's lookup without comparing it
        ' with ExamBoard.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, ExamBoardViewModel).LKExamBoardViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso ExamBoardLK Is Nothing Then
          Return Nothing
        End If

        If (m_ExamBoard_ExamBoardLK IsNot Nothing) AndAlso (m_ExamBoard_ExamBoardLK.ID = ExamBoard) Then

        Else
          m_ExamBoard_ExamBoardLK = Nothing
          If ParentCollection IsNot Nothing Then
            ' Linear search in which the first match wins. If nothing matches, the cleared cache
            ' makes the result Nothing.
            For Each _LKObject In ParentCollection.ExamBoardLK
              If _LKObject.ID = ExamBoard Then
                m_ExamBoard_ExamBoardLK = _LKObject
                Exit For
              End If
            Next
          Else
            For Each _LKObject In ExamBoardLK
              If _LKObject.ID = ExamBoard Then
                m_ExamBoard_ExamBoardLK = _LKObject
                Exit For
              End If
            Next
          End If

        End If

        Return m_ExamBoard_ExamBoardLK

      Else
        Return Nothing
      End If

    End Get
    Set(value As LKExamBoardViewModel)
      m_ExamBoard_ExamBoardLK = value
      ' The same nullable test as for Subject: the Is Nothing check covers a null ExamBoard, where
      ' <> gives Nothing.
      If (m_ExamBoard_ExamBoardLK IsNot Nothing) AndAlso (ExamBoard <> m_ExamBoard_ExamBoardLK.ID OrElse ExamBoard Is Nothing) Then
        ExamBoard = m_ExamBoard_ExamBoardLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True 'This object has not yet been added to a collection so a simple assignment will suffice.
        End If
      End If
    End Set
  End Property


  Public ReadOnly Property ExamBoard_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      Dim _Obj = ExamBoard_ExamBoardLK
      If _Obj Is Nothing Then
        Return Nothing
      End If
      Return _Obj.DisplayName
    End Get
  End Property

#Region "ExamBoardName"
  <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
Public ReadOnly Property ExamBoard_ExamBoardName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ExamBoardName Value)"
      End If
      ' Nothing here means either no ExamBoard key, no lookup list, or no matching entry.
      Dim _Obj = ExamBoard_ExamBoardLK
      If _Obj Is Nothing Then
        Return Nothing
      End If
      Return _Obj.ExamBoardName
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
    Get
      Dim _LabelTxt = ""
      If Not UserGetLabelDsc("ExamBoard_ExamBoardName", _LabelTxt) Then
        _LabelTxt = EnsembleViewModel.GetTextString("ExamBoardName", "Exam Board Name")
      End If
      Return _LabelTxt
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_ExamBoardName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If ViewMode = ViewModeEnum.ReadOnlyView Then
            ' A Nothing name equals "" in this comparison, so in read-only Auto mode an unresolved
            ' board hides the field.
            If ExamBoard_ExamBoardName = "" Then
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
#End Region

#Region "Archive"
  <VSEditor("tblExamBoard", "Archive")>
Public ReadOnly Property ExamBoard_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      Dim _Obj = ExamBoard_ExamBoardLK
      If _Obj Is Nothing Then
        Return False
      End If
      Return _Obj.Archive
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Label As String
    Get
      Dim _LabelTxt = ""
      If Not UserGetLabelDsc("ExamBoard_Archive", _LabelTxt) Then
        _LabelTxt = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return _LabelTxt
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
    Get
      ' Auto always shows this field, whatever the view mode.
      Select Case UserCodeCheckVisibility("ExamBoard_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If ViewMode = ViewModeEnum.ReadOnlyView Then
            Return True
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

#Region "ExamBoardGrade"
  ''' <summary>
  ''' Cache for the ExamBoardGrade key. It is separate from the cache of the current-estimate key,
  ''' although both search the same list.
  ''' </summary>
  Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel

  Public Property ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Get
      If ExamBoardGrade IsNot Nothing Then
        ' Under an ExamBoardGrade record card, both this getter and the current-estimate getter
        ' return the card's lookup without checking it against their own key.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardGradeViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, ExamBoardGradeViewModel).LKExamBoardGradeViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardGradeLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso ExamBoardGradeLK Is Nothing Then
          Return Nothing
        End If

        If (m_ExamBoardGrade_ExamBoardGradeLK IsNot Nothing) AndAlso (m_ExamBoardGrade_ExamBoardGradeLK.ID = ExamBoardGrade) Then

        Else
          m_ExamBoardGrade_ExamBoardGradeLK = Nothing
          If ParentCollection IsNot Nothing Then
            ' First-match linear search of the shared ExamBoardGradeLK list.
            For Each _LKObject In ParentCollection.ExamBoardGradeLK
              If _LKObject.ID = ExamBoardGrade Then
                m_ExamBoardGrade_ExamBoardGradeLK = _LKObject
                Exit For
              End If
            Next
          Else
            For Each _LKObject In ExamBoardGradeLK
              If _LKObject.ID = ExamBoardGrade Then
                m_ExamBoardGrade_ExamBoardGradeLK = _LKObject
                Exit For
              End If
            Next
          End If

        End If

        Return m_ExamBoardGrade_ExamBoardGradeLK

      Else
        Return Nothing
      End If

    End Get
    Set(value As LKExamBoardGradeViewModel)
      m_ExamBoardGrade_ExamBoardGradeLK = value
      ' Only a non-null lookup with a different ID, or a first assignment to a null key, updates
      ' ExamBoardGrade and raises Modified.
      If (m_ExamBoardGrade_ExamBoardGradeLK IsNot Nothing) AndAlso (ExamBoardGrade <> m_ExamBoardGrade_ExamBoardGradeLK.ID OrElse ExamBoardGrade Is Nothing) Then
        ExamBoardGrade = m_ExamBoardGrade_ExamBoardGradeLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True 'This object has not yet been added to a collection so a simple assignment will suffice.
        End If
      End If
    End Set
  End Property


  Public ReadOnly Property ExamBoardGrade_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      Dim _Obj = ExamBoardGrade_ExamBoardGradeLK
      If _Obj Is Nothing Then
        Return Nothing
      End If
      Return _Obj.DisplayName
    End Get
  End Property

#Region "ExamBoardGradeDsc"
  <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ExamBoardGradeDsc Value)"
      End If
      Dim _Obj = ExamBoardGrade_ExamBoardGradeLK
      If _Obj Is Nothing Then
        Return Nothing
      End If
      Return _Obj.ExamBoardGradeDsc
    End Get
  End Property

  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label As String
    Get
      Dim _LabelTxt = ""
      If Not UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", _LabelTxt) Then
        _LabelTxt = EnsembleViewModel.GetTextString("ExamBoardGradeDsc", "Exam Board Grade")
      End If
      Return _LabelTxt
    End Get
  End Property

  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If ViewMode = ViewModeEnum.ReadOnlyView Then
            If ExamBoardGrade_ExamBoardGradeDsc = "" Then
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
#End Region

#Region "ExamBoard"
  ''' <summary>
  ''' This exposes the grade's own ExamBoard value, which is separate from this item's ExamBoard key
  ''' and is not compared with it.
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoard")>
Public ReadOnly Property ExamBoardGrade_ExamBoard As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim _Obj = ExamBoardGrade_ExamBoardGradeLK
      If _Obj Is Nothing Then
        ' The property type is a non-nullable Guid, so in Visual Basic returning Nothing gives the
        ' Guid default value, not a null. An unresolved grade cannot be told apart from that
        ' value.
        Return Nothing
      End If
      Return _Obj.ExamBoard
    End Get
  End Property

  Public ReadOnly Property ExamBoardGrade_ExamBoard_Label As String
    Get
      Dim _LabelTxt = ""
      If Not UserGetLabelDsc("ExamBoardGrade_ExamBoard", _LabelTxt) Then
        _LabelTxt = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      End If
      Return _LabelTxt
    End Get
  End Property

  Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          ' Auto returns True in both view modes, and there is no empty check for a Guid.
          If ViewMode = ViewModeEnum.ReadOnlyView Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Archive"
  <VSEditor("tblExamBoardGrade", "Archive")>
Public ReadOnly Property ExamBoardGrade_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      Dim _Obj = ExamBoardGrade_ExamBoardGradeLK
      If _Obj Is Nothing Then
        Return False
      End If
      Return _Obj.Archive
    End Get
  End Property

  Public ReadOnly Property ExamBoardGrade_Archive_Label As String
    Get
      Dim _LabelTxt = ""
      If Not UserGetLabelDsc("ExamBoardGrade_Archive", _LabelTxt) Then
        _LabelTxt = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return _LabelTxt
    End Get
  End Property

  Public ReadOnly Property ExamBoardGrade_Archive_Visible As Boolean
    Get
      ' Visible in Auto mode whatever the view mode. Only the override or an unknown enum value
      ' hides it.
      Select Case UserCodeCheckVisibility("ExamBoardGrade_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If ViewMode = ViewModeEnum.ReadOnlyView Then
            Return True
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

#Region "ExamBoardGradeCurrentEstimate"
  ''' <summary>
  ''' Cached lookup for the current-estimate key. Because it is separate from the ExamBoardGrade
  ''' cache, the two keys can resolve to different grades from the same list.
  ''' </summary>
  Private m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK As LKExamBoardGradeViewModel

  Public Property ExamBoardGradeCurrentEstimate_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Get
      If ExamBoardGradeCurrentEstimate IsNot Nothing Then
        ' This tests the same ExamBoardGradeViewModel parent card as the ExamBoardGrade getter. In
        ' that case both properties return the same lookup, even when their keys differ.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardGradeViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, ExamBoardGradeViewModel).LKExamBoardGradeViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardGradeLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso ExamBoardGradeLK Is Nothing Then
          Return Nothing
        End If

        ' The cache is compared with ExamBoardGradeCurrentEstimate, not with ExamBoardGrade, so
        ' changing one key does not invalidate the other key's cache.
        If (m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK IsNot Nothing) AndAlso (m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID = ExamBoardGradeCurrentEstimate) Then

        Else
          m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = Nothing
          If ParentCollection IsNot Nothing Then
            ' First-match search over the shared grade list. For example, a key equal to the third
            ' entry's ID stops the loop there.
            For Each _LKObject In ParentCollection.ExamBoardGradeLK
              If _LKObject.ID = ExamBoardGradeCurrentEstimate Then
                m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = _LKObject
                Exit For
              End If
            Next
          Else
            For Each _LKObject In ExamBoardGradeLK
              If _LKObject.ID = ExamBoardGradeCurrentEstimate Then
                m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = _LKObject
                Exit For
              End If
            Next
          End If

        End If

        Return m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK

      Else
        Return Nothing
      End If

    End Get
    Set(value As LKExamBoardGradeViewModel)
      ' Changing the estimate never touches ExamBoardGrade. Only the estimate key and the Modified
      ' flag of the collection or item change.
      m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = value
      ' Is Nothing is needed because a null ExamBoardGradeCurrentEstimate makes the lifted <> give
      ' Nothing, which would otherwise skip the first assignment.
      If (m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK IsNot Nothing) AndAlso (ExamBoardGradeCurrentEstimate <> m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID OrElse ExamBoardGradeCurrentEstimate Is Nothing) Then
        ExamBoardGradeCurrentEstimate = m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True 'This object has not yet been added to a collection so a simple assignment will suffice.
        End If
      End If
    End Set
  End Property


  Public ReadOnly Property ExamBoardGradeCurrentEstimate_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If
      Dim _Obj = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If _Obj Is Nothing Then
        Return Nothing
      End If
      Return _Obj.DisplayName
    End Get
  End Property

#Region "ExamBoardGradeDsc"
  <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ExamBoardGradeDsc Value)"
      End If
      ' This resolves through the current-estimate getter, so the description matches the estimate
      ' key and not the grade key.
      Dim _Obj = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If _Obj Is Nothing Then
        Return Nothing
      End If
      Return _Obj.ExamBoardGradeDsc
    End Get
  End Property

  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Label As String
    Get
      Dim _LabelTxt = ""
      ' The override key differs from the one for ExamBoardGrade, so the two grade descriptions
      ' can have different captions, while the fallback text key "ExamBoardGradeDsc" is shared.
      If Not UserGetLabelDsc("ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc", _LabelTxt) Then
        _LabelTxt = EnsembleViewModel.GetTextString("ExamBoardGradeDsc", "Exam Board Grade")
      End If
      Return _LabelTxt
    End Get
  End Property

  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If ViewMode = ViewModeEnum.ReadOnlyView Then
            ' In a read-only view, Auto hides the estimate description when it resolves to Nothing
            ' or empty, because VB treats both as "".
            If ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc = "" Then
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
#End Region

#End Region

#End Region

End Class
#End Region
