' Builds CurrentCustomer objects for the dashboard in two ways: a hard-coded default from a given
' number, password and name, or a record fetched as XML through the customer data proxy.
' LoadCustomer asks the proxy for the customer's XML once, then calls SetCustomerElement once per
' field name. Each call reads one child element and converts it to the property's type. Fields are
' converted independently, so a missing or malformed element leaves only that property at its
' default while the rest still load.
Imports Tortenix.CoreV4
Imports System.Xml.Linq
Imports Tortenix.DataObject

Public Class Customer

    ''' <summary>
    ''' Builds a customer locally without contacting the proxy. The caller's number, password and
    ''' name are copied in, and the licence and service flags are switched on. The licence count is
    ''' set to zero, cloud is turned off and auto-update is disabled. Nothing is validated, so an
    ''' empty name or password passes straight through.
    ''' </summary>
    Function GetDefaultCustomerForTortenixClients(ByVal TortenixCustomerNo As Integer, ByVal TortenixPassword As String, ByVal CustomerName As String) As CurrentCustomer
        Dim CurrentCustomer As New CurrentCustomer

        CurrentCustomer.CloudEnabled = False
        CurrentCustomer.ConnectionKey = System.Guid.Empty
        CurrentCustomer.ConnectionPassword = TortenixPassword
        CurrentCustomer.CustomerName = CustomerName
        CurrentCustomer.CustomerNo = TortenixCustomerNo
        CurrentCustomer.EmailAddress = "support@vendordesk.example"
        CurrentCustomer.NoOfLicences = 0
        CurrentCustomer.ProductId = TortenixProductID.CurrentManagement
        CurrentCustomer.ReleaseLevel = "N"
        CurrentCustomer.ReportMasterLicence = True
        CurrentCustomer.ResourcePDALicence = True
        CurrentCustomer.TeacherTravelLicence = True
        CurrentCustomer.UseMailService = True
        CurrentCustomer.UseSMSReplyService = True
        CurrentCustomer.VersionNo = 4
        CurrentCustomer.DisableAutoUpdate = True
        CurrentCustomer.CRMLicence = True
        CurrentCustomer.SQLServer = 1

        Return CurrentCustomer
    End Function

    ''' <summary>
    ''' Copies one named child element of CustomerXML into the matching property, using the XElement
    ''' explicit conversions; an ElementName with no Case does nothing. Any exception is swallowed
    ''' by the Catch, so the property keeps whatever it held before. Such exceptions include a
    ''' missing element converted to a value type, or text that will not parse.
    ''' </summary>
    Private Sub SetCustomerElement(ByVal CurrentCustomer As CurrentCustomer, ByVal CustomerXML As XElement, ByVal ElementName As String)
        'Reads through the xml adn gets the req element then updates the field.
        Try
            Select Case ElementName
                Case "CustomerNo"
                    CurrentCustomer.CustomerNo = CType(CustomerXML.Element(ElementName), Global.System.Int32)
                Case "CustomerName"
                    ' Unlike the numeric and Boolean cases, converting an absent element to String
                    ' returns Nothing instead of throwing, so text fields never reach the Catch.
                    CurrentCustomer.CustomerName = CType(CustomerXML.Element(ElementName), Global.System.String)
                Case "ConnectionPassword"
                    CurrentCustomer.ConnectionPassword = CType(CustomerXML.Element(ElementName), Global.System.String)
                Case "EmailAddress"
                    CurrentCustomer.EmailAddress = CType(CustomerXML.Element(ElementName), Global.System.String)
                Case "DateRegistered"
                    CurrentCustomer.DateRegistered = CType(CustomerXML.Element(ElementName), Global.System.DateTime)
                Case "NoOfLicences"
                    CurrentCustomer.NoOfLicences = CType(CustomerXML.Element(ElementName), Global.System.Int32)
                Case "ProductId"
                    ' The text is parsed as a Byte before widening to Integer and casting to the
                    ' enum, so only 0 to 255 is accepted. For example, "3" gives enum value 3,
                    ' while "300" throws OverflowException and leaves ProductId unchanged. The
                    ' cast does not check that the number names a defined enum member.
                    CurrentCustomer.ProductId = CType(CType(Global.System.Byte.Parse(CType(CustomerXML.Element(ElementName), Global.System.String)), Integer), TortenixProductID)
                Case "LastLoginDate"
                    CurrentCustomer.LastLoginDate = CType(CustomerXML.Element(ElementName), Global.System.DateTime)
                Case "ConnectionKey"
                    CurrentCustomer.ConnectionKey = CType(CustomerXML.Element(ElementName), Global.System.Guid)
                Case "ReleaseLevel"
                    CurrentCustomer.ReleaseLevel = CType(CustomerXML.Element(ElementName), Global.System.String)
                Case "UpdateType"
                    CurrentCustomer.UpdateType = CType(CustomerXML.Element(ElementName), Global.System.String)
                Case "PaymentType"
                    CurrentCustomer.PaymentType = CType(CustomerXML.Element(ElementName), Global.System.String)
                Case "CloudEnabled"
                    CurrentCustomer.CloudEnabled = CType(CustomerXML.Element(ElementName), Global.System.Boolean)
                Case "UseMailService"
                    CurrentCustomer.UseMailService = Nothing
                Case "UseSMSReplyService"
                    CurrentCustomer.UseSMSReplyService = CType(CustomerXML.Element(ElementName), Global.System.Boolean)
                Case "ZendevioContactID"
                    CurrentCustomer.ZendevioContactID = CType(CustomerXML.Element(ElementName), Global.System.Guid)
                Case "TeacherTravelLicence"
                    CurrentCustomer.TeacherTravelLicence = CType(CustomerXML.Element(ElementName), Global.System.Boolean)
                Case "ResourcePDALicence"
                    CurrentCustomer.ResourcePDALicence = CType(CustomerXML.Element(ElementName), Global.System.Boolean)
                Case "ReportMasterLicence"
                    CurrentCustomer.ReportMasterLicence = CType(CustomerXML.Element(ElementName), Global.System.Boolean)
                Case "VersionNo"
                    ' Uses the same Byte parse as ProductId: "4" becomes 4, while values above 255
                    ' or non-numeric text throw and leave VersionNo untouched.
                    CurrentCustomer.VersionNo = CType(Global.System.Byte.Parse(CType(CustomerXML.Element(ElementName), Global.System.String)), Global.System.Int32)
                Case "LiveTeacherLicence"
                    CurrentCustomer.LiveTeacherLicense = CType(CustomerXML.Element(ElementName), Global.System.Boolean)
                Case "LiveParentLicence"
                    CurrentCustomer.LiveParentLicense = CType(CustomerXML.Element(ElementName), Global.System.Boolean)
                Case "DisableAutoUpdate"
                    CurrentCustomer.DisableAutoUpdate = CType(CustomerXML.Element(ElementName), Global.System.Boolean)
                Case "CRMLicence"
                    CurrentCustomer.CRMLicence = CType(CustomerXML.Element(ElementName), Global.System.Boolean)
                Case "TrainingCustomerNo"
                    CurrentCustomer.TrainingCustomerNo = CType(CustomerXML.Element(ElementName), Global.System.Int32)
                Case "SQLServer"
                    CurrentCustomer.SQLServer = CType(Global.System.Byte.Parse(CType(CustomerXML.Element(ElementName), Global.System.String)), Global.System.Byte)
            End Select
        Catch ex As Exception
            Try

            Catch exx As Exception
                ' Do nothing - just in case an updat hasnt been re-ran.
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Fetches the customer's XML once through the proxy and fills a fresh CurrentCustomer field by
    ''' field. The proxy is disposed when the Using block ends, after the object is built. The calls
    ''' can run in any order because each sets a different property. If the proxy returns Nothing,
    ''' each call fails inside its own Try, and the returned customer holds only default values.
    ''' </summary>
    Public Function LoadCustomer(ByVal TortenixCustomerNo As Integer, ByVal TortenixPassword As String) As CurrentCustomer
        'Loads up the connection string and searches for the customer number to get in details.
        Using CustomerProxy As New Tortenix.Manager.DataProxy.TortenixCustomer
            Dim CustXML As XElement = CustomerProxy.GetCustomerXML(TortenixCustomerNo, TortenixPassword)

            Dim CurrentCustomer As New CurrentCustomer
            SetCustomerElement(CurrentCustomer, CustXML, "CustomerNo")
            SetCustomerElement(CurrentCustomer, CustXML, "CustomerName")
            SetCustomerElement(CurrentCustomer, CustXML, "ConnectionKey")
            SetCustomerElement(CurrentCustomer, CustXML, "ConnectionPassword")
            SetCustomerElement(CurrentCustomer, CustXML, "CloudEnabled")
            SetCustomerElement(CurrentCustomer, CustXML, "EmailAddress")
            SetCustomerElement(CurrentCustomer, CustXML, "DateRegistered")
            SetCustomerElement(CurrentCustomer, CustXML, "NoOfLicences")
            SetCustomerElement(CurrentCustomer, CustXML, "ProductId")
            SetCustomerElement(CurrentCustomer, CustXML, "LastLoginDate")
            SetCustomerElement(CurrentCustomer, CustXML, "ReleaseLevel")
            SetCustomerElement(CurrentCustomer, CustXML, "UpdateType")
            SetCustomerElement(CurrentCustomer, CustXML, "UseMailService")
            SetCustomerElement(CurrentCustomer, CustXML, "UseSMSReplyService")
            SetCustomerElement(CurrentCustomer, CustXML, "ZendevioContactID")
            SetCustomerElement(CurrentCustomer, CustXML, "TeacherTravelLicence")
            SetCustomerElement(CurrentCustomer, CustXML, "ResourcePDALicence")
            SetCustomerElement(CurrentCustomer, CustXML, "ReportMasterLicence")
            SetCustomerElement(CurrentCustomer, CustXML, "VersionNo")
            SetCustomerElement(CurrentCustomer, CustXML, "LiveTeacherLicence")
            SetCustomerElement(CurrentCustomer, CustXML, "LiveParentLicence")
            SetCustomerElement(CurrentCustomer, CustXML, "DisableAutoUpdate")
            SetCustomerElement(CurrentCustomer, CustXML, "CRMLicence")
            SetCustomerElement(CurrentCustomer, CustXML, "TrainingCustomerNo")
            SetCustomerElement(CurrentCustomer, CustXML, "SQLServer")

            Return CurrentCustomer
        End Using

    End Function


End Class
