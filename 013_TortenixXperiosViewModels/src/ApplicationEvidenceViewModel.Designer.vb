imports Tortenix.Core
Imports Tortenix.Core.ViewModels
imports Tortenix.Xperios.Models
imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ApplicationEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "ApplicationEvidence"
    <VSEditor("tblApplicationEvidence", "ApplicationEvidence")>
    Public Property ApplicationEvidence As System.Guid
        get
            If Bootstrapper.IsDesignMode = True Then
                Return New System.Guid("00000000-0000-0000-0000-000000000000")
            else
                If ItemModel IsNot Nothing Then Return ItemModel.ApplicationEvidence else Return New System.Guid("00000000-0000-0000-0000-000000000000")
            end If
        End Get
        set
            if ItemModel IsNot Nothing then
                dim oldValue = ItemModel.ApplicationEvidence
                if ChangePropertyValue(ItemModel.ApplicationEvidence, value, "ApplicationEvidence") then
                    RaisePropertyChanged("ApplicationEvidence")
	end if
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = true
                PropertyModified(Of System.Guid)("ApplicationEvidence", oldValue, True)
            end if
        End Set
    End Property

    Public ReadOnly Property ApplicationEvidence_Label As string
        Get
            dim result as string = ""
            if UserGetLabelDsc("ApplicationEvidence", result) = false Then
                result = XperiosLanguage.GetLanguageString("ApplicationEvidence", "Application Evidence")
            end if
            return result
        End Get
    End Property

    Public ReadOnly Property ApplicationEvidence_Visible As Boolean
        Get
            dim result as CheckVisibilityEnum
            result = UserCodeCheckVisibility("ApplicationEvidence")
            Select Case result
                case CheckVisibilityEnum.YES
                    return false
                case CheckVisibilityEnum.NO
                    return true
                case CheckVisibilityEnum.CHECK
                    dim vm as ViewModeEnum = ViewMode
                    return true
                    End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationEvidence_ToolTip As String
        Get
            dim result as string = UserDefinedToolTip("ApplicationEvidence")
            if result = "" Then result = ""
            return result
        End Get
    End Property
#End Region

#Region "ApplicationEvidenceDsc"
    <VSEditor("tblApplicationEvidence", "ApplicationEvidenceDsc", MaxLength:=255)>
    Public Property ApplicationEvidenceDsc As System.String
        get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ApplicationEvidenceDsc Value)"
            else
                If ItemModel IsNot Nothing Then Return ItemModel.ApplicationEvidenceDsc else Return Nothing
            end If
        End Get
        set
            if value IsNot nothing AndAlso ItemModel IsNot Nothing then
                dim oldValue = ItemModel.ApplicationEvidenceDsc
                if ChangePropertyValue(ItemModel.ApplicationEvidenceDsc, value, "ApplicationEvidenceDsc") then
                    RaisePropertyChanged("ApplicationEvidenceDsc")
	end if
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = true
                PropertyModified(Of System.String)("ApplicationEvidenceDsc", oldValue, True)
            end if
        End Set
    End Property

    Public ReadOnly Property ApplicationEvidenceDsc_Label As string
        Get
            dim result as string = ""
            if UserGetLabelDsc("ApplicationEvidenceDsc", result) = false Then
                result = XperiosLanguage.GetLanguageString("ApplicationEvidenceDsc", "Application Evidence")
            end if
            return result
        End Get
    End Property

    Public ReadOnly Property ApplicationEvidenceDsc_Visible As Boolean
        Get
            dim result as CheckVisibilityEnum
            result = UserCodeCheckVisibility("ApplicationEvidenceDsc")
            Select Case result
                case CheckVisibilityEnum.YES
                    return false
                case CheckVisibilityEnum.NO
                    return true
                case CheckVisibilityEnum.CHECK
                    dim vm as ViewModeEnum = ViewMode
                    if vm = 0 then
                        if ApplicationEvidenceDsc = "" then return false else return true
                    else
                        return True
                    end if
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationEvidenceDsc_ToolTip As String
        Get
            dim result as string = UserDefinedToolTip("ApplicationEvidenceDsc")
            if result = "" Then result = ""
            return result
        End Get
    End Property
