Namespace AvaTax_for_Peachtree
''' <summary>
'''     Represents the Inventory Manager file: (Line) Items (ao.dat) out of Sage 50 Accounting.
''' </summary>
''' <remarks>
'''     ProgID: 'AvaTax_for_Peachtree.LineItems' 
'''     Usage: GetObject("ProgID: AvaTax_for_Peachtree.LineItems") (Without the quotes)
'''     Public Functions: Initialize
'''     Public Variables: All variables have corresponding "Get" and "Set" methods.
'''     Public Types: NA
'''     
'''     Version 1.1.0: Reflects Sage 50 Simply Accounting Database Format Version: 22.0.1000 
'''                    (or greater) for database file: (LineItems or ao.dat).
'''     Version 1.0.9: Reflects Sage 50 Simply Accounting Database Format Version: 18.0.0000, 18.0.1000, 
'''                    18.1.0000, 19.0.0000 or 19.5.0000 for database listed above.
'''     Version 1.0.8: Reflects Sage 50 Simply Accounting Database Format Version: 17.0.1000 or 
'''                    17.0.0000 for database file listed above.
'''     Version 1.0.7: Reflects Sage 50 Simply Accounting Database Format Version: 16.0.0000 or 
'''                    16.0.0000 for database file listed above.
'''     Version 1.0.6: Reflects Sage 50 Simply Accounting Database Format Version: 15.0.1000 or 
'''                    15.0.0000 for database file listed above.
''' 
'''     Version 1.0.5: Changes in "StockingUM" to "UnitOfMeasure".
'''                    New Variables: UseMultiplePacks, PurchasingUPC-SCC, SaleUPC-SKU, PurchasingWeight,
'''                    SalesWeight, DefaultForPurchases, and DefaultForSales were added to this object.
'''     Version 1.0.4: New Variables: SubStockPrimaryAttributeDesc, SubStockPrimaryAttributeId, 
'''                    Sub Stock SecondaryAttributeDesc, Sub Stock SecondaryAttributeId were added to this 
'''                    object.
'''     Version 1.0.4.1: Updated to the new file format 16.0.0000 for Sage 50 Simply Accounting. New 
'''                      Variable: ComponentIndex 64 bit Change.
'''     Version 1.0.4.2: Changes in "FreightItem" to "CostingMethod"
'''     Version 1.0.4.3: 64 Bit
'''     Version 1.0.3: We have added the Additional Information Tab to this snippet. 
'''                    We have added Substock Item Class information to the descriptor document. Added
'''                    Certain Constants which will help you to find the exact fields. 
'''                    We also added the Primary Attribute and Secondary Attribute Information to this 
'''                    snippet.
''' </remarks>
<ComClass("BC29D0F2-5C1E-49d0-B44C-9B39B78B148A", "9D1099EB-778E-41c6-9B27-A36774A75B7B", "97601126-EB2F-4085-9EB6-7AD1DA6D57E6")>
Public Class LineItems
    '****************************************************************************************************
    '* The following declarations must appear before any methods or events (can follow variable's).
    '* Variables used are pbIndex for the point to thread array, and ptVersion for the database version
    '* in which the file is created.
    '****************************************************************************************************
    Private pbIndex As System.Int16
    ''' <summary>
    ''' Kept as Double so fractional formats such as 11.5 can be compared against the thresholds in
    ''' SetVersionData and in the Sales and UnitsSold properties.
    ''' </summary>
    Private ptVersion As System.Double

    '****************************************************************************************************
    '* The following declarations must appear before any methods or events (can follow variable's).
    '* (These directives tell the VB compiler the binary file's version to look up specific field
    '* locations.)
    '****************************************************************************************************
    Private osBuyerIndex As System.Int16                        '(Invisible)
    ''' <summary>
    ''' Each os field is a byte position inside the record in slot pbIndex, assigned only by
    ''' SetVersionData. Until Initialize runs, all of them are 0. Int16 holds every fixed offset
    ''' used here, the largest being 6263 in format 11.
    ''' </summary>
    Private osComponent As System.Int16
    Private osCost As System.Int16
    Private osCostingMethod As System.Int16
    Private osCustomField As System.Int16
    Private osDefaultForPurchasing As System.Int16
    Private osDescriptionForPurchases As System.Int16
    Private osDefaultForSales As System.Int16
    Private osDescriptionForSales As System.Int16
    Private osGLCOGSAccountIndex As System.Int16
    Private osGLInventoryAccountIndex As System.Int16
    Private osGLSalesAccountIndex As System.Int16
    Private osGUID As System.Int16
    Private osInactive As System.Int16
    ''' <summary>
    ''' osIndex is the position of the record's own Index field; pbIndex is the thread array slot.
    ''' </summary>
    Private osIndex As System.Int16
    Private osItemClass As System.Int16
    Private osItemDescription As System.Int16
    Private osItemID As System.Int16
    Private osItemNote As System.Int16
    Private osItemTaxType As System.Int16
    Private osItemType As System.Int16
    Private osLastUpdateCounter As System.Int16
    Private osLocation As System.Int16
    Private osMasterItemIndex As System.Int16
    Private osMasterItemID As System.Int16
    Private osMinimumStock As System.Int16
    Private osNotStockItem As System.Int16
    Private osNPrimaryAttributes As System.Int16            '(Invisible)
    Private osNSecondaryAttributes As System.Int16          '(Invisible)
    Private osNumberOfComponents As System.Int16
    Private osPartNumber As System.Int16
    Private osPrimaryAttribDesc As System.Int16
    Private osPrimaryAttribID As System.Int16
    Private osPrimaryAttribName As System.Int16
    Private osPrintComponents As System.Int16
    Private osPurchasingGUID As System.Int16
    Private osPurchasingUPC_SCC As System.Int16
    Private osPurchasingWeight As System.Int16
    Private osQtyDiscGUID As System.Int16
    Private osReorderQuantity As System.Int16
    Private osSales As System.Int16
    Private osSalesGUID As System.Int16
    Private osSalesPrice As System.Int16
    Private osSalesUPC_SCC As System.Int16
    Private osSalesWeight As System.Int16
    Private osSecondAttribDesc As System.Int16
    Private osSecondAttribID As System.Int16
    Private osSecondAttribName As System.Int16
    Private osSSPrimaryAttribDesc As System.Int16
    Private osSSPrimaryAttribID As System.Int16
    Private osSSSecondAttribDesc As System.Int16
    Private osSSSecondAttribID As System.Int16
    Private osStockingUM As System.Int16
    Private osSubjectToCommission As System.Int16
    Private osUnitsSold As System.Int16
    Private osUPC_SKU As System.Int16
    Private osUseMultiplePacks As System.Int16
    Private osVendorIndex As System.Int16
    Private osWarrantyPeriod As System.Int16
    Private osWarrantySpan As System.Int16
    Private osWeight As System.Int16
    Private osPriceLevelName As System.Int16
    Private osPriceLevelLevel As System.Int16
    Private osPriceLevelUse As System.Int16
    Private osPriceLevelMethod As System.Int16
    Private osPriceLevelRounding As System.Int16
    Private osPriceLevelMethodAmount As System.Int16
    Private osPricelevelSpecificCent As System.Int16
    Private osPriceLevelPriceLevel As System.Int16
    Private osPriceLevelLevel1Value As System.Int16
    ''' <summary>
    ''' A count of price levels, not a byte position. It is the upper bound for the index of every
    ''' per-level property and for the loop in ClearRecord.
    ''' </summary>
    Private osPriceLevelRange As System.Int16
    ''' <summary>
    ''' Byte length of one price level, used as the stride between levels.
    ''' </summary>
    Private osPriceLevelSize As System.Int16
    ''' <summary>
    ''' Stride between Sales and UnitsSold entries. In each layout it also equals the width of the
    ''' price-level amounts: 20 apart at 23, 43, 63 and 83 in 19+.
    ''' </summary>
    Private osAmountLength As System.Int16

    '****************************************************************************************************
    '* This routine is used to initialize this specific object and will set the buffer pointer (passed 
    '* in) to point to the thread array, and makes that record active in the array. 
    '*
    '* Purpose:
    '* This routine is used to point the object and the thread array for futher use.
    '*
    '* Parameters:
    '* pbNumber (Input) - Used as a pointer to the Thread Array.
    '*
    '* Returns:
    '* True for the access (initialization) of Thread Array; otherwise, False.
    '****************************************************************************************************
    Public Function Initialize(ByVal pbNumber As System.Int16) As Boolean
        '****************************************************************************************************
        '* These computations set up the base (starting point) for each offset (variable begining with "os").
        '~
        '* Point this object to the right place in the thread buffer array.
        '* Assume that the record is read in (present).
        '~
        '* Determine what database version we're dealing with.
        '~
        '* Call a routine to calculate specific lengths and offsets given the version of the data file we 
        '* are reading.
        '****************************************************************************************************
        pbIndex = pbNumber
        ' A negative slot is refused before ThreadArray is used. pbIndex has already been stored,
        ' so after a False return it holds the negative number, while ptVersion and the offsets
        ' keep their earlier values.
        If pbIndex < 0 Then
            Initialize = False
            Exit Function
        End If

        ' The layout comes from the version stored with the slot. An object pointed at a slot of
        ' another format picks up that format's offsets on its next Initialize.
        ptVersion = ThreadArray(pbIndex).PeachtreeVersion

        ' This must run after ptVersion is set and before any property is used. Until it has run,
        ' every os field is 0, so every property would address the first byte of the record.
        Call SetVersionData()

        ' True is returned for every non-negative slot number.
        Initialize = True
    End Function

    '****************************************************************************************************
    '* These set all the fields to their default (or empty state) on the current record within the Thread
    '* Buffer Array.
    '*
    '* Purpose:
    '* This routine clears the fields.
    '*
    '* Parameters:
    '* NA.
    '*
    '* Returns:
    '* 0.
    '****************************************************************************************************
    Public Function ClearRecord() As System.Int16
        'Local Declarations
        Dim lbIndex As System.Int16

        ' ClearBuffer runs first and the PutAmount calls follow it. In the reverse order,
        ' ClearBuffer would write over any zeroed amounts that fall inside the area it covers.
        Call ClearBuffer(pbIndex)
        ' Amount fields are zeroed through PutAmount, so each holds what PutAmount writes for 0.0
        ' in this file's format, not what ClearBuffer left. Each quantity sits 21 bytes into its
        ' 29-byte component entry, as in ComponentQuantity.
        For lbIndex = 0 To 99
            Call PutAmount(pbIndex, osComponent + (lbIndex * 29) + 21, 0.0)
        Next 'lbIndex
        Call PutAmount(pbIndex, osCost, 0.0)

        Call PutAmount(pbIndex, osMinimumStock, 0.0)
        ' This loop is zero-based. Pass i clears level i + 1 of the properties, which subtract 1
        ' from their 1-based index. The bound follows osPriceLevelRange: 10 levels from format 9
        ' on, 5 before. Name, level, use, method and rounding are not written here and keep what
        ' ClearBuffer left.
        For lbIndex = 0 To osPriceLevelRange - 1
            Call PutAmount(pbIndex, osSalesPrice + (lbIndex * osPriceLevelSize) + osPriceLevelLevel1Value, 0.0)
            Call PutAmount(pbIndex, osSalesPrice + (lbIndex * osPriceLevelSize) + osPriceLevelMethodAmount, 0.0)
            Call PutAmount(pbIndex, osSalesPrice + (lbIndex * osPriceLevelSize) + osPriceLevelPriceLevel, 0.0)
            Call PutAmount(pbIndex, osSalesPrice + (lbIndex * osPriceLevelSize) + osPricelevelSpecificCent, 0.0)
            Call PutAmount(pbIndex, osSalesPrice + (lbIndex * osPriceLevelSize) + osPriceLevelPriceLevel, 0.0)
        Next 'lbIndex
        Call PutAmount(pbIndex, osPurchasingWeight, 0.0)
        Call PutAmount(pbIndex, osReorderQuantity, 0.0)
        Call PutAmount(pbIndex, osSalesWeight, 0.0)
        Call PutAmount(pbIndex, osWeight, 0.0)

        ' The 42 Sales and UnitsSold entries are numbered 0 to 41 like those properties and sit
        ' osAmountLength apart.
        For lbIndex = 0 To 41
            Call PutAmount(pbIndex, osSales + (lbIndex * osAmountLength), 0.0)
            Call PutAmount(pbIndex, osUnitsSold + (lbIndex * osAmountLength), 0.0)
        Next 'lbIndex
        ' Always returns 0; no path reports a failure.
        Return 0
    End Function

    '///////////////
    '// Variables //
    '///////////////
    '********************************************************************************
    '* This set of routines is used to read/write Buyer Index data
    '* Field C220-116 (BUYER INDEX) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property BuyerIndex() As System.Int32
        Get
            ' BuyerIndex has a position only from format 10 on, four bytes after Weight.
            Return GetInt32(pbIndex, osBuyerIndex)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osBuyerIndex, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Component Index data for the line
    '* items file.
    '* Field C220-245 (ONCOMPONENT INDEX) of (LINEITEMS ao.dat) binary file
    '* Array Length = 100
    '- Type: Visible Field
    '********************************************************************************
    Public Property ComponentIndex(ByVal Index As System.Int16) As System.Int32
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 100, Index)

            ' Components are 29-byte entries, with the Int32 index at the start of each and the
            ' quantity 21 bytes in. Component 3 is at osComponent + 58, and its quantity at
            ' osComponent + 79. From 11.5 on osComponent is -10000, so these offsets are negative.
            Return GetInt32(pbIndex, osComponent + ((lbIndex - 1) * 29))
        End Get
        Set(ByVal Value As System.Int32)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 100, Index)

            Call PutInt32(pbIndex, osComponent + ((lbIndex - 1) * 29), Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write the Component Quantity.
    '* Field C220-268 (ONCOMPONENT QUANTITY) of (LINEITEMS ao.dat) binary file
    '* Array Length = 100
    '- Type: Visible field
    '********************************************************************************
    Public Property ComponentQuantity(ByVal Index As System.Int16) As System.Double
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 100, Index)

            Return GetAmount(pbIndex, osComponent + ((lbIndex - 1) * 29) + 21)
        End Get
        Set(ByVal Value As System.Double)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 100, Index)

            Call PutAmount(pbIndex, osComponent + ((lbIndex - 1) * 29) + 21, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Cost data
    '* Field C220-271 (COST) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property Cost() As System.Double
        Get
            Return GetAmount(pbIndex, osCost)
        End Get
        Set(ByVal Value As System.Double)
            Call PutAmount(pbIndex, osCost, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Pricing Method (Based on values passed back)
    '* Field C220-272 (METHOD) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '* Valid Values: 0 = Average Cost (DEFAULT)
    '*               1 = First In First Out (FIFO)
    '*               2 = Last In First Out (LIFO)
    '*               3 = Specific Unit
    '********************************************************************************
    Public Property CostingMethod() As System.Byte
        Get
            ' A single byte at osCostingMethod, 2755 in 19+, right after the five custom fields.
            Return GetByte(pbIndex, osCostingMethod)
        End Get
        Set(ByVal Value As System.Byte)
            Call PutByte(pbIndex, osCostingMethod, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read Costing Method Description (Based on Costing Method Values 
    '* passed back in)
    '* Field C220-271 (METHOD) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '- Valid Values:
    '*               0 = Average Cost (DEFAULT)
    '*               1 = First In First Out (FIFO)
    '*               2 = Last In First Out (LIFO)
    '*               3 = Specific Unit
    '********************************************************************************
    Public ReadOnly Property CostingMethodDescription(ByVal CostingMethod As System.Byte) As System.String
        Get
            ' Maps a code the caller passes and does not read the record. Codes outside 0 to 3
            ' give an empty string.
            Select Case CostingMethod
                Case 0 : Return "Average Cost"
                Case 1 : Return "FIFO"
                Case 2 : Return "LIFO"
                Case 3 : Return "Specific Unit"
                Case Else : Return System.String.Empty
            End Select
        End Get
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Custom Field data
    '* Field C220-272 (CUSTOM FIELDS) of (LINEITEMS ao.dat) binary file
    '* Array Length = 5
    '- Type: Visible Field
    '********************************************************************************
    Public Property CustomField(ByVal Index As System.Int16) As System.String
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 5, Index) - 1

            ' The 1-based index is turned into 0 to 4 here, whereas the other array properties
            ' subtract 1 inside the offset. Field 3 starts at osCustomField + 82 and is 41 bytes
            ' long.
            Return GetString(pbIndex, osCustomField + (lbIndex * 41), 41)
        End Get
        Set(ByVal Value As System.String)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 5, Index) - 1

            Call PutString(pbIndex, osCustomField + (lbIndex * 41), Value, 41)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Default for Purchasing data
    '* Field C220-8066 (DEFAULT FOR PURCHASING) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property DefaultForPurchasing() As System.Boolean
        Get
            ' One byte between the purchasing weight and the sales UPC-SCC.
            Return GetBooleanFromByte(pbIndex, osDefaultForPurchasing)
        End Get
        Set(ByVal Value As System.Boolean)
            Call PutBooleanToByte(pbIndex, osDefaultForPurchasing, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Default for Sales data
    '* Field C220-8080 (DEFAULT FOR SALES) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property DefaultForSales() As System.Boolean
        Get
            ' One byte between the sales weight and WarrantySpan.
            Return GetBooleanFromByte(pbIndex, osDefaultForSales)
        End Get
        Set(ByVal Value As System.Boolean)
            Call PutBooleanToByte(pbIndex, osDefaultForSales, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Description For Purchases data
    '* Field C220-338 (DESCRIPTION FOR PURCHASES) of (LINEITEMS ao.dat) binary file
    '* Section: Item Record.)
    '- Type: Visible Field
    '********************************************************************************
    Public Property DescriptionForPurchases() As System.String
        Get
            ' 161 bytes, up to osItemType.
            Return GetString(pbIndex, osDescriptionForPurchases, 161)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osDescriptionForPurchases, Value, 161)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Description for Sales data
    '* Field C220-177 (DESCRIPTION FOR SALES) of (LINEITEMS ao.dat) binary file
    '* Section: Item Record.)
    '- Type: Visible Field
    '********************************************************************************
    Public Property DescriptionForSales() As System.String
        Get
            ' 161 bytes, up to osDescriptionForPurchases.
            Return GetString(pbIndex, osDescriptionForSales, 161)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osDescriptionForSales, Value, 161)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write G/L C.O.G.S. Account Index data
    '* Field C220-523 (G/L C.O.G.S. ACCOUNT INDEX) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property GLCOGSAccountIndex() As System.Int32
        Get
            ' The G/L index fields have positions only from format 11 on; format 10 and earlier
            ' give -1.
            Return GetInt32(pbIndex, osGLCOGSAccountIndex)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osGLCOGSAccountIndex, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write G/L Inventory Account Index data
    '* Field C220-483 (G/L INVENTORY ACCOUNT INDEX) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property GLInventoryAccountIndex() As System.Int32
        Get
            Return GetInt32(pbIndex, osGLInventoryAccountIndex)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osGLInventoryAccountIndex, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write G/L Sales Account Index data
    '* Field C220-43 (G/L SALES ACCOUNT INDEX) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property GLSalesAccountIndex() As System.Int32
        Get
            Return GetInt32(pbIndex, osGLSalesAccountIndex)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osGLSalesAccountIndex, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write GUID data
    '* Field C220-21 (GUID) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property GUID() As System.String
        Get
            ' The GUID takes 16 bytes of the layout, 21 to 37 in 11 and later; it is -1 before
            ' format 10.
            Return GetGUID(pbIndex, osGUID)
        End Get
        Set(ByVal Value As System.String)
            Call PutGuid(pbIndex, osGUID, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Inactive data
    '* Field C220-72 (INACTIVE) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property Inactive() As System.Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osInactive)
        End Get
        Set(ByVal Value As System.Boolean)
            Call PutBooleanToByte(pbIndex, osInactive, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Index data
    '* Field C220-68 (INDEX) of (LINEITEMS ao.dat) binary file
    '* Section: Item Record.)
    '* Type: Invisible Field
    '********************************************************************************
    Public Property Index() As System.Int32
        Get
            Return GetInt32(pbIndex, osIndex)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osIndex, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Item Class Information
    '* Field C220-83 (CLASS) of (LINEITEMS ao.dat) binary file
    '* NOTE: Item class 10 = Serialized Stock Item Serialized Stock Items cannot be sold as a component
    '*       of BUILD item, but can be as a component of KIT item.
    '* Type: Visible Field.
    '* (VALID VALUES:
    '****************************************************************************************************
    '* 0  = NON-STOCK ITEM (DEFAULT)
    '* 1  = STOCK ITEM
    '* 2  = DESCRIPTION ONLY
    '* 3  = ASSEMBLY
    '* 4  = SERVICE
    '* 5  = LABOR
    '* 6  = ACTIVITY ITEM
    '* 7  = CHARGE ITEM
    '* 8  = MASTER STOCK ITEM
    '* 9  = SUBSTOCK ITEM
    '* 10 = SERIALIZED STOCK ITEM (Serialized Stock Items cannot be sold as a component of BUILD item, 
    '*           but can be as a component of KIT item.)
    '* 11 = SERIALIZED ASSEMBLY (Serialized Assembly can be sold as a component of KIT item, but not 
    '*           of BUILD item)
    '* NOTE: For more information about Item Class information please refer to the Accounting Manual.
    '* Peachtree.chm -> Working With Inventory -> Setting Up Items -> Item Classes in Sage 50 Simply 
    '* Accounting
    '********************************************************************************
    Public Property ItemClass() As System.Int16
        Get
            ' A two-byte value from 119 to 121 in 11 and later. In formats before 10 it sits at
            ' 394.
            Return GetInt16(pbIndex, osItemClass)
        End Get
        Set(ByVal Value As System.Int16)
            Call PutInt16(pbIndex, osItemClass, Value)
        End Set
    End Property


    '****************************************************************************************************
    '* This set of routines is used to read Item Class Description information.
    '* Description is based on the Item Class information passed back. (See Valid Values Listed above).)
    '* 
    '* Field C220-83 (CLASS) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field.
    '- Valid Values:
    '* 0  = Non-stock item (Default)
    '* 1  = Stock item
    '* 2  = Description only
    '* 3  = Assembly
    '* 4  = Service
    '* 5  = Labor
    '* 6  = Activity item
    '* 7  = Charge item
    '* 8  = Master stock item
    '* 9  = Substock item
    '* 10 = Serialized stock item
    '* 11 = Serialized assembly
    '- Field Name: Item Class Description
    '****************************************************************************************************
    Public ReadOnly Property ItemClassDescription() As System.String
        Get
            ' Unlike the other description properties, this reads ItemClass from the current
            ' record. Classes outside 0 to 11 give an empty string.
            Select Case GetInt16(pbIndex, osItemClass)
                Case 0 : Return "Non-stock item" 'Item Class for Non Stock Items.
                Case 1 : Return "Stock item" 'Item Class for Stock Items.
                Case 2 : Return "Description only" 'Item Class for Description Only Service.
                Case 3 : Return "Assembly" 'Item Class for Assembly.
                Case 4 : Return "Service" 'Item Class for Service.
                Case 5 : Return "Labor" 'Item Class for Labor Item Class.
                Case 6 : Return "Activity item" 'Item Class for Activity Item Class.
                Case 7 : Return "Charge item" 'Item Class for Charge Item Class.
                Case 8 : Return "Master stock item" 'Item Class for Master Stock Item Class.
                Case 9 : Return "Substock item" 'Item Class for Substock Item Class.
                Case 10 : Return "Serialized stock item" 'Item Class for Serialized Stock Item Class.
                Case 11 : Return "Serialized assembly" 'Item Class for Serialized Assembly Item Class.
                Case Else : Return String.Empty
            End Select
        End Get
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Item Description data
    '* Field C220-37 (ITEM DESCRIPTION) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property ItemDescription() As System.String
        Get
            ' 31 bytes, from 37 up to Index at 68 in 11 and later.
            Return GetString(pbIndex, osItemDescription, 31)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osItemDescription, Value, 31)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Item ID data
    '* Field C220-0 (ITEM ID) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property ItemID() As System.String
        Get
            ' 21 bytes is the whole gap up to osGUID in 11 and later.
            Return GetString(pbIndex, osItemID, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osItemID, Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Item Note data
    '* Field C220-251 (ITEM NOTE) of (LINEITEMS ao.dat) binary file
    '* Section: Item Record.)
    '* Type: Visible Field
    '********************************************************************************
    Public Property ItemNote() As System.String
        Get
            ' 251 bytes, up to osCustomField.
            Return GetString(pbIndex, osItemNote, 251)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osItemNote, Value, 251)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Item Tax Type data
    '* Field C220-533 (ITEM TAX TYPE) of (LINEITEMS ao.dat) binary file
    '* Section: Sales Information.)
    '* Type: Visible Field
    '********************************************************************************
    Public Property ItemTaxType() As System.Int16
        Get
            ' Two bytes immediately before osSales.
            Return GetInt16(pbIndex, osItemTaxType)
        End Get
        Set(ByVal Value As System.Int16)
            Call PutInt16(pbIndex, osItemTaxType, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Item Type data
    '* Field C220-499 (ITEM TYPE) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible String Field
    '********************************************************************************
    Public Property ItemType() As System.String
        Get
            ' 9 bytes, up to osStockingUM.
            Return GetString(pbIndex, osItemType, 9)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osItemType, Value, 9)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Last Update Counter data
    '* Field C220-5064 (LAST UPDATE COUNTER) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property LastUpdateCounter() As System.Int32
        Get
            ' Only files of format 14 or later have a position for this field; earlier ones get
            ' -1.
            Return GetInt32(pbIndex, osLastUpdateCounter)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osLastUpdateCounter, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Location data
    '* Field C220-2248 (LOCATION) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property Location() As System.String
        Get
            ' 11 bytes, up to MinimumStock in 12 and later.
            Return GetString(pbIndex, osLocation, 11)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osLocation, Value, 11)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Master Item ID data
    '* Field C220-98 (MASTER ITEM ID) of (LINEITEMS ao.dat) binary file
    '* Type: Visible String Field
    '********************************************************************************
    Public Property MasterItemID() As System.String
        Get
            ' 21 bytes, from 98 up to ItemClass at 119 in 11 and later; -1 before format 10.
            Return GetString(pbIndex, osMasterItemID, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osMasterItemID, Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Master Item Index data
    '* Field C220-94 (MASTER ITEM INDEX) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property MasterItemIndex() As System.Int32
        Get
            Return GetInt32(pbIndex, osMasterItemIndex)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osMasterItemIndex, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Minimum Stock data
    '* Field C220-2259 (MINIMUM STOCK) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property MinimumStock() As System.Double
        Get
            Return GetAmount(pbIndex, osMinimumStock)
        End Get
        Set(ByVal Value As System.Double)
            Call PutAmount(pbIndex, osMinimumStock, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Not Stock Item data
    '* Field C220-32 (NOT STOCK ITEM) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property NotStockItem() As System.Boolean
        Get
            ' Only formats before 12 give this field a position; in 11.5 it is the byte after
            ' CostingMethod.
            Return GetBooleanFromByte(pbIndex, osNotStockItem)
        End Get
        Set(ByVal Value As System.Boolean)
            Call PutBooleanToByte(pbIndex, osNotStockItem, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write # Primary Attributes data
    '* Field C220-4964 (# PRIMARY ATTRIBUTES) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property NPrimaryAttributes() As System.Int32
        Get
            Return GetInt32(pbIndex, osNPrimaryAttributes)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osNPrimaryAttributes, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write # Secondary Attributes data
    '* Field C220-4968 (# SECONDARY ATTRIBUTES) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property NSecondaryAttributes() As System.Int32
        Get
            Return GetInt32(pbIndex, osNSecondaryAttributes)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osNSecondaryAttributes, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Number of Components data
    '* Field C220-121 (NUMBER OF COMPONENTS) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property NumberOfComponents() As System.Int16
        Get
            ' Only formats 11.x and earlier give this field a position; from 11.5 on it is -1.
            Return GetInt16(pbIndex, osNumberOfComponents)
        End Get
        Set(ByVal Value As System.Int16)
            Call PutInt16(pbIndex, osNumberOfComponents, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Part Number data
    '* Field C220-2227 (PART NUMBER) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property PartNumber() As System.String
        Get
            ' PartNumber has a position only from format 13 on.
            Return GetString(pbIndex, osPartNumber, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osPartNumber, Value, 21)
        End Set
    End Property

    '*************************************************************************************************
    '******************************PRICE LEVEL INFORMATION BEGINS HERE********************************
    '*************************************************************************************************
    
    '********************************************************************************
    '* This set of routines is used to read/write Price Level Information
    '* Field C220-2833 (1ST PRICE LEVELS VALUE) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property PriceLevel1Value(ByVal Index As System.Int16) As System.Double
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            ' Per-level properties take a 1-based index up to osPriceLevelRange. Level 2's level-1
            ' value in a 19+ file is at 2759 + 103 + 83 = 2945.
            Return GetAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                             osPriceLevelLevel1Value)
        End Get
        Set(ByVal Value As System.Double)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                           osPriceLevelLevel1Value, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write price level data
    '* Field C220-2113 (PRICE LEVEL) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property PriceLevelIndex(ByVal Index As System.Int16) As System.Int16
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            ' Level, Use, Method and Rounding are two-byte values at 15, 17, 19 and 21 within the
            ' level. A wider type here would run into the next field.
            Return GetInt16(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                            osPriceLevelLevel)
        End Get
        Set(ByVal Value As System.Int16)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutInt16(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                           osPriceLevelLevel, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Price Level Method information
    '* Field C220-2115 (PRICE METHOD) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field.
    '- Valid data:
    '* 0 = Increase by Percent
    '* 1 = Increase by Amount
    '* 2 = Decrease by Percent
    '* 3 = Decrease by Amount
    '********************************************************************************
    Public Property PriceLevelMethod(ByVal Index As System.Int16) As System.Int16
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Return GetInt16(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                            osPriceLevelMethod)
        End Get
        Set(ByVal Value As System.Int16)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutInt16(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                          osPriceLevelMethod, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read Price Level Method Description information.
    '* Description is based on the Price Level Method information passed back.
    '* Field C220-2115 (PRICE METHOD) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '- Valid Values:
    '* 0 = Increase by Percent
    '* 1 = Increase by Amount
    '* 2 = Decrease by Percent
    '* 3 = Decrease by Amount
    '********************************************************************************
    Public ReadOnly Property PriceLevelMethodDescription(ByVal PriceLevelMethod As System.Int16) As System.String
        Get
            ' Maps the caller's code only; anything outside 0 to 3 gives an empty string.
            Select Case PriceLevelMethod
                Case 0 : Return "Increase by Percent"
                Case 1 : Return "Increase by Amount"
                Case 2 : Return "Decrease by Percent"
                Case 3 : Return "Decrease by Amount"
                Case Else : Return System.String.Empty
            End Select
        End Get
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Price Level Method Amount information
    '* Field C220-2175 (PRICE METHOD AMOUNT) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property PriceLevelMethodAmount(ByVal Index As System.Int16) As System.Double
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Return GetAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                             osPriceLevelMethodAmount)
        End Get
        Set(ByVal Value As System.Double)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                           osPriceLevelMethodAmount, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Price Level Name information
    '* Field C220-2875 (1ST PRICE LEVELS NAME) of (LINEITEMS ao.dat) binary file
    '* Array Length = 10
    '* Type: Visible Field
    '********************************************************************************
    Public Property PriceLevelName(ByVal Index As System.Int16) As System.String
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            ' A name is 15 bytes, the whole span before osPriceLevelLevel. Name 3 in a 19+ file
            ' starts at 2759 + 2 * 103 = 2965.
            Return GetString(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                             osPriceLevelName, 15)
        End Get
        Set(ByVal Value As System.String)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutString(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                           osPriceLevelName, Value, 15)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Price Level Price information
    '* Field C220-2159 (PRICE LEVEL PRICE) of (LINEITEMS ao.dat) binary file
    '* Array Length = 10
    '* Type: Visible Field
    '********************************************************************************
    Public Property PriceLevelPrice(ByVal Index As System.Int16) As System.Double
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            ' PriceLevelPrice and SalesPrice address the same bytes, osPriceLevelPriceLevel within
            ' the level, so writing either one changes both.
            Return GetAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                            osPriceLevelPriceLevel)
        End Get
        Set(ByVal Value As System.Double)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                            osPriceLevelPriceLevel, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Price Level Rounding Types information.
    '* Field C220-2117 (PRICE ROUNDING) of (LINEITEMS ao.dat) binary file
    '* Type:Visible Field
    '* (Valid values:
    '* 0 = Do not round.
    '* 1 = Round to a specific cent.
    '* 2 = Round to a dollar.)
    '********************************************************************************
    Public Property PriceLevelRounding(ByVal Index As System.Int16) As System.Int16
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Return GetInt16(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                            osPriceLevelRounding)
        End Get
        Set(ByVal Value As System.Int16)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutInt16(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                           osPriceLevelRounding, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read Round Description information.
    '* Description is based on the Price Rounding information passed back. 
    '* Field C220-2117 (PRICE ROUNDING) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '- Valid Values:
    '* 0 = Do not Round
    '* 1 = Round to a specific cent
    '* 2 = Round to a dollar
    '********************************************************************************
    Public ReadOnly Property PriceLevelRoundingDescription(ByVal PriceLevelRounding As System.Int16) As System.String
        Get
            ' The returned texts, such as "Next Dollar", differ from the wording in the header
            ' above, so string comparisons must use these. Codes outside 0 to 2 give an empty
            ' string.
            Select Case PriceLevelRounding
                Case 0 : Return "No Rounding"
                Case 1 : Return "Specific Cent"
                Case 2 : Return "Next Dollar"
                Case Else : Return System.String.Empty
            End Select
        End Get
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Price Level Specific Cent information
    '* Field C220-2179 (PRICE SPECIFIC CENT) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property PriceLevelSpecificCent(ByVal Index As System.Int16) As System.Double
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Return GetAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                             osPricelevelSpecificCent)
        End Get
        Set(ByVal Value As System.Double)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                           osPricelevelSpecificCent, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Price Level Use information
    '* Field C220-2114 (PRICE LEVEL USE) of (LINEITEMS ao.dat) binary file
    '* Peachtree.chm -> Working With Inventory -> Setting Up Items -> Setting Price Levels1.htm (If you are wondering)
    '* Price Level 1 is the default price level 
    '*
    '* This element is the price level that you want to base the calculated 
    '* price on. To calculate the price of a discount level based on a price 
    '* other than price level 1, select the desired price level from the menu. 
    '* Be aware that the calculated price included the markups or markdowns 
    '* of the price level you select. 
    '* 
    '- Valid data:
    '* 0 = Price Level 1
    '* 1 = Current Price
    '* 2 = Last Cost
    '* 3 = No Calculation
    '********************************************************************************
    Public Property PriceLevelUse(ByVal Index As System.Int16) As System.Int16
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Return GetInt16(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                            osPriceLevelUse)
        End Get
        Set(ByVal Value As System.Int16)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutInt16(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                          osPriceLevelUse, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read Use Description information
    '* Field C220-2114 (PRICE LEVEL USE) of (LINEITEMS ao.dat) binary file
    '- Valid data:
    '* 0 = Price Level 1
    '* 1 = Current Price
    '* 2 = Last Cost
    '* 3 = No Calculation
    '* Type: Visible Field
    '********************************************************************************
    Public ReadOnly Property PriceLevelUseDescription(ByVal PriceLevelUse As System.Int16) As System.String
        Get
            ' Maps the caller's code only; anything outside 0 to 3 gives an empty string.
            Select Case PriceLevelUse
                Case 0 : Return "Price Level 1"
                Case 1 : Return "Current Price"
                Case 2 : Return "Last Cost"
                Case 3 : Return "No Calculation"
                Case Else : Return System.String.Empty
            End Select
        End Get
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Primary Attribute Description data
    '* Field C220-2416 (PRIMARY ATTRIBUTES) of (LINEITEMS ao.dat) binary file
    '* Array Length = 20
    '* Type: Visible Field
    '********************************************************************************
    Public Property PrimaryAttributeDesc(ByVal Index As System.Int16) As System.String
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 20, Index)

            ' Descriptions are 21 bytes apart, so description 20 starts at osPrimaryAttribDesc +
            ' 399 and the block is 420 bytes.
            Return GetString(pbIndex, osPrimaryAttribDesc + ((lbIndex - 1) * 21), 21)
        End Get
        Set(ByVal Value As System.String)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 20, Index)

            Call PutString(pbIndex, osPrimaryAttribDesc + ((lbIndex - 1) * 21), Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Primary Attribute ID data
    '* Field C220-2416 (PRIMARY ATTRIBUTES) of (LINEITEMS ao.dat) binary file
    '* Array Length = 20
    '* Type: Visible Field
    '********************************************************************************
    Public Property PrimaryAttributeID(ByVal Index As System.Int16) As System.String
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 20, Index)

            ' IDs are 5 bytes apart, so ID 3 is at osPrimaryAttribID + 10. In format 11 and later
            ' the twenty IDs span 100 bytes and end where osPrimaryAttribDesc starts.
            Return GetString(pbIndex, osPrimaryAttribID + ((lbIndex - 1) * 5), 21)
        End Get
        Set(ByVal Value As System.String)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 20, Index)

            Call PutString(pbIndex, osPrimaryAttribID + ((lbIndex - 1) * 5), Value, 5)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Primary Attribute Name data
    '* Field C220-2291 (PRIMARY ATTRIBUTE NAME) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property PrimaryAttributeName() As System.String
        Get
            Return GetString(pbIndex, osPrimaryAttribName, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osPrimaryAttribName, Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Print Components data
    '* Field C220-3790 (PRINT COMPONENTS) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property PrintComponents() As System.Boolean
        Get
            ' One byte, directly after SubjectToCommission at the end of the price levels.
            Return GetBooleanFromByte(pbIndex, osPrintComponents)
        End Get
        Set(ByVal Value As System.Boolean)
            Call PutBooleanToByte(pbIndex, osPrintComponents, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Purchasing GUID data
    '* Field C220-129 (PURCHASING GUID) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property PurchasingGUID() As System.String
        Get
            Return GetGUID(pbIndex, osPurchasingGUID)
        End Get
        Set(ByVal Value As System.String)
            Call PutGuid(pbIndex, osPurchasingGUID, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Purchasing UPC-SCC data
    '* Field C220-4972 (PURCHASING UPC SCC) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property PurchasingUPC_SCC() As System.String
        Get
            ' 21 bytes, up to osPurchasingWeight.
            Return GetString(pbIndex, osPurchasingUPC_SCC, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osPurchasingUPC_SCC, Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Purchasing Weight data
    '* Field C220-4993 (PURCHASING WEIGHT) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property PurchasingWeight() As System.Double
        Get
            Return GetAmount(pbIndex, osPurchasingWeight)
        End Get
        Set(ByVal Value As System.Double)
            Call PutAmount(pbIndex, osPurchasingWeight, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Quantity (Qty) Discount data
    '* Field C220-161 (QTY DISCOUNT GUID) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property QtyDiscGUID() As System.String
        Get
            Return GetGUID(pbIndex, osQtyDiscGUID)
        End Get
        Set(ByVal Value As System.String)
            Call PutGuid(pbIndex, osQtyDiscGUID, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Reorder Quantity data
    '* Field C220-2279 (REORDER QUANTITY) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property ReorderQuantity() As System.Double
        Get
            Return GetAmount(pbIndex, osReorderQuantity)
        End Get
        Set(ByVal Value As System.Double)
            Call PutAmount(pbIndex, osReorderQuantity, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Sales data
    '* Field C220-535 (SALES) of (LINEITEMS ao.dat) binary file
    '* Array Length = 42
    '* Type: Visible Field
    '********************************************************************************
    Public Property Sales(ByVal Index As System.Int16) As System.Double
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(0, 41, Index)

            ' Entries are read through GetDecimal from format 13 on and through GetDouble before.
            ' osAmountLength switches from 8 to 12 bytes at the same threshold, so the two tests
            ' have to change together. Index is zero-based here, unlike most array properties:
            ' entry 5 in a 19+ file is at 535 + 5 * 20 = 635.
            If ptVersion >= 13 Then
                Return GetDecimal(pbIndex, osSales + (lbIndex * osAmountLength))
            Else
                Return GetDouble(pbIndex, osSales + (lbIndex * osAmountLength))
            End If

        End Get
        Set(ByVal Value As System.Double)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(0, 41, Index)

            ' Same version split as the getter. Writing with the other routine would put a value
            ' in a form the reader of that format does not expect.
            If ptVersion >= 13 Then
                Call PutDecimal(pbIndex, osSales + (lbIndex * osAmountLength), Value)
            Else
                Call PutDouble(pbIndex, osSales + (lbIndex * osAmountLength), Value)
            End If
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Sales GUID data
    '* Field C220-145 (SALES GUID) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property SalesGUID() As System.String
        Get
            Return GetGUID(pbIndex, osSalesGUID)
        End Get
        Set(ByVal Value As System.String)
            Call PutGuid(pbIndex, osSalesGUID, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Sales Price data
    '* Field C220-2275 (SALES PRICE) of (LINEITEMS ao.dat) binary file
    '* Array Length = 10
    '* Type: Visible Field
    '********************************************************************************
    Public Property SalesPrice(ByVal Index As System.Int16) As System.Double
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            ' Same offset as PriceLevelPrice, so the two properties are two names for one stored
            ' value per level.
            Return GetAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                              osPriceLevelPriceLevel)
        End Get
        Set(ByVal Value As System.Double)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, osPriceLevelRange, Index)

            Call PutAmount(pbIndex, osSalesPrice + ((lbIndex - 1) * osPriceLevelSize) + _
                            osPriceLevelPriceLevel, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Sales UPC-SCC data
    '* Field C220-5133 (SALES UPC SCC) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property SalesUPC_SCC() As System.String
        Get
            ' 21 bytes, up to osSalesWeight.
            Return GetString(pbIndex, osSalesUPC_SCC, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osSalesUPC_SCC, Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Sales Weight data
    '* Field C220-5154 (SALES WEIGHT) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property SalesWeight() As System.Double
        Get
            Return GetAmount(pbIndex, osSalesWeight)
        End Get
        Set(ByVal Value As System.Double)
            Call PutAmount(pbIndex, osSalesWeight, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Secondary Attribute Description data
    '* Field C220-5271 (SECONDARY ATTRIBUTE) of (LINEITEMS ao.dat) binary file
    '* Array Length = 20
    '* Type: Visible Field
    '********************************************************************************
    Public Property SecondaryAttributeDesc(ByVal Index As System.Int16) As System.String
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 20, Index)

            ' Same 21-byte spacing as PrimaryAttributeDesc: a 420-byte block.
            Return GetString(pbIndex, osSecondAttribDesc + ((lbIndex - 1) * 21), 21)
        End Get
        Set(ByVal Value As System.String)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 20, Index)

            Call PutString(pbIndex, osSecondAttribDesc + ((lbIndex - 1) * 21), Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Secondary Attribute ID data
    '* Field C220-5271 (SECONDARY ATTRIBUTE) of (LINEITEMS ao.dat) binary file
    '* Array Length = 20
    '* Type: Visible Field
    '********************************************************************************
    Public Property SecondaryAttributeID(ByVal Index As System.Int16) As System.String
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 20, Index)

            ' Same 5-byte spacing as PrimaryAttributeID: twenty IDs over 100 bytes before
            ' osSecondAttribDesc in 11 and later.
            Return GetString(pbIndex, osSecondAttribID + ((lbIndex - 1) * 5), 21)
        End Get
        Set(ByVal Value As System.String)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(1, 20, Index)

            Call PutString(pbIndex, osSecondAttribID + ((lbIndex - 1) * 5), Value, 5)
        End Set
    End Property


    '********************************************************************************
    '* This set of routines is used to read/write Secondary Attribute Name data
    '* Field C220-2332 (SECONDARY ATTRIBUTE NAME) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property SecondaryAttributeName() As System.String
        Get
            Return GetString(pbIndex, osSecondAttribName, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osSecondAttribName, Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Subject to Commission data
    '* Field C220-3789 (SUBJECT TO COMMISSION) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property SubjectToCommission() As System.Boolean
        Get
            ' One byte at the first position after the ten price levels in 12 and later.
            Return GetBooleanFromByte(pbIndex, osSubjectToCommission)
        End Get
        Set(ByVal Value As System.Boolean)
            Call PutBooleanToByte(pbIndex, osSubjectToCommission, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Substock Primary Attribute Description data
    '* Field C220-4922 (SS PRIMARY ATTRIBUTE) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property SubstockPrimaryAttributeDesc() As System.String
        Get
            Return GetString(pbIndex, osSSPrimaryAttribDesc, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osSSPrimaryAttribDesc, Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Substock Primary Attribute ID data
    '* Field C220-4917 (SS PRIMARY ATTRIBUTES ID) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property SubstockPrimaryAttributeID() As System.String
        Get
            Return GetString(pbIndex, osSSPrimaryAttribID, 21)
        End Get
        Set(ByVal Value As System.String)
            ' The setter writes 5 bytes, the gap between osSSPrimaryAttribID and
            ' osSSPrimaryAttribDesc in every layout from 10 on. That is 4917 to 4922 in 19+ and
            ' 5261 to 5266 in format 10.
            Call PutString(pbIndex, osSSPrimaryAttribID, Value, 5)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Substock Secondary Attribute Desc data
    '* Field C220-4943 (SS 2ND ATTRIBUTE) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property SubstockSecondaryAttributeDesc() As System.String
        Get
            Return GetString(pbIndex, osSSSecondAttribDesc, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osSSSecondAttribDesc, Value, 21)
        End Set
    End Property
    '********************************************************************************
    '* This set of routines is used to read/write Substock Secondary Attribute ID data
    '* Field C220-123 (SS SECONDARY ATTRIBUTES ID) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property SubstockSecondaryAttributeID() As System.String
        Get
            Return GetString(pbIndex, osSSSecondAttribID, 21)
        End Get
        Set(ByVal Value As System.String)
            ' osSSSecondAttribID sits 5 bytes before the next field in every layout from 11 on
            ' (123 to 128, or 121 to 126 in 11.5), hence the 5-byte write.
            Call PutString(pbIndex, osSSSecondAttribID, Value, 5)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Unit of Measure data
    '* Field C220-508 (STOCKING UM) of (LINEITEMS ao.dat) binary file
    '* The accounting help file calls this field "Unit of Measure", while the
    '* database field is still "Stocking U/M".
    '* Type: Visible field
    '********************************************************************************
    Public Property UnitOfMeasure() As System.String
        Get
            ' 21 bytes, up to osGLSalesAccountIndex.
            Return GetString(pbIndex, osStockingUM, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osStockingUM, Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Units Sold data
    '* Field C220-1375 (UNITS SOLD) of (LINEITEMS ao.dat) binary file
    '* Array Length = 42
    '* Type: Invisible field 
    '********************************************************************************
    Public Property UnitsSold(ByVal Index As System.Int16) As System.Double
        Get
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(0, 41, Index)

            ' Same rule as Sales: GetDecimal from format 13 on, GetDouble before, entries 0 to 41
            ' spaced osAmountLength apart.
            If ptVersion >= 13 Then
                Return GetDecimal(pbIndex, osUnitsSold + (lbIndex * osAmountLength))
            Else
                Return GetDouble(pbIndex, osUnitsSold + (lbIndex * osAmountLength))
            End If
        End Get
        Set(ByVal Value As System.Double)
            'Local Declarations
            Dim lbIndex As System.Int16

            'Make sure the value passed in is within bounds
            lbIndex = LimitRange(0, 41, Index)

            ' Must use the same version test as the getter above.
            If ptVersion >= 13 Then
                Call PutDecimal(pbIndex, osUnitsSold + (lbIndex * osAmountLength), Value)
            Else
                Call PutDouble(pbIndex, osUnitsSold + (lbIndex * osAmountLength), Value)
            End If

        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write UPC-SKU data
    '* Field C220-73 (UPC-SKU) of (LINEITEMS ao.dat) binary file
    '* (Universal Product Code-Stock Keeping Unit number. This is usually
    '* used in conjunction with bar code scanners of point-of-sale.)
    '* Type: Visible Field
    '* FYI: This field accepts alphanumeric data.
    '********************************************************************************
    Public Property UPC_SKU() As System.String
        Get
            ' 21 bytes, from 73 up to MasterItemIndex at 94 in 11 and later.
            Return GetString(pbIndex, osUPC_SKU, 21)
        End Get
        Set(ByVal Value As System.String)
            Call PutString(pbIndex, osUPC_SKU, Value, 21)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Use Multi Packs data
    '* Field C220-128 (USE MULTIPLE PACKS) of (LINEITEMS ao.dat) binary file
    '- Type: Visible field
    '* FYI: Use Multiple Packs.
    '* If this box is marked YES, then use multiple packs of 
    '* this item when purchased from vendors. When sold on 
    '* invoicing, the smallest pack size will be allowed.
    '* If this box is not marked, then this item is sold only 
    '* by the smallest pack (UPC-SKU is smallest pack) when 
    '* purchased from vendors and when sold on invoicing.
    '********************************************************************************
    Public Property UseMultiPacks() As System.Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osUseMultiplePacks)
        End Get
        Set(ByVal Value As System.Boolean)
            Call PutBooleanToByte(pbIndex, osUseMultiplePacks, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Vendor Index data
    '* Field C220-1215 (VENDOR INDEX) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '********************************************************************************
    Public Property VendorIndex() As System.Int32
        Get
            ' Four bytes immediately before PartNumber in 13 and later.
            Return GetInt32(pbIndex, osVendorIndex)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osVendorIndex, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Warranty Period data
    '* Field C220-4020 (WARRANTY PERIOD) of (LINEITEMS ao.dat) binary file
    '* Type: Invisible Field
    '- Valid data:
    '* 0= Days (Default)
    '* 1= Months
    '* 2= Years
    '********************************************************************************
    Public Property WarrantyPeriod() As System.Int32
        Get
            ' A four-byte value after WarrantySpan; formats before 12 give it -1.
            Return GetInt32(pbIndex, osWarrantyPeriod)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osWarrantyPeriod, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read the Warranty Period Descriptions.
    '* This routine allows the developer to convert from a code to a 
    '* description for display or comparison to other descriptions.
    '- Field Name: WarrantyPeriod
    '* Valid values are: (0, 1, and 2)
    '- Type: Visible Field
    '********************************************************************************
    Public ReadOnly Property WarrantyPeriodDescription(ByVal WarrantyPeriod As System.Int32) As System.String
        Get
            ' Maps the caller's code only; anything outside 0 to 2 gives an empty string.
            Select Case WarrantyPeriod
                Case 0 : Return "Days"
                Case 1 : Return "Months"
                Case 2 : Return "Years"
                Case Else : Return System.String.Empty
            End Select
        End Get
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Warranty Span data
    '* Field C220-4016 (WARRANTY SPAN) of (LINEITEMS ao.dat) binary file
    '- Type: Visible Field
    '********************************************************************************
    Public Property WarrantySpan() As System.Int32
        Get
            ' A four-byte value placed right after DefaultForSales; formats before 12 give it -1.
            Return GetInt32(pbIndex, osWarrantySpan)
        End Get
        Set(ByVal Value As System.Int32)
            Call PutInt32(pbIndex, osWarrantySpan, Value)
        End Set
    End Property

    '********************************************************************************
    '* This set of routines is used to read/write Weight data
    '* Field C220-2795 (WEIGHT) of (LINEITEMS ao.dat) binary file
    '* Type: Visible Field
    '********************************************************************************
    Public Property Weight() As System.Double
        Get
            ' Weight has a position only from format 10 on.
            Return GetAmount(pbIndex, osWeight)
        End Get
        Set(ByVal Value As System.Double)
            Call PutAmount(pbIndex, osWeight, Value)
        End Set
    End Property

    '****************************************************************************************************
    '* This sub routine sets up the offsets for the binary files
    '*
    '* Purpose:
    '* This routine designates the offset positioning to call the bytes within the binary data file in the 
    '* Get and Put commands.
    '*
    '* Parameters:
    '* NA.
    '*
    '* Returns:
    '* NA.
    '****************************************************************************************************
    Private Sub SetVersionData()
        '****************************************************************************************************
        '* format version: 19.0.0000 or greater
        '****************************************************************************************************
        If ptVersion >= 19 Then
            ' Branches run from the newest format down, and each test is a ">=" on a Double, so a
            ' version falls into the first branch whose threshold it meets. A new format has to be
            ' added above the branch it replaces. The 11.5 branch has to stay ahead of the 11
            ' branch, or 11.5 files would get the 11.0 layout. Every branch must assign every
            ' offset, because these are instance fields and a value left out would keep whatever
            ' an earlier Initialize on another version set.
            osItemID = 0
            osGUID = 21
            ' The leading fields are packed back to back: ItemID 21 bytes, GUID 16 bytes to 37,
            ' description 31 bytes to 68, Index 4 bytes, Inactive 1 byte at 72, UPC-SKU 21 bytes
            ' from 73. Changing any length in its property puts it into the next field's bytes.
            osItemDescription = 37
            osIndex = 68
            osInactive = 72
            osUPC_SKU = 73
            osMasterItemIndex = 94
            osMasterItemID = 98
            osItemClass = 119
            ' A field set to -1 has no byte position in this format, and its property passes the
            ' -1 to the Get/Put helpers as is.
            osNumberOfComponents = -1
            osSSSecondAttribID = 123
            osUseMultiplePacks = 128
            osPurchasingGUID = 129
            osSalesGUID = 145
            osQtyDiscGUID = 161
            ' 177 + 161 = 338 for the purchase description, and 338 + 161 = 499 for ItemType.
            ' ItemType's 9 bytes end at 508, the 21-byte unit of measure at 529, the Int32 GL
            ' sales index at 533, and the Int16 tax type at 535, where Sales begins.
            osDescriptionForSales = 177
            osDescriptionForPurchases = 338
            osItemType = 499
            osStockingUM = 508
            osGLSalesAccountIndex = 529
            osItemTaxType = 533
            osSales = 535
            ' osSales 535 plus 42 entries of 20 bytes gives 1375, osUnitsSold. Then 1375 + 840 =
            ' 2215, osGLInventoryAccountIndex. These three offsets have to move together whenever
            ' osAmountLength changes.
            osUnitsSold = 1375
            osGLInventoryAccountIndex = 2215
            osGLCOGSAccountIndex = 2219
            osVendorIndex = 2223
            ' PartNumber's 21 bytes end at 2248 (Location). Location's 11 bytes end at 2259
            ' (MinimumStock), and each 20-byte amount follows: 2279, then 2299.
            osPartNumber = 2227
            osLocation = 2248
            osMinimumStock = 2259
            osReorderQuantity = 2279
            ' ItemNote is 251 bytes: 2299 + 251 = 2550, osCustomField. Five custom fields of 41
            ' bytes then end at 2755, osCostingMethod.
            osItemNote = 2299
            ' osComponent uses -10000 rather than -1 because ComponentIndex and ComponentQuantity
            ' add up to 99 * 29 + 21 = 2892 to it. From -10000 every computed offset stays at or
            ' below -7108. From a base of -1 the second component would already reach byte 28.
            osComponent = -10000
            osCustomField = 2550
            osCostingMethod = 2755
            osNotStockItem = -1
            osSalesPrice = 2759
            osSubjectToCommission = 3789
            osPrintComponents = 3790
            osCost = 3791
            osWeight = 3811
            osBuyerIndex = 3831
            ' PrimaryAttribName is 21 bytes, from 3835 to 3856. Twenty IDs 5 bytes apart run to
            ' 3956. Twenty descriptions 21 bytes apart run to 4376, osSecondAttribName. The
            ' secondary block repeats the same 21 + 100 + 420 bytes and ends at 4917,
            ' osSSPrimaryAttribID.
            osPrimaryAttribName = 3835
            osPrimaryAttribID = 3856
            osPrimaryAttribDesc = 3956
            osSecondAttribName = 4376
            osSecondAttribID = 4397
            osSecondAttribDesc = 4497
            osSSPrimaryAttribID = 4917
            osSSPrimaryAttribDesc = 4922
            osSSSecondAttribDesc = 4943
            osNPrimaryAttributes = 4964
            osNSecondaryAttributes = 4968
            ' Purchase UPC 21 bytes to 4993, weight 20 bytes to 5013, one-byte default flag, then
            ' the sales group repeats the same 21 + 20 + 1 bytes from 5014 to 5056.
            osPurchasingUPC_SCC = 4972
            osPurchasingWeight = 4993
            osDefaultForPurchasing = 5013
            osSalesUPC_SCC = 5014
            osSalesWeight = 5035
            osDefaultForSales = 5055
            osWarrantySpan = 5056
            osWarrantyPeriod = 5060
            osLastUpdateCounter = 5064

            '****************************************************************************************************
            '* Variable's for the "Price Level Variables"
            '****************************************************************************************************
            osPriceLevelName = 0
            ' Offsets in this group are relative to the start of one price level, not to the
            ' record. The properties first add osSalesPrice and (level - 1) * osPriceLevelSize.
            ' The 15-byte name ends at 15. Level, Use, Method and Rounding then take two bytes
            ' each up to 23, where the four amounts begin: method amount, specific cent, price and
            ' level-1 value.
            osPriceLevelLevel = 15
            osPriceLevelUse = 17
            osPriceLevelMethod = 19
            osPriceLevelRounding = 21
            osPriceLevelMethodAmount = 23
            osPricelevelSpecificCent = 43
            osPriceLevelPriceLevel = 63
            osPriceLevelLevel1Value = 83
            osPriceLevelRange = 10
            ' Each level is 23 + 4 * 20 = 103 bytes. Ten levels run from 2759 to 2759 + 1030 =
            ' 3789, exactly where osSubjectToCommission starts.
            osPriceLevelSize = 103
            '****************************************************************************************************
            '* format version: 13.0.0000 through 18.x
            '****************************************************************************************************
        ElseIf ptVersion >= 13 Then
            osItemID = 0
            osGUID = 21
            osItemDescription = 37
            osIndex = 68
            osInactive = 72
            osUPC_SKU = 73
            osMasterItemIndex = 94
            osMasterItemID = 98
            osItemClass = 119
            osNumberOfComponents = -1
            osSSSecondAttribID = 123
            osUseMultiplePacks = 128
            osPurchasingGUID = 129
            osSalesGUID = 145
            osQtyDiscGUID = 161
            osDescriptionForSales = 177
            osDescriptionForPurchases = 338
            osItemType = 499
            osStockingUM = 508
            osGLSalesAccountIndex = 529
            osItemTaxType = 533
            osSales = 535
            ' 535 + 42 * 12 = 1039 for osUnitsSold, and 1039 + 504 = 1543 for
            ' osGLInventoryAccountIndex.
            osUnitsSold = 1039
            osGLInventoryAccountIndex = 1543
            osGLCOGSAccountIndex = 1547
            osVendorIndex = 1551
            osPartNumber = 1555
            osLocation = 1576
            osMinimumStock = 1587
            osReorderQuantity = 1599
            ' 1611 + 251 = 1862, osCustomField, and 1862 + 5 * 41 = 2067, osCostingMethod.
            osItemNote = 1611
            osComponent = -10000
            osCustomField = 1862
            osCostingMethod = 2067
            osNotStockItem = -1
            osSalesPrice = 2071
            osSubjectToCommission = 2781
            osPrintComponents = 2782
            osCost = 2783
            osWeight = 2795
            osBuyerIndex = 2807
            osPrimaryAttribName = 2811
            osPrimaryAttribID = 2832
            osPrimaryAttribDesc = 2932
            osSecondAttribName = 3352
            osSecondAttribID = 3373
            osSecondAttribDesc = 3473
            osSSPrimaryAttribID = 3893
            osSSPrimaryAttribDesc = 3898
            osSSSecondAttribDesc = 3919
            osNPrimaryAttributes = 3940
            osNSecondaryAttributes = 3944
            osPurchasingUPC_SCC = 3948
            osPurchasingWeight = 3969
            osDefaultForPurchasing = 3981
            osSalesUPC_SCC = 3982
            osSalesWeight = 4003
            osDefaultForSales = 4015
            osWarrantySpan = 4016
            osWarrantyPeriod = 4020
            ' Inside the 13 to 18.x branch the update counter exists only from 14 on, four bytes
            ' after osWarrantyPeriod. A 13.x file gets -1.
            If ptVersion >= 14 Then
                osLastUpdateCounter = 4024
            Else
                osLastUpdateCounter = -1
            End If

            '****************************************************************************************************
            '* Variable's for the "Price Level Variables"
            '****************************************************************************************************
            osPriceLevelName = 0
            osPriceLevelLevel = 15
            osPriceLevelUse = 17
            osPriceLevelMethod = 19
            osPriceLevelRounding = 21
            osPriceLevelMethodAmount = 23
            osPricelevelSpecificCent = 35
            osPriceLevelPriceLevel = 47
            osPriceLevelLevel1Value = 59
            osPriceLevelRange = 10
            ' Each level is 23 + 4 * 12 = 71 bytes, with the amounts at 23, 35, 47 and 59. Ten
            ' levels run from 2071 to 2781, where osSubjectToCommission starts.
            osPriceLevelSize = 71
            '****************************************************************************************************
            '* format version: 12.x
            '****************************************************************************************************
        ElseIf ptVersion >= 12 Then
            osItemID = 0
            osGUID = 21
            osItemDescription = 37
            osIndex = 68
            osInactive = 72
            osUPC_SKU = 73
            osMasterItemIndex = 94
            osMasterItemID = 98
            osItemClass = 119
            osNumberOfComponents = -1
            osSSSecondAttribID = 123
            osUseMultiplePacks = 128
            osPurchasingGUID = 129
            osSalesGUID = 145
            osQtyDiscGUID = 161
            osDescriptionForSales = 177
            osDescriptionForPurchases = 338
            osItemType = 499
            osStockingUM = 508
            osGLSalesAccountIndex = 529
            osItemTaxType = 533
            osSales = 535
            ' 535 + 42 * 8 = 871 for osUnitsSold, and 871 + 336 = 1207 for
            ' osGLInventoryAccountIndex.
            osUnitsSold = 871
            osGLInventoryAccountIndex = 1207
            osGLCOGSAccountIndex = 1211
            osVendorIndex = 1215
            osPartNumber = -1
            osLocation = 2262
            osMinimumStock = 1236
            osReorderQuantity = 1244
            osItemNote = 1252
            osComponent = -10000
            osCustomField = 1503
            osCostingMethod = 1708
            osNotStockItem = -1
            osSalesPrice = 1712
            osSubjectToCommission = 2273
            osPrintComponents = 2274
            osCost = 2275
            osWeight = 2283
            osBuyerIndex = 2291
            osPrimaryAttribName = 2295
            osPrimaryAttribID = 2316
            osPrimaryAttribDesc = 2416
            osSecondAttribName = 2836
            osSecondAttribID = 2857
            osSecondAttribDesc = 2957
            osSSPrimaryAttribID = 3377
            osSSPrimaryAttribDesc = 3382
            osSSSecondAttribDesc = 3403
            osNPrimaryAttributes = 3424
            osNSecondaryAttributes = 3428
            osPurchasingUPC_SCC = 3432
            osPurchasingWeight = 3453
            osDefaultForPurchasing = 3461
            osSalesUPC_SCC = 3462
            osSalesWeight = 3483
            osDefaultForSales = 3491
            osWarrantySpan = 3492
            osWarrantyPeriod = 3496
            osLastUpdateCounter = -1

            '****************************************************************************************************
            '* Variable's for the "Price Level Variables"
            '****************************************************************************************************
            osPriceLevelName = 0
            osPriceLevelLevel = 15
            osPriceLevelUse = 17
            osPriceLevelMethod = 19
            osPriceLevelRounding = 21
            osPriceLevelMethodAmount = 23
            osPricelevelSpecificCent = 31
            osPriceLevelPriceLevel = 39
            osPriceLevelLevel1Value = 47
            osPriceLevelRange = 10
            ' Each level is 23 + 4 * 8 = 55 bytes. Ten levels run from 1712 to 1712 + 550 = 2262,
            ' which is osLocation in this format.
            osPriceLevelSize = 55
            '****************************************************************************************************
            '* format version: 11.5.0000
            '****************************************************************************************************
        ElseIf ptVersion >= 11.5 Then
            osItemID = 0
            osGUID = 21
            osItemDescription = 37
            osIndex = 68
            osInactive = 72
            osUPC_SKU = 73
            osMasterItemIndex = 94
            osMasterItemID = 98
            osItemClass = 119
            osNumberOfComponents = -1
            osSSSecondAttribID = 121
            osUseMultiplePacks = 126
            osPurchasingGUID = 127
            osSalesGUID = 143
            osQtyDiscGUID = 159
            osDescriptionForSales = 175
            osDescriptionForPurchases = 336
            osItemType = 497
            osStockingUM = 506
            osGLSalesAccountIndex = 527
            osItemTaxType = 531
            osSales = 533
            ' 533 + 42 * 8 = 869 for osUnitsSold, and 869 + 336 = 1205 for
            ' osGLInventoryAccountIndex.
            osUnitsSold = 869
            osGLInventoryAccountIndex = 1205
            osGLCOGSAccountIndex = 1209
            osVendorIndex = 1213
            osPartNumber = -1
            osLocation = 2258
            osMinimumStock = 1234
            osReorderQuantity = 1242
            osItemNote = 1250
            osComponent = -10000
            osCustomField = 1501
            osCostingMethod = 1706
            osNotStockItem = 1707
            osSalesPrice = 1708
            osSubjectToCommission = 2269
            osPrintComponents = 2270
            osCost = 2271
            osWeight = 2279
            osBuyerIndex = 2287
            osPrimaryAttribName = 2291
            osPrimaryAttribID = 2312
            osPrimaryAttribDesc = 2412
            osSecondAttribName = 2832
            osSecondAttribID = 2853
            osSecondAttribDesc = 2953
            osSSPrimaryAttribID = 3373
            osSSPrimaryAttribDesc = 3378
            osSSSecondAttribDesc = 3399
            osNPrimaryAttributes = 3420
            osNSecondaryAttributes = 3424
            osPurchasingUPC_SCC = 3428
            osPurchasingWeight = 3449
            osDefaultForPurchasing = 3457
            osSalesUPC_SCC = 3458
            osSalesWeight = 3479
            osDefaultForSales = 3487
            osWarrantySpan = -1
            osWarrantyPeriod = -1
            osLastUpdateCounter = -1

            '****************************************************************************************************
            '* Variable's for the "Price Level Variables"
            '****************************************************************************************************
            osPriceLevelName = 0
            osPriceLevelLevel = 15
            osPriceLevelUse = 17
            osPriceLevelMethod = 19
            osPriceLevelRounding = 21
            osPriceLevelMethodAmount = 23
            osPricelevelSpecificCent = 31
            osPriceLevelPriceLevel = 39
            osPriceLevelLevel1Value = 47
            osPriceLevelRange = 10
            ' 1708 + 10 * 55 = 2258, which is osLocation in this format.
            osPriceLevelSize = 55
            '****************************************************************************************************
            '* format version: 11.0.0000, 11.1
            '****************************************************************************************************
        ElseIf ptVersion >= 11 Then
            osItemID = 0
            osGUID = 21
            osItemDescription = 37
            osIndex = 68
            osInactive = 72
            osUPC_SKU = 73
            osMasterItemIndex = 94
            osMasterItemID = 98
            osItemClass = 119
            ' Format 11 keeps NumberOfComponents at 121 and the component array at 1440. 100
            ' entries of 29 bytes reach 1440 + 2900 = 4340, osCustomField.
            osNumberOfComponents = 121
            osSSSecondAttribID = 123
            osUseMultiplePacks = -1
            osPurchasingGUID = -1
            osSalesGUID = -1
            osQtyDiscGUID = -1
            osDescriptionForSales = 128
            osDescriptionForPurchases = 289
            osItemType = 450
            osStockingUM = 459
            osGLSalesAccountIndex = 466
            osItemTaxType = 470
            osSales = 472
            ' 472 + 42 * 8 = 808 for osUnitsSold, and 808 + 336 = 1144 for
            ' osGLInventoryAccountIndex.
            osUnitsSold = 808
            osGLInventoryAccountIndex = 1144
            osGLCOGSAccountIndex = 1148
            osVendorIndex = 1152
            osPartNumber = -1
            ' Formats 11 and earlier place Location directly after the price levels, far from
            ' where 12 and later keep it.
            osLocation = 5097
            osMinimumStock = 1173
            osReorderQuantity = 1181
            osItemNote = 1189
            osComponent = 1440
            osCustomField = 4340
            osCostingMethod = 4545
            osNotStockItem = 4546
            osSalesPrice = 4547
            osSubjectToCommission = 5108
            osPrintComponents = 5109
            osCost = 5110
            osWeight = 5118
            osBuyerIndex = 5126
            osPrimaryAttribName = 5130
            osPrimaryAttribID = 5151
            osPrimaryAttribDesc = 5251
            osSecondAttribName = 5671
            osSecondAttribID = 5692
            osSecondAttribDesc = 5792
            osSSPrimaryAttribID = 6212
            osSSPrimaryAttribDesc = 6217
            osSSSecondAttribDesc = 6238
            osNPrimaryAttributes = 6259
            osNSecondaryAttributes = 6263
            osPurchasingUPC_SCC = -1
            osPurchasingWeight = -1
            osDefaultForPurchasing = -1
            osSalesUPC_SCC = -1
            osSalesWeight = -1
            osDefaultForSales = -1
            osWarrantySpan = -1
            osWarrantyPeriod = -1
            osLastUpdateCounter = -1

            '****************************************************************************************************
            '* Variable's for the "Price Level Variables"
            '****************************************************************************************************
            osPriceLevelName = 0
            osPriceLevelLevel = 15
            osPriceLevelUse = 17
            osPriceLevelMethod = 19
            osPriceLevelRounding = 21
            osPriceLevelMethodAmount = 23
            osPricelevelSpecificCent = 31
            osPriceLevelPriceLevel = 39
            osPriceLevelLevel1Value = 47
            osPriceLevelRange = 10
            ' 4547 + 10 * 55 = 5097, which is osLocation in this format.
            osPriceLevelSize = 55
            '****************************************************************************************************
            '* format version: 10.0
            '****************************************************************************************************
        ElseIf ptVersion >= 10 Then
            osItemID = 0
            ' In format 10 the GUID follows the attribute counts (5312 + 4 = 5316) instead of
            ' ItemID. ItemDescription therefore starts at 21, and the leading fields sit 16 bytes
            ' lower than in 11.
            osGUID = 5316
            osItemDescription = 21
            osIndex = 52
            osInactive = 56
            osUPC_SKU = 57
            osMasterItemIndex = 78
            osMasterItemID = 82
            osItemClass = 103
            osNumberOfComponents = 105
            osSSSecondAttribID = 107
            osUseMultiplePacks = -1
            osPurchasingGUID = -1
            osSalesGUID = -1
            osQtyDiscGUID = -1
            osDescriptionForSales = 112
            osDescriptionForPurchases = 273
            osItemType = 434
            osStockingUM = 443
            osGLSalesAccountIndex = -1
            osItemTaxType = 466
            osSales = 468
            osUnitsSold = 804
            osGLInventoryAccountIndex = -1
            osGLCOGSAccountIndex = -1
            osVendorIndex = 1172
            osPartNumber = -1
            osLocation = 5117
            osMinimumStock = 1193
            osReorderQuantity = 1201
            osItemNote = 1209
            ' 1460 + 100 * 29 = 4360, osCustomField.
            osComponent = 1460
            osCustomField = 4360
            osCostingMethod = 4565
            osNotStockItem = 4566
            osSalesPrice = 4567
            osSubjectToCommission = 5128
            osPrintComponents = 5129
            osCost = 5130
            osWeight = 5138
            osBuyerIndex = 5146
            osPrimaryAttribName = 5167
            osPrimaryAttribID = 5188
            osPrimaryAttribDesc = 5193
            osSecondAttribName = 5214
            osSecondAttribID = 5235
            osSecondAttribDesc = 5240
            osSSPrimaryAttribID = 5261
            osSSPrimaryAttribDesc = 5266
            osSSSecondAttribDesc = 5287
            osNPrimaryAttributes = 5308
            osNSecondaryAttributes = 5312
            osPurchasingUPC_SCC = -1
            osPurchasingWeight = -1
            osDefaultForPurchasing = -1
            osSalesUPC_SCC = -1
            osSalesWeight = -1
            osDefaultForSales = -1
            osWarrantySpan = -1
            osWarrantyPeriod = -1
            osLastUpdateCounter = -1

            '****************************************************************************************************
            '* Variable's for the "Price Level Variables"
            '****************************************************************************************************
            osPriceLevelName = 0
            osPriceLevelLevel = 15
            osPriceLevelUse = 17
            osPriceLevelMethod = 19
            osPriceLevelRounding = 21
            osPriceLevelMethodAmount = 23
            osPricelevelSpecificCent = 31
            osPriceLevelPriceLevel = 39
            osPriceLevelLevel1Value = 47
            osPriceLevelRange = 10
            ' 4567 + 10 * 55 = 5117, which is osLocation in this format.
            osPriceLevelSize = 55
            '****************************************************************************************************
            '* format version: 9.x
            '****************************************************************************************************
        ElseIf ptVersion >= 9 Then
            ' Format 9 keeps ItemClass at 394 after StockingUM. Fields first seen in 10, such as
            ' GUID, UPC-SKU and master item, are -1 here.
            osItemID = 0
            osGUID = -1
            osItemDescription = 21
            osIndex = 52
            osInactive = 56
            osUPC_SKU = -1
            osMasterItemIndex = -1
            osMasterItemID = -1
            osItemClass = 394
            osNumberOfComponents = 1408
            osSSSecondAttribID = -1
            osUseMultiplePacks = -1
            osPurchasingGUID = -1
            osSalesGUID = -1
            osQtyDiscGUID = -1
            osDescriptionForSales = 57
            osDescriptionForPurchases = 218
            osItemType = 379
            osStockingUM = 387
            osGLSalesAccountIndex = -1
            osItemTaxType = 414
            osSales = 416
            ' 416 + 42 * 8 = 752.
            osUnitsSold = 752
            osGLInventoryAccountIndex = -1
            osGLCOGSAccountIndex = -1
            osVendorIndex = 1120
            osPartNumber = -1
            osLocation = 5060
            osMinimumStock = 1141
            osReorderQuantity = 1149
            osItemNote = 1157
            ' 1410 + 100 * 29 = 4310, osCustomField.
            osComponent = 1410
            osCustomField = 4310
            osCostingMethod = 4515
            osNotStockItem = 4516
            osSalesPrice = 4517
            osSubjectToCommission = 5071
            osPrintComponents = 5072
            osCost = 5073
            osWeight = -1
            osBuyerIndex = -1
            ' Attribute arrays use -10000 for the same reason as osComponent. With 20 entries the
            ' largest computed offset is -10000 + 19 * 21 = -9601, still negative. A base of -1
            ' would reach real bytes from the second entry on.
            osPrimaryAttribName = -10000
            osPrimaryAttribID = -10000
            osPrimaryAttribDesc = -10000
            osSecondAttribName = -10000
            osSecondAttribID = -10000
            osSecondAttribDesc = -10000
            osSSPrimaryAttribID = -1
            osSSPrimaryAttribDesc = -1
            osSSSecondAttribDesc = -1
            osNPrimaryAttributes = -1
            osNSecondaryAttributes = -1
            osPurchasingUPC_SCC = -1
            osPurchasingWeight = -1
            osDefaultForPurchasing = -1
            osSalesUPC_SCC = -1
            osSalesWeight = -1
            osDefaultForSales = -1
            osWarrantySpan = -1
            osWarrantyPeriod = -1
            osLastUpdateCounter = -1

            '****************************************************************************************************
            '* Variable's for the "Price Level Variables"
            '****************************************************************************************************
            osPriceLevelName = 0
            osPriceLevelLevel = 15
            osPriceLevelUse = 17
            osPriceLevelMethod = 19
            osPriceLevelRounding = 21
            osPriceLevelMethodAmount = 23
            osPricelevelSpecificCent = 31
            osPriceLevelPriceLevel = 39
            osPriceLevelLevel1Value = 47
            osPriceLevelRange = 10
            osPriceLevelSize = 55
            '****************************************************************************************************
            '* format versions older than 9
            '****************************************************************************************************
        Else
            ' Before format 9 the layout matches 9.x up to StockingUM. From there ItemTaxType and
            ' Sales sit two bytes earlier, at 412 and 414.
            osItemID = 0
            osGUID = -1
            osItemDescription = 21
            osIndex = 52
            osInactive = 56
            osUPC_SKU = -1
            osMasterItemIndex = -1
            osMasterItemID = -1
            osItemClass = 394
            osNumberOfComponents = 1406
            osSSSecondAttribID = -1
            osUseMultiplePacks = -1
            osPurchasingGUID = -1
            osSalesGUID = -1
            osQtyDiscGUID = -1
            osDescriptionForSales = 57
            osDescriptionForPurchases = 218
            osItemType = 379
            osStockingUM = 387
            osGLSalesAccountIndex = -1
            osItemClass = 394
            osItemTaxType = 412
            osSales = 414
            ' 414 + 42 * 8 = 750.
            osUnitsSold = 750
            osGLInventoryAccountIndex = -1
            osGLCOGSAccountIndex = -1
            osVendorIndex = 1118
            osPartNumber = -1
            osLocation = 3555
            osMinimumStock = 1139
            osReorderQuantity = 1147
            osItemNote = 1155
            osComponent = 1408
            osCustomField = 3308
            osCostingMethod = 3513
            osNotStockItem = 3514
            osSalesPrice = 3515
            osSubjectToCommission = 5566
            osPrintComponents = 5567
            osCost = 5568
            osWeight = -1
            osBuyerIndex = -1
            osPrimaryAttribName = -10000
            osPrimaryAttribID = -10000
            osPrimaryAttribDesc = -10000
            osSecondAttribName = -10000
            osSecondAttribID = -10000
            osSecondAttribDesc = -10000
            osSSPrimaryAttribID = -1
            osSSPrimaryAttribDesc = -1
            osSSSecondAttribDesc = -1
            osNPrimaryAttributes = -1
            osNSecondaryAttributes = -1
            osPurchasingUPC_SCC = -1
            osPurchasingWeight = -1
            osDefaultForPurchasing = -1
            osSalesUPC_SCC = -1
            osSalesWeight = -1
            osDefaultForSales = -1
            osWarrantySpan = -1
            osWarrantyPeriod = -1
            osLastUpdateCounter = -1

            '****************************************************************************************************
            '* Variable's for the "Price Level Variables"
            '****************************************************************************************************
            osPriceLevelName = -1
            osPriceLevelLevel = -1
            osPriceLevelUse = -1
            osPriceLevelMethod = -1
            osPriceLevelRounding = -1
            osPriceLevelMethodAmount = -1
            osPricelevelSpecificCent = -1
            osPriceLevelPriceLevel = 0
            osPriceLevelLevel1Value = -1
            ' osPriceLevelRange caps every price-level index at 5 for these files.
            osPriceLevelRange = 5
            ' With a size of 0 and osPriceLevelPriceLevel of 0, every level index from 1 to 5
            ' computes the same offset, osSalesPrice itself. The other per-level parts are -1 and
            ' are added to osSalesPrice the same way.
            osPriceLevelSize = 0
        End If

        '****************************************************************************************************
        '* Length of an amount field for the data file's version
        '****************************************************************************************************
        If ptVersion >= 19 Then
            ' Amount fields are 20 bytes wide from format 19 on, 12 bytes from 13 through 18.x and
            ' 8 bytes before 13. That is the spacing between neighbouring amount offsets in each
            ' branch above: osCost 3791 and osWeight 3811 in 19+, 2783 and 2795 in 13.x, 2275 and
            ' 2283 in 12.x. Sales and UnitsSold step through their 42 entries by this length, so
            ' it must agree with the branch that set osSales and osUnitsSold.
            osAmountLength = 20
        ElseIf ptVersion >= 13 Then
            osAmountLength = 12
        Else
            osAmountLength = 8
        End If
    End Sub
End Class
End Namespace
