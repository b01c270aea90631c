#Region "Invoice Records"

#Region "SAPFI2 Header Record"

'Field Size	    Field Name	    FromCol	    ToCol	    Notes
'1	            Type            	1	            Literally 'H' for header
'4	            Doc Type            2	    5	        uses ZOR
'4	            Business Area       6	    9	        uses 1000
'2	            Tortenix Site Code   10	    11	        10
'2	            Contract Code       12	    13	        10
'4	            Cost Centre         14	    17	        C006
'3	            Debit/credit indicator (S/H)    18	20	Spaces
'35	        Reference Number	21	    55	        Spaces - not used by Music Service due to line item classification
'35	        Header Text Line 1	56	    90	        Spaces see Note 1
'12	        Invoice Date ddmmyyyy	91	102	        Spaces - not used by Music Service due to generic data structure
'10	        Debtor Code	103	112	                    The internal Tortenix Debtor code / id that is the key to the debtor accounts table entry
'10	        Purchase Order Number	113	122	        Spaces
'2	        Debtor Discount Set	123	124	            Spaces
'6	        Payment Terms	125	130	                Spaces - not used by Music Service due to generic data structure
'4	        Debtor Sales Group	131	134	            Spaces
'1	        Payment Indicator	135	135	            Spaces
'35	        Debtor Name	136	170	                    Spaces      Derived from debtor address line 1
'12	        Debtor Phone	171	182	                Spaces  Derived from debtor telephone field
'Total Fields: 19	                        182	Total Characters

#End Region

#Region "SAPFI3 Header Text Line"

'Field Size	Field Name	         FromCol	ToCol	Notes
'1	        Type	             1	    1	        Literally 'T' for Text
'132	    Text Line   	     2	    133	        Spaces - not used by Music Service due to generic invoice data structure being populated to SAPFI2 record
'16	        Unknown Purpose	134	    149	        Spaces
'Total Fields: 3	                        149	Total Characters

#End Region

#Region "SAPFI1 Invoice Detail Lines"

'Field Size	Field Name	            From Col	To Col	Notes
'1	        Type	                1	    1	        Literally 'I' for line item (down level detail record)
'18	        Product Code        	2	    19	        "services bill" (10158)
'40	        Reference Number	    20	    101	        Terminology to be checked in pre-production testing. Invoice Line Item Description. e.g. Music Tuition - Needs to detail both invoice number and product/service for which they are being invoiced 
'17	        Unit Quantity 	        102	    121	        1
'10	        Unit  	                122	    134	        10417 see Note 1
'12	        Amount 	                135	    144	        Up to 9999999999,99
'24	        Description Line 1  	145	    178	        Spaces
'4	        Business Area	        179	    182	        1000
'9	        Unused	                183	    233	        Spaces
'Total Fields: 9	                                233	Total Characters

'Note 1 Unit - Units upon which the line item value is subsequently based. E.g. unit_qty = 1, unit = 10417 (just a value), amount = 9.25    

#End Region

#End Region
