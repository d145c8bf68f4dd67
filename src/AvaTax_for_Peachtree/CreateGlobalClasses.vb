' Exposes fields of a fixed-layout record buffer to COM clients as typed properties:
' DefaultInventoryData for inventory defaults, and DefaultShipMethod for the table of up to ten
' shipping-method descriptions. Each object is bound to one buffer slot by Initialize, which reads
' that slot's PeachtreeVersion from ThreadArray and then calls SetVersionData to choose byte
' offsets for that version's layout. Every property then passes the slot number and its offset to
' shared helpers such as GetString, PutInt32 and GetBooleanFromByte, so no data is held in the
' objects themselves. Initialize must run before any property is used, because until then every
' offset field is still 0.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace AvaTax_for_Peachtree
''' <summary>
''' ComClass publishes the class to COM using the three given GUIDs, which are the class, interface
''' and event identifiers in that order; changing them changes the COM identity seen by existing
''' clients.
''' </summary>
<Microsoft.VisualBasic.ComClass("F6CE580E-1BCF-4330-9CCC-6B71D4BAFEC8", "5E8611EF-9BCF-4ce1-ACAE-B6A336BE5035", "5920DC25-5A22-4e3a-B6F2-ECCD7B7FBE36")> Public Class DefaultInventoryData
    ''' <summary>
    ''' Slot number of the shared record buffer and the index into ThreadArray; every helper call
    ''' passes it so reads and writes land in that slot's buffer.
    ''' </summary>
    Dim pbIndex As Short
    ''' <summary>
    ''' Layout version read from ThreadArray during Initialize; it is a Double, so a value such as
    ''' 20.5 falls into the &gt;= 19 branch of SetVersionData.
    ''' </summary>
    Dim ptVersion As Double

    ''' <summary>
    ''' Byte offsets of each field within the record, filled in only by SetVersionData; in the older
    ''' layouts a value of -1 marks a field with no position, and the properties pass it on without
    ''' checking.
    ''' </summary>
    Dim oAllowDupUpcSkuVal As Short
    Dim oAlwDupPtNoForVend As Short
    Dim oATCrtPODropShip As Short
    Dim oATCrtPONonDropShip As Short
    Dim oATCrtPOWorkTickets As Short
    Dim oCustomLabels As Short
    Dim oDefaultClass As Short
    Dim oGLFreightAccountIndex As Short
    Dim oGUID As Short
    Dim oIncPOOnQtyAvail As Short
    Dim oIncWkTkOnQtyAvail As Short
    Dim oIndex As Short
    Dim oLastUpdateCounter As Short
    Dim oNextWorkTicketNo As Short
    Dim oOutStkWarnSalInv As Short
    Dim oOutStkWarnSalOrder As Short
    Dim oUserDoesNotWantUM As Short

    ''' <summary>
    ''' Returns False for a negative slot without setting the version or offsets, but pbIndex still
    ''' keeps the negative number, so the caller must check the result before using any property.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        pbIndex = pbNumber
        If pbIndex < 0 Then
            Initialize = False
        Else
            ptVersion = ThreadArray(pbIndex).PeachtreeVersion
            SetVersionData()
            Initialize = True
        End If
    End Function

    ''' <summary>
    ''' Clears the whole buffer of the bound slot, whatever the layout, and returns 0 in every case.
    ''' </summary>
    Public Function ClearRecord() As Short
        ClearBuffer(pbIndex)
        ClearRecord = 0
    End Function

    Public Property AllowDupUpcSkuVal() As Boolean
        Get
            AllowDupUpcSkuVal = GetBooleanFromByte(pbIndex, oAllowDupUpcSkuVal)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oAllowDupUpcSkuVal, value)
        End Set
    End Property

    Public Property AlwDupPtNoForVend() As Boolean
        Get
            AlwDupPtNoForVend = GetBooleanFromByte(pbIndex, oAlwDupPtNoForVend)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oAlwDupPtNoForVend, value)
        End Set
    End Property

    Public Property ATCrtPODropShip() As Boolean
        Get
            ATCrtPODropShip = GetBooleanFromByte(pbIndex, oATCrtPODropShip)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oATCrtPODropShip, value)
        End Set
    End Property

    Public Property ATCrtPONonDropShip() As Boolean
        Get
            ATCrtPONonDropShip = GetBooleanFromByte(pbIndex, oATCrtPONonDropShip)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oATCrtPONonDropShip, value)
        End Set
    End Property

    Public Property ATCrtPOWorkTickets() As Boolean
        Get
            ATCrtPOWorkTickets = GetBooleanFromByte(pbIndex, oATCrtPOWorkTickets)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oATCrtPOWorkTickets, value)
        End Set
    End Property

    ''' <summary>
    ''' The custom fields are five 18-byte slots beginning at oCustomLabels, each holding a 17-byte
    ''' label followed by one enabled byte at +17; for Index 3 in the version 21 layout the flag
    ''' sits at 6489 + 2*18 + 17 = 6542.
    ''' </summary>
    Public Property CustomFieldEnabled(ByVal Index As Short) As Boolean
        Get
            Dim tbIndex As Short
            ' The index goes through LimitRange with bounds 1 and 5 before the slot arithmetic, in
            ' both the getter and the setter.
            tbIndex = LimitRange(1, 5, Index)
            CustomFieldEnabled = GetBooleanFromByte(pbIndex, oCustomLabels + ((tbIndex - 1) * 18) + 17)
        End Get
        Set(ByVal value As Boolean)
            Dim tbIndex As Short
            tbIndex = LimitRange(1, 5, Index)
            PutBooleanToByte(pbIndex, oCustomLabels + ((tbIndex - 1) * 18) + 17, value)
        End Set
    End Property

    ''' <summary>
    ''' Reads or writes the 17-byte label area of a slot; for Index 3 in the version 21 layout the
    ''' label starts at 6489 + 36 = 6525, right before that slot's enabled byte at 6542.
    ''' </summary>
    Public Property CustomFieldLabel(ByVal Index As Short) As String
        Get
            Dim tbIndex As Short
            tbIndex = LimitRange(1, 5, Index)
            CustomFieldLabel = GetString(pbIndex, oCustomLabels + ((tbIndex - 1) * 18), 17)
        End Get
        Set(ByVal value As String)
            Dim tbIndex As Short
            tbIndex = LimitRange(1, 5, Index)
            PutString(pbIndex, oCustomLabels + ((tbIndex - 1) * 18), value, 17)
        End Set
    End Property

    ''' <summary>
    ''' A four-byte integer; only the layouts for version 16 and later give it an offset, and every
    ''' earlier layout sets -1.
    ''' </summary>
    Public Property DefaultClass() As Integer
        Get
            DefaultClass = GetInt32(pbIndex, oDefaultClass)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oDefaultClass, value)
        End Set
    End Property

    ''' <summary>
    ''' Four bytes long: in the version 21 layout it spans 7005 to 7008, and the next field,
    ''' AllowDupUpcSkuVal, begins at 7009.
    ''' </summary>
    Public Property GLFreightAccountIndex() As Integer
        Get
            GLFreightAccountIndex = GetInt32(pbIndex, oGLFreightAccountIndex)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oGLFreightAccountIndex, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored from offset 2 in layouts 14 and later, leaving 16 bytes before LastUpdateCounter at
    ''' 18; layouts below 14 set -1 for both fields.
    ''' </summary>
    Public Property GUID() As String
        Get
            GUID = GetGUID(pbIndex, oGUID)
        End Get
        Set(ByVal Value As String)
            PutGuid(pbIndex, oGUID, Value)
        End Set
    End Property

    Public Property IncPOOnQtyAvail() As Boolean
        Get
            IncPOOnQtyAvail = GetBooleanFromByte(pbIndex, oIncPOOnQtyAvail)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oIncPOOnQtyAvail, value)
        End Set
    End Property

    Public Property IncWkTkOnQtyAvail() As Boolean
        Get
            IncWkTkOnQtyAvail = GetBooleanFromByte(pbIndex, oIncWkTkOnQtyAvail)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oIncWkTkOnQtyAvail, value)
        End Set
    End Property

    Public Property LastUpdateCounter() As Integer
        Get
            LastUpdateCounter = GetInt32(pbIndex, oLastUpdateCounter)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oLastUpdateCounter, value)
        End Set
    End Property

    ''' <summary>
    ''' A 21-character area; in the version 21 layout it runs from 8087 to 8107, and ATCrtPODropShip
    ''' follows at 8108.
    ''' </summary>
    Public Property NextWorkTicketNo() As String
        Get
            NextWorkTicketNo = GetString(pbIndex, oNextWorkTicketNo, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oNextWorkTicketNo, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Counts the slots, from 1 to 5, whose byte at slot start (oCustomLabels + (n-1)*18) reads as
    ''' True; that byte is the first byte of the label area, not the +17 enabled byte that
    ''' CustomFieldEnabled uses.
    ''' </summary>
    Public ReadOnly Property NLabels() As Short
        Get
            Dim MyIndex As Short
            Dim Count As Short

            Count = 0
            For MyIndex = 1 To 5
                If GetBooleanFromByte(pbIndex, oCustomLabels + ((MyIndex - 1) * 18)) Then
                    Count = Count + 1
                End If
            Next MyIndex
            NLabels = Count
        End Get
    End Property

    ''' <summary>
    ''' Two-byte value; in the version 21 layout it uses 8084 and 8085, just after
    ''' OutStkWarnSalOrder at 8082 and 8083.
    ''' </summary>
    Public Property OutStkWarnSalInv() As Short
        Get
            OutStkWarnSalInv = GetInt16(pbIndex, oOutStkWarnSalInv)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oOutStkWarnSalInv, value)
        End Set
    End Property

    Public Property OutStkWarnSalOrder() As Short
        Get
            OutStkWarnSalOrder = GetInt16(pbIndex, oOutStkWarnSalOrder)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oOutStkWarnSalOrder, value)
        End Set
    End Property

    ''' <summary>
    ''' A single flag byte, at 8086 in the version 21 layout, directly before NextWorkTicketNo.
    ''' </summary>
    Public Property UserDoesNotWantUM() As Boolean
        Get
            UserDoesNotWantUM = GetBooleanFromByte(pbIndex, oUserDoesNotWantUM)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oUserDoesNotWantUM, value)
        End Set
    End Property

    ''' <summary>
    ''' Checks the branches from the highest version down and takes the first match, so a version of
    ''' 15 gets the &gt;= 14 layout and any version below 10 gets the Else layout; a new version's
    ''' offsets need a new branch above the one it would otherwise fall into.
    ''' </summary>
    Private Sub SetVersionData()
        If ptVersion >= 21 Then
            oIndex = 0              'ptIndex
            oGUID = 2               'ptGuid
            oLastUpdateCounter = 18 'ptLastUpdateCounter
            oCustomLabels = 6489    'defCustomFieldEnabled
            oGLFreightAccountIndex = 7005
            oAllowDupUpcSkuVal = 7009
            oIncPOOnQtyAvail = 8080
            oIncWkTkOnQtyAvail = 8081
            oOutStkWarnSalOrder = 8082
            oOutStkWarnSalInv = 8084    'ptOutStkWarnSalInv
            oUserDoesNotWantUM = 8086   'ptUserDoesNotWantUM
            oNextWorkTicketNo = 8087
            oATCrtPODropShip = 8108
            oATCrtPONonDropShip = 8109
            oATCrtPOWorkTickets = 8110
            oAlwDupPtNoForVend = 8111
            oDefaultClass = 8112    'ptDftClass
        ElseIf ptVersion >= 19 Then
            oIndex = 0              'ptIndex
            oGUID = 2               'ptGuid
            oLastUpdateCounter = 18 'ptLastUpdateCounter
            oCustomLabels = 6234    'defCustomFieldEnabled
            oGLFreightAccountIndex = 6750
            oAllowDupUpcSkuVal = 6754
            oIncPOOnQtyAvail = 7825
            oIncWkTkOnQtyAvail = 7826
            oOutStkWarnSalOrder = 7827
            oOutStkWarnSalInv = 7829    'ptOutStkWarnSalInv
            oUserDoesNotWantUM = 7831   'ptUserDoesNotWantUM
            oNextWorkTicketNo = 7832
            oATCrtPODropShip = 7853
            oATCrtPONonDropShip = 7854
            oATCrtPOWorkTickets = 7855
            oAlwDupPtNoForVend = 7856
            oDefaultClass = 7857    'ptDftClass
        ElseIf ptVersion >= 18 Then
            oIndex = 0              'ptIndex
            oGUID = 2               'ptGuid
            oLastUpdateCounter = 18 'ptLastUpdateCounter
            oCustomLabels = 10256   'defCustomFieldEnabled
            oGLFreightAccountIndex = 10772
            oAllowDupUpcSkuVal = 11526
            oIncPOOnQtyAvail = 11527
            oIncWkTkOnQtyAvail = 11528
            oOutStkWarnSalOrder = 11529
            oOutStkWarnSalInv = 11531   'ptOutStkWarnSalInv
            oUserDoesNotWantUM = 11533  'ptUserDoesNotWantUM
            oNextWorkTicketNo = 11534
            oATCrtPODropShip = 11555
            oATCrtPONonDropShip = 11556
            oATCrtPOWorkTickets = 11557
            oAlwDupPtNoForVend = 11558
            oDefaultClass = 11559   'ptDftClass
        ElseIf ptVersion >= 17 Then
            oIndex = 0              'ptIndex
            oGUID = 2               'ptGuid
            oLastUpdateCounter = 18 'ptLastUpdateCounter
            oCustomLabels = 10343   'defCustomFieldEnabled
            oGLFreightAccountIndex = 10859
            oAllowDupUpcSkuVal = 11613
            oIncPOOnQtyAvail = 11614
            oIncWkTkOnQtyAvail = 11615
            oOutStkWarnSalOrder = 11616
            oOutStkWarnSalInv = 11618   'ptOutStkWarnSalInv
            oUserDoesNotWantUM = 11620  'ptUserDoesNotWantUM
            oNextWorkTicketNo = 11621
            oATCrtPODropShip = 11642
            oATCrtPONonDropShip = 11643
            oATCrtPOWorkTickets = 11644
            oAlwDupPtNoForVend = 11645
            oDefaultClass = 12666   'ptDftClass
        ElseIf ptVersion >= 16 Then
            oIndex = 0              'ptIndex
            oGUID = 2               'ptGuid
            oLastUpdateCounter = 18 'ptLastUpdateCounter
            oCustomLabels = 9323    'defCustomFieldEnabled
            oGLFreightAccountIndex = 9839
            oAllowDupUpcSkuVal = 10593
            oIncPOOnQtyAvail = 10594
            oIncWkTkOnQtyAvail = 10595
            oOutStkWarnSalOrder = 10596
            oOutStkWarnSalInv = 10598    'ptOutStkWarnSalInv
            oUserDoesNotWantUM = 10600   'ptUserDoesNotWantUM
            oNextWorkTicketNo = 10601
            oATCrtPODropShip = 10622
            oATCrtPONonDropShip = 10623
            oATCrtPOWorkTickets = 10624
            oAlwDupPtNoForVend = 10625
            oDefaultClass = 11646    'ptDftClass
        ElseIf ptVersion >= 14 Then
            oIndex = 0              'ptIndex
            oGUID = 2               'ptGuid
            oLastUpdateCounter = 18 'ptLastUpdateCounter
            oCustomLabels = 7235    'defCustomFieldEnabled
            oGLFreightAccountIndex = 7751
            oAllowDupUpcSkuVal = 8505
            oIncPOOnQtyAvail = 8506
            oIncWkTkOnQtyAvail = 8507
            oOutStkWarnSalOrder = 8508
            oOutStkWarnSalInv = 8510    'ptOutStkWarnSalInv
            oUserDoesNotWantUM = 8512   'ptUserDoesNotWantUM
            oNextWorkTicketNo = 8513
            oATCrtPODropShip = 8534
            oATCrtPONonDropShip = 8535
            oATCrtPOWorkTickets = 8536
            oAlwDupPtNoForVend = 8537
            oDefaultClass = -1    'ptDftClass
        ElseIf ptVersion >= 13 Then
            oIndex = 0              'ptIndex
            oGUID = -1               'ptGuid
            oLastUpdateCounter = -1 'ptLastUpdateCounter
            oCustomLabels = 7215    'defCustomFieldEnabled
            oGLFreightAccountIndex = 7731
            oAllowDupUpcSkuVal = 8485
            oIncPOOnQtyAvail = 8486
            oIncWkTkOnQtyAvail = 8487
            oOutStkWarnSalOrder = 8488
            oOutStkWarnSalInv = 8490    'ptOutStkWarnSalInv
            oUserDoesNotWantUM = 8492  'ptUserDoesNotWantUM
            oNextWorkTicketNo = 8493
            oATCrtPODropShip = 8514
            oATCrtPONonDropShip = 8515
            oATCrtPOWorkTickets = 8516
            oAlwDupPtNoForVend = 8517
            oDefaultClass = -1    'ptDftClass
        ElseIf ptVersion >= 12 Then
            oIndex = 0              'ptIndex
            oGUID = -1               'ptGuid
            oLastUpdateCounter = -1 'ptLastUpdateCounter
            oCustomLabels = 2       'defCustomFieldEnabled
            oGLFreightAccountIndex = 518
            oAllowDupUpcSkuVal = -1
            oIncPOOnQtyAvail = -1
            oIncWkTkOnQtyAvail = -1
            oOutStkWarnSalOrder = -1
            oOutStkWarnSalInv = -1  'ptOutStkWarnSalInv
            oUserDoesNotWantUM = -1 'ptUserDoesNotWantUM
            oNextWorkTicketNo = -1
            oATCrtPODropShip = -1
            oATCrtPONonDropShip = -1
            oATCrtPOWorkTickets = -1
            oAlwDupPtNoForVend = -1
            oDefaultClass = -1      'ptDftClass
        ElseIf ptVersion >= 11 Then
            oIndex = 0              'ptIndex
            oGUID = -1               'ptGuid
            oLastUpdateCounter = -1 'ptLastUpdateCounter
            oCustomLabels = 2       'defCustomFieldEnabled
            oGLFreightAccountIndex = 462
            oAllowDupUpcSkuVal = -1
            oIncPOOnQtyAvail = -1
            oIncWkTkOnQtyAvail = -1
            oOutStkWarnSalOrder = -1
            oOutStkWarnSalInv = -1  'ptOutStkWarnSalInv
            oUserDoesNotWantUM = -1 'ptUserDoesNotWantUM
            oNextWorkTicketNo = -1
            oATCrtPODropShip = -1
            oATCrtPONonDropShip = -1
            oATCrtPOWorkTickets = -1
            oAlwDupPtNoForVend = -1
            oDefaultClass = -1      'ptDftClass
        ElseIf ptVersion >= 10 Then
            oIndex = 0              'ptIndex
            oGUID = -1               'ptGuid
            oLastUpdateCounter = -1 'ptLastUpdateCounter
            oCustomLabels = 2       'defCustomFieldEnabled
            oGLFreightAccountIndex = 822
            oAllowDupUpcSkuVal = -1
            oIncPOOnQtyAvail = -1
            oIncWkTkOnQtyAvail = -1
            oOutStkWarnSalOrder = -1
            oOutStkWarnSalInv = -1  'ptOutStkWarnSalInv
            oUserDoesNotWantUM = -1 'ptUserDoesNotWantUM
            oNextWorkTicketNo = -1
            oATCrtPODropShip = -1
            oATCrtPONonDropShip = -1
            oATCrtPOWorkTickets = -1
            oAlwDupPtNoForVend = -1
            oDefaultClass = -1      'ptDftClass
        Else
            oIndex = 0              'ptIndex
            oGUID = -1               'ptGuid
            oLastUpdateCounter = -1 'ptLastUpdateCounter
            oCustomLabels = 2       'defCustomFieldEnabled
            oGLFreightAccountIndex = 718
            oAllowDupUpcSkuVal = -1
            oIncPOOnQtyAvail = -1
            oIncWkTkOnQtyAvail = -1
            oOutStkWarnSalOrder = -1
            oOutStkWarnSalInv = -1  'ptOutStkWarnSalInv
            oUserDoesNotWantUM = -1 'ptUserDoesNotWantUM
            oNextWorkTicketNo = -1
            oATCrtPODropShip = -1
            oATCrtPONonDropShip = -1
            oATCrtPOWorkTickets = -1
            oAlwDupPtNoForVend = -1
            oDefaultClass = -1      'ptDftClass
        End If
    End Sub