#End Region

#Region "ApplicationLine"
    <VSEditor("tblApplicationEvidence", "ApplicationLine")>
    Public Property ApplicationLine As System.Guid
        get
            If Bootstrapper.IsDesignMode = True Then
                Return New System.Guid("00000000-0000-0000-0000-000000000000")
            else
                If ItemModel IsNot Nothing Then Return ItemModel.ApplicationLine else Return New System.Guid("00000000-0000-0000-0000-000000000000")
            end If
        End Get
        set
            if ItemModel IsNot Nothing then
                dim oldValue = ItemModel.ApplicationLine
                if ChangePropertyValue(ItemModel.ApplicationLine, value, "ApplicationLine") then
                    RaisePropertyChanged("ApplicationLine")
                    RaisePropertyChanged("ApplicationLine_ApplicationLineLK")
	end if
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = true
                PropertyModified(Of System.Guid)("ApplicationLine", oldValue, True)
            end if
        End Set
    End Property

    Public ReadOnly Property ApplicationLine_Label As string
        Get
            dim result as string = ""
            if UserGetLabelDsc("ApplicationLine", result) = false Then
                result = XperiosLanguage.GetLanguageString("ApplicationLine", "Application Line")
            end if
            return result
        End Get
    End Property

    Public ReadOnly Property ApplicationLine_Visible As Boolean
        Get
            dim result as CheckVisibilityEnum
            result = UserCodeCheckVisibility("ApplicationLine")
            Select Case result
                case CheckVisibilityEnum.YES
                    return false
                case CheckVisibilityEnum.NO
                    return true
                case CheckVisibilityEnum.CHECK
                    dim vm as ViewModeEnum = ViewMode
                    return true
                    End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationLine_ToolTip As String
        Get
            dim result as string = UserDefinedToolTip("ApplicationLine")
            if result = "" Then result = ""
            return result
        End Get
    End Property
#End Region

#Region "DateEvidenceProvided"
    Public ReadOnly Property DateEvidenceProvided_Formatted As String
        Get
            dim result As String = ""
            if UserGetFormattedValue("DateEvidenceProvided", result) = false Then
                Return string.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
            else
                return result
            end if
        End Get
    End Property

    <VSEditor("tblApplicationEvidence", "DateEvidenceProvided")>
    Public Property DateEvidenceProvided As System.DateTime
        get
            If Bootstrapper.IsDesignMode = True Then
                Return CType("01-Jan-2000", Date)
            else
                If ItemModel IsNot Nothing Then Return ItemModel.DateEvidenceProvided else Return DateTime.MinValue
            end If
        End Get
        set
            if ItemModel IsNot Nothing then
                dim oldValue = ItemModel.DateEvidenceProvided
                if ChangePropertyValue(ItemModel.DateEvidenceProvided, value, "DateEvidenceProvided") then
                    RaisePropertyChanged("DateEvidenceProvided")
                    RaisePropertyChanged("DateEvidenceProvided_Formatted")
	end if
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = true
                PropertyModified(Of System.DateTime)("DateEvidenceProvided", oldValue, True)
            end if
        End Set
    End Property

    Public ReadOnly Property DateEvidenceProvided_Label As string
        Get
            dim result as string = ""
            if UserGetLabelDsc("DateEvidenceProvided", result) = false Then
                result = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            end if
            return result
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
        Get
            dim result as CheckVisibilityEnum
            result = UserCodeCheckVisibility("DateEvidenceProvided")
            Select Case result
                case CheckVisibilityEnum.YES
                    return false
                case CheckVisibilityEnum.NO
                    return true
                case CheckVisibilityEnum.CHECK
                    dim vm as ViewModeEnum = ViewMode
                    if vm = 0 then
                        if DateEvidenceProvided = DateTime.MinValue then return false else return true
                    else
                        return True
                    end if
            End Select
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_ToolTip As String
        Get
            dim result as string = UserDefinedToolTip("DateEvidenceProvided")
            if result = "" Then result = ""
            return result
        End Get
    End Property
#End Region

