Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading
Imports TortenixCoreEnums = Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class AuditionApplicantViewModel

    ' ==============================  Property PupilPostCode ==============================
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_PostCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_PostCode = "" Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilCountryCode ==============================
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.CountryCode
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_CountryCode", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_CountryCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_CountryCode = "" Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilEmail ==============================
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.Email
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Email", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_Email")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_Email = "" Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilMobile1 ==============================
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Mobile1", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_Mobile1")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_Mobile1 = "" Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilLandLine1 ==============================
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_LandLine1", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_LandLine1")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_LandLine1 = "" Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilZendevioContactID ==============================
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ZendevioContactID", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_ZendevioContactID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_ZendevioContactID Is Nothing Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilBlockAllCommunication ==============================
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.BlockAllCommunication
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_BlockAllCommunication", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilArchive ==============================
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Archive", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_Archive")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilContact2 ==============================
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.Contact2IncludeInCorrespondence
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilMatureStudent ==============================
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.MatureStudent
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_MatureStudent", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_MatureStudent")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilPronouns ==============================
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Pronouns Value)"
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.Pronouns
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Pronouns", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_Pronouns")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_Pronouns = "" Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilGenderSelfIdentify ==============================
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GenderSelfIdentify Value)"
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.GenderSelfIdentify
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_GenderSelfIdentify", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_GenderSelfIdentify = "" Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilEthnicitySelfIdentify ==============================
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EthnicitySelfIdentify Value)"
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.EthnicitySelfIdentify
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_EthnicitySelfIdentify", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_EthnicitySelfIdentify = "" Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilFSM ==============================
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.FSM
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_FSM", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_FSM")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilPremium ==============================
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.PupilPremium
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_PupilPremium", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_PupilPremium")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilConsentDate1 ==============================
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.ConsentDate1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim formatV As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate1", formatV) Then
                Return formatV
            Else
                If Not Me.PupilID_ConsentDate1.HasValue = Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate1)
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate1", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Try

                Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate1")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If Me.ViewMode = TortenixCoreEnums.DetailViewEnum.View Then
                            If PupilID_ConsentDate1 Is Nothing Then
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
            Catch ex As Exception
                CoreUtils.LogException(ex)
                Return False
            End Try
        End Get
    End Property

    ' ==============================  Property PupilConsentDate2 ==============================
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim xProxy As LKPupilViewModel = Me.PupilID_PupilLK
            If xProxy Is Nothing Then
                Return Nothing
            Else
                Return xProxy.ConsentDate2
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim formatV As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate2", formatV) Then
                Return formatV
            Else
                If Not Me.PupilID_ConsentDate2.HasValue = Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate2)
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim lblDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate2", lblDsc) Then
                Return lblDsc
            Else
                Return XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If
        End Get
    End Property














End Class