End Class

''' <summary>
''' Wraps a single table of ten shipping-method descriptions in the same slot-based buffer scheme
''' and is exposed to COM by its own GUIDs.
''' </summary>
<Microsoft.VisualBasic.ComClass("07521306-D741-402e-81EB-0D39EDA8E0EA", "E905FE29-0F60-4b04-A1A7-44EF650EA04E", "CE8090F4-1696-442d-A69E-6A5AB72147B3")> Public Class DefaultShipMethod
    Dim pbIndex As Short
    Dim ptVersion As Double

    ''' <summary>
    ''' Start of the table; for every version it equals the end of DefaultInventoryData's five
    ''' 18-byte label slots, for example 6489 + 90 = 6579 in the version 21 layout.
    ''' </summary>
    Dim oShipMethod As Short

    ''' <summary>
    ''' Same binding rules as DefaultInventoryData.Initialize: a negative slot returns False and
    ''' leaves oShipMethod at 0.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        pbIndex = pbNumber
        If pbIndex < 0 Then
            Initialize = False
        Else
            ptVersion = ThreadArray(pbIndex).PeachtreeVersion
            SetVersionData()
            Initialize = True
        End If
    End Function

    Public Function ClearRecord() As Short
        ClearBuffer(pbIndex)
        ClearRecord = 0
    End Function

    ''' <summary>
    ''' Each of the ten entries takes 21 bytes; LimitRange bounds the index to 1 to 10 and
    ''' subtracting 1 makes it zero-based, so Index 4 in the version 21 layout reads 21 bytes from
    ''' 6579 + 3*21 = 6642.
    ''' </summary>
    Public Property Description(ByVal Index As Short) As String
        Get
            Dim tbIndex As Short
            tbIndex = LimitRange(1, 10, Index) - 1
            Description = GetString(pbIndex, oShipMethod + (tbIndex * 21), 21)
        End Get
        Set(ByVal Value As String)
            Dim tbIndex As Short
            tbIndex = LimitRange(1, 10, Index) - 1
            PutString(pbIndex, oShipMethod + (tbIndex * 21), Value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same version thresholds as DefaultInventoryData.SetVersionData, so the two classes
    ''' agree on the layout for a given slot; all versions below 13 share offset 92.
    ''' </summary>
    Private Sub SetVersionData()
        If ptVersion >= 21 Then
            oShipMethod = 6579      'ptShipMethod
        ElseIf ptVersion >= 19 Then
            oShipMethod = 6324      'ptShipMethod
        ElseIf ptVersion >= 18 Then
            oShipMethod = 10346      'ptShipMethod
        ElseIf ptVersion >= 17 Then
            oShipMethod = 10433      'ptShipMethod
        ElseIf ptVersion >= 16 Then
            oShipMethod = 9413      'ptShipMethod
        ElseIf ptVersion >= 14 Then
            oShipMethod = 7325      'ptShipMethod
        ElseIf ptVersion >= 13 Then
            oShipMethod = 7305      'ptShipMethod
        ElseIf ptVersion >= 12 Then
            oShipMethod = 92        'ptShipMethod
        ElseIf ptVersion >= 11 Then
            oShipMethod = 92        'ptShipMethod
        ElseIf ptVersion >= 10 Then
            oShipMethod = 92        'ptShipMethod
        Else
            oShipMethod = 92        'ptShipMethod
        End If
    End Sub
End Class
End Namespace