#Region "EvidenceRelatesTo"
    <VSEditor("tblApplicationEvidence", "EvidenceRelatesTo")>
    Public Property EvidenceRelatesTo As System.Byte
        get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            else
                If ItemModel IsNot Nothing Then Return ItemModel.EvidenceRelatesTo else Return 0
            end If
        End Get
        set
            if ItemModel IsNot Nothing then
                dim oldValue = ItemModel.EvidenceRelatesTo
                if ChangePropertyValue(ItemModel.EvidenceRelatesTo, value, "EvidenceRelatesTo") then
                    RaisePropertyChanged("EvidenceRelatesTo")
	end if
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = true
                PropertyModified(Of System.Byte)("EvidenceRelatesTo", oldValue, True)
            end if
        End Set
    End Property

    Public ReadOnly Property EvidenceRelatesTo_Label As string
        Get
            dim result as string = ""
            if UserGetLabelDsc("EvidenceRelatesTo", result) = false Then
                result = XperiosLanguage.GetLanguageString("EvidenceRelatesTo", "Evidence Relates To")
            end if
            return result
        End Get
    End Property

    Public ReadOnly Property EvidenceRelatesTo_Visible As Boolean
        Get
            dim result as CheckVisibilityEnum
            result = UserCodeCheckVisibility("EvidenceRelatesTo")
            Select Case result
                case CheckVisibilityEnum.YES
                    return false
                case CheckVisibilityEnum.NO
                    return true
                case CheckVisibilityEnum.CHECK
                    dim vm as ViewModeEnum = ViewMode
                    return true
                    End Select
        End Get
    End Property

    Public ReadOnly Property EvidenceRelatesTo_ToolTip As String
        Get
            dim result as string = UserDefinedToolTip("EvidenceRelatesTo")
            if result = "" Then result = ""
            return result
        End Get
    End Property
#End Region

#Region "FileExtension"
    <VSEditor("tblApplicationEvidence", "FileExtension", MaxLength:=10)>
    Public Property FileExtension As System.String
        get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FileExtension Value)"
            else
                If ItemModel IsNot Nothing Then Return ItemModel.FileExtension else Return Nothing
            end If
        End Get
        set
            if value IsNot nothing AndAlso ItemModel IsNot Nothing then
                dim oldValue = ItemModel.FileExtension
                if ChangePropertyValue(ItemModel.FileExtension, value, "FileExtension") then
                    RaisePropertyChanged("FileExtension")
	end if
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = true
                PropertyModified(Of System.String)("FileExtension", oldValue, True)
            end if
        End Set
    End Property

    Public ReadOnly Property FileExtension_Label As string
        Get
            dim result as string = ""
            if UserGetLabelDsc("FileExtension", result) = false Then
                result = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            end if
            return result
        End Get
    End Property

    Public ReadOnly Property FileExtension_Visible As Boolean
        Get
            dim result as CheckVisibilityEnum
            result = UserCodeCheckVisibility("FileExtension")
            Select Case result
                case CheckVisibilityEnum.YES
                    return false
                case CheckVisibilityEnum.NO
                    return true
                case CheckVisibilityEnum.CHECK
                    dim vm as ViewModeEnum = ViewMode
                    if vm = 0 then
                        if FileExtension = "" then return false else return true
                    else
                        return True
                    end if
            End Select
        End Get
    End Property

    Public ReadOnly Property FileExtension_ToolTip As String
        Get
            dim result as string = UserDefinedToolTip("FileExtension")
            if result = "" Then result = ""
            return result
        End Get
    End Property
#End Region

