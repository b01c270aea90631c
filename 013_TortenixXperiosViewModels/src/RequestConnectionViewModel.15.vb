' Reads columns of two lookup objects, SchoolID_SchoolLK and TeacherID_TeacherLK, and exposes each
' column as a value property, a label property and usually a visibility property, with an extra
' formatted property for each date. Value getters return fixed placeholders when
' Bootstrapper.IsDesignMode is set. Otherwise they read the lookup through a null-conditional, so
' a missing lookup gives Nothing, or False for the one Boolean. Label and visibility getters pass
' a literal key of the form Prefix_Column to the UserGetLabelDsc and UserCodeCheckVisibility hooks
' before applying a default. These literal keys must be kept in step with the property names by
' hand, because renaming a property does not change its key string.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.Services

Partial Public Class RequestConnectionViewModel

#Region "LK School"

#Region "AddressLine1"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine1 As String
        Get
            ' In the designer a fixed placeholder string is returned and SchoolID_SchoolLK is
            ' never read, so the label and visibility getters still have text to work with.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            ' The null-conditional turns a missing school lookup into Nothing instead of an
            ' exception. The visibility getter below relies on VB treating Nothing as equal to an
            ' empty string.
            Return SchoolID_SchoolLK?.AddressLine1
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine1_Label As String
        Get
            ' r starts as an empty string and is returned as it stands unless the override lookup
            ' fills it or reports False.
            Dim r As String = ""
            ' The override is keyed by the prefixed property name, SchoolID_AddressLine1, while
            ' the fallback below is keyed by the bare column name. An override for this property
            ' therefore wins over the general translation of AddressLine1.
            If UserGetLabelDsc("SchoolID_AddressLine1", r) = False Then
                ' This runs only when UserGetLabelDsc returns False. The second argument is the
                ' readable English form of the column name.
                r = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            ' The result is never Nothing on the fallback path, because r is either the initial
            ' empty string or whatever the lookup produced.
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine1_Visible As Boolean
        Get
            ' Visibility is decided in two tiers. An explicit Hide or Show from
            ' UserCodeCheckVisibility is final, and only Notspecified goes on to the view-mode
            ' rule.
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine1")

                ' An explicit Hide wins even when the address line has text.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                ' An explicit Show wins even when the address line is empty or the lookup is
                ' missing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the list view drops empty fields. In any other ViewMode the field stays
                    ' visible whatever its value.
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' In VB, comparing Nothing with an empty string gives True. So when
                        ' SchoolID_SchoolLK is Nothing, the value is Nothing, this test succeeds
                        ' and the field is hidden from the list.
                        If SchoolID_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    ' Reached only for view modes other than ListView.
                    Return True

                ' Any CheckVisibilityEnum result other than the three handled above hides the
                ' field.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "AddressLine2"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine2 As String
        Get
            ' This is the same designer short-circuit as AddressLine1, with its own placeholder
            ' text so the two lines can be told apart on a design surface.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            ' AddressLine2 is read from the same SchoolID_SchoolLK object, so it is Nothing
            ' whenever the first address line is, and never on its own from a missing lookup.
            Return SchoolID_SchoolLK?.AddressLine2
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine2_Label As String
        Get
            Dim r As String = ""
            ' The override key SchoolID_AddressLine2 is separate from AddressLine1's key, so each
            ' line can be relabelled independently.
            If UserGetLabelDsc("SchoolID_AddressLine2", r) = False Then
                r = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_AddressLine2_Visible As Boolean
        Get
            ' The decision order is the same as for AddressLine1: an explicit hook answer first,
            ' then the list-view emptiness rule.
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In the list view a school with only one address line shows AddressLine1 and
                    ' hides this field. For example, AddressLine2 = an empty string gives False
                    ' here.
                    If ViewMode = ViewTypeEnum.ListView Then
                        If SchoolID_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Unhandled enum values hide the field.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "Town"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property SchoolID_Town As String
        Get
            ' The designer placeholder keeps the Town field populated without a real lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            ' The value is returned as stored on the lookup. The MaxLength of 50 in the attribute
            ' is not applied in this getter.
            Return SchoolID_SchoolLK?.Town
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_Town_Label As String
        Get
            Dim r As String = ""
            ' The label override is tried first. Its failure is signalled by a False return, not
            ' by an empty r.
            If UserGetLabelDsc("SchoolID_Town", r) = False Then
                ' The column name and the default text are identical here, so the fallback text
                ' reads the same whether or not a translation exists.
                r = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_Town_Visible As Boolean
        Get
            ' Each field queries the hook separately with its own key, so hiding Town does not
            ' affect the other address fields.
            Select Case UserCodeCheckVisibility("SchoolID_Town")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In the list view an empty or missing town hides the column value for this
                    ' row. Other views always show it.
                    If ViewMode = ViewTypeEnum.ListView Then
                        If SchoolID_Town = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Any other enum value hides Town.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "County"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property SchoolID_County As String
        Get
            ' The designer gets a placeholder instead of touching SchoolID_SchoolLK.
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            ' A missing school lookup yields Nothing here, which the list-view check treats as
            ' empty.
            Return SchoolID_SchoolLK?.County
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_County_Label As String
        Get
            Dim r As String = ""
            ' If UserGetLabelDsc returns True, r is used as the lookup left it, even if that is
            ' still an empty string.
            If UserGetLabelDsc("SchoolID_County", r) = False Then
                r = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_County_Visible As Boolean
        Get
            ' County follows the same override-then-view-mode order as the other school fields.
            Select Case UserCodeCheckVisibility("SchoolID_County")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: ViewMode = ListView and County = Nothing gives False, while
                    ' ViewMode other than ListView and County = Nothing gives True.
                    If ViewMode = ViewTypeEnum.ListView Then
                        If SchoolID_County = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Unlisted enum values hide County.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "PostCode"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property SchoolID_PostCode As String
        Get
            ' The PostCode placeholder keeps design-time previews populated.
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            ' The attribute gives PostCode a MaxLength of 10, the shortest of the school fields.
            ' This getter does not trim or check length.
            Return SchoolID_SchoolLK?.PostCode
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_PostCode_Label As String
        Get
            Dim r As String = ""
            ' The override key is SchoolID_PostCode. The fallback key is PostCode, and its default
            ' text adds a space between the two words.
            If UserGetLabelDsc("SchoolID_PostCode", r) = False Then
                r = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_PostCode_Visible As Boolean
        Get
            ' As with the other school fields, the hook result is checked first.
            Select Case UserCodeCheckVisibility("SchoolID_PostCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' A post code that is Nothing or an empty string hides the field in the
                        ' list view. A post code of only spaces is not equal to an empty string
                        ' and stays visible.
                        If SchoolID_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Any other enum value hides PostCode.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "Email"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property SchoolID_Email As String
        Get
            ' The Email placeholder avoids any lookup access in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            ' The value is read as stored. The attribute's MaxLength of 100 is metadata only as
            ' far as this getter goes.
            Return SchoolID_SchoolLK?.Email
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_Email_Label As String
        Get
            Dim r As String = ""
            ' The label comes from the override hook, falling back to the language string Email.
            If UserGetLabelDsc("SchoolID_Email", r) = False Then
                r = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_Email_Visible As Boolean
        Get
            ' The hook answer for SchoolID_Email takes precedence over the emptiness rule below.
            Select Case UserCodeCheckVisibility("SchoolID_Email")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' An empty or missing email hides the field only in the list view.
                        If SchoolID_Email = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Unhandled enum values hide Email.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "LandLine1"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property SchoolID_LandLine1 As String
        Get
            ' The LandLine1 placeholder is used in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            ' The value is returned as text with no number formatting. The attribute lists a
            ' MaxLength of 20.
            Return SchoolID_SchoolLK?.LandLine1
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_LandLine1_Label As String
        Get
            Dim r As String = ""
            ' The override key is SchoolID_LandLine1, and the fallback key is LandLine1 with a
            ' spaced default label.
            If UserGetLabelDsc("SchoolID_LandLine1", r) = False Then
                r = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_LandLine1_Visible As Boolean
        Get
            ' The visibility hook is queried with SchoolID_LandLine1.
            Select Case UserCodeCheckVisibility("SchoolID_LandLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' A school with no land line on record drops this field from list rows.
                        If SchoolID_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Any other enum value hides LandLine1.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "WebSiteURL"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property SchoolID_WebSiteURL As String
        Get
            ' The WebSiteURL placeholder is plain text, not a URL, so design-time bindings that
            ' expect a well-formed address see only this literal.
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            End If
            ' The URL string is passed through unchanged. The attribute lists a MaxLength of 256,
            ' the longest among these fields.
            Return SchoolID_SchoolLK?.WebSiteURL
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_WebSiteURL_Label As String
        Get
            Dim r As String = ""
            ' The label override is tried first, then the language string WebSiteURL.
            If UserGetLabelDsc("SchoolID_WebSiteURL", r) = False Then
                r = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_WebSiteURL_Visible As Boolean
        Get
            ' The visibility hook is queried with SchoolID_WebSiteURL.
            Select Case UserCodeCheckVisibility("SchoolID_WebSiteURL")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' In the list view, Nothing or an empty string hides the URL, and any
                        ' other text shows it as is.
                        If SchoolID_WebSiteURL = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Unhandled enum values hide WebSiteURL.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "SchoolTypeDsc"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_SchoolTypeDsc As String
        Get
            ' The designer placeholder for the school type description.
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolTypeDsc Value)"
            End If
            ' The attribute names tblSchoolType rather than tblContact for this column, but the
            ' value is still read from the same SchoolID_SchoolLK object as the contact fields.
            Return SchoolID_SchoolLK?.SchoolTypeDsc
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolTypeDsc_Label As String
        Get
            Dim r As String = ""
            ' The override key is SchoolID_SchoolTypeDsc. The fallback key is SchoolTypeDsc, whose
            ' default label drops the Dsc suffix.
            If UserGetLabelDsc("SchoolID_SchoolTypeDsc", r) = False Then
                r = XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolTypeDsc_Visible As Boolean
        Get
            ' The visibility hook is queried with SchoolID_SchoolTypeDsc.
            Select Case UserCodeCheckVisibility("SchoolID_SchoolTypeDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' An empty school type hides the field in list rows.
                        If SchoolID_SchoolTypeDsc = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Other enum values hide SchoolTypeDsc.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "SchoolCategoryDsc"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("", "SchoolCategoryDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc As String
        Get
            ' The designer placeholder for SchoolCategoryDsc.
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolCategoryDsc Value)"
            End If
            ' The attribute gives this column an empty table name, unlike the contact fields. The
            ' getter reads it from SchoolID_SchoolLK in the same way regardless.
            Return SchoolID_SchoolLK?.SchoolCategoryDsc
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Label As String
        Get
            Dim r As String = ""
            ' If UserGetLabelDsc returns False, the language string SchoolCategoryDsc with default
            ' School Category is used.
            If UserGetLabelDsc("SchoolID_SchoolCategoryDsc", r) = False Then
                r = XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Visible As Boolean
        Get
            ' The visibility hook is queried with SchoolID_SchoolCategoryDsc.
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategoryDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' In the list view an empty category hides the field.
                        If SchoolID_SchoolCategoryDsc = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Any other enum value hides SchoolCategoryDsc.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "FundingDsc"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("", "FundingDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_FundingDsc As String
        Get
            ' The designer placeholder for FundingDsc.
            If Bootstrapper.IsDesignMode Then
                Return "(FundingDsc Value)"
            End If
            ' The attribute has an empty table name and a MaxLength of 30, and the value is read
            ' from the school lookup.
            Return SchoolID_SchoolLK?.FundingDsc
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_FundingDsc_Label As String
        Get
            Dim r As String = ""
            ' The override is tried first, then the language string FundingDsc with default
            ' Funding.
            If UserGetLabelDsc("SchoolID_FundingDsc", r) = False Then
                r = XperiosLanguage.GetLanguageString("FundingDsc", "Funding")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_FundingDsc_Visible As Boolean
        Get
            ' The visibility hook is queried with SchoolID_FundingDsc.
            Select Case UserCodeCheckVisibility("SchoolID_FundingDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' An empty funding description hides the field in the list view.
                        If SchoolID_FundingDsc = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Other enum values hide FundingDsc.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "WardDsc"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("", "WardDsc", MaxLength:=100)>
    Public ReadOnly Property SchoolID_WardDsc As String
        Get
            ' The designer placeholder for WardDsc.
            If Bootstrapper.IsDesignMode Then
                Return "(WardDsc Value)"
            End If
            ' The attribute has an empty table name and a MaxLength of 100, and the value comes
            ' from SchoolID_SchoolLK.
            Return SchoolID_SchoolLK?.WardDsc
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_WardDsc_Label As String
        Get
            Dim r As String = ""
            ' The override key is SchoolID_WardDsc, and the fallback is WardDsc with default Ward.
            If UserGetLabelDsc("SchoolID_WardDsc", r) = False Then
                r = XperiosLanguage.GetLanguageString("WardDsc", "Ward")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_WardDsc_Visible As Boolean
        Get
            ' The visibility hook is queried with SchoolID_WardDsc.
            Select Case UserCodeCheckVisibility("SchoolID_WardDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' An empty ward hides the field in list rows.
                        If SchoolID_WardDsc = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Other enum values hide WardDsc.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "LocalAuthorityDsc"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("", "LocalAuthorityDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_LocalAuthorityDsc As String
        Get
            ' The designer placeholder for LocalAuthorityDsc.
            If Bootstrapper.IsDesignMode Then
                Return "(LocalAuthorityDsc Value)"
            End If
            ' The attribute has an empty table name and a MaxLength of 50, and the value is read
            ' from the school lookup.
            Return SchoolID_SchoolLK?.LocalAuthorityDsc
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Label As String
        Get
            Dim r As String = ""
            ' The override key is SchoolID_LocalAuthorityDsc, and the fallback is
            ' LocalAuthorityDsc with default Local Authority.
            If UserGetLabelDsc("SchoolID_LocalAuthorityDsc", r) = False Then
                r = XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Visible As Boolean
        Get
            ' The visibility hook is queried with SchoolID_LocalAuthorityDsc.
            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthorityDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' An empty local authority hides the field in the list view.
                        If SchoolID_LocalAuthorityDsc = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Other enum values hide LocalAuthorityDsc.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "ZendevioContactID"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property SchoolID_ZendevioContactID As Guid?
        Get
            ' The designer returns a fixed Guid parsed from a literal. It has a value, so the
            ' list-view rule below treats it as present.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The property is Guid? so that a missing lookup or a missing ID gives Nothing rather
            ' than a default Guid.
            Return SchoolID_SchoolLK?.ZendevioContactID
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property SchoolID_ZendevioContactID_Label As String
        Get
            Dim r As String = ""
            ' The override key is SchoolID_ZendevioContactID, and the fallback is
            ' ZendevioContactID with a spaced default label.
            If UserGetLabelDsc("SchoolID_ZendevioContactID", r) = False Then
                r = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property SchoolID_ZendevioContactID_Visible As Boolean
        Get
            ' The visibility hook is queried with SchoolID_ZendevioContactID.
            Select Case UserCodeCheckVisibility("SchoolID_ZendevioContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' Because this value is a Guid? and not a string, emptiness is tested with
                        ' Is Nothing. Any Guid that has a value, whatever it is, counts as present
                        ' and stays visible.
                        If SchoolID_ZendevioContactID Is Nothing Then Return False
                        Return True
                    End If
                    Return True

                ' Other enum values hide ZendevioContactID.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region


#End Region

#Region "LK Teacher"

#Region "DateStarted"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?
        Get
            ' Teacher fields read from TeacherID_TeacherLK in the same way as school fields, with
            ' the same designer short-circuit.
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the literal with the current culture to give a fixed placeholder
                ' date, so the formatted and visibility getters get a value in the designer.
                Return CDate("01-Jan-2000")
            End If
            ' The value is Nothing when the teacher lookup is missing or DateStarted is unset.
            Return TeacherID_TeacherLK?.DateStarted
        End Get
    End Property
    ''' <summary>
    ''' Get the Formatted Value.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            ' r stays empty when there is no override and no date, so the formatted text is never
            ' Nothing.
            Dim r As String = ""
            ' A formatting override for TeacherID_DateStarted takes precedence over the built-in
            ' date pattern.
            If UserGetFormattedValue("TeacherID_DateStarted", r) = False Then
                ' Checking HasValue first means a missing date gives an empty string rather than
                ' formatted text.
                If TeacherID_DateStarted.HasValue Then
                    ' The current UI culture is used, so the month abbreviation follows the
                    ' interface language. For example, 1 January 2000 becomes 01-Jan-00 under an
                    ' English UI culture. Only two year digits are kept, so 1900 and 2000 render
                    ' alike.
                    r = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
                End If

            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim r As String = ""
            ' The override key is TeacherID_DateStarted, and the fallback is DateStarted with
            ' default Date Started.
            If UserGetLabelDsc("TeacherID_DateStarted", r) = False Then
                r = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visibility.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            ' Teacher fields use the same two-tier visibility rule as the school fields.
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' A Date? is compared with Is Nothing, so any stored date, however early,
                        ' counts as present.
                        If TeacherID_DateStarted Is Nothing Then Return False
                        Return True
                    End If
                    Return True

                ' Other enum values hide DateStarted.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "DateFinished"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?
        Get
            ' The DateFinished designer placeholder is the same fixed date as DateStarted.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' DateFinished is Nothing when the lookup is missing or the field is unset.
            Return TeacherID_TeacherLK?.DateFinished
        End Get
    End Property
    ''' <summary>
    ''' Get the Formatted Value.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim r As String = ""
            ' A formatting override for TeacherID_DateFinished wins. Otherwise a missing date
            ' leaves r empty.
            If UserGetFormattedValue("TeacherID_DateFinished", r) = False Then
                If TeacherID_DateFinished.HasValue Then
                    ' This uses the same UI-culture pattern as DateStarted, so both dates read
                    ' consistently in the same row.
                    r = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
                End If

            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim r As String = ""
            ' The override key is TeacherID_DateFinished, and the fallback is DateFinished with
            ' default Date Finished.
            If UserGetLabelDsc("TeacherID_DateFinished", r) = False Then
                r = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visibility.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            ' The visibility hook is queried with TeacherID_DateFinished.
            Select Case UserCodeCheckVisibility("TeacherID_DateFinished")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' In the list view a missing finish date hides the field, and any stored
                        ' date shows it.
                        If TeacherID_DateFinished Is Nothing Then Return False
                        Return True
                    End If
                    Return True

                ' Other enum values hide DateFinished.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "PayReference"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            ' The designer placeholder for PayReference.
            If Bootstrapper.IsDesignMode Then
                Return "(PayReference Value)"
            End If
            ' A missing teacher lookup gives Nothing. The attribute lists a MaxLength of 20.
            Return TeacherID_TeacherLK?.PayReference
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim r As String = ""
            ' The override key is TeacherID_PayReference, and the fallback is PayReference with a
            ' spaced default label.
            If UserGetLabelDsc("TeacherID_PayReference", r) = False Then
                r = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visiblity.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            ' The visibility hook is queried with TeacherID_PayReference.
            Select Case UserCodeCheckVisibility("TeacherID_PayReference")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' PayReference is a string, so the Nothing-equals-empty rule applies: a
                        ' missing lookup hides it in the list view.
                        If TeacherID_PayReference = "" Then Return False
                        Return True
                    End If
                    Return True

                ' Other enum values hide PayReference.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "DOB"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB As Date?
        Get
            ' The DOB designer placeholder is the same fixed date used for the other teacher
            ' dates.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' DOB is Nothing when the lookup or the stored date is missing.
            Return TeacherID_TeacherLK?.DOB
        End Get
    End Property
    ''' <summary>
    ''' Get the Formatted Value.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Formatted As String
        Get
            Dim r As String = ""
            ' A formatting override for TeacherID_DOB wins. Otherwise an unset DOB formats as an
            ' empty string.
            If UserGetFormattedValue("TeacherID_DOB", r) = False Then
                If TeacherID_DOB.HasValue Then
                    ' The two-digit year pattern applies here too. For example, a DOB of 5 March
                    ' 1985 gives 05-Mar-85 under an English UI culture.
                    r = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DOB)
                End If

            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Label As String
        Get
            Dim r As String = ""
            ' The fallback default is DOB, the same text as the key, so the label reads DOB
            ' whether or not a translation is found.
            If UserGetLabelDsc("TeacherID_DOB", r) = False Then
                r = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visibility.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Visible As Boolean
        Get
            ' The visibility hook is queried with TeacherID_DOB.
            Select Case UserCodeCheckVisibility("TeacherID_DOB")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewTypeEnum.ListView Then
                        ' In the list view a missing DOB hides the field.
                        If TeacherID_DOB Is Nothing Then Return False
                        Return True
                    End If
                    Return True

                ' Other enum values hide DOB.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "QualifiedTeacher"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows False, the same value a missing lookup produces at run time.
                Return False
            End If
            ' The If operator collapses a missing lookup or an unset flag to False, so callers
            ' cannot tell not qualified apart from no data.
            Return If(TeacherID_TeacherLK?.QualifiedTeacher, False)
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim r As String = ""
            ' The override key is TeacherID_QualifiedTeacher, and the fallback is QualifiedTeacher
            ' with default Qualified Teacher.
            If UserGetLabelDsc("TeacherID_QualifiedTeacher", r) = False Then
                r = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return r
        End Get
    End Property
    ''' <summary>
    ''' Get the visibility.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            ' Only the hook can hide this field. The Notspecified branch returns True in every
            ' view.
            Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean is never empty, so unlike the other fields there is no emptiness
                    ' test here, and both branches show the field.
                    If ViewMode = ViewTypeEnum.ListView Then
                        Return True
                    End If
                    Return True

                ' Other enum values hide QualifiedTeacher.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

#Region "DfEENo"
    ''' <summary>
    ''' Get the Value.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            ' The designer placeholder for DfEENo.
            If Bootstrapper.IsDesignMode Then
                Return "(DfEENo Value)"
            End If
            ' The value comes from the teacher lookup and is Nothing when that lookup is missing.
            ' The attribute lists a MaxLength of 12.
            Return TeacherID_TeacherLK?.DfEENo
        End Get
    End Property
    ''' <summary>
    ''' Get the Label.
    ''' </summary>
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim r As String = ""
            ' The override key is TeacherID_DfEENo, and the fallback key is DfEENo.
            If UserGetLabelDsc("TeacherID_DfEENo", r) = False Then
                ' The default label is used exactly as written, Df EENo, when no translation is
                ' found.
                r = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return r
        End Get
    End Property


#End Region


#End Region

End Class
