Imports System.ComponentModel

''' <summary>
''' Values are fixed customer numbers, not positions, and are listed out of numeric order:
''' Lincolnshire 2305 follows Dratevo 2310. Never derive a value by incrementing or rely on
''' declaration order. A new member needs its own explicit number that no existing member
''' already uses.
''' </summary>
Public Class CustomerList

    Public Enum CustomerNoEnum
        Demo = 1
        Leicester = 3
        Brighton = 8
        Ralvedex = 10
        BedfordBorough = 11
        Dudley = 13
        Bradford = 14
        Stafford = 17
        Dordevex = 27
        Wakefield = 31
        Kirklees = 44
        Lancashire = 51
        Kingston = 52
        Wirral = 54
        DorrevioTest = 2094
        Dorrevio = 2101
        KingstonTest = 1052
        Telford = 1258
        Croydon = 1404
        BedfordCentral = 1410
        EnsembleSupportTest = 1412
        Jersey = 1479
        JerseyTest = 1480
        Birmingham = 1659
        Newham = 1747
        MiltonKeynes = 1749
        Slough = 1794
        Hackney = 1798
        Hillingdon = 1805
        SurreyArts = 1802
        SurreyArtsTest = 1803
        Oldham = 1821
        Ralrovex = 1822
        RalrovexTest = 1824
        WestSussex = 1827
        WestSussexTest = 1863
        Solihull = 2004
        NorthYorks = 2012
        Melrozo = 2013
        Solvifen = 2014
        MiltonKeynesTeacherCoop = 2015
        Rotherham = 2016
        Doncaster = 2022
        RotherhamTest = 2040
        NorthYorksTest = 2049
        Guernsey = 2064
        Oxford = 2065
        Hertfordshire = 2067
        HertfordshireTest = 2068
        Warwickshire = 2084
        Cumbria = 2087
        CumbriaTest = 2088
        DratevoTest = 2304
        SolvifenTest = 2307
        Dratevo = 2310
        Lincolnshire = 2305
    End Enum

End Class