#Region "LinkURL"
    <VSEditor("tblApplicationEvidence", "LinkURL", MaxLength:=255)>
    Public Property LinkURL As System.String
        get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LinkURL Value)"
            else
                If ItemModel IsNot Nothing Then Return ItemModel.LinkURL else Return Nothing
            end If
        End Get
        set
            if value IsNot nothing AndAlso ItemModel IsNot Nothing then
                dim oldValue = ItemModel.LinkURL
                if ChangePropertyValue(ItemModel.LinkURL, value, "LinkURL") then
                    RaisePropertyChanged("LinkURL")
	end if
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = true
                PropertyModified(Of System.String)("LinkURL", oldValue, True)
            end if
        End Set
    End Property

    Public ReadOnly Property LinkURL_Label As string
        Get
            dim result as string = ""
            if UserGetLabelDsc("LinkURL", result) = false Then
                result = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            end if
            return result
        End Get
    End Property

    Public ReadOnly Property LinkURL_Visible As Boolean
        Get
            dim result as CheckVisibilityEnum
            result = UserCodeCheckVisibility("LinkURL")
            Select Case result
                case CheckVisibilityEnum.YES
                    return false
                case CheckVisibilityEnum.NO
                    return true
                case CheckVisibilityEnum.CHECK
                    dim vm as ViewModeEnum = ViewMode
                    if vm = 0 then
                        if LinkURL = "" then return false else return true
                    else
                        return True
                    end if
            End Select
        End Get
    End Property

    Public ReadOnly Property LinkURL_ToolTip As String
        Get
            dim result as string = UserDefinedToolTip("LinkURL")
            if result = "" Then result = ""
            return result
        End Get
    End Property
#End Region

#Region "MediaType"
    <VSEditor("tblApplicationEvidence", "MediaType", MaxLength:=255)>
    Public Property MediaType As System.String
        get
            If Bootstrapper.IsDesignMode = True Then
                Return "(MediaType Value)"
            else
                If ItemModel IsNot Nothing Then Return ItemModel.MediaType else Return Nothing
            end If
        End Get
        set
            if value IsNot nothing AndAlso ItemModel IsNot Nothing then
                dim oldValue = ItemModel.MediaType
                if ChangePropertyValue(ItemModel.MediaType, value, "MediaType") then
                    RaisePropertyChanged("MediaType")
	end if
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = true
                PropertyModified(Of System.String)("MediaType", oldValue, True)
            end if
        End Set
    End Property

    Public ReadOnly Property MediaType_Label As string
        Get
            dim result as string = ""
            if UserGetLabelDsc("MediaType", result) = false Then
                result = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            end if
            return result
        End Get
    End Property

    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            dim result as CheckVisibilityEnum
            result = UserCodeCheckVisibility("MediaType")
            Select Case result
                case CheckVisibilityEnum.YES
                    return false
                case CheckVisibilityEnum.NO
                    return true
                case CheckVisibilityEnum.CHECK
                    dim vm as ViewModeEnum = ViewMode
                    if vm = 0 then
                        if MediaType = "" then return false else return true
                    else
                        return True
                    end if
            End Select
        End Get
    End Property

    Public ReadOnly Property MediaType_ToolTip As String
        Get
            dim result as string = UserDefinedToolTip("MediaType")
            if result = "" Then result = ""
            return result
        End Get
    End Property
#End Region

#Region "Status"
    <VSEditor("tblApplicationEvidence", "Status", MaxLength:=1)>
    Public Property Status As System.String
        get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Status Value)"
            else
                If ItemModel IsNot Nothing Then Return ItemModel.Status else Return Nothing
            end If
        End Get
        set
            if value IsNot nothing AndAlso ItemModel IsNot Nothing then
                dim oldValue = ItemModel.Status
                if ChangePropertyValue(ItemModel.Status, value, "Status") then
                    RaisePropertyChanged("Status")
	end if
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = true
                PropertyModified(Of System.String)("Status", oldValue, True)
            end if
        End Set
    End Property

    Public ReadOnly Property Status_Label As string
        Get
            dim result as string = ""
            if UserGetLabelDsc("Status", result) = false Then
                result = XperiosLanguage.GetLanguageString("Status", "Status")
            end if
            return result
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            dim result as CheckVisibilityEnum
            result = UserCodeCheckVisibility("Status")
            Select Case result
                case CheckVisibilityEnum.YES
                    return false
                case CheckVisibilityEnum.NO
                    return true
                case CheckVisibilityEnum.CHECK
                    dim vm as ViewModeEnum = ViewMode
                    if vm = 0 then
                        if Status = "" then return false else return true
                    else
                        return True
                    end if
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            dim result as string = UserDefinedToolTip("Status")
            if result = "" Then result = XperiosLanguage.GetLanguageString("Status_ToolTip", "")
            return result
        End Get
    End Property
#End Region

#End Region

End Class
