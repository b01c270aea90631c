Imports System.ComponentModel
Imports System.Drawing
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel


#Region " Debtor Contact Columns "


#Region " Debtor Individual Columns "


    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            ' This key is a fixed string, not NameOf, so renaming a member never changes which
            ' user setting applies to this group.
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Under UseDefault the group is shown in every view mode, Searching and
                    ' Viewing alike. Nothing is checked for emptiness because the group has no
                    ' value of its own.
                    If ViewMode = ViewModeEnum.Searching Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Column tblContact.ContactCategory (Int)
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' In design mode a fixed 1 is returned, so the designer renders without reading
            ' Debtor_DebtorLK. Being nonzero, it also keeps the field visible under the Viewing
            ' rule.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim sLabel As String = ""

            ' When this returns True, sLabel already holds the user's label and is returned
            ' unchanged. The key is the property name, so a rename also drops the override.
            If Not UserGetLabelDsc(NameOf(Debtor_ContactCategory), sLabel) Then
                ' Otherwise the label comes from the language strings under the column name, with
                ' the second argument as the English text.
                sLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            ' Visibility settings are looked up by the property name through NameOf. Renaming the
            ' property moves the key, and a setting stored under the old name no longer applies.
            Select Case UserCodeCheckVisibility(NameOf(Debtor_ContactCategory))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    ' Only Viewing hides an empty value. Every other mode shows the field even
                    ' when it is blank.
                    If ViewMode = ViewModeEnum.Viewing Then
                        ' An Integer compared with Nothing is compared with 0. So in Viewing mode
                        ' a category of 0 counts as empty and hides the field, and any nonzero
                        ' category shows it.
                        If Debtor_ContactCategory = Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                ' Any visibility result other than Hidden, Visible or UseDefault hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Column tblContact.Title (String)
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' The design-mode text is never empty, so the field stays visible in the designer
            ' whatever the view mode.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_Title), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The same three-way rule as the category: explicit Hidden or Visible wins, and otherwise the
    ''' field is hidden only when Viewing an empty title.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Title))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        ' VB string equality treats Nothing and "" as equal, so a missing title
                        ' and an empty one both hide the field in Viewing mode. A title made only
                        ' of spaces is not empty and still shows.
                        If Debtor_Title = "" Then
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


    ''' <summary>
    ''' Column tblContact.FirstName (String)
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' With no Debtor_DebtorLK record, ?. yields Nothing, and the visibility rule treats
            ' that the same as an empty name.
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_FirstName), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_FirstName))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        ' Each name part is checked on its own, so a record with a last name but
                        ' no first name shows only the last name when viewed.
                        If Debtor_FirstName = "" Then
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


    ''' <summary>
    ''' Column tblContact.LastName (String)
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_LastName), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_LastName))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        If Debtor_LastName = "" Then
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


    ''' <summary>
    ''' Column tblContact.AddressLine1 (String)
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_AddressLine1), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_AddressLine1))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        ' Address lines are hidden independently, so a blank first line does not
                        ' hide a filled second line.
                        If Debtor_AddressLine1 = "" Then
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


    ''' <summary>
    ''' Column tblContact.AddressLine2 (String)
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_AddressLine2), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_AddressLine2))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        If Debtor_AddressLine2 = "" Then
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


    ''' <summary>
    ''' Column tblContact.Town (String)
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Debtor_DebtorLK?.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_Town), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Town))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        If Debtor_Town = "" Then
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


    ''' <summary>
    ''' Column tblContact.County (String)
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_County), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_County))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        If Debtor_County = "" Then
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


    ''' <summary>
    ''' Column tblContact.PostCode (String)
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_PostCode), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_PostCode))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        If Debtor_PostCode = "" Then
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


    ''' <summary>
    ''' Column tblContact.Email (String)
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim sLabel As String = ""

            ' Email and FinanceEmail have separate override and language keys, so their labels can
            ' differ.
            If Not UserGetLabelDsc(NameOf(Debtor_Email), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Email))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        ' Only the general email is checked here. A filled FinanceEmail does not
                        ' keep this field visible.
                        If Debtor_Email = "" Then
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


    ''' <summary>
    ''' Column tblContact.FinanceEmail (String)
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_FinanceEmail), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_FinanceEmail))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        If Debtor_FinanceEmail = "" Then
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


    ''' <summary>
    ''' Column tblContact.Mobile1 (String)
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_Mobile1), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Mobile1))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        ' Phone numbers are stored as strings, so an empty string or a missing
                        ' record hides this field in Viewing mode.
                        If Debtor_Mobile1 = "" Then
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


    ''' <summary>
    ''' Column tblContact.LandLine1 (String)
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_LandLine1), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_LandLine1))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        If Debtor_LandLine1 = "" Then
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


    ''' <summary>
    ''' Column tblContact.ZendevioContactID (Nullable(Of Guid))
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no Debtor_DebtorLK record, ?. yields a Guid? with no value, which the
            ' visibility rule below treats as empty.
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_ZendevioContactID), sLabel) Then
                ' The label key keeps the column's spelling, so overrides and translations must
                ' use ZendevioContactID as written.
                sLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_ZendevioContactID))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault

                    If ViewMode = ViewModeEnum.Viewing Then
                        ' In Viewing mode the field is hidden only when the ID has no value. Any
                        ' Guid held in the nullable keeps the field shown.
                        If Debtor_ZendevioContactID Is Nothing Then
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


    ''' <summary>
    ''' Column tblContact.BlockAllCommunication (Bool)
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Unlike the string columns, this Boolean is read through the same ?. lookup but has
            ' no empty state for the visibility rule to test.
            Return Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim sLabel As String = ""

            If Not UserGetLabelDsc(NameOf(Debtor_BlockAllCommunication), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_BlockAllCommunication))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Under UseDefault the flag is shown in every mode, including Viewing when its
                    ' value is False.
                    If ViewMode = ViewModeEnum.Searching Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


    ''' <summary>
    ''' This flag maps to tblDebtor rather than tblContact like the columns above, yet it is read
    ''' from the same Debtor_DebtorLK record.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The value comes straight from Debtor_DebtorLK, so it follows whatever record that
            ' lookup currently holds.
            Return Debtor_DebtorLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim sLabel As String = ""

            ' The override key is Debtor_Archive, which keeps it apart from any other Archive
            ' label on the same view.
            If Not UserGetLabelDsc(NameOf(Debtor_Archive), sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Under UseDefault the archive flag is shown in every mode, whether or not the
                    ' debtor is archived.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Searching Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
