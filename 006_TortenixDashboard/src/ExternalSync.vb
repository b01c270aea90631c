' Acts as the client for the external sync WCF service. Each public method passes the
' ConnectionKey held by the base class, along with its own arguments, to the matching
' IExternalSync call and returns or applies the result. A sync batch is read with GetSyncBatch and
' filled with its items by GetSyncBatchItems, which attaches them with change tracking paused.
' UpdateSyncBatch then sends the batch back only when tracking reports edits. The class also holds
' two county-name-to-code tables in different code schemes, a user-name-to-code table, switches
' chosen by the current customer number, and instance fields for running values and cached lookup
' lists.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<Serializable>
Partial Public Class ExternalSync
    Inherits DashboardWCFClientBase(Of IDataAccess.IExternalSync)
    ''' <summary>
    ''' The counter and total fields from here to m_PelrovikTotalInvoiceLineValue start at zero for
    ''' each new instance, and no method here resets them, so an instance that is reused carries its
    ''' earlier values forward.
    ''' </summary>
    Private m_GuernseyNoOfInvoices As Integer = 0
    Private m_GuernseyNoOfInvoiceLines As Integer = 0
    Private m_GuernseyTotalValue As Decimal = 0.0
    ''' <summary>
    ''' An integer sequence value that starts at zero, kept separately from the Guernsey counters
    ''' above.
    ''' </summary>
    Private m_SequenceNoPelrovik As Integer = 0
    Private m_PelrovikTotalInvoiceValue As Decimal = 0.0
    Private m_PelrovikTotalInvoiceLineValue As Decimal = 0.0
    ''' <summary>
    ''' Instance field for a list of simple debtor records; GetNewDebtorList returns a fresh list
    ''' from the service and does not assign it here, so this field stays Nothing unless some other
    ''' code sets it.
    ''' </summary>
    Private mNewDebtorList As List(Of DataObject.ExternalSync.dtoDebtorSimple)

    ''' <summary>
    ''' The connection context goes to the base class, which exposes it as ConnectionKey, and every
    ''' service call below passes that key on.
    ''' </summary>
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' Supplies the WCF endpoint address for the IExternalSync contract, built from the address
    ''' that DashboardCloudService returns for the "ExternalSync" service name and the "Education"
    ''' group.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ExternalSync", "Education"))
    End Function


    Private oxfordRegionDict As Dictionary(Of String, String) 'using code for the actual code
    ''' <summary>
    ''' Creates a new dictionary on every call and replaces any earlier one, so calling it again is
    ''' harmless, but reading oxfordRegionDict before the first call gives Nothing. Keys are full
    ''' county names, matched exactly and case-sensitively by the default comparer. Dictionary.Add
    ''' throws ArgumentException on a duplicate key, so any new entry needs a name that is not
    ''' already present. Codes need not be unique.
    ''' </summary>
    Private Sub populateOxfordRegionDict()
        oxfordRegionDict = New Dictionary(Of String, String)
        oxfordRegionDict.Add("Argyll & Bute", "AB")
        oxfordRegionDict.Add("Aberdeenshire", "AD")
        oxfordRegionDict.Add("Anglesey", "AG")
        oxfordRegionDict.Add("Armagh", "AM")
        oxfordRegionDict.Add("Angus", "AN")
        oxfordRegionDict.Add("Antrim", "AT")
        oxfordRegionDict.Add("Avon", "AV")
        oxfordRegionDict.Add("Ayrshire", "AY")
        oxfordRegionDict.Add("Brecknockshire", "BC")
        oxfordRegionDict.Add("Bedfordshire", "BE")
        oxfordRegionDict.Add("Berkshire", "BK")
        oxfordRegionDict.Add("Bristol", "BL")
        oxfordRegionDict.Add("Bath NE Somerset", "BN")
        oxfordRegionDict.Add("Buckinghamshire", "BU")
        oxfordRegionDict.Add("Cambridgeshire", "CA")
        oxfordRegionDict.Add("Clackmannanshire", "CC")
        oxfordRegionDict.Add("Cardiganshire", "CD")
        oxfordRegionDict.Add("Caernarfonshire", "CF")
        oxfordRegionDict.Add("Cheshire", "CH")
        oxfordRegionDict.Add("Carmarthenshire", "CM")
        oxfordRegionDict.Add("Cavan", "CN")
        oxfordRegionDict.Add("Cornwall", "CO")
        oxfordRegionDict.Add("Cumbria", "CU")
        oxfordRegionDict.Add("Dunbartonshire", "DA")
        oxfordRegionDict.Add("Derbyshire", "DB")
        oxfordRegionDict.Add("Denbighshire", "DE")
        oxfordRegionDict.Add("Dumfries & Galloway", "DF")
        oxfordRegionDict.Add("Donegal", "DI")
        oxfordRegionDict.Add("Down", "DN")
        oxfordRegionDict.Add("Dorset", "DO")
        oxfordRegionDict.Add("Dratevo", "DU")
        oxfordRegionDict.Add("Devon", "DV")
        oxfordRegionDict.Add("East Lothian", "EL")
        oxfordRegionDict.Add("Essex", "ES")
        oxfordRegionDict.Add("East Sussex", "EX")
        oxfordRegionDict.Add("Fife", "FI")
        oxfordRegionDict.Add("Flintshire", "FL")
        oxfordRegionDict.Add("Fermanagh", "FM")
        oxfordRegionDict.Add("Glamorgan", "GG")
        oxfordRegionDict.Add("Gloucestershire", "GL")
        oxfordRegionDict.Add("Greater Manchester", "GM")
        oxfordRegionDict.Add("Grampian", "GR")
        oxfordRegionDict.Add("Gwent", "GW")
        oxfordRegionDict.Add("Hampshire", "HA")
        oxfordRegionDict.Add("Herefordshire", "HE")
        oxfordRegionDict.Add("Highland", "HI")
        oxfordRegionDict.Add("Hertfordshire", "HT")
        oxfordRegionDict.Add("Humberside", "HU")
        oxfordRegionDict.Add("Isle on Man", "IM")
        oxfordRegionDict.Add("Inverclyde", "IV")
        oxfordRegionDict.Add("Isle of Wight", "IW")
        oxfordRegionDict.Add("Kent", "KE")
        oxfordRegionDict.Add("Kircudbrightshire", "KK")
        oxfordRegionDict.Add("Lancashire", "LA")
        oxfordRegionDict.Add("Londonderry", "LD")
        oxfordRegionDict.Add("Leicestershire", "LE")
        oxfordRegionDict.Add("Lincolnshire", "LI")
        oxfordRegionDict.Add("Lanarkshire", "LN")
        oxfordRegionDict.Add("Greater London", "LO")
        oxfordRegionDict.Add("Middlesex", "MD")
        oxfordRegionDict.Add("Merioneth", "ME")
        oxfordRegionDict.Add("Midlothian", "ML")
        oxfordRegionDict.Add("Monmouthshire", "MM")
        oxfordRegionDict.Add("Monaghan", "MN")
        oxfordRegionDict.Add("Moray", "MR")
        oxfordRegionDict.Add("Montgomershire", "MT")
        oxfordRegionDict.Add("Northamptonshire", "NH")
        oxfordRegionDict.Add("Norfolk", "NK")
        oxfordRegionDict.Add("North Somerset", "NS")
        oxfordRegionDict.Add("Nottinghamshire", "NT")
        oxfordRegionDict.Add("Northumberland", "NU")
        oxfordRegionDict.Add("Orkney Islands", "OR")
        oxfordRegionDict.Add("Oxfordshire", "OX")
        ' Two different keys may share one code: both "Oxfordshire" and "Oxon" map to "OX", so
        ' reversing this table from code to name would not be one-to-one.
        oxfordRegionDict.Add("Oxon", "OX")
        oxfordRegionDict.Add("Pembroke", "PE")
        oxfordRegionDict.Add("Perthshire & Kinross", "PK")
        oxfordRegionDict.Add("Powys", "PO")
        oxfordRegionDict.Add("Radnorshire", "RA")
        oxfordRegionDict.Add("Renfrewshire", "RN")
        oxfordRegionDict.Add("Rutland", "RU")
        oxfordRegionDict.Add("Shropshire", "SH")
        oxfordRegionDict.Add("Stirlingshire", "SI")
        oxfordRegionDict.Add("Suffolk", "SK")
        oxfordRegionDict.Add("Shetland Islands", "SL")
        oxfordRegionDict.Add("Somerset", "SO")
        oxfordRegionDict.Add("S Gloucestershire", "SS")
        oxfordRegionDict.Add("Staffordshire", "ST")
        oxfordRegionDict.Add("Sussex", "SX")
        oxfordRegionDict.Add("Surrey", "SY")
        oxfordRegionDict.Add("The Borders", "TB")
        oxfordRegionDict.Add("Tyne and Wear", "TW")
        oxfordRegionDict.Add("Tyrone", "TY")
        oxfordRegionDict.Add("Warwickshire", "WA")
        oxfordRegionDict.Add("Worcestershire", "WC")
        oxfordRegionDict.Add("Westmorland", "WE")
        oxfordRegionDict.Add("Wiltshire", "WI")
        oxfordRegionDict.Add("Western Isles", "WL")
        oxfordRegionDict.Add("West Midlands", "WM")
        oxfordRegionDict.Add("West Lothian", "WS")
        oxfordRegionDict.Add("West Sussex", "WX")
        oxfordRegionDict.Add("Yorkshire", "YK")
    End Sub

    Private surreyRegionDict As Dictionary(Of String, String)
    ''' <summary>
    ''' Builds the second code scheme in the same way, replacing any earlier dictionary. The same
    ''' county name can map to a different code than in oxfordRegionDict: "Aberdeenshire" is "AB"
    ''' here but "AD" there. Some codes are three letters long, such as "BAN" or "CER", so callers
    ''' must not assume two characters.
    ''' </summary>
    Private Sub populateSurreyRegionDict()

        surreyRegionDict = New Dictionary(Of String, String)
        surreyRegionDict.Add("Aberdeenshire", "AB")
        surreyRegionDict.Add("Argyllshire", "AG")
        surreyRegionDict.Add("Alderney", "AL")
        surreyRegionDict.Add("Armagh", "AM")
        surreyRegionDict.Add("Ards", "AR")
        surreyRegionDict.Add("Antrim", "AT")
        surreyRegionDict.Add("Avon", "AV")
        surreyRegionDict.Add("Ayrshire", "AY")
        surreyRegionDict.Add("Ballymena", "BA")
        ' A three-letter code sits next to two-letter ones; code fields that receive these values
        ' must accept at least three characters.
        surreyRegionDict.Add("Banffshire", "BAN")
        surreyRegionDict.Add("Blackburn", "BB")
        surreyRegionDict.Add("Bedfordshire", "BE")
        surreyRegionDict.Add("Bracknell Forest", "BF")
        surreyRegionDict.Add("Brighton & Hove", "BH")
        surreyRegionDict.Add("Berkshire", "BK")
        surreyRegionDict.Add("Belfast", "BL")
        surreyRegionDict.Add("Bournemouth", "BM")
        surreyRegionDict.Add("Banbridge", "BN")
        surreyRegionDict.Add("Borders", "BO")
        surreyRegionDict.Add("Blackpool", "BP")
        surreyRegionDict.Add("Bristol", "BR")
        surreyRegionDict.Add("Bath&NthEstSomerset", "BS")
        surreyRegionDict.Add("Buteshire", "BT")
        surreyRegionDict.Add("Buckinghamshire", "BU")
        surreyRegionDict.Add("Berwickshire", "BW")
        surreyRegionDict.Add("Ballymoney", "BY")
        surreyRegionDict.Add("Cambridgeshire", "CA")
        surreyRegionDict.Add("Clackmannanshire", "CC")
        surreyRegionDict.Add("Central", "CE")
        surreyRegionDict.Add("Ceredigion", "CER")
        surreyRegionDict.Add("Craigavon", "CG")
        surreyRegionDict.Add("Cheshire", "CH")
        surreyRegionDict.Add("Coleraine", "CI")
        surreyRegionDict.Add("Cookstown", "CK")
        surreyRegionDict.Add("Clwyd", "CL")
        surreyRegionDict.Add("Cumberland", "CM")
        surreyRegionDict.Add("Caithness", "CN")
        surreyRegionDict.Add("Cornwall", "CO")
        surreyRegionDict.Add("Carrickfergus", "CR")
        surreyRegionDict.Add("Castlereagh", "CS")
        surreyRegionDict.Add("Cumbria", "CU")
        surreyRegionDict.Add("Cleveland", "CV")
        surreyRegionDict.Add("Cromartyshire", "CY")
        surreyRegionDict.Add("Derbyshire", "DB")
        surreyRegionDict.Add("Dumfries a. Galloway", "DF")
        surreyRegionDict.Add("Dungannon", "DG")
        surreyRegionDict.Add("Darlington", "DL")
        surreyRegionDict.Add("Dumfriesshire", "DM")
        surreyRegionDict.Add("Down", "DN")
        surreyRegionDict.Add("Dorset", "DO")
        surreyRegionDict.Add("Dratevo", "DU")
        surreyRegionDict.Add("Dumbartonshire", "DUM")
        surreyRegionDict.Add("Devon", "DV")
        surreyRegionDict.Add("Dyfed", "DY")
        surreyRegionDict.Add("Edinburghshire", "EDI")
        surreyRegionDict.Add("East Riding", "ER")
        surreyRegionDict.Add("Essex", "ES")
        surreyRegionDict.Add("East Yorkshire", "EY")
        surreyRegionDict.Add("Fife", "FI")
        surreyRegionDict.Add("Fermanagh", "FM")
        surreyRegionDict.Add("Forfarshire", "FOR")
        surreyRegionDict.Add("Gloucestershire", "GL")
        surreyRegionDict.Add("Greater Manchester", "GM")
        surreyRegionDict.Add("Grampian", "GR")
        surreyRegionDict.Add("Sth. Gloucestershire", "GS")
        surreyRegionDict.Add("Guernsey", "GU")
        surreyRegionDict.Add("Gwent", "GW")
        surreyRegionDict.Add("Gwynedd", "GY")
        surreyRegionDict.Add("Hampshire", "HA")
        surreyRegionDict.Add("Haddingtonshire", "HAD")
        surreyRegionDict.Add("Herefordshire", "HF")
        surreyRegionDict.Add("Highland", "HI")
        surreyRegionDict.Add("Halton", "HL")
        surreyRegionDict.Add("Huntingdonshire", "HN")
        surreyRegionDict.Add("Hartlepool", "HR")
        surreyRegionDict.Add("Hertfordshire", "HT")
        surreyRegionDict.Add("Humberside", "HU")
        surreyRegionDict.Add("Hereford and Worcs.", "HW")
        surreyRegionDict.Add("Isle of Man", "IM")
        surreyRegionDict.Add("Inverness-shire", "IS")
        surreyRegionDict.Add("Isle of Wight", "IW")
        surreyRegionDict.Add("Jersey", "JE")
        surreyRegionDict.Add("Kent", "KE")
        surreyRegionDict.Add("Kingston-upon-Hull", "KH")
        surreyRegionDict.Add("Kincardineshire", "KI")
        surreyRegionDict.Add("Kinross-shire", "KN")
        surreyRegionDict.Add("Kirkcudbrightshire", "KR")
        surreyRegionDict.Add("Lancashire", "LA")
        surreyRegionDict.Add("Leicester City", "LC")
        surreyRegionDict.Add("Londonderry", "LD")
        surreyRegionDict.Add("Leicestershire", "LE")
        surreyRegionDict.Add("Lincolnshire", "LI")
        surreyRegionDict.Add("Linlithgowshire", "LIN")
        surreyRegionDict.Add("Lanarkshire", "LK")
        surreyRegionDict.Add("Limavady", "LM")
        surreyRegionDict.Add("Greater London", "LO")
        surreyRegionDict.Add("Larne", "LR")
        surreyRegionDict.Add("Lisburn", "LS")
        surreyRegionDict.Add("Lothian", "LT")
        surreyRegionDict.Add("Luton", "LU")
        surreyRegionDict.Add("Magherafelt", "MA")
        surreyRegionDict.Add("Meirionnydd", "MEI")
        surreyRegionDict.Add("Mid Glamorgan", "MG")
        surreyRegionDict.Add("Middlesbrough", "MI")
        surreyRegionDict.Add("Milton Keynes", "MK")
        surreyRegionDict.Add("Moyle", "MO")
        surreyRegionDict.Add("Morgannwg", "MOR")
        surreyRegionDict.Add("Morayshire", "MR")
        surreyRegionDict.Add("Middlesex", "MX")
        surreyRegionDict.Add("Merseyside", "MY")
        surreyRegionDict.Add("Newtownabbey", "NA")
        surreyRegionDict.Add("Newbury", "NB")
        surreyRegionDict.Add("Nottingham City", "NC")
        surreyRegionDict.Add("North Down", "ND")
        surreyRegionDict.Add("NthEast Lincolnshire", "NE")
        surreyRegionDict.Add("Northamptonshire", "NH")
        surreyRegionDict.Add("Norfolk", "NK")
        surreyRegionDict.Add("North Lincolnshire", "NL")
        surreyRegionDict.Add("Newry and Mourne", "NM")
        surreyRegionDict.Add("Nairnshire", "NN")
        surreyRegionDict.Add("North Somerset", "NS")
        surreyRegionDict.Add("Nottinghamshire", "NT")
        surreyRegionDict.Add("Northumberland", "NU")
        surreyRegionDict.Add("Omagh", "OM")
        surreyRegionDict.Add("Orkney", "OR")
        surreyRegionDict.Add("Oxfordshire", "OX")
        surreyRegionDict.Add("Peterborough", "PB")
        surreyRegionDict.Add("Poole", "PL")
        surreyRegionDict.Add("Portsmouth", "PM")
        surreyRegionDict.Add("Powys", "PO")
        surreyRegionDict.Add("Perthshire", "PR")
        surreyRegionDict.Add("Peeblesshire", "PS")
        surreyRegionDict.Add("Plymouth", "PY")
        surreyRegionDict.Add("Redcar and Cleveland", "RD")
        surreyRegionDict.Add("Reading", "RE")
        surreyRegionDict.Add("Renfrewshire", "RF")
        surreyRegionDict.Add("Rochester up. Medway", "RM")
        surreyRegionDict.Add("Ross-shire", "RO")
        surreyRegionDict.Add("Rutland", "RU")
        surreyRegionDict.Add("Roxburghshire", "RX")
        surreyRegionDict.Add("Sark", "SA")
        surreyRegionDict.Add("Sir Benfro", "SBE")
        surreyRegionDict.Add("Strathclyde", "SC")
        surreyRegionDict.Add("Southend", "SD")
        surreyRegionDict.Add("Sir Ddinbych", "SDD")
        surreyRegionDict.Add("Sir Drefaldwyn", "SDR")
        surreyRegionDict.Add("East Sussex", "SE")
        surreyRegionDict.Add("Selkirkshire", "SEL")
        surreyRegionDict.Add("Sir Faesyfed", "SFA")
        surreyRegionDict.Add("Sir Fflint", "SFF")
        surreyRegionDict.Add("Sir Fon", "SFO")
        surreyRegionDict.Add("Sir Frycheiniog", "SFR")
        surreyRegionDict.Add("Sir Fynwy", "SFY")
        surreyRegionDict.Add("South Glamorgan", "SG")
        surreyRegionDict.Add("Sir Gaerfyrddin", "SGD")
        surreyRegionDict.Add("Sir Gaernarfon", "SGF")
        surreyRegionDict.Add("Shropshire", "SH")
        surreyRegionDict.Add("Suffolk", "SK")
        surreyRegionDict.Add("Shetland", "SL")
        surreyRegionDict.Add("Stockton-on-Tees", "SN")
        surreyRegionDict.Add("Somerset", "SO")
        surreyRegionDict.Add("Southampton", "SP")
        surreyRegionDict.Add("Strabane", "SR")
        surreyRegionDict.Add("Staffordshire", "ST")
        surreyRegionDict.Add("Stirlingshire", "STI")
        surreyRegionDict.Add("Slough", "SU")
        surreyRegionDict.Add("Sutherland", "SUT")
        ' "West Sussex" maps to "SW", while "WEST SUSSEX" further down maps to "WS". The keys
        ' differ only in case, and both can exist because the default comparer is case-sensitive.
        ' Switching to a case-insensitive comparer would make this method throw at the second Add.
        surreyRegionDict.Add("West Sussex", "SW")
        surreyRegionDict.Add("Surrey", "SY")
        surreyRegionDict.Add("Tayside", "TA")
        surreyRegionDict.Add("Thamesdown", "TD")
        surreyRegionDict.Add("Thurrock", "TH")
        surreyRegionDict.Add("Torbay", "TO")
        surreyRegionDict.Add("Tyne and Wear", "TW")
        surreyRegionDict.Add("Warwickshire", "WA")
        surreyRegionDict.Add("Worcestershire", "WC")
        surreyRegionDict.Add("Windsor & Maidenhead", "WD")
        surreyRegionDict.Add("West Glamorgan", "WG")
        surreyRegionDict.Add("Wiltshire", "WI")
        surreyRegionDict.Add("Wigtownshire", "WIG")
        surreyRegionDict.Add("Western Isles", "WL")
        surreyRegionDict.Add("West Midlands", "WM")
        surreyRegionDict.Add("Westmorland", "WN")
        surreyRegionDict.Add("Wokingham", "WO")
        surreyRegionDict.Add("Wrekin", "WR")
        ' An all-capitals key kept apart from "West Sussex" above; a lookup with this exact casing
        ' returns "WS" rather than "SW".
        surreyRegionDict.Add("WEST SUSSEX", "WS")
        surreyRegionDict.Add("Warrington", "WT")
        surreyRegionDict.Add("York", "YK")
        surreyRegionDict.Add("North Yorkshire", "YN")
        surreyRegionDict.Add("South Yorkshire", "YS")
        surreyRegionDict.Add("West Yorkshire", "YW")
        ' An empty name maps to an empty code, so a lookup with a blank region returns a value
        ' instead of raising KeyNotFoundException; a Nothing key would still throw
        ' ArgumentNullException.
        surreyRegionDict.Add("", "")


    End Sub

    ''' <summary>
    ''' Rebuilds the name-to-code table on every call and looks up the given full name exactly, with
    ''' case sensitivity. A name not in the table raises KeyNotFoundException, and Nothing raises
    ''' ArgumentNullException, so callers must pass one of the listed names or catch the error. The
    ''' codes are not all the same length: the first one has seven characters and the rest have six.
    ''' </summary>
    Private Function milalixUserCode(ByVal UserName As String) As String

        Dim userDict As New Dictionary(Of String, String)
        userDict.Add("Alice Brown", "ALIBRO1")
        userDict.Add("Beth Carter", "BETCAR")
        userDict.Add("Clara Dunn", "CLADUN")
        userDict.Add("Diana Evans", "DIAEVA")
        userDict.Add("Emma Fowler", "EMMFOW")
        userDict.Add("Fiona Grant", "FIOGRA")
        userDict.Add("Helpdesk Account", "HELPDE")

        ' The indexer, not TryGetValue, is used, so an unknown user name fails loudly and does not
        ' give back an empty code.
        Return userDict(UserName)

    End Function


    ''' <summary>
    ''' Read again on every access from CoreV4.Common.CurrentCustomer, so its value follows
    ''' whichever customer is current at the time and is never cached. It returns True only for the
    ''' customer numbers listed. For example, customer 2022 gives True here but False in
    ''' needHeaderFile, while customer 1052 gives True in both.
    ''' </summary>
    Private ReadOnly Property isSingleBatchProduction As Boolean
        Get
            Select Case CoreV4.Common.CurrentCustomer.CustomerNo
                Case 3
                    Return True
                Case 17
                    Return True
                Case 11
                    Return True
                Case 27
                    Return True
                Case 31
                    Return True
                Case 51
                    Return True
                ' A Case with two values matches either one, so 52 and 1052 take the same branch.
                Case 52, 1052
                    Return True
                Case 1479, 1480
                    Return True
                Case 1747
                    Return True
                Case 1794
                    Return True
                Case 1798
                    Return True
                Case 1802, 1803
                    Return True
                ' These numbers, together with 2022 below, are the only ones that appear here and
                ' not in needHeaderFile; every customer with a header file is also single-batch,
                ' but not the reverse.
                Case 2012, 2049
                    Return True
                Case 2022
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#Region "Helpfiles"
    ''' <summary>
    ''' Same pattern as isSingleBatchProduction, evaluated on each access against the current
    ''' customer number. Any customer not listed, including every new customer, falls to Case Else
    ''' and gets False. Adding a customer to one list does not add it to the other.
    ''' </summary>
    Private ReadOnly Property needHeaderFile As Boolean
        Get
            Select Case CoreV4.Common.CurrentCustomer.CustomerNo
                Case 3
                    Return True
                Case 17
                    Return True
                Case 11
                    Return True
                Case 27
                    Return True
                Case 31
                    Return True
                Case 51
                    Return True
                Case 52, 1052
                    Return True
                Case 1479, 1480
                    Return True
                Case 1747
                    Return True
                Case 1794
                    Return True
                Case 1798
                    Return True
                Case 1802, 1803
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Asks the service for sync batches matching BatchID, optionally including confirmed ones, and
    ''' copies the returned sequence into a new List. If the service returns Nothing, the List
    ''' constructor throws ArgumentNullException rather than returning an empty list.
    ''' </summary>
    Public Function GetSyncBatch(ByVal BatchID As Guid, ByVal IncludeConfirmedBatches As Boolean) As List(Of tblExternalSyncBatch)

        Dim tblExternalSyncBatchs As New List(Of tblExternalSyncBatch)(
            Client.GetSyncBatch(
                ConnectionKey,
                BatchID,
                IncludeConfirmedBatches))

        Return tblExternalSyncBatchs

    End Function

    ''' <summary>
    ''' Loads the items for the given batch from the service and appends them to that batch's own
    ''' item collection, changing the argument in place instead of returning anything. The batch's
    ''' BatchID must already be set, because it is the only key sent to the service.
    ''' </summary>
    Public Sub GetSyncBatchItems(ByVal tblExternalSyncBatch As tblExternalSyncBatch)

        Dim tblExternalSyncBatchItems As New List(Of tblExternalSyncBatchItem)(
            Client.GetSyncBatchItems(
                ConnectionKey,
                tblExternalSyncBatch.BatchID))

        ' The Integer count converts implicitly to Boolean: zero means False, so an empty result
        ' leaves the batch and its tracking state untouched, and any count above zero goes ahead.
        If tblExternalSyncBatchItems.Count Then

            ' Tracking is paused on the batch before the items are attached, so adding records
            ' that already exist on the service is not recorded as a local edit. Otherwise
            ' HasChanges in UpdateSyncBatch could report changes the user never made.
            tblExternalSyncBatch.StopTracking()
            For Each tblExternalSyncBatchItem In tblExternalSyncBatchItems
                ' Each item's tracking is paused as well, so adding it to the collection does not
                ' mark the item itself as changed.
                tblExternalSyncBatchItem.StopTrackingAll()
                tblExternalSyncBatch.tblExternalSyncBatchItems.Add(tblExternalSyncBatchItem)
            Next
            ' Tracking restarts only after every item is attached; from this point on, edits to
            ' the batch or any of its items count toward HasChanges.
            tblExternalSyncBatch.StartTrackingAll()

        End If

    End Sub

    ''' <summary>
    ''' Sends the batch to the service only when HasChanges is True, so an unchanged batch makes no
    ''' call at all. This relies on GetSyncBatchItems having attached items with tracking paused;
    ''' otherwise a batch that was only loaded would still be sent.
    ''' </summary>
    Public Sub UpdateSyncBatch(ByVal UpdateContext As UpdateContext, ByVal tblExternalSyncBatch As tblExternalSyncBatch)
        If tblExternalSyncBatch.HasChanges Then
            Client.UpdateSyncBatch(
                        ConnectionKey,
                        UpdateContext,
                        tblExternalSyncBatch)
        End If

    End Sub

    ''' <summary>
    ''' Thin pass-through: fetches one payslip line by its transaction line ID using the current
    ''' ConnectionKey and returns it unchanged, with no null check.
    ''' </summary>
    Public Function GetPayslipLine(ByVal TransLineID As Guid) As DataObject.ExternalSync.dtoPayslipLine

        Dim dtoPayslipLine As DataObject.ExternalSync.dtoPayslipLine = Client.GetPayslipLine(ConnectionKey, TransLineID)

        Return dtoPayslipLine

    End Function

    ''' <summary>
    ''' Fetches an invoice by transaction ID and returns the service result as it is.
    ''' </summary>
    Public Function GetInvoice(ByVal Transid As Guid) As DataObject.ExternalSync.dtoInvoice

        Dim ExternalSyncdtoInvoice As DataObject.ExternalSync.dtoInvoice = Client.GetInvoice(ConnectionKey, Transid)

        Return ExternalSyncdtoInvoice

    End Function

    ''' <summary>
    ''' Unlike GetInvoice, this variant is keyed by a debtor ID rather than a transaction ID and
    ''' calls the separate GetInvoice2084 operation.
    ''' </summary>
    Public Function GetInvoice2084(ByVal DebtorID As Guid) As DataObject.ExternalSync.dtoInvoice

        Dim ExternalSyncdtoInvoice As DataObject.ExternalSync.dtoInvoice = Client.GetInvoice2084(ConnectionKey, DebtorID)

        Return ExternalSyncdtoInvoice

    End Function

    ''' <summary>
    ''' Fetches one pupil record by its ID and returns the service object unchanged.
    ''' </summary>
    Public Function GetPupil(ByVal PupilID As Guid) As DataObject.ExternalSync.dtoPupil

        Dim tblPupil As DataObject.ExternalSync.dtoPupil = Client.GetPupil(ConnectionKey, PupilID)

        Return tblPupil

    End Function


    ''' <summary>
    ''' Returns the service's list directly without storing it in mNewDebtorList, so each call makes
    ''' a fresh round trip.
    ''' </summary>
    Public Function GetNewDebtorList() As List(Of DataObject.ExternalSync.dtoDebtorSimple)
        Dim NewDebtorList As List(Of DataObject.ExternalSync.dtoDebtorSimple) = Client.GetNewDebtorList(ConnectionKey)

        Return NewDebtorList

    End Function


    ''' <summary>
    ''' Needs both a debtor ID and a batch ID; both go to the service as they are, and the result
    ''' comes back unchanged.
    ''' </summary>
    Public Function GetDebtor(ByVal DebtorID As Guid, ByVal BatchID As Guid) As DataObject.ExternalSync.dtoDebtor

        Dim ExternalSyncdtoDebtor As DataObject.ExternalSync.dtoDebtor = Client.GetDebtor(ConnectionKey, DebtorID, BatchID)

        Return ExternalSyncdtoDebtor

    End Function

    ''' <summary>
    ''' Fetches a credit by transaction ID, following the same pattern as GetInvoice.
    ''' </summary>
    Public Function GetCredit(ByVal Transid As Guid) As DataObject.ExternalSync.dtoCredit

        Dim ExternalSyncdtoCredit As DataObject.ExternalSync.dtoCredit = Client.GetCredit(ConnectionKey, Transid)

        Return ExternalSyncdtoCredit

    End Function


    ''' <summary>
    ''' These lookup list fields have no initializer, so they start as Nothing; any code that reads
    ''' them must fill them first or handle Nothing.
    ''' </summary>
    Private m_dtoLedgerCodeLookupList As List(Of dtoLedgerCodeLookup)
    Private m_dtoDepartmentLookupList As List(Of dtoDepartmentLookup)
    Private m_dtoBillingPeriodLookupList As List(Of dtoBillingPeriodLookup)
    Private m_dtoSchoolLookupList As List(Of dtoSchoolLookup)
    Private m_dtoCentreLookupList As List(Of dtoCentreLookup)

End Class
