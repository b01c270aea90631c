Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel


#Region "Fields"


   <VSEditor("tblPupil", "Adult")>
   Public ReadOnly Property PupilID_Adult As Boolean
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return False
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return False
         Else
            Return Query.Adult
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Adult_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Adult", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Adult", "Adult")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Adult_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Adult")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
   Public ReadOnly Property PupilID_DisabilityNote As String
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return "(DisabilityNote Value)"
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.DisabilityNote
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_DisabilityNote_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_DisabilityNote", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_DisabilityNote")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_DisabilityNote = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Disability1")>
   Public ReadOnly Property PupilID_Disability1 As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Disability1
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability1_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Disability1", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability1_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Disability1")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Disability1.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Disability2")>
   Public ReadOnly Property PupilID_Disability2 As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Disability2
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability2_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Disability2", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability2_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Disability2")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Disability2.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Disability3")>
   Public ReadOnly Property PupilID_Disability3 As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Disability3
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability3_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Disability3", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability3_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Disability3")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Disability3.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Disability4")>
   Public ReadOnly Property PupilID_Disability4 As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Disability4
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability4_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Disability4", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability4_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Disability4")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Disability4.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Disability5")>
   Public ReadOnly Property PupilID_Disability5 As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Disability5
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability5_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Disability5", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability5_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Disability5")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Disability5.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Disability6")>
   Public ReadOnly Property PupilID_Disability6 As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Disability6
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability6_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Disability6", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability6_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Disability6")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Disability6.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Disability7")>
   Public ReadOnly Property PupilID_Disability7 As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Disability7
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability7_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Disability7", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability7_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Disability7")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Disability7.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Disability8")>
   Public ReadOnly Property PupilID_Disability8 As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Disability8
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability8_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Disability8", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Disability8_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Disability8")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Disability8.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "SchoolYearOffset")>
   Public ReadOnly Property PupilID_SchoolYearOffset As Integer
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return 1
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.SchoolYearOffset
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_SchoolYearOffset", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_SchoolYearOffset = 0 Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
   Public ReadOnly Property PupilID_BeenInCare As String
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return "N"
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.BeenInCare
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_BeenInCare_Formatted As String
      Get
         Dim sformattedvalue As String = ""

         If Me.UserGetFormattedValue("PupilID_BeenInCare", sformattedvalue) = False Then
            If Me.PupilID_BeenInCare Is Nothing Then
               Return ""
            Else
               Select Case Me.PupilID_BeenInCare
                  Case "N"
                     Return "No"
                  Case "P"
                     Return "Prefer not to say"
                  Case "Y"
                     Return "Yes"
                  Case Else
                     Return ""
               End Select
            End If
         End If
         Return sformattedvalue
      End Get
   End Property

   Public ReadOnly Property PupilID_BeenInCare_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_BeenInCare", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_BeenInCare")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_BeenInCare = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_BeenInCare_No")

         Select Case eUserCodeVisibility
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

   Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")

         Select Case eUserCodeVisibility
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

   Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_BeenInCare_Yes")

         Select Case eUserCodeVisibility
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

   <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
   Public ReadOnly Property PupilID_TimeInCare As String
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return "(TimeInCare Value)"
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.TimeInCare
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_TimeInCare_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_TimeInCare", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_TimeInCare")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_TimeInCare = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "YoungCarer")>
   Public ReadOnly Property PupilID_YoungCarer As Boolean
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return False
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return False
         Else
            Return Query.YoungCarer
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_YoungCarer_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_YoungCarer", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_YoungCarer")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Contact1ID")>
   Public ReadOnly Property PupilID_Contact1ID As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Contact1ID
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Contact1ID_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Contact1ID", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Contact1ID")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Contact1ID.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Contact2ID")>
   Public ReadOnly Property PupilID_Contact2ID As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Contact2ID
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Contact2ID_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Contact2ID", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Contact2ID")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Contact2ID.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Contact1RelationshipType")>
   Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Contact1RelationshipType
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Contact1RelationshipType", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Contact1RelationshipType.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "Contact2RelationshipType")>
   Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.Contact2RelationshipType
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_Contact2RelationshipType", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
         End If
         Return sLabel
      End Get
   End Property
   Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
      Get
         Dim eUserCodeVisibility As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")

         Select Case eUserCodeVisibility
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewMode.Read_Mode
                     If Me.PupilID_Contact2RelationshipType.HasValue = False Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
   Public ReadOnly Property PupilID_EducationEstablishment As String
      Get
         Dim Query As LKPupilViewModel

         If Bootstrapper.IsDesignMode = True Then
            Return "(EducationEstablishment Value)"
         End If

         Query = Me.PupilID_PupilLK
         If Query Is Nothing Then
            Return Nothing
         Else
            Return Query.EducationEstablishment
         End If
      End Get
   End Property
   Public ReadOnly Property PupilID_EducationEstablishment_Label As String
      Get
         Dim sLabel As String = ""

         If Me.UserGetLabelDsc("PupilID_EducationEstablishment", sLabel) = False Then
            Return XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
         End If
         Return sLabel
      End Get
   End Property

#End Region


End Class
