' Resolves the study lookup entry that matches this member's Study ID and exposes its display
' name. The getter first takes the lookup directly from an owning StudyViewModel. Otherwise it
' searches a lookup list, from the parent collection if there is one or from the member itself,
' and caches the match in m_Study_StudyLK. The setter writes the chosen entry's ID back into Study
' and flags the change. Study_DisplayName reads through the getter, so it follows the same
' resolution.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
  Implements ITaskPanelViewModel


#Region "ConsentDate6"
#End Region

#Region "ConsentGiven1"



#End Region

#Region "ConsentGiven2"



#End Region

#Region "ConsentGiven3"



#End Region

#Region "ConsentGiven4"



#End Region

#Region "ConsentGiven5"



#End Region

#Region "ConsentGiven6"



#End Region

#Region "StudyLK"
      Public Property Study_StudyLK As LKStudyViewModel
          Get
              ' The match uses the exact runtime type, so a subclass of StudyViewModel falls
              ' through to the list search. This branch also bypasses the cache entirely.
              If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.[GetType]() Is GetType(StudyViewModel) Then
                  Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, StudyViewModel).LKStudyViewModel

              ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.StudyLK Is Nothing Then
                  Return Nothing
              ElseIf Me.ParentCollection Is Nothing AndAlso Me.StudyLK Is Nothing Then
                  Return Nothing
              End If

              ' The cache is reused only while its ID still equals Study. For example, a cached
              ' entry with ID 5 and Study = 7 is discarded and the list is rescanned.
              If m_Study_StudyLK Is Nothing OrElse m_Study_StudyLK.ID <> Me.Study Then
                  m_Study_StudyLK = Nothing
                  If Me.ParentCollection IsNot Nothing Then
                      ' The first entry with a matching ID wins. If none matches, Nothing is
                      ' returned, and the scan repeats on every later read.
                      For Each item In Me.ParentCollection.StudyLK
                          If item.ID = Me.Study Then
                              m_Study_StudyLK = item
                              Exit For
                          End If
                      Next
                  Else
                      For Each item In Me.StudyLK
                          If item.ID = Me.Study Then
                              m_Study_StudyLK = item
                              Exit For
                          End If
                      Next

                  End If
              End If

              Return m_Study_StudyLK


          End Get

          Set(value As LKStudyViewModel)
              ' Assigning Nothing clears the cache but leaves Study unchanged, so the next read
              ' searches again by the old ID.
              m_Study_StudyLK = value
              If m_Study_StudyLK IsNot Nothing Then
                  If Me.Study <> m_Study_StudyLK.ID Then
                      Me.Study = m_Study_StudyLK.ID
                      ' An attached member records the change on its parent collection rather than
                      ' on itself.
                      If Me.Attached Then
                          Me.ParentCollection.Modified = True
                      Else
                          Me.Modified = True
                      End If
                  End If
              End If
          End Set
      End Property

      Public ReadOnly Property Study_DisplayName As String
          Get
              ' The designer gets a fixed placeholder, so no lookup is resolved at design time.
              If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

              Dim tmpLK As LKStudyViewModel = Me.Study_StudyLK
              If tmpLK Is Nothing Then Return Nothing

              Return tmpLK.DisplayName

          End Get
      End Property
#End Region

#Region "StudyDsc"



#End Region

#Region "StudyCode"



#End Region

#Region "ServiceType"



#End Region

#Region "StartDate"




#End Region

#Region "EndDate"




#End Region

#Region "AcademicYear"



#End Region

#Region "Instructions"



#End Region

#Region "StudyStatus"






#End Region

#Region "VATCode"



#End Region

#Region "PaymentDueBy"



#End Region


  End Class
