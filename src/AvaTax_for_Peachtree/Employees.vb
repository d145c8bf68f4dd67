Namespace AvaTax_for_Peachtree

''' <summary>
''' The three GUIDs are the COM class, interface and event identifiers. Changing any of them breaks
''' COM clients registered against the old ones. All reads and writes go to the buffer of
''' ThreadArray slot pbIndex, at offsets chosen from the product version in SetVersionData.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("DCFBD9B1-41F2-430c-A4CF-659B7336E61A", "E0C6796C-D209-44f6-89F8-3242147FA3DE", "74B29DBE-5DB8-4f07-ADE1-B1652CEC21D2")> Public Class Employees

    ''' <summary>
    ''' Slot in ThreadArray whose buffer every property reads and writes. It is set by Initialize
    ''' and may be negative after a failed call.
    ''' </summary>
    Private pbIndex As Short
    ''' <summary>
    ''' Holds the product version copied from the slot's PeachtreeVersion in Initialize, and no
    ''' other shown code assigns it. It is a Double, so a value such as 16.5 falls into whichever
    ''' branch its comparisons select, here the 16 branch. The thresholds tested across this class
    ''' are 9, 10, 11, 13, 14, 16, 17 and 19.
    ''' </summary>
    Private ptVersion As Double
    ''' <summary>
    ''' Byte offsets of each field within the record for the current version. A value of -1 marks a
    ''' field that version does not carry. Every property passes the offset unchanged to the buffer
    ''' helpers.
    ''' </summary>
    Private oAcctData As Short
    Private oAddress1 As Short
    Private oAddress2 As Short
    Private oAdditionalFederalWithholding As Short
    Private oAdditionalLocalWithholding As Short
    Private oAdditionalStateWithholding As Short
    ''' <summary>
    ''' Has a real position only from version 16, for example 12672 in version 16 and 1161 in 19.
    ''' Older versions get -1 from the ptVersion &lt; 16 block at the end of SetVersionData.
    ''' </summary>
    Private oBirthDate As Short
    Private oCity As Short
    Private oCountry As Short
    Private oCustomFields As Short
    Private oDateHired As Short
    ''' <summary>
    ''' Only layouts below version 9 give this a real position, 8398. The trailing ptVersion &gt;= 9
    ''' block sets it to -1 for every later version, including 19.
    ''' </summary>
    Private oDateLastRaise As Short
    Private oDateTerminated As Short
    Private oDeferred As Short
    Private oDepartment As Short
    Private oDEPFSAStatus As Short
    ''' <summary>
    ''' Base of the four direct deposit slots. A slot field sits at oDirDep + (slot - 1) ×
    ''' oDirDepLen + the field's own offset. Below version 10 this is -10000 rather than -1.
    ''' </summary>
    Private oDirDep As Short
    ''' <summary>
    ''' Below version 10 this is -2, not -1 as for the other absent fields.
    ''' </summary>
    Private oDirectDepositActive As Short
    Private oDivision As Short
    ''' <summary>
    ''' Base of the EE entry table, one entry every oEELen bytes. From version 19 it is -1, and the
    ''' EE properties return or exit before forming an offset from it.
    ''' </summary>
    Private oEE As Short
    ''' <summary>
    ''' Layouts below version 9 set this to -1 in their own branch, and no later block changes it.
    ''' </summary>
    Private oEmail As Short
    Private oEmailHome As Short
    Private oEmergencyName As Short
    Private oEmergencyPhone1 As Short
    Private oEmergencyPhone2 As Short
    Private oEmergencyRelationship As Short
    Private oEmployeeFirstName As Short
    Private oEmployee As Short
    Private oEmployeeID As Short
    Private oEmployeeLastName As Short
    Private oEmployeeMiddleInitial As Short
    Private oEmployeeSuffix As Short
    Private oEmployeeType As Short
    Private oEmploymentStatus As Short
    ''' <summary>
    ''' Base of the ten ER entries, one every oERLen bytes. From version 19 it is -1.
    ''' </summary>
    Private oER As Short
    Private oEthnicOrigin As Short
    Private oeTimeBadgeNum As Short
    Private oeTimeDept As Short
    Private oeTimeEmpID As Short
    Private oeTimeHomeTimeClock As Short
    Private oeTimePayClass As Short
    Private oeTimeProfile As Short
    Private oExtra401k As Short
    Private oExtra403b As Short
    Private oExtra408k As Short
    Private oExtra457b As Short
    Private oExtraADOPTFSA As Short
    Private oExtraDEPFSA As Short
    Private oExtraDEPJOINTFSA As Short
    Private oExtraIRA As Short
    Private oExtraMEDFSA As Short
    Private oExtraR401k As Short
    Private oExtraR403b As Short
    Private oExtraRIRA As Short
    Private oExtraSIMPLE As Short
    Private oExtraSpecial1 As Short
    Private oExtraSpecial2 As Short
    Private oExtSickAccrualMethod As Short
    Private oExtVacAccrualMethod As Short
    Private oFederalAllowances As Short
    Private oFederalFilingStatus As Short
    Private oGender As Short
    ''' <summary>
    ''' Below version 10 this is -1. Version 10 gets 9578, after the direct deposit slots. From 11
    ''' it sits at 25, right after the 4-byte index.
    ''' </summary>
    Private oGUID As Short
    Private oHourlyBillingRate As Short
    Private oHoursPerPayPeriod As Short
    Private oI9VerificationDate As Short
    Private oI9VerificationStatus As Short
    Private oInactive As Short
    ''' <summary>
    ''' Versions 9 and 10 set this to -1. From 11 it is 21, just after the 21-byte employee ID.
    ''' </summary>
    Private oIndex As Short
    Private oIsMedInsAvail As Short
    Private oIsW2viaEmail As Short
    Private oJobCode As Short
    Private oJobTitle As Short
    Private oLastSickAccrualDate As Short
    ''' <summary>
    ''' A position exists from version 14 on: 12042 in 14 and 15, 12663 in 16 to 18, and 1152 in 19.
    ''' </summary>
    Private oLastUpdateCounter As Short
    Private oLastVacAccrualDate As Short
    Private oLocalAllowances As Short
    Private oLocalFilingStatus As Short
    Private oLocation As Short
    Private oMaritalStatus As Short
    ''' <summary>
    ''' Read by both Name and EmployeeName with the width oNameLength.
    ''' </summary>
    Private oName As Short
    Private oNextReviewDate As Short
    Private oNickname As Short
    Private oPayFrequency As Short
    Private oPayMethod As Short
    ''' <summary>
    ''' Start of 20 consecutive amounts, each oAmountLength wide, addressed by PayRateAmount and
    ''' cleared in ClearRecord. It is -1 from version 19.
    ''' </summary>
    Private oPayRateAmount As Short
    ''' <summary>
    ''' Start of eight payroll blocks of oPayrollLen bytes each. In every layout below 19, the
    ''' prior-years fields form one more block directly in front of it, so oPrevUnused equals
    ''' oPayroll - oPayrollLen. For example, 1403 - 974 = 429 in version 16 and 868 - 650 = 218 in
    ''' version 11. ClearRecord relies on this.
    ''' </summary>
    Private oPayroll As Short
    Private oPayType As Short
    Private oPension As Short
    Private oPhoneMobile As Short
    Private oPhoneWork As Short
    Private oPhotoGUID As Short
    Private oPrevHoursLevel As Short
    Private oPrevPayLevel As Short
    ''' <summary>
    ''' Each oPrev* field equals oPayroll + the matching oPayroll* inner offset - oPayrollLen. For
    ''' version 16: 1403 + 12 - 974 = 441 for oPrevYrsEE, and 1403 + 492 - 974 = 921 for oPrevWeeks.
    ''' Quarter 0 in the Payroll properties reads these.
    ''' </summary>
    Private oPrevUnused As Short
    Private oPrevWeeks As Short
    Private oPrevYrsEE As Short
    Private oPrevYrsER As Short
    Private oRehireDate As Short
    Private oSalesRep As Short
    Private oSickAmount As Short
    Private oSickTimeAccrualCap As Short
    Private oSocialSecurityNumber As Short
    Private oSpecialAllowance1 As Short
    Private oSpecialAllowance2 As Short
    Private oState As Short
    Private oStateAllowances As Short
    Private oStateFilingStatus As Short
    Private oSupervisorGUID As Short
    Private oTelephone As Short
    Private oUses401k As Short
    Private oUses403b As Short
    Private oUses408k As Short
    Private oUses457b As Short
    Private oUsesIRA As Short
    Private oUsesR401k As Short
    Private oUsesR403b As Short
    Private oUsesRIRA As Short
    Private oUsesSIMPLE As Short
    Private oVacationAccrualCap As Short
    Private oVacationAmount As Short
    Private oW2IDLocal As Short
    Private oW2IDState As Short
    Private oZipcode As Short
    ''' <summary>
    ''' The oDirDep* fields from here down to oDirDepAllocationMethod are also positions inside one
    ''' direct deposit slot, not record offsets. Each is added to oDirDep plus the slot times
    ''' oDirDepLen.
    ''' </summary>
    Private oDirDepAccountType As Short
    Private oDirDepRoutingAccount As Short
    Private oDirDepRoutingNumber As Short
    Private oDirDepPrenoteStatus As Short
    Private oDirDepPrenoteGUID As Short
    Private oDirDepPrenoteStatusDate As Short
    Private oDirDepAmountPercentDist As Short
    ''' <summary>
    ''' Set to -1 below version 11, where a slot has no allocation method. DirDepAllocationMethod
    ''' checks the version itself, so it never uses that -1.
    ''' </summary>
    Private oDirDepAllocationMethod As Short
    ''' <summary>
    ''' Offsets from here down to oPayrollLen are relative to the start of one array entry, not to
    ''' the record. The *Len fields give the stride between entries.
    ''' </summary>
    Private oDirDepLen As Short
    ''' <summary>
    ''' In every version the oEE* inner offsets hold the same values as the matching oER* offsets,
    ''' for example 0, 1, 5, 6, 37, 51, 57 and 61 from version 16. EE and ER entries therefore share
    ''' one layout.
    ''' </summary>
    Private oEEUseCustom As Short
    Private oEEGLAccountIndex As Short
    Private oEECalcOn As Short
    ''' <summary>
    ''' These overlay bytes hold either a calculation name or, before version 13, the EE amount. The
    ''' CalcOn byte of the entry decides which one EEAmount and EECalcName will use.
    ''' </summary>
    Private oEEOverlay As Short
    Private oEEAmount As Short
    Private oEEExtra As Short
    Private oEEAdjust As Short
    Private oEEUnused As Short
    Private oEELen As Short
    Private oERUseCustom As Short
    Private oERLiabilityAccountIndex As Short
    Private oERCalcOn As Short
    Private oERCalcName As Short
    Private oERAmount As Short
    Private oERUnknown As Short
    Private oERAdjust As Short
    Private oERExpenseAccountIndex As Short
    Private oERLen As Short
    ''' <summary>
    ''' Positions inside one payroll block, added to oPayroll + (quarter - 1) × oPayrollLen. The
    ''' same inner layout applies to the prior-years block.
    ''' </summary>
    Private oPayrollUnused As Short
    Private oPayrollEE As Short
    Private oPayrollER As Short
    Private oPayrollWeeks As Short
    Private oPayrollHoursLevel As Short
    Private oPayrollPayLevel As Short
    ''' <summary>
    ''' Block stride: 974 bytes with 12-byte amounts and 650 bytes with 8-byte amounts. Eight blocks
    ''' therefore take 7792 or 5200 bytes.
    ''' </summary>
    Private oPayrollLen As Short
    ''' <summary>
    ''' Widths in bytes of a stored amount, an account entry and the name field. All three vary by
    ''' version.
    ''' </summary>
    Private oAcctDataLength As Short
    ''' <summary>
    ''' Besides GetAmount and PutAmount, this width is used only as a stride: for the pay rates, for
    ''' the amounts inside a payroll block and in ClearRecord. Single amounts take their position
    ''' straight from the offset tables.
    ''' </summary>
    Private oAmountLength As Short
    ''' <summary>
    ''' Shared by Name and EmployeeName, so a change here changes both.
    ''' </summary>
    Private oNameLength As Short

    ''' <summary>
    ''' Must run before any other member. Until it succeeds, every offset field is still 0 and every
    ''' property addresses the start of the buffer. A negative slot returns False, but pbIndex keeps
    ''' that negative value.
    ''' </summary>
    Public Function Initialize(pbNumber As Short) As Boolean
        pbIndex = pbNumber
        ' Returning here skips SetVersionData. ptVersion and the offsets therefore keep the values
        ' from an earlier successful call, or 0 if there was none.
        If pbIndex < 0 Then Return False
        ' ptVersion is read before SetVersionData because every offset chosen there depends on it.
        ptVersion = ThreadArray(pbIndex).PeachtreeVersion

        ' SetVersionData reads only ptVersion and writes only the offset and width fields. No
        ' buffer is touched until a property or ClearRecord runs.
        SetVersionData()
        Return True
    End Function

    ''' <summary>
    ''' Returns 0 on every path.
    ''' </summary>
    Public Function ClearRecord() As Short

        ' Runs first so the amount writes below are the last writes to each amount field.
        ClearBuffer(pbIndex)

        ' Each amount field is written as a zero amount through PutAmount, in the current
        ' version's width.
        PutAmount(pbIndex, oAdditionalFederalWithholding, CDbl(0))
        PutAmount(pbIndex, oAdditionalLocalWithholding, CDbl(0))
        PutAmount(pbIndex, oAdditionalStateWithholding, CDbl(0))

        'Clear the DirDep values
        Dim I As Short
        ' Slots 0 to 3 here are the 0-based form of the 1 to 4 taken by the DirDep properties.
        ' Example for version 16, slot 3: 12352 + 3 × 68 + 52 = 12608. Its 12 bytes end at 12620,
        ' before oEmployeeLastName at 12624.
        For I = 0 To 3
            PutAmount(pbIndex, CShort(oDirDep + (I * oDirDepLen) + oDirDepAmountPercentDist), CDbl(0))
        Next

        'Clear the EE and ER array values
        If ptVersion < 19 Then
            ' Indices 0 to 30 cover 31 entries, the count accepted by the EE properties from
            ' version 14.
            For I = 0 To 30
                ' This goes through the EEAmount setter rather than PutAmount. That reuses its
                ' index handling and its per-version choice between the amount slot and the
                ' overlay bytes.
                EEAmount(I) = CDbl(0)
            Next
            ' There are 10 ER entries, 0-based, matching ERAmount's 1 to 10 minus 1 in the ER
            ' properties.
            For I = 0 To 9
                ' Before version 13 oERAmount is -1, and the check stops the write from landing
                ' one byte before each entry's start. From 13 the amount is cleared. Example for
                ' version 16, entry 9: 11090 + 9 × 61 + 37 = 11676, whose 12 bytes end at 11688.
                If ptVersion >= 13 Then PutAmount(pbIndex, CShort(oER + (I * oERLen) + oERAmount), CDbl(0))
            Next
        End If

        'Clear the Extra values
        PutAmount(pbIndex, oExtra401k, 0)
        ' Apart from Extra401k, ExtraSpecial1 and ExtraSpecial2, these Extra fields exist only
        ' from version 16. Below 16 their offset is -1, and that value is handed to PutAmount as
        ' it is.
        PutAmount(pbIndex, oExtra403b, 0)
        PutAmount(pbIndex, oExtra408k, 0)
        PutAmount(pbIndex, oExtra457b, 0)
        PutAmount(pbIndex, oExtraADOPTFSA, 0)
        PutAmount(pbIndex, oExtraDEPFSA, 0)
        PutAmount(pbIndex, oExtraDEPJOINTFSA, 0)
        PutAmount(pbIndex, oExtraIRA, 0)
        PutAmount(pbIndex, oExtraMEDFSA, 0)
        PutAmount(pbIndex, oExtraR401k, 0)
        PutAmount(pbIndex, oExtraR403b, 0)
        PutAmount(pbIndex, oExtraRIRA, 0)
        PutAmount(pbIndex, oExtraSIMPLE, 0)
        PutAmount(pbIndex, oExtraSpecial1, 0)
        PutAmount(pbIndex, oExtraSpecial2, 0)

        ' Both are single amounts, one amount width apart in every layout: 12135 and 12147 in
        ' version 16, and 552 and 572 in version 19.
        PutAmount(pbIndex, oHourlyBillingRate, 0)
        PutAmount(pbIndex, oHoursPerPayPeriod, 0)

        'Clear the Pay array values
        For I = 0 To 19
            ' There are 20 rates, each oAmountLength apart, matching PayRateAmount's 1 to 20
            ' range.
            If ptVersion < 19 Then PutAmount(pbIndex, CShort(oPayRateAmount + (I * oAmountLength)), CDbl(0))
        Next

        'Clear the Payroll array values
        If ptVersion < 19 Then
            For I = 0 To 8
                Dim II As Short
                ' Example for version 16, I = 8, II = 29: 1403 + 12 + 29 × 12 + 7 × 974 = 8581.
                For II = 0 To 30
                    PutAmount(pbIndex, CShort(oPayroll + oPayrollEE + (II * oAmountLength) + ((I - 1) * oPayrollLen)), CDbl(0))
                Next
                ' Example for version 16, I = 0, II = 0: 1403 + 372 - 974 = 801, which is
                ' oPrevYrsER.
                For II = 0 To 9
                    PutAmount(pbIndex, CShort(oPayroll + oPayrollER + (II * oAmountLength) + ((I - 1) * oPayrollLen)), CDbl(0))
                Next
                ' Hours and pay levels share one loop because each block holds 20 of each. Example
                ' for version 16, I = 8, II = 19, pay level: 1403 + 734 + 228 + 6818 = 9183. Its
                ' 12 bytes end at 9195, which is oPension.
                For II = 0 To 19
                    PutAmount(pbIndex, CShort(oPayroll + oPayrollHoursLevel + (II * oAmountLength) + ((I - 1) * oPayrollLen)), CDbl(0))
                    PutAmount(pbIndex, CShort(oPayroll + oPayrollPayLevel + (II * oAmountLength) + ((I - 1) * oPayrollLen)), CDbl(0))
                Next
                ' This is the single Unused amount at the start of each block. The 2-byte weeks
                ' count in each block is not an amount, and this method does not write it.
                PutAmount(pbIndex, CShort(oPayroll + oPayrollUnused + ((I - 1) * oPayrollLen)), CDbl(0))
            Next
        End If

        ' These four amounts exist only from version 16. Below it their offsets are -1 here too.
        PutAmount(pbIndex, oSickAmount, 0)
        PutAmount(pbIndex, oSickTimeAccrualCap, 0)
        PutAmount(pbIndex, oVacationAccrualCap, 0)
        PutAmount(pbIndex, oVacationAmount, 0)

        Return 0
    End Function

    ''' <summary>
    ''' Each account entry starts with a flag byte, followed by a 4-byte account index. Example for
    ''' version 16, entry 3: 12033 + 2 × 5 + 1 = 12044.
    ''' </summary>
    Public Property AcctDataGLAccountIndex(Index As Short) As Integer
        Get
            ' From version 19 oAcctData is -1, so the getter returns 0 before any offset is
            ' formed.
            If ptVersion >= 19 Then Return 0
            ' For an index in 1 to 20 this gives 0 to 19. Entry 1 is therefore the first entry at
            ' oAcctData.
            Dim TempIndex As Short = LimitRange(1, 20, Index) - 1
            ' The stride oAcctDataLength is 5 from version 11 and 17 before it. Example for
            ' version 9, entry 20: 8799 + 1 + 19 × 17 = 9123.
            Return GetInt32(pbIndex, CShort(oAcctData + 1 + (TempIndex * oAcctDataLength)))
        End Get
        Set(value As Integer)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = LimitRange(1, 20, Index) - 1
            PutInt32(pbIndex, CShort(oAcctData + 1 + (TempIndex * oAcctDataLength)), value)
        End Set
    End Property

    ''' <summary>
    ''' Works on the flag byte that starts each account entry. Example for version 16, entry 1:
    ''' 12033 + 0 × 5 = 12033.
    ''' </summary>
    Public Property AcctDataUseStandard(Index As Short) As Boolean
        Get
            If ptVersion >= 19 Then Return False
            Dim TempIndex As Short = LimitRange(1, 20, Index) - 1
            ' The flag is the first byte of the entry, with no +1.
            Return GetBooleanFromByte(pbIndex, CShort(oAcctData + (TempIndex * oAcctDataLength)))
        End Get
        Set(value As Boolean)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = LimitRange(1, 20, Index) - 1
            PutBooleanToByte(pbIndex, CShort(oAcctData + (TempIndex * oAcctDataLength)), value)
        End Set
    End Property

    ''' <summary>
    ''' In every layout the federal, state and local amounts are consecutive in that order, one
    ''' amount width apart. Examples are 11724, 11736 and 11748 in version 16, and 7409, 7417 and
    ''' 7425 in version 11.
    ''' </summary>
    Public Property AdditionalFederalWithholding As Double
        Get
            Return GetAmount(pbIndex, oAdditionalFederalWithholding)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oAdditionalFederalWithholding, value)
        End Set
    End Property

    ''' <summary>
    ''' The local amount comes after the state amount, not before it: 11748 in version 16, followed
    ''' by oPayType at 11760.
    ''' </summary>
    Public Property AdditionalLocalWithholding As Double
        Get
            Return GetAmount(pbIndex, oAdditionalLocalWithholding)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oAdditionalLocalWithholding, value)
        End Set
    End Property

    Public Property AdditionalStateWithholding As Double
        Get
            Return GetAmount(pbIndex, oAdditionalStateWithholding)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oAdditionalStateWithholding, value)
        End Set
    End Property

    ''' <summary>
    ''' Address lines are 31 bytes, the distance from oAddress1 to oAddress2 in every layout.
    ''' </summary>
    Public Property Address1 As String
        Get
            Return GetString(pbIndex, oAddress1, 31)
        End Get
        Set(value As String)
            PutString(pbIndex, oAddress1, value, 31)
        End Set
    End Property

    ''' <summary>
    ''' In version 16 this runs 118 to 149, where oCity starts.
    ''' </summary>
    Public Property Address2 As String
        Get
            Return GetString(pbIndex, oAddress2, 31)
        End Get
        Set(value As String)
            PutString(pbIndex, oAddress2, value, 31)
        End Set
    End Property

    ''' <summary>
    ''' Stored in 4 bytes in the version 16 layout: 12672 to 12676, where oGender starts.
    ''' </summary>
    Public Property BirthDate As Date
        Get
            Return GetBTDate(pbIndex, oBirthDate)
        End Get
        Set(value As Date)
            PutBTDate(pbIndex, oBirthDate, value)
        End Set
    End Property

    ''' <summary>
    ''' In version 16 this runs 149 to 170, where the 3-byte oState starts.
    ''' </summary>
    Public Property City As String
        Get
            Return GetString(pbIndex, oCity, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oCity, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' In version 16 this runs 186 to 202, ending at oSocialSecurityNumber.
    ''' </summary>
    Public Property Country As String
        Get
            Return GetString(pbIndex, oCountry, 16)
        End Get
        Set(value As String)
            PutString(pbIndex, oCountry, value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Five 41-byte fields are stored back to back. Example for version 16, field 2: 224 + 41 =
    ''' 265.
    ''' </summary>
    Public Property CustomField(Index As Short) As String
        Get
            ' The block itself moves between layouts: 11206 in version 13 (after the pay rates),
            ' 218 in 14 and 15, and 224 from 16. The 41-byte stride inside it stays the same.
            Dim TempIndex As Short = LimitRange(1, 5, Index) - 1
            Return GetString(pbIndex, CShort(oCustomFields + (TempIndex * 41)), 41)
        End Get
        Set(value As String)
            Dim TempIndex As Short = LimitRange(1, 5, Index) - 1
            PutString(pbIndex, CShort(oCustomFields + (TempIndex * 41)), value, 41)
        End Set
    End Property

    ''' <summary>
    ''' Dates in this layout are 4 bytes apart: 11762 for hired and 11766 for terminated in version
    ''' 16, then the telephone at 11770.
    ''' </summary>
    Public Property DateHired As Date
        Get
            Return GetBTDate(pbIndex, oDateHired)
        End Get
        Set(value As Date)
            PutBTDate(pbIndex, oDateHired, value)
        End Set
    End Property

    ''' <summary>
    ''' Only layouts below version 9 carry this field, at 8398. For every other version the offset
    ''' is -1.
    ''' </summary>
    Public Property DateLastRaise As Date
        Get
            Return GetBTDate(pbIndex, oDateLastRaise)
        End Get
        Set(value As Date)
            PutBTDate(pbIndex, oDateLastRaise, value)
        End Set
    End Property

    Public Property DateTerminated As Date
        Get
            Return GetBTDate(pbIndex, oDateTerminated)
        End Get
        Set(value As Date)
            PutBTDate(pbIndex, oDateTerminated, value)
        End Set
    End Property

    ''' <summary>
    ''' One byte: 9198 in version 16, directly before oEE at 9199. In version 19 it is 432, directly
    ''' before oW2IDState.
    ''' </summary>
    Public Property Deferred As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oDeferred)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oDeferred, value)
        End Set
    End Property

    ''' <summary>
    ''' 51 bytes, 13288 to 13339 in versions 17 and 18, ending at oI9VerificationStatus. Below 17
    ''' the offset is -1.
    ''' </summary>
    Public Property Department As String
        Get
            Return GetString(pbIndex, oDepartment, 51)
        End Get
        Set(value As String)
            PutString(pbIndex, oDepartment, value, 51)
        End Set
    End Property

    ''' <summary>
    ''' A 4-byte integer, 12877 to 12881 in version 16, where oVacationAccrualCap starts.
    ''' </summary>
    Public Property DEPFSAStatus As Integer
        Get
            Return GetInt32(pbIndex, oDEPFSAStatus)
        End Get
        Set(value As Integer)
            PutInt32(pbIndex, oDEPFSAStatus, value)
        End Set
    End Property

    ''' <summary>
    ''' In each layout that has slots, this flag byte sits directly before the first slot: 12351
    ''' before 12352 in version 16, 808 before 809 in 19, and 9337 before 9338 in 10.
    ''' </summary>
    Public Property DirectDepositActive As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oDirectDepositActive)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oDirectDepositActive, value)
        End Set
    End Property

    ''' <summary>
    ''' Slots are taken as 1 to 4. Example for version 19, slot 2: 809 + 76 + 0 = 885.
    ''' </summary>
    Public Property DirDepAccountType(Index As Short) As Short
        Get
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            Return GetInt16(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepAccountType))
        End Get
        Set(value As Short)
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            PutInt16(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepAccountType), value)
        End Set
    End Property

    Public Property DirDepAllocationMethod(Index As Short) As Integer
        Get
            ' Before 11 there is no such field; Return Nothing yields 0 for an Integer.
            If ptVersion < 11 Then Return Nothing
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            ' Example for version 13, slot 4: 11732 + 3 × 68 + 64 = 12000. Its 4 bytes end at
            ' oEmployeeLastName, 12004.
            Return GetInt32(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepAllocationMethod))
        End Get
        Set(value As Integer)
            If ptVersion < 11 Then Exit Property
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            PutInt32(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepAllocationMethod), value)
        End Set
    End Property

    ''' <summary>
    ''' Example for version 19, slot 2: 809 + 76 + 52 = 937. The value is stored as a 20-byte
    ''' amount.
    ''' </summary>
    Public Property DirDepAmountPercentDist(Index As Short) As Double
        Get
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            Return GetAmount(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepAmountPercentDist))
        End Get
        Set(value As Double)
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            PutAmount(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepAmountPercentDist), value)
        End Set
    End Property

    Public Property DirDepPrenoteGUID(Index As Short) As String
        Get
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            ' 16 bytes at 32 to 48 of a slot. Example for version 16, slot 1: 12352 + 0 + 32 =
            ' 12384.
            Return GetGUID(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepPrenoteGUID))
        End Get
        Set(value As String)
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            PutGuid(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepPrenoteGUID), value)
        End Set
    End Property

    Public Property DirDepPrenoteStatus(Index As Short) As Short
        Get
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            ' A 2-byte value at 30 to 32 of a slot, between the routing number and the prenote
            ' GUID.
            Return GetInt16(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepPrenoteStatus))
        End Get
        Set(value As Short)
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            PutInt16(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepPrenoteStatus), value)
        End Set
    End Property

    Public Property DirDepPrenoteStatusDate(Index As Short) As DateTime
        Get
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            ' 4 bytes at 48 to 52 of a slot, ending where the amount starts.
            Return GetBTDate(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepPrenoteStatusDate))
        End Get
        Set(value As DateTime)
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            PutBTDate(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepPrenoteStatusDate), value)
        End Set
    End Property

    Public Property DirDepRoutingAccount(Index As Short) As String
        Get
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            ' 18 bytes at 2 to 20 of a slot. Example for version 11, slot 4: 8130 + 3 × 64 + 2 =
            ' 8324.
            Return GetString(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepRoutingAccount), 18)
        End Get
        Set(value As String)
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            PutString(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepRoutingAccount), value, 18)
        End Set
    End Property

    Public Property DirDepRoutingNumber(Index As Short) As String
        Get
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            ' 10 bytes at 20 to 30 of a slot. Example for version 10, slot 2: 9338 + 60 + 20 =
            ' 9418.
            Return GetString(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepRoutingNumber), 10)
        End Get
        Set(value As String)
            Dim TempIndex As Short = LimitRange(1, 4, Index)
            PutString(pbIndex, CShort(oDirDep + ((TempIndex - 1) * oDirDepLen) + oDirDepRoutingNumber), value, 10)
        End Set
    End Property

    ''' <summary>
    ''' Division, Location and Department follow one another 51 bytes apart: 13186, 13237 and 13288
    ''' in versions 17 and 18, and 1803, 1854 and 1905 in 19.
    ''' </summary>
    Public Property Division As String
        Get
            Return GetString(pbIndex, oDivision, 51)
        End Get
        Set(value As String)
            PutString(pbIndex, oDivision, value, 51)
        End Set
    End Property

    ''' <summary>
    ''' Each entry has 6 adjust bytes, and Index2 1 to 6 picks byte 0 to 5 after oEEAdjust. Example
    ''' for version 16, entry 2, byte 6: 9199 + 2 × 61 + 5 + 51 = 9377.
    ''' </summary>
    Public Property EEAdjust(Index1 As Short, Index2 As Short) As Byte
        Get
            ' From version 19 oEE is -1, and both accessors return or exit before an offset is
            ' formed.
            If ptVersion >= 19 Then Return 0
            Dim TempIndex1 As Short = 0
            ' Before version 14 the entry number is taken from 1 and shifted by -1. From 14 on, 0 is
            ' accepted too, which gives the 31 entries that fit between oEE and oER. From 14 on EE
            ' entries are not shifted by -1, unlike the ER properties.
            If ptVersion < 14 Then
                TempIndex1 = LimitRange(1, 30, Index1) - 1
            Else
                TempIndex1 = LimitRange(0, 30, Index1)
            End If
            ' Index2 is made 0-based, so byte 1 is oEEAdjust itself and byte 6 is five bytes
            ' later.
            Dim TempIndex2 As Short = LimitRange(1, 6, Index2) - 1
            ' Example for version 9, entry 1, byte 1: the entry shifts to 0, giving 6108 + 0 + 0 +
            ' 34 = 6142.
            Return GetByte(pbIndex, CShort(oEE + (TempIndex1 * oEELen) + TempIndex2 + oEEAdjust))
        End Get
        Set(value As Byte)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex1 As Short = 0
            If ptVersion < 14 Then
                TempIndex1 = LimitRange(1, 30, Index1) - 1
            Else
                TempIndex1 = LimitRange(0, 30, Index1)
            End If
            Dim TempIndex2 As Short = LimitRange(1, 6, Index2) - 1
            PutByte(pbIndex, CShort(oEE + (TempIndex1 * oEELen) + TempIndex2 + oEEAdjust), value)
        End Set
    End Property

    Public Property EEAmount(Index As Short) As Double
        Get
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            ' Before version 13 an EE entry has no amount field of its own. The amount lives in
            ' the overlay bytes, and those same bytes hold the calculation name when the CalcOn
            ' byte is 1. Reading the amount only when that byte is 0 keeps name bytes from being
            ' decoded as a number. From 13 on the amount has its own slot, but calculated entries
            ' still return 0.
            If GetByte(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEECalcOn)) = 0 Then
                If ptVersion >= 19 Then Return 0
                If ptVersion >= 13 Then
                    ' Example for version 14, entry 5: 9193 + 5 × 46 + 22 = 9445.
                    Return GetAmount(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEAmount))
                Else
                    ' Example for version 11, index 1: shifted to 0, giving 6104 + 0 × 32 + 6 =
                    ' 6110, the first overlay byte.
                    Return GetAmount(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEOverlay))
                End If
            Else
                Return 0
            End If
        End Get
        Set(value As Double)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            ' The setter does not look at CalcOn. Before version 13 the amount goes into the
            ' overlay bytes, so it replaces any calculation name stored there.
            If ptVersion >= 13 Then
                ' Example for version 16, entry 30: 9199 + 30 × 61 + 37 = 11066. Its 12 bytes end
                ' at 11078, and the entry ends at 11090, which is oER.
                PutAmount(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEAmount), value)
            Else
                PutAmount(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEOverlay), value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name width matches the overlay width: 31 bytes (6 to 37) from version 16 and 16 bytes in
    ''' older layouts.
    ''' </summary>
    Public Property EECalcName(Index As Short) As String
        Get
            ' The result is an empty string, not Nothing, both from version 19 and when the entry
            ' is not a calculated one.
            If ptVersion >= 19 Then Return ""
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            If GetByte(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEECalcOn)) = 1 Then
                Dim TempLen As Short = 0
                If ptVersion >= 16 Then
                    TempLen = 31
                Else
                    TempLen = 16
                End If
                ' Example for version 13, index 2: shifted to 1, giving 9034 + 46 + 6 = 9086. The
                ' 16 bytes end at 9102, where that entry's amount starts.
                Return GetString(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEOverlay), TempLen)
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            Dim TempLen As Short = 0
            If ptVersion >= 16 Then
                TempLen = 31
            Else
                TempLen = 16
            End If
            ' Only calculated entries (CalcOn byte 1) take a name. Because of this gate, this
            ' setter never writes over an amount sharing the overlay bytes before version 13. When
            ' CalcOn is not 1, the value is dropped without an error.
            If GetByte(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEECalcOn)) = 1 Then
                PutString(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEOverlay), value, TempLen)
            End If
        End Set
    End Property

    Public Property EECalcOn(Index As Short) As Boolean
        Get
            ' Return Nothing yields False for a Boolean.
            If ptVersion >= 19 Then Return Nothing
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            ' This is offset 5 from version 11 and 17 before it. The same byte is tested by the
            ' EEAmount getter and by both EECalcName accessors.
            Return GetBooleanFromByte(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEECalcOn))
        End Get
        Set(value As Boolean)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            ' After a write, the EEAmount getter returns a stored amount only while this byte
            ' reads 0, and EECalcName acts only while it reads 1. The overlay bytes themselves are
            ' not changed here.
            PutBooleanToByte(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEECalcOn), value)
        End Set
    End Property

    Public Property EEGLAccountIndex(Index As Short) As Integer
        Get
            If ptVersion >= 19 Then Return 0
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            ' Before 11 an entry has no account index; Return Nothing yields 0.
            If ptVersion >= 11 Then
                ' 4 bytes at 1 to 5 of the entry, after the flag byte. Example for version 16,
                ' entry 0: 9199 + 0 + 1 = 9200.
                Return GetInt32(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEGLAccountIndex))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            ' Below version 11 the value is dropped without an error, which matches the getter
            ' returning 0 there.
            If ptVersion >= 11 Then PutInt32(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEGLAccountIndex), value)
        End Set
    End Property

    Public Property EEUnused(Index As Short) As Integer
        Get
            If ptVersion >= 19 Then Return 0
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            If ptVersion >= 11 Then
                ' These are the last 4 bytes of an entry: 57 to 61 from version 16, 42 to 46 for
                ' 13 to 15, and 28 to 32 for 11 and 12.
                Return GetInt32(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEUnused))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            If ptVersion >= 11 Then PutInt32(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEUnused), value)
        End Set
    End Property

    Public Property EEUseCustom(Index As Short) As Boolean
        Get
            If ptVersion >= 19 Then Return Nothing
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            ' The getter reads offset 0 for every version below 19, including those below 11. The
            ' setter writes only from 11.
            Return GetBooleanFromByte(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEUseCustom))
        End Get
        Set(value As Boolean)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            If ptVersion < 14 Then
                TempIndex = LimitRange(1, 30, Index) - 1
            Else
                TempIndex = LimitRange(0, 30, Index)
            End If
            If ptVersion >= 11 Then PutBooleanToByte(pbIndex, CShort(oEE + (TempIndex * oEELen) + oEEUseCustom), value)
        End Set
    End Property

    Public Property EMail As String
        Get
            ' 65 bytes, for example 12286 to 12351 in version 16.
            Return GetString(pbIndex, oEmail, 65)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmail, value, 65)
        End Set
    End Property

    ''' <summary>
    ''' Exists from version 17: 65 bytes, 12963 to 13028 in versions 17 and 18, ending at
    ''' oEthnicOrigin.
    ''' </summary>
    Public Property EMailHome As String
        Get
            Return GetString(pbIndex, oEmailHome, 65)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmailHome, value, 65)
        End Set
    End Property

    ''' <summary>
    ''' 16 bytes, 13032 to 13048 in versions 17 and 18. It is followed by the 16-byte relationship
    ''' and two 21-byte phone numbers.
    ''' </summary>
    Public Property EmergencyName As String
        Get
            Return GetString(pbIndex, oEmergencyName, 16)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmergencyName, value, 16)
        End Set
    End Property

    Public Property EmergencyPhone1 As String
        Get
            Return GetString(pbIndex, oEmergencyPhone1, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmergencyPhone1, value, 21)
        End Set
    End Property

    Public Property EmergencyPhone2 As String
        Get
            Return GetString(pbIndex, oEmergencyPhone2, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmergencyPhone2, value, 21)
        End Set
    End Property

    Public Property EmergencyRelationship As String
        Get
            Return GetString(pbIndex, oEmergencyRelationship, 16)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmergencyRelationship, value, 16)
        End Set
    End Property

    ''' <summary>
    ''' The ID is at offset 0 in every layout and is 21 bytes wide. It ends at oIndex (21) from
    ''' version 11, and at oName (21) below 11.
    ''' </summary>
    Public Property EmployeeID As String
        Get
            Return GetString(pbIndex, oEmployeeID, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmployeeID, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Last name, first name and middle initial are contiguous, for example 12624, 12645 and 12661
    ''' in version 16. All three are -1 below version 10.
    ''' </summary>
    Public Property EmployeeFirstName As String
        Get
            Return GetString(pbIndex, oEmployeeFirstName, 16)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmployeeFirstName, value, 16)
        End Set
    End Property

    Public Property EmployeeLastName As String
        Get
            Return GetString(pbIndex, oEmployeeLastName, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmployeeLastName, value, 21)
        End Set
    End Property

    Public Property EmployeeMiddleInitial As String
        Get
            Return GetString(pbIndex, oEmployeeMiddleInitial, 2)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmployeeMiddleInitial, value, 2)
        End Set
    End Property

    ''' <summary>
    ''' Same field and width as Name: both use oName and oNameLength.
    ''' </summary>
    Public Property EmployeeName As String
        Get
            Return GetString(pbIndex, oName, oNameLength)
        End Get
        Set(value As String)
            PutString(pbIndex, oName, value, oNameLength)
        End Set
    End Property

    ''' <summary>
    ''' 5 bytes from version 16 (12667 to 12672, ending at oBirthDate), and -1 before it.
    ''' </summary>
    Public Property EmployeeSuffix As String
        Get
            Return GetString(pbIndex, oEmployeeSuffix, 5)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmployeeSuffix, value, 5)
        End Set
    End Property

    ''' <summary>
    ''' 9 bytes, ending where the custom fields start: 215 to 224 from version 16 and 209 to 218 in
    ''' 14 and 15.
    ''' </summary>
    Public Property EmployeeType As String
        Get
            Return GetString(pbIndex, oEmployeeType, 9)
        End Get
        Set(value As String)
            PutString(pbIndex, oEmployeeType, value, 9)
        End Set
    End Property

    ''' <summary>
    ''' A 2-byte code with a position only from version 17: 13106 in 17 and 18, just before the
    ''' 41-byte JobTitle.
    ''' </summary>
    Public Property EmploymentStatus As Short
        Get
            Return GetInt16(pbIndex, oEmploymentStatus)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oEmploymentStatus, value)
        End Set
    End Property

    ''' <summary>
    ''' ER entries are taken as 1 to 10 and shifted to 0-based. Adjust bytes follow the same 6-byte
    ''' rule as EEAdjust.
    ''' </summary>
    Public Property ERAdjust(Index1 As Short, Index2 As Short) As Byte
        Get
            If ptVersion >= 19 Then Return 0
            Dim TempIndex1 As Short = 0
            TempIndex1 = LimitRange(1, 10, Index1) - 1
            Dim TempIndex2 As Short = LimitRange(1, 6, Index2) - 1
            ' Example for version 16, entry 10, byte 6: 11090 + 9 × 61 + 5 + 51 = 11695. That is
            ' the last adjust byte before the expense account index at 11696.
            Return GetByte(pbIndex, CShort(oER + (TempIndex1 * oERLen) + TempIndex2 + oERAdjust))
        End Get
        Set(value As Byte)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex1 As Short = 0
            TempIndex1 = LimitRange(1, 10, Index1) - 1
            Dim TempIndex2 As Short = LimitRange(1, 6, Index2) - 1
            PutByte(pbIndex, CShort(oER + (TempIndex1 * oERLen) + TempIndex2 + oERAdjust), value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike EECalcName, this does not check the CalcOn byte before reading or writing.
    ''' </summary>
    Public Property ERCalcName(Index As Short) As String
        Get
            If ptVersion >= 19 Then Return ""
            Dim TempIndex As Short = 0
            TempIndex = LimitRange(1, 10, Index) - 1
            Dim TempLen As Short = 0
            If ptVersion >= 16 Then
                TempLen = 31
            Else
                TempLen = 16
            End If
            ' Example for version 14, entry 1: 10619 + 0 + 6 = 10625. The 16 bytes end at 10641,
            ' the position of that entry's amount.
            Return GetString(pbIndex, CShort(oER + (TempIndex * oERLen) + oERCalcName), TempLen)
        End Get
        Set(value As String)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            TempIndex = LimitRange(1, 10, Index) - 1
            Dim TempLen As Short = 0
            If ptVersion >= 16 Then
                TempLen = 31
            Else
                TempLen = 16
            End If
            PutString(pbIndex, CShort(oER + (TempIndex * oERLen) + oERCalcName), value, TempLen)
        End Set
    End Property

    Public Property ERCalcOn(Index As Short) As Boolean
        Get
            If ptVersion >= 19 Then Return Nothing
            Dim TempIndex As Short = 0
            ' The ER entry number is shifted by one in every version, so ER entry 1 is stored
            ' first whatever the layout.
            TempIndex = LimitRange(1, 10, Index) - 1
            Return GetBooleanFromByte(pbIndex, CShort(oER + (TempIndex * oERLen) + oERCalcOn))
        End Get
        Set(value As Boolean)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            TempIndex = LimitRange(1, 10, Index) - 1
            PutBooleanToByte(pbIndex, CShort(oER + (TempIndex * oERLen) + oERCalcOn), value)
        End Set
    End Property

    Public Property ERExpenseAccountIndex(Index As Short) As Integer
        Get
            If ptVersion >= 19 Then Return 0
            Dim TempIndex As Short = 0
            TempIndex = LimitRange(1, 10, Index) - 1
            If ptVersion >= 11 Then
                ' These are the last 4 bytes of an entry: 57 to 61 from version 16, 42 to 46 for
                ' 13 to 15, and 28 to 32 for 11 and 12. They are the same places EEUnused uses in
                ' an EE entry.
                Return GetInt32(pbIndex, CShort(oER + (TempIndex * oERLen) + oERExpenseAccountIndex))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            TempIndex = LimitRange(1, 10, Index) - 1
            If ptVersion >= 11 Then PutInt32(pbIndex, CShort(oER + (TempIndex * oERLen) + oERExpenseAccountIndex), value)
        End Set
    End Property

    Public Property ERLiabilityAccountIndex(Index As Short) As Integer
        Get
            If ptVersion >= 19 Then Return 0
            Dim TempIndex As Short = 0
            TempIndex = LimitRange(1, 10, Index) - 1
            If ptVersion >= 11 Then
                ' Bytes 1 to 5 of the entry, the place EEGLAccountIndex uses in an EE entry.
                Return GetInt32(pbIndex, CShort(oER + (TempIndex * oERLen) + oERLiabilityAccountIndex))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            TempIndex = LimitRange(1, 10, Index) - 1
            If ptVersion >= 11 Then PutInt32(pbIndex, CShort(oER + (TempIndex * oERLen) + oERLiabilityAccountIndex), value)
        End Set
    End Property

    Public Property ERUseCustom(Index As Short) As Boolean
        Get
            If ptVersion >= 19 Then Return Nothing
            Dim TempIndex As Short = 0
            TempIndex = LimitRange(1, 10, Index) - 1
            Return GetBooleanFromByte(pbIndex, CShort(oER + (TempIndex * oERLen) + oERUseCustom))
        End Get
        Set(value As Boolean)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = 0
            TempIndex = LimitRange(1, 10, Index) - 1
            ' This setter has no version 11 check, unlike the EEUseCustom setter.
            PutBooleanToByte(pbIndex, CShort(oER + (TempIndex * oERLen) + oERUseCustom), value)
        End Set
    End Property

    ''' <summary>
    ''' A 2-byte code from version 17: 13028 in 17 and 18, and 1645 in 19.
    ''' </summary>
    Public Property EthnicOrigin As Short
        Get
            Return GetInt16(pbIndex, oEthnicOrigin)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oEthnicOrigin, value)
        End Set
    End Property

    ''' <summary>
    ''' The six eTime fields are consecutive: ID 8, badge 10, department 21, pay class 16, home
    ''' clock 16 and profile 16 bytes. Together that is 87 bytes, 12159 to 12246 in version 16.
    ''' </summary>
    Public Property eTimeBadgeNum As String
        Get
            Return GetString(pbIndex, oeTimeBadgeNum, 10)
        End Get
        Set(value As String)
            PutString(pbIndex, oeTimeBadgeNum, value, 10)
        End Set
    End Property

    Public Property eTimeDept As String
        Get
            Return GetString(pbIndex, oeTimeDept, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oeTimeDept, value, 21)
        End Set
    End Property

    Public Property eTimeEmpID As String
        Get
            Return GetString(pbIndex, oeTimeEmpID, 8)
        End Get
        Set(value As String)
            PutString(pbIndex, oeTimeEmpID, value, 8)
        End Set
    End Property

    Public Property eTimeHomeTimeClock As String
        Get
            Return GetString(pbIndex, oeTimeHomeTimeClock, 16)
        End Get
        Set(value As String)
            PutString(pbIndex, oeTimeHomeTimeClock, value, 16)
        End Set
    End Property

    Public Property eTimePayClass As String
        Get
            Return GetString(pbIndex, oeTimePayClass, 16)
        End Get
        Set(value As String)
            PutString(pbIndex, oeTimePayClass, value, 16)
        End Set
    End Property

    Public Property eTimeProfile As String
        Get
            Return GetString(pbIndex, oeTimeProfile, 16)
        End Get
        Set(value As String)
            PutString(pbIndex, oeTimeProfile, value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Extra401k, ExtraSpecial1 and ExtraSpecial2 are consecutive amounts in every layout, for
    ''' example 12250, 12262 and 12274 in version 16.
    ''' </summary>
    Public Property Extra401k As Double
        Get
            Return GetAmount(pbIndex, oExtra401k)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtra401k, value)
        End Set
    End Property

    ''' <summary>
    ''' From version 16 the eight retirement extras are consecutive amounts in the order SIMPLE,
    ''' R401k, IRA, RIRA, 403b, R403b, 457b, 408k. In version 16 they run 12684 to 12780.
    ''' </summary>
    Public Property Extra403b As Double
        Get
            Return GetAmount(pbIndex, oExtra403b)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtra403b, value)
        End Set
    End Property

    Public Property Extra408k As Double
        Get
            Return GetAmount(pbIndex, oExtra408k)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtra408k, value)
        End Set
    End Property

    Public Property Extra457b As Double
        Get
            Return GetAmount(pbIndex, oExtra457b)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtra457b, value)
        End Set
    End Property

    ''' <summary>
    ''' The four FSA amounts run in the order MEDFSA, DEPJOINTFSA, DEPFSA, ADOPTFSA, from 12821 to
    ''' 12869 in version 16.
    ''' </summary>
    Public Property ExtraADOPTFSA As Double
        Get
            Return GetAmount(pbIndex, oExtraADOPTFSA)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraADOPTFSA, value)
        End Set
    End Property

    Public Property ExtraDEPFSA As Double
        Get
            Return GetAmount(pbIndex, oExtraDEPFSA)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraDEPFSA, value)
        End Set
    End Property

    Public Property ExtraDEPJOINTFSA As Double
        Get
            Return GetAmount(pbIndex, oExtraDEPJOINTFSA)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraDEPJOINTFSA, value)
        End Set
    End Property

    Public Property ExtraIRA As Double
        Get
            Return GetAmount(pbIndex, oExtraIRA)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraIRA, value)
        End Set
    End Property

    Public Property ExtraMEDFSA As Double
        Get
            Return GetAmount(pbIndex, oExtraMEDFSA)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraMEDFSA, value)
        End Set
    End Property

    Public Property ExtraR401k As Double
        Get
            Return GetAmount(pbIndex, oExtraR401k)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraR401k, value)
        End Set
    End Property

    Public Property ExtraR403b As Double
        Get
            Return GetAmount(pbIndex, oExtraR403b)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraR403b, value)
        End Set
    End Property

    Public Property ExtraRIRA As Double
        Get
            Return GetAmount(pbIndex, oExtraRIRA)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraRIRA, value)
        End Set
    End Property

    Public Property ExtraSIMPLE As Double
        Get
            Return GetAmount(pbIndex, oExtraSIMPLE)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraSIMPLE, value)
        End Set
    End Property

    Public Property ExtraSpecial1 As Double
        Get
            Return GetAmount(pbIndex, oExtraSpecial1)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraSpecial1, value)
        End Set
    End Property

    Public Property ExtraSpecial2 As Double
        Get
            Return GetAmount(pbIndex, oExtraSpecial2)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oExtraSpecial2, value)
        End Set
    End Property

    ''' <summary>
    ''' A 4-byte integer at 12817 in version 16, right after the vacation method at 12813.
    ''' </summary>
    Public Property ExtSickAccrualMethod As Integer
        Get
            Return GetInt32(pbIndex, oExtSickAccrualMethod)
        End Get
        Set(value As Integer)
            PutInt32(pbIndex, oExtSickAccrualMethod, value)
        End Set
    End Property

    Public Property ExtVacAccrualMethod As Integer
        Get
            Return GetInt32(pbIndex, oExtVacAccrualMethod)
        End Get
        Set(value As Integer)
            PutInt32(pbIndex, oExtVacAccrualMethod, value)
        End Set
    End Property

    ''' <summary>
    ''' Federal, state and local allowances are consecutive 2-byte values in that order. The filing
    ''' statuses just before them run state, local, federal instead: 11712, 11714 and 11716 in
    ''' version 16.
    ''' </summary>
    Public Property FederalAllowances As Short
        Get
            Return GetInt16(pbIndex, oFederalAllowances)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oFederalAllowances, value)
        End Set
    End Property

    ''' <summary>
    ''' The stored code can be turned into text with FilingStatusDescription.
    ''' </summary>
    Public Property FederalFilingStatus As Short
        Get
            Return GetInt16(pbIndex, oFederalFilingStatus)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oFederalFilingStatus, value)
        End Set
    End Property

    ''' <summary>
    ''' This maps a code to text without reading the record. Codes outside 0 to 15 give
    ''' String.Empty.
    ''' </summary>
    Public ReadOnly Property FilingStatusDescription(FilingStatusCode As Short) As String
        Get
            ' A pure lookup, so the same code always gives the same text. Values such as 16 or -1
            ' fall through to String.Empty.
            Select Case FilingStatusCode
                Case 0
                    Return "Single"
                Case 1
                    Return "Married"
                Case 2
                    Return "Head/Houshold"
                Case 3
                    Return "Not Required"
                Case 4
                    Return "Married/Jointly"
                Case 5
                    Return "Married/Separately"
                Case 6
                    Return "Qualifying Widow(er)"
                Case 7
                    Return "Married/2 Incomes"
                Case 8
                    Return "Special A"
                Case 9
                    Return "Special B"
                Case 10
                    Return "Special C"
                Case 11
                    Return "Special D"
                Case 12
                    Return "Special E"
                Case 13
                    Return "Special F"
                Case 14
                    Return "Special G"
                Case 15
                    Return "Special H"
            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' A 2-byte code, 12676 to 12678 in version 16, ending at oIsMedInsAvail.
    ''' </summary>
    Public Property Gender As Short
        Get
            Return GetInt16(pbIndex, oGender)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oGender, value)
        End Set
    End Property

    ''' <summary>
    ''' 16 bytes, the gap from oGUID 25 to oName 41 in versions from 11 on.
    ''' </summary>
    Public Property GUID As String
        Get
            Return GetGUID(pbIndex, oGUID)
        End Get
        Set(value As String)
            PutGuid(pbIndex, oGUID, value)
        End Set
    End Property

    ''' <summary>
    ''' In every layout this sits one amount width after HoursPerPayPeriod: 12147 in 16, 572 in 19
    ''' and 7941 in 11.
    ''' </summary>
    Public Property HourlyBillingRate As Double
        Get
            Return GetAmount(pbIndex, oHourlyBillingRate)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oHourlyBillingRate, value)
        End Set
    End Property

    Public Property HoursPerPayPeriod As Double
        Get
            Return GetAmount(pbIndex, oHoursPerPayPeriod)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oHoursPerPayPeriod, value)
        End Set
    End Property

    ''' <summary>
    ''' 4 bytes after the 2-byte status: 13341 in versions 17 and 18, and 1958 in 19.
    ''' </summary>
    Public Property I9VerificationDate As Date
        Get
            Return GetBTDate(pbIndex, oI9VerificationDate)
        End Get
        Set(value As Date)
            PutBTDate(pbIndex, oI9VerificationDate, value)
        End Set
    End Property

    Public Property I9VerificationStatus As Short
        Get
            Return GetInt16(pbIndex, oI9VerificationStatus)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oI9VerificationStatus, value)
        End Set
    End Property

    ''' <summary>
    ''' One byte, 214 in version 16, directly before EmployeeType at 215.
    ''' </summary>
    Public Property Inactive As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oInactive)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oInactive, value)
        End Set
    End Property

    ''' <summary>
    ''' Before version 11 the offset is -1.
    ''' </summary>
    Public Property Index As Integer
        Get
            Return GetInt32(pbIndex, oIndex)
        End Get
        Set(value As Integer)
            PutInt32(pbIndex, oIndex, value)
        End Set
    End Property

    ''' <summary>
    ''' Reads oEmployee, the byte right after oSalesRep in every layout, for example 12031 and 12032
    ''' in version 16.
    ''' </summary>
    Public Property IsEmployee As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oEmployee)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oEmployee, value)
        End Set
    End Property

    Public Property IsMedInsAvail As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oIsMedInsAvail)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oIsMedInsAvail, value)
        End Set
    End Property

    ''' <summary>
    ''' One byte, 12683 in version 16, just before ExtraSIMPLE.
    ''' </summary>
    Public Property IsW2ViaEmail As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oIsW2viaEmail)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oIsW2viaEmail, value)
        End Set
    End Property

    ''' <summary>
    ''' 21 bytes, 13149 to 13170 in versions 17 and 18, after the 41-byte JobTitle.
    ''' </summary>
    Public Property JobCode As String
        Get
            Return GetString(pbIndex, oJobCode, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oJobCode, value, 21)
        End Set
    End Property

    Public Property JobTitle As String
        Get
            Return GetString(pbIndex, oJobTitle, 41)
        End Get
        Set(value As String)
            PutString(pbIndex, oJobTitle, value, 41)
        End Set
    End Property

    Public Property LastSickAccrualDate As Date
        Get
            Return GetBTDate(pbIndex, oLastSickAccrualDate)
        End Get
        Set(value As Date)
            PutBTDate(pbIndex, oLastSickAccrualDate, value)
        End Set
    End Property

    ''' <summary>
    ''' Before version 14 the offset is -1.
    ''' </summary>
    Public Property LastUpdateCounter As Integer
        Get
            Return GetInt32(pbIndex, oLastUpdateCounter)
        End Get
        Set(value As Integer)
            PutInt32(pbIndex, oLastUpdateCounter, value)
        End Set
    End Property

    ''' <summary>
    ''' Vacation and sick accrual dates are adjacent 4-byte values: 12869 and 12873 in version 16.
    ''' </summary>
    Public Property LastVacAccrualDate As Date
        Get
            Return GetBTDate(pbIndex, oLastVacAccrualDate)
        End Get
        Set(value As Date)
            PutBTDate(pbIndex, oLastVacAccrualDate, value)
        End Set
    End Property

    Public Property LocalAllowances As Short
        Get
            Return GetInt16(pbIndex, oLocalAllowances)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oLocalAllowances, value)
        End Set
    End Property

    Public Property LocalFilingStatus As Short
        Get
            Return GetInt16(pbIndex, oLocalFilingStatus)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oLocalFilingStatus, value)
        End Set
    End Property

    Public Property Location As String
        Get
            Return GetString(pbIndex, oLocation, 51)
        End Get
        Set(value As String)
            PutString(pbIndex, oLocation, value, 51)
        End Set
    End Property

    ''' <summary>
    ''' A 2-byte code after EthnicOrigin: 13030 in versions 17 and 18, and -1 below 17.
    ''' </summary>
    Public Property MaritalStatus As Short
        Get
            Return GetInt16(pbIndex, oMaritalStatus)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oMaritalStatus, value)
        End Set
    End Property

    Public Property Name As String
        Get
            ' Example for version 14: 41 + 40 = 81, where Address1 starts.
            Return GetString(pbIndex, oName, oNameLength)
        End Get
        Set(value As String)
            PutString(pbIndex, oName, value, oNameLength)
        End Set
    End Property

    Public Property NextReviewDate As Date
        Get
            Return GetBTDate(pbIndex, oNextReviewDate)
        End Get
        Set(value As Date)
            PutBTDate(pbIndex, oNextReviewDate, value)
        End Set
    End Property

    ''' <summary>
    ''' The first of the fields that exist only from version 17: 12905 in 17 and 18, right after
    ''' SickTimeAccrualCap (12893 + 12).
    ''' </summary>
    Public Property Nickname As String
        Get
            Return GetString(pbIndex, oNickname, 16)
        End Get
        Set(value As String)
            PutString(pbIndex, oNickname, value, 16)
        End Set
    End Property

    ''' <summary>
    ''' A single byte is read and written, although in every layout the next field, Deferred, starts
    ''' two bytes later: 9196 and 9198 in version 16.
    ''' </summary>
    Public Property PayFrequency As Byte
        Get
            Return GetByte(pbIndex, oPayFrequency)
        End Get
        Set(value As Byte)
            PutByte(pbIndex, oPayFrequency, value)
        End Set
    End Property

    ''' <summary>
    ''' Codes 0 to 4 are mapped; any other byte gives String.Empty.
    ''' </summary>
    Public ReadOnly Property PayFrequencyDescription(PayFrequency As Byte) As String
        Get
            ' The parameter named PayFrequency shadows the property of the same name inside this
            ' getter. A stored 2 gives Semi-monthly, and any byte above 4 gives String.Empty.
            Select Case PayFrequency
                Case 0
                    Return "Weekly"
                Case 1
                    Return "Bi-weekly"
                Case 2
                    Return "Semi-monthly"
                Case 3
                    Return "Monthly"
                Case 4
                    Return "Annually"
            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' A 2-byte code: 12133 in version 16, right where the account entries end.
    ''' </summary>
    Public Property PayMethod As Short
        Get
            Return GetInt16(pbIndex, oPayMethod)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oPayMethod, value)
        End Set
    End Property

    ''' <summary>
    ''' Both -1 and 0 read as Salary; other unlisted codes give String.Empty.
    ''' </summary>
    Public ReadOnly Property PayMethodDescription(PayMethod As Short) As String
        Get
            ' The parameter shadows the PayMethod property inside this getter. Codes 1 to 3 name
            ' the hourly variants.
            Select Case PayMethod
                Case -1
                    Return "Salary"
                Case 0
                    Return "Salary"
                Case 1
                    Return "Hourly - Hours per pay period"
                Case 2
                    Return "Hourly - Time Ticket Hours"
                Case 3
                    Return "Hourly - Electronic Time"
            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Example for version 16, rate 5: 11791 + 4 × 12 = 11839.
    ''' </summary>
    Public Property PayRateAmount(Index As Short) As Double
        Get
            Dim TempIndex As Short = LimitRange(1, 20, Index)
            If ptVersion >= 19 Then Return 0
            ' Example for version 11, rate 20: 7464 + 19 × 8 = 7616. Its 8 bytes end at
            ' oCustomFields, 7624.
            Return GetAmount(pbIndex, CShort(oPayRateAmount + ((TempIndex - 1) * oAmountLength)))
        End Get
        Set(value As Double)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = LimitRange(1, 20, Index)
            PutAmount(pbIndex, CShort(oPayRateAmount + ((TempIndex - 1) * oAmountLength)), value)
        End Set
    End Property

    ''' <summary>
    ''' Quarter goes through LimitRange(0, 8, …) and the entry through LimitRange(1, 30, …). The
    ''' getter tests version 19 after both calls; the setter exits before them.
    ''' </summary>
    Public Property PayrollEE(Quarter As Short, Index As Short) As Double
        Get
            Dim TempIndex0 As Short = LimitRange(0, 8, Quarter)
            Dim TempIndex1 As Short = LimitRange(1, 30, Index)
            If ptVersion >= 19 Then Return 0
            ' Quarter 0 addresses the prior-years block, which has the same inner layout as one
            ' payroll block. Quarters 1 to 8 address payroll block Quarter - 1. Example for
            ' version 16, quarter 2, entry 3: 1403 + 12 + 2 × 12 + 1 × 974 = 2413.
            If TempIndex0 = 0 Then
                Return GetAmount(pbIndex, CShort(oPrevYrsEE + ((TempIndex1 - 1) * oAmountLength)))
            Else
                Return GetAmount(pbIndex, CShort(oPayroll + oPayrollEE + ((TempIndex1 - 1) * oAmountLength) + ((TempIndex0 - 1) * oPayrollLen)))
            End If
        End Get
        Set(value As Double)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex0 As Short = LimitRange(0, 8, Quarter)
            Dim TempIndex1 As Short = LimitRange(1, 30, Index)
            If TempIndex0 = 0 Then
                ' Example for version 11, quarter 0, entry 30: 226 + 29 × 8 = 458. Its 8 bytes end
                ' at oPrevYrsER, 466.
                PutAmount(pbIndex, CShort(oPrevYrsEE + ((TempIndex1 - 1) * oAmountLength)), value)
            Else
                PutAmount(pbIndex, CShort(oPayroll + oPayrollEE + ((TempIndex1 - 1) * oAmountLength) + ((TempIndex0 - 1) * oPayrollLen)), value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' ER has 10 amounts per quarter block, after 30 EE amounts.
    ''' </summary>
    Public Property PayrollER(Quarter As Short, Index As Short) As Double
        Get
            Dim TempIndex0 As Short = LimitRange(0, 8, Quarter)
            Dim TempIndex1 As Short = LimitRange(1, 10, Index)
            If ptVersion >= 19 Then Return 0
            If TempIndex0 = 0 Then
                ' Example for version 16, quarter 0, entry 10: 801 + 9 × 12 = 909. Its 12 bytes
                ' end at oPrevWeeks, 921.
                Return GetAmount(pbIndex, CShort(oPrevYrsER + ((TempIndex1 - 1) * oAmountLength)))
            Else
                ' Example for version 16, quarter 1, entry 1: 1403 + 372 + 0 + 0 = 1775.
                Return GetAmount(pbIndex, CShort(oPayroll + oPayrollER + ((TempIndex1 - 1) * oAmountLength) + ((TempIndex0 - 1) * oPayrollLen)))
            End If
        End Get
        Set(value As Double)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex0 As Short = LimitRange(0, 8, Quarter)
            Dim TempIndex1 As Short = LimitRange(1, 10, Index)
            If TempIndex0 = 0 Then
                PutAmount(pbIndex, CShort(oPrevYrsER + ((TempIndex1 - 1) * oAmountLength)), value)
            Else
                PutAmount(pbIndex, CShort(oPayroll + oPayrollER + ((TempIndex1 - 1) * oAmountLength) + ((TempIndex0 - 1) * oPayrollLen)), value)
            End If
        End Set
    End Property

    Public Property PayrollHoursLevel(Quarter As Short, Index As Short) As Double
        Get
            Dim TempIndex0 As Short = LimitRange(0, 8, Quarter)
            ' There are 20 hours levels per block, starting 2 bytes after the weeks count.
            Dim TempIndex1 As Short = LimitRange(1, 20, Index)
            If ptVersion >= 19 Then Return 0
            If TempIndex0 = 0 Then
                Return GetAmount(pbIndex, CShort(oPrevHoursLevel + ((TempIndex1 - 1) * oAmountLength)))
            Else
                ' Example for version 13, quarter 8, entry 20: 1192 + 494 + 19 × 12 + 7 × 974 =
                ' 8732. Its 12 bytes end where that block's pay levels start.
                Return GetAmount(pbIndex, CShort(oPayroll + oPayrollHoursLevel + ((TempIndex1 - 1) * oAmountLength) + ((TempIndex0 - 1) * oPayrollLen)))
            End If
        End Get
        Set(value As Double)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex0 As Short = LimitRange(0, 8, Quarter)
            Dim TempIndex1 As Short = LimitRange(1, 20, Index)
            If TempIndex0 = 0 Then
                PutAmount(pbIndex, CShort(oPrevHoursLevel + ((TempIndex1 - 1) * oAmountLength)), value)
            Else
                PutAmount(pbIndex, CShort(oPayroll + oPayrollHoursLevel + ((TempIndex1 - 1) * oAmountLength) + ((TempIndex0 - 1) * oPayrollLen)), value)
            End If
        End Set
    End Property

    Public Property PayrollPayLevel(Quarter As Short, Index As Short) As Double
        Get
            Dim TempIndex0 As Short = LimitRange(0, 8, Quarter)
            Dim TempIndex1 As Short = LimitRange(1, 20, Index)
            If ptVersion >= 19 Then Return 0
            If TempIndex0 = 0 Then
                Return GetAmount(pbIndex, CShort(oPrevPayLevel + ((TempIndex1 - 1) * oAmountLength)))
            Else
                ' Example for version 16, quarter 8, entry 20: 1403 + 734 + 228 + 6818 = 9183. Its
                ' 12 bytes end at 9195, oPension, which is the end of the last block.
                Return GetAmount(pbIndex, CShort(oPayroll + oPayrollPayLevel + ((TempIndex1 - 1) * oAmountLength) + ((TempIndex0 - 1) * oPayrollLen)))
            End If
        End Get
        Set(value As Double)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex0 As Short = LimitRange(0, 8, Quarter)
            Dim TempIndex1 As Short = LimitRange(1, 20, Index)
            If TempIndex0 = 0 Then
                ' Example for version 11, quarter 0, level 1: 708 + 0 = 708.
                PutAmount(pbIndex, CShort(oPrevPayLevel + ((TempIndex1 - 1) * oAmountLength)), value)
            Else
                PutAmount(pbIndex, CShort(oPayroll + oPayrollPayLevel + ((TempIndex1 - 1) * oAmountLength) + ((TempIndex0 - 1) * oPayrollLen)), value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unused is the single amount at the start of each block, so quarter n reads oPayroll + (n -
    ''' 1) × oPayrollLen.
    ''' </summary>
    Public Property PayrollUnused(Quarter As Short) As Double
        Get
            Dim TempIndex As Short = LimitRange(0, 8, Quarter)
            If ptVersion >= 19 Then Return 0
            If TempIndex = 0 Then
                ' oPrevUnused acts as the Unused amount of the block before block 0: 429 in
                ' version 16.
                Return GetAmount(pbIndex, oPrevUnused)
            Else
                Return GetAmount(pbIndex, CShort(oPayroll + oPayrollUnused + ((TempIndex - 1) * oPayrollLen)))
            End If
        End Get
        Set(value As Double)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = LimitRange(0, 8, Quarter)
            If TempIndex = 0 Then
                PutAmount(pbIndex, oPrevUnused, value)
            Else
                PutAmount(pbIndex, CShort(oPayroll + oPayrollUnused + ((TempIndex - 1) * oPayrollLen)), value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Weeks is a 2-byte value, the gap between the ER amounts and the hours levels in the block.
    ''' </summary>
    Public Property PayrollWeeks(Quarter As Short) As Short
        Get
            Dim TempIndex As Short = LimitRange(0, 8, Quarter)
            If ptVersion >= 19 Then Return 0
            If TempIndex = 0 Then
                Return GetInt16(pbIndex, oPrevWeeks)
            Else
                ' Example for version 11, quarter 3: 868 + 328 + 2 × 650 = 2496.
                Return GetInt16(pbIndex, CShort(oPayroll + oPayrollWeeks + ((TempIndex - 1) * oPayrollLen)))
            End If
        End Get
        Set(value As Short)
            If ptVersion >= 19 Then Exit Property
            Dim TempIndex As Short = LimitRange(0, 8, Quarter)
            If TempIndex = 0 Then
                PutInt16(pbIndex, oPrevWeeks, value)
            Else
                PutInt16(pbIndex, CShort(oPayroll + oPayrollWeeks + ((TempIndex - 1) * oPayrollLen)), value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A single byte, though in every layout DateHired starts two bytes later: 11760 and 11762 in
    ''' version 16.
    ''' </summary>
    Public Property PayType As Byte
        Get
            Return GetByte(pbIndex, oPayType)
        End Get
        Set(value As Byte)
            PutByte(pbIndex, oPayType, value)
        End Set
    End Property

    Public ReadOnly Property PayTypeDescription(PayType As Byte) As String
        Get
            ' Only 0 and 1 are named. Because the code is a Byte, the values 2 to 255 give
            ' String.Empty.
            Select Case PayType
                Case 0
                    Return "Salary"
                Case 1
                    Return "Hourly"
            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' One byte. Up to version 18 it comes right after the last payroll block (9195 in 16); in 19
    ''' it comes right after the custom fields (429).
    ''' </summary>
    Public Property Pension As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPension)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oPension, value)
        End Set
    End Property

    Public Property PhoneMobile As String
        Get
            Return GetString(pbIndex, oPhoneMobile, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oPhoneMobile, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Both phone fields are 21 bytes: work at 12921 and mobile at 12942 in versions 17 and 18.
    ''' </summary>
    Public Property PhoneWork As String
        Get
            Return GetString(pbIndex, oPhoneWork, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oPhoneWork, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' 16 bytes. At 13349 in versions 17 and 18 and at 1966 in 19, it is the highest offset set in
    ''' those layouts.
    ''' </summary>
    Public Property PhotoGUID As String
        Get
            Return GetGUID(pbIndex, oPhotoGUID)
        End Get
        Set(value As String)
            PutGuid(pbIndex, oPhotoGUID, value)
        End Set
    End Property

    Public Property RehireDate As Date
        Get
            Return GetBTDate(pbIndex, oRehireDate)
        End Get
        Set(value As Date)
            PutBTDate(pbIndex, oRehireDate, value)
        End Set
    End Property

    Public Property SalesRep As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oSalesRep)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oSalesRep, value)
        End Set
    End Property

    ''' <summary>
    ''' From version 16: one amount after VacationAmount, 12801 after 12789.
    ''' </summary>
    Public Property SickAmount As Double
        Get
            Return GetAmount(pbIndex, oSickAmount)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oSickAmount, value)
        End Set
    End Property

    Public Property SickTimeAccrualCap As Double
        Get
            Return GetAmount(pbIndex, oSickTimeAccrualCap)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oSickTimeAccrualCap, value)
        End Set
    End Property

    ''' <summary>
    ''' 12 bytes, 202 to 214 in version 16, ending at Inactive.
    ''' </summary>
    Public Property SocialSecurityNumber As String
        Get
            Return GetString(pbIndex, oSocialSecurityNumber, 12)
        End Get
        Set(value As String)
            PutString(pbIndex, oSocialSecurityNumber, value, 12)
        End Set
    End Property

    ''' <summary>
    ''' The two special allowances are 2 bytes each, 12246 and 12248 in version 16, just before
    ''' Extra401k.
    ''' </summary>
    Public Property SpecialAllowance1 As Short
        Get
            Return GetInt16(pbIndex, oSpecialAllowance1)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oSpecialAllowance1, value)
        End Set
    End Property

    Public Property SpecialAllowance2 As Short
        Get
            Return GetInt16(pbIndex, oSpecialAllowance2)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oSpecialAllowance2, value)
        End Set
    End Property

    ''' <summary>
    ''' 3 bytes, 170 to 173 in version 16, ending at oZipcode.
    ''' </summary>
    Public Property State As String
        Get
            Return GetString(pbIndex, oState, 3)
        End Get
        Set(value As String)
            PutString(pbIndex, oState, value, 3)
        End Set
    End Property

    Public Property StateAllowances As Short
        Get
            Return GetInt16(pbIndex, oStateAllowances)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oStateAllowances, value)
        End Set
    End Property

    Public Property StateFilingStatus As Short
        Get
            Return GetInt16(pbIndex, oStateFilingStatus)
        End Get
        Set(value As Short)
            PutInt16(pbIndex, oStateFilingStatus, value)
        End Set
    End Property

    ''' <summary>
    ''' 16 bytes, 13170 to 13186 in versions 17 and 18, ending at Division.
    ''' </summary>
    Public Property SupervisorGUID As String
        Get
            Return GetGUID(pbIndex, oSupervisorGUID)
        End Get
        Set(value As String)
            PutGuid(pbIndex, oSupervisorGUID, value)
        End Set
    End Property

    ''' <summary>
    ''' 21 bytes, 11770 to 11791 in version 16, ending where the pay rates begin.
    ''' </summary>
    Public Property Telephone As String
        Get
            Return GetString(pbIndex, oTelephone, 21)
        End Get
        Set(value As String)
            PutString(pbIndex, oTelephone, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' The nine Uses flags are single consecutive bytes, 12780 to 12788 in version 16, in the order
    ''' 401k, SIMPLE, R401k, IRA, RIRA, 403b, R403b, 457b, 408k.
    ''' </summary>
    Public Property Uses401k As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oUses401k)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oUses401k, value)
        End Set
    End Property

    Public Property Uses403b As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oUses403b)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oUses403b, value)
        End Set
    End Property

    Public Property Uses408k As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oUses408k)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oUses408k, value)
        End Set
    End Property

    Public Property Uses457b As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oUses457b)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oUses457b, value)
        End Set
    End Property

    Public Property UsesIRA As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oUsesIRA)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oUsesIRA, value)
        End Set
    End Property

    Public Property UsesR401k As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oUsesR401k)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oUsesR401k, value)
        End Set
    End Property

    Public Property UsesR403b As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oUsesR403b)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oUsesR403b, value)
        End Set
    End Property

    Public Property UsesRIRA As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oUsesRIRA)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oUsesRIRA, value)
        End Set
    End Property

    Public Property UsesSIMPLE As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oUsesSIMPLE)
        End Get
        Set(value As Boolean)
            PutBooleanToByte(pbIndex, oUsesSIMPLE, value)
        End Set
    End Property

    ''' <summary>
    ''' From version 16 the two caps follow DEPFSAStatus: vacation at 12881 and sick at 12893 in
    ''' version 16.
    ''' </summary>
    Public Property VacationAccrualCap As Double
        Get
            Return GetAmount(pbIndex, oVacationAccrualCap)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oVacationAccrualCap, value)
        End Set
    End Property

    Public Property VacationAmount As Double
        Get
            Return GetAmount(pbIndex, oVacationAmount)
        End Get
        Set(value As Double)
            PutAmount(pbIndex, oVacationAmount, value)
        End Set
    End Property

    ''' <summary>
    ''' 9 bytes after the 3-byte W2IDState: 11703 to 11712 in version 16, ending at
    ''' StateFilingStatus.
    ''' </summary>
    Public Property W2IDLocal As String
        Get
            Return GetString(pbIndex, oW2IDLocal, 9)
        End Get
        Set(value As String)
            PutString(pbIndex, oW2IDLocal, value, 9)
        End Set
    End Property

    Public Property W2IDState As String
        Get
            Return GetString(pbIndex, oW2IDState, 3)
        End Get
        Set(value As String)
            PutString(pbIndex, oW2IDState, value, 3)
        End Set
    End Property

    ''' <summary>
    ''' 13 bytes, 173 to 186 in version 16, ending at Country.
    ''' </summary>
    Public Property Zipcode As String
        Get
            Return GetString(pbIndex, oZipcode, 13)
        End Get
        Set(value As String)
            PutString(pbIndex, oZipcode, value, 13)
        End Set
    End Property

    ''' <summary>
    ''' Works in three stages. First, one arm of the If ladder picks a record layout: 19 and up, 16
    ''' to 18, 14 and 15, 13, 11 and 12, 9 and 10, or below 9. Next, trailing blocks set to -1 the
    ''' fields that older layouts lack. Last, the amount, account and name widths are set, along
    ''' with the inner layouts of direct deposit slots, EE and ER entries and payroll blocks.
    ''' Initialize calls it, and the offsets mean nothing before it has run.
    ''' </summary>
    Private Sub SetVersionData()
        ' From version 19 the record no longer carries the prior-years, payroll, EE, ER, pay rate
        ' or account arrays, so their bases are -1. For ptVersion >= 19 the setters over them exit
        ' and the getters return 0, False or an empty string.
        If ptVersion >= 19 Then
            ' The head of the record matches version 16 up to the custom fields. Because the
            ' arrays are dropped, Pension at 429 follows the custom fields directly.
            oEmployeeID = 0
            oIndex = 21
            oGUID = 25
            oName = 41
            oAddress1 = 87
            oAddress2 = 118
            oCity = 149
            oState = 170
            oZipcode = 173
            oCountry = 186
            oSocialSecurityNumber = 202
            oInactive = 214
            oEmployeeType = 215
            ' Five 41-byte custom fields, 224 to 429.
            oCustomFields = 224
            oPension = 429
            oPayFrequency = 430
            oDeferred = 432
            ' With no EE or ER tables, W2IDState at 433 follows Deferred directly.
            oW2IDState = 433
            oW2IDLocal = 436
            oStateFilingStatus = 445
            oLocalFilingStatus = 447
            oFederalFilingStatus = 449
            oFederalAllowances = 451
            oStateAllowances = 453
            oLocalAllowances = 455
            ' In this layout amounts are 20 bytes wide, as the 457, 477, 497 and 517 steps show.
            oAdditionalFederalWithholding = 457
            oAdditionalStateWithholding = 477
            oAdditionalLocalWithholding = 497
            oPayType = 517
            oDateHired = 519
            oDateTerminated = 523
            ' With no pay rate block, SalesRep follows the 21-byte telephone directly: 527 + 21 =
            ' 548.
            oTelephone = 527
            oSalesRep = 548
            oEmployee = 549
            oPayMethod = 550
            oHoursPerPayPeriod = 552
            oHourlyBillingRate = 572
            oeTimeEmpID = 592
            oeTimeBadgeNum = 600
            oeTimeDept = 610
            oeTimePayClass = 631
            oeTimeHomeTimeClock = 647
            oeTimeProfile = 663
            oSpecialAllowance1 = 679
            oSpecialAllowance2 = 681
            ' Extra401k and the two special extras are 20 bytes apart: 683, 703 and 723, then
            ' Email at 743.
            oExtra401k = 683
            oExtraSpecial1 = 703
            oExtraSpecial2 = 723
            oEmail = 743
            oDirectDepositActive = 808
            ' There are 4 slots of 76 bytes: 809 + 304 = 1113, which is oEmployeeLastName.
            oDirDep = 809
            oEmployeeLastName = 1113
            oEmployeeFirstName = 1134
            oEmployeeMiddleInitial = 1150
            oLastUpdateCounter = 1152
            oEmployeeSuffix = 1156
            oBirthDate = 1161
            oGender = 1165
            oIsMedInsAvail = 1167
            oRehireDate = 1168
            oIsW2viaEmail = 1172
            ' The eight retirement extras run in 20-byte steps from 1173 to 1333, where the Uses
            ' flags begin.
            oExtraSIMPLE = 1173
            oExtraR401k = 1193
            oExtraIRA = 1213
            oExtraRIRA = 1233
            oExtra403b = 1253
            oExtraR403b = 1273
            oExtra457b = 1293
            oExtra408k = 1313
            oUses401k = 1333
            oUsesSIMPLE = 1334
            oUsesR401k = 1335
            oUsesIRA = 1336
            oUsesRIRA = 1337
            oUses403b = 1338
            oUsesR403b = 1339
            oUses457b = 1340
            oUses408k = 1341
            ' Vacation and sick amounts sit at 1342 and 1362, then two 4-byte accrual methods at
            ' 1382 and 1386.
            oVacationAmount = 1342
            oSickAmount = 1362
            oExtVacAccrualMethod = 1382
            oExtSickAccrualMethod = 1386
            oExtraMEDFSA = 1390
            oExtraDEPJOINTFSA = 1410
            oExtraDEPFSA = 1430
            oExtraADOPTFSA = 1450
            oLastVacAccrualDate = 1470
            oLastSickAccrualDate = 1474
            oDEPFSAStatus = 1478
            oVacationAccrualCap = 1482
            oSickTimeAccrualCap = 1502
            ' The contact and job fields keep their spacing from versions 17 and 18, only shifted:
            ' 1966 - 1522 = 13349 - 12905 = 444.
            oNickname = 1522
            oPhoneWork = 1538
            oPhoneMobile = 1559
            oEmailHome = 1580
            oEthnicOrigin = 1645
            oMaritalStatus = 1647
            oEmergencyName = 1649
            oEmergencyRelationship = 1665
            oEmergencyPhone1 = 1681
            oEmergencyPhone2 = 1702
            oEmploymentStatus = 1723
            oJobTitle = 1725
            oJobCode = 1766
            oSupervisorGUID = 1787
            oDivision = 1803
            oLocation = 1854
            oDepartment = 1905
            oI9VerificationStatus = 1956
            oI9VerificationDate = 1958
            oNextReviewDate = 1962
            oPhotoGUID = 1966
            ' Every prior-years offset is -1 here, and the payroll properties return before using
            ' them.
            oPrevUnused = -1
            oPrevYrsEE = -1
            oPrevYrsER = -1
            oPrevWeeks = -1
            oPrevHoursLevel = -1
            oPrevPayLevel = -1
            oPayroll = -1
            oEE = -1
            oER = -1
            oPayRateAmount = -1
            oAcctData = -1
        Else
            ' From 14 to 16 every offset after the name moves by 6 bytes, because the name grows
            ' from 40 to 46 (Address1 moves from 81 to 87). oER also moves by 31 × 15 = 465 as
            ' each EE entry grows from 46 to 61 bytes, so 10619 + 6 + 465 = 11090.
            If ptVersion >= 16 Then
                ' Versions 16, 17 and 18 share this layout. The nested ptVersion >= 17 block adds
                ' the contact and job fields for 17 and 18.
                oEmployeeID = 0
                oIndex = 21
                oGUID = 25
                oName = 41
                oAddress1 = 87
                oAddress2 = 118
                oCity = 149
                oState = 170
                oZipcode = 173
                oCountry = 186
                oSocialSecurityNumber = 202
                oInactive = 214
                oEmployeeType = 215
                ' Five custom fields of 41 bytes take 224 to 429.
                oCustomFields = 224
                ' The prior-years fields repeat one payroll block: Unused at 429, EE amounts at
                ' 441, ER amounts at 801, weeks at 921, and hours and pay levels ending at 1403.
                oPrevUnused = 429
                oPrevYrsEE = 441
                oPrevYrsER = 801
                oPrevWeeks = 921
                oPrevHoursLevel = 923
                oPrevPayLevel = 1163
                ' Eight payroll blocks of 974 bytes: 1403 + 8 × 974 = 9195, which is oPension.
                oPayroll = 1403
                oPension = 9195
                oPayFrequency = 9196
                oDeferred = 9198
                ' There are 31 EE entries of 61 bytes: 9199 + 1891 = 11090, which is oER.
                oEE = 9199
                ' There are 10 ER entries of 61 bytes: 11090 + 610 = 11700, which is oW2IDState.
                oER = 11090
                oW2IDState = 11700
                oW2IDLocal = 11703
                oStateFilingStatus = 11712
                oLocalFilingStatus = 11714
                oFederalFilingStatus = 11716
                oFederalAllowances = 11718
                oStateAllowances = 11720
                oLocalAllowances = 11722
                ' Amounts are 12 bytes here: 11724, 11736 and 11748, then PayType at 11760.
                oAdditionalFederalWithholding = 11724
                oAdditionalStateWithholding = 11736
                oAdditionalLocalWithholding = 11748
                oPayType = 11760
                oDateHired = 11762
                oDateTerminated = 11766
                oTelephone = 11770
                ' There are 20 pay rates of 12 bytes: 11791 + 240 = 12031, which is oSalesRep.
                oPayRateAmount = 11791
                oSalesRep = 12031
                oEmployee = 12032
                ' There are 20 account entries of 5 bytes: 12033 + 100 = 12133, which is
                ' oPayMethod.
                oAcctData = 12033
                oPayMethod = 12133
                oHoursPerPayPeriod = 12135
                oHourlyBillingRate = 12147
                oeTimeEmpID = 12159
                oeTimeBadgeNum = 12167
                oeTimeDept = 12177
                oeTimePayClass = 12198
                oeTimeHomeTimeClock = 12214
                oeTimeProfile = 12230
                oSpecialAllowance1 = 12246
                oSpecialAllowance2 = 12248
                oExtra401k = 12250
                oExtraSpecial1 = 12262
                oExtraSpecial2 = 12274
                oEmail = 12286
                oDirectDepositActive = 12351
                ' There are 4 direct deposit slots of 68 bytes: 12352 + 272 = 12624, which is
                ' oEmployeeLastName.
                oDirDep = 12352
                oEmployeeLastName = 12624
                oEmployeeFirstName = 12645
                oEmployeeMiddleInitial = 12661
                ' 4 bytes, 12663 to 12667, between the middle initial and the suffix.
                oLastUpdateCounter = 12663
                ' Fields from here down to SickTimeAccrualCap are new in version 16. The ptVersion
                ' < 16 block sets them to -1 for older layouts.
                oEmployeeSuffix = 12667
                oBirthDate = 12672
                oGender = 12676
                oIsMedInsAvail = 12678
                oRehireDate = 12679
                oIsW2viaEmail = 12683
                oExtraSIMPLE = 12684
                oExtraR401k = 12696
                oExtraIRA = 12708
                oExtraRIRA = 12720
                oExtra403b = 12732
                oExtraR403b = 12744
                oExtra457b = 12756
                oExtra408k = 12768
                oUses401k = 12780
                oUsesSIMPLE = 12781
                oUsesR401k = 12782
                oUsesIRA = 12783
                oUsesRIRA = 12784
                oUses403b = 12785
                oUsesR403b = 12786
                oUses457b = 12787
                oUses408k = 12788
                oVacationAmount = 12789
                oSickAmount = 12801
                oExtVacAccrualMethod = 12813
                oExtSickAccrualMethod = 12817
                oExtraMEDFSA = 12821
                oExtraDEPJOINTFSA = 12833
                oExtraDEPFSA = 12845
                oExtraADOPTFSA = 12857
                oLastVacAccrualDate = 12869
                oLastSickAccrualDate = 12873
                oDEPFSAStatus = 12877
                oVacationAccrualCap = 12881
                oSickTimeAccrualCap = 12893
                ' Version 16 (below 17) gets no values here; the ptVersion < 17 block after the
                ' branches sets these fields to -1.
                If ptVersion >= 17 Then
                    ' Nickname follows SickTimeAccrualCap: 12893 + 12 = 12905.
                    oNickname = 12905
                    oPhoneWork = 12921
                    oPhoneMobile = 12942
                    oEmailHome = 12963
                    oEthnicOrigin = 13028
                    oMaritalStatus = 13030
                    oEmergencyName = 13032
                    oEmergencyRelationship = 13048
                    oEmergencyPhone1 = 13064
                    oEmergencyPhone2 = 13085
                    oEmploymentStatus = 13106
                    oJobTitle = 13108
                    oJobCode = 13149
                    oSupervisorGUID = 13170
                    oDivision = 13186
                    oLocation = 13237
                    oDepartment = 13288
                    oI9VerificationStatus = 13339
                    oI9VerificationDate = 13341
                    oNextReviewDate = 13345
                    oPhotoGUID = 13349
                End If
            Else
                ' This layout matches 13 through oEmployeeType. The custom fields now sit at 218,
                ' ahead of the prior-years data, so oPrevUnused moves by 5 × 41 = 205, from 218 to
                ' 423.
                If ptVersion >= 14 Then
                    ' Versions 14 and 15 share this layout. It stops at LastUpdateCounter, and the
                    ' fields added in 16 are set to -1 later.
                    oEmployeeID = 0
                    oIndex = 21
                    oGUID = 25
                    oName = 41
                    oAddress1 = 81
                    oAddress2 = 112
                    oCity = 143
                    oState = 164
                    oZipcode = 167
                    oCountry = 180
                    oSocialSecurityNumber = 196
                    oInactive = 208
                    oEmployeeType = 209
                    oCustomFields = 218
                    ' The prior-years data now follows the custom fields: 218 + 205 = 423.
                    oPrevUnused = 423
                    oPrevYrsEE = 435
                    oPrevYrsER = 795
                    oPrevWeeks = 915
                    oPrevHoursLevel = 917
                    oPrevPayLevel = 1157
                    ' Eight blocks of 974 bytes: 1397 + 7792 = 9189, which is oPension.
                    oPayroll = 1397
                    oPension = 9189
                    oPayFrequency = 9190
                    oDeferred = 9192
                    ' There are 31 EE entries of 46 bytes: 9193 + 1426 = 10619, which is oER.
                    oEE = 9193
                    ' Ten ER entries of 46 bytes: 10619 + 460 = 11079, which is oW2IDState.
                    oER = 10619
                    oW2IDState = 11079
                    oW2IDLocal = 11082
                    oStateFilingStatus = 11091
                    oLocalFilingStatus = 11093
                    oFederalFilingStatus = 11095
                    oFederalAllowances = 11097
                    oStateAllowances = 11099
                    oLocalAllowances = 11101
                    oAdditionalFederalWithholding = 11103
                    oAdditionalStateWithholding = 11115
                    oAdditionalLocalWithholding = 11127
                    oPayType = 11139
                    oDateHired = 11141
                    oDateTerminated = 11145
                    oTelephone = 11149
                    ' Twenty rates of 12 bytes: 11170 + 240 = 11410, which is oSalesRep.
                    oPayRateAmount = 11170
                    oSalesRep = 11410
                    oEmployee = 11411
                    ' Twenty account entries of 5 bytes: 11412 + 100 = 11512, which is oPayMethod.
                    oAcctData = 11412
                    oPayMethod = 11512
                    oHoursPerPayPeriod = 11514
                    oHourlyBillingRate = 11526
                    oeTimeEmpID = 11538
                    oeTimeBadgeNum = 11546
                    oeTimeDept = 11556
                    oeTimePayClass = 11577
                    oeTimeHomeTimeClock = 11593
                    oeTimeProfile = 11609
                    oSpecialAllowance1 = 11625
                    oSpecialAllowance2 = 11627
                    oExtra401k = 11629
                    oExtraSpecial1 = 11641
                    oExtraSpecial2 = 11653
                    oEmail = 11665
                    oDirectDepositActive = 11730
                    ' Four slots of 68 bytes: 11731 + 272 = 12003, which is oEmployeeLastName.
                    oDirDep = 11731
                    oEmployeeLastName = 12003
                    oEmployeeFirstName = 12024
                    oEmployeeMiddleInitial = 12040
                    ' The counter follows the 2-byte middle initial: 12040 + 2 = 12042.
                    oLastUpdateCounter = 12042
                Else
                    ' With 12-byte amounts the prior-years EE block starts 12 bytes after
                    ' oPrevUnused. oER lies 30 × 46 = 1380 bytes past oEE, and 1192 + 8 × 974 =
                    ' 8984 is oPension.
                    If ptVersion >= 13 Then
                        'New stuff for version 13
                        oEmployeeID = 0
                        ' Only version 13 uses this branch. Here the custom fields come after the
                        ' pay rates, and the prior-years data starts directly after EmployeeType.
                        oIndex = 21
                        oGUID = 25
                        oName = 41
                        oAddress1 = 81
                        oAddress2 = 112
                        oCity = 143
                        oState = 164
                        oZipcode = 167
                        oCountry = 180
                        oSocialSecurityNumber = 196
                        oInactive = 208
                        oEmployeeType = 209
                        ' The first prior-years EE amount starts at 218 + 12 = 230, and 30 amounts
                        ' of 12 bytes reach 590, which is oPrevYrsER.
                        oPrevUnused = 218
                        oPrevYrsEE = 230
                        oPrevYrsER = 590
                        oPrevWeeks = 710
                        oPrevHoursLevel = 712
                        oPrevPayLevel = 952
                        oPayroll = 1192
                        oPension = 8984
                        oPayFrequency = 8985
                        oDeferred = 8987
                        oEE = 9034
                        ' Ten ER entries of 46 bytes: 10414 + 460 = 10874, which is oW2IDState.
                        oER = 10414
                        oW2IDState = 10874
                        oW2IDLocal = 10877
                        oStateFilingStatus = 10887
                        oLocalFilingStatus = 10889
                        oFederalFilingStatus = 10891
                        oFederalAllowances = 10893
                        oStateAllowances = 10895
                        oLocalAllowances = 10897
                        oAdditionalFederalWithholding = 10899
                        oAdditionalStateWithholding = 10911
                        oAdditionalLocalWithholding = 10923
                        oPayType = 10935
                        oDateHired = 10937
                        oDateTerminated = 10941
                        oTelephone = 10945
                        ' Twenty rates of 12 bytes: 10966 + 240 = 11206, where the custom fields
                        ' start. Then 11206 + 205 = 11411, which is oSalesRep.
                        oPayRateAmount = 10966
                        oCustomFields = 11206
                        oSalesRep = 11411
                        oEmployee = 11412
                        ' Twenty 5-byte account entries: 11413 + 100 = 11513, which is oPayMethod.
                        oAcctData = 11413
                        oPayMethod = 11513
                        oHoursPerPayPeriod = 11515
                        oHourlyBillingRate = 11527
                        oeTimeEmpID = 11539
                        oeTimeBadgeNum = 11547
                        oeTimeDept = 11557
                        oeTimePayClass = 11578
                        oeTimeHomeTimeClock = 11594
                        oeTimeProfile = 11610
                        oSpecialAllowance1 = 11626
                        oSpecialAllowance2 = 11628
                        oExtra401k = 11630
                        oExtraSpecial1 = 11642
                        oExtraSpecial2 = 11654
                        oEmail = 11666
                        oDirectDepositActive = 11731
                        ' Four slots of 68 bytes: 11732 + 272 = 12004, which is oEmployeeLastName.
                        oDirDep = 11732
                        oEmployeeLastName = 12004
                        oEmployeeFirstName = 12025
                        ' This branch assigns no LastUpdateCounter position; the ptVersion < 14
                        ' block sets it to -1.
                        oEmployeeMiddleInitial = 12041
                    Else
                        ' With 8-byte amounts, 868 + 8 × 650 = 6068 is oPension. oER lies 30 × 32
                        ' = 960 bytes past oEE.
                        If ptVersion >= 11 Then
                            'New stuff for version 11
                            oEmployeeID = 0
                            ' Versions 11 and 12 share this layout with 8-byte amounts. The index
                            ' at 21 and the GUID at 25 now come ahead of the name.
                            oIndex = 21
                            oGUID = 25
                            oName = 41
                            oAddress1 = 81
                            oAddress2 = 112
                            oCity = 143
                            oState = 164
                            oZipcode = 167
                            oCountry = 180
                            oSocialSecurityNumber = 196
                            oInactive = 208
                            oEmployeeType = 209
                            ' Prior-years data: Unused at 218 (8 bytes), EE at 226, ER at 226 +
                            ' 240 = 466, weeks at 546, hours at 548 and pay at 708. It ends at
                            ' 868, which is oPayroll.
                            oPrevUnused = 218
                            oPrevYrsEE = 226
                            oPrevYrsER = 466
                            oPrevWeeks = 546
                            oPrevHoursLevel = 548
                            oPrevPayLevel = 708
                            oPayroll = 868
                            oPension = 6068
                            oPayFrequency = 6069
                            oDeferred = 6071
                            ' EE: 6104 + 30 × 32 = 7064, which is oER. ER: 7064 + 10 × 32 = 7384,
                            ' which is oW2IDState.
                            oEE = 6104
                            oER = 7064
                            oW2IDState = 7384
                            oW2IDLocal = 7387
                            oStateFilingStatus = 7397
                            oLocalFilingStatus = 7399
                            oFederalFilingStatus = 7401
                            oFederalAllowances = 7403
                            oStateAllowances = 7405
                            oLocalAllowances = 7407
                            ' 8-byte amounts: 7409, 7417 and 7425, then PayType at 7433.
                            oAdditionalFederalWithholding = 7409
                            oAdditionalStateWithholding = 7417
                            oAdditionalLocalWithholding = 7425
                            oPayType = 7433
                            oDateHired = 7435
                            oDateTerminated = 7439
                            oTelephone = 7443
                            ' Twenty rates of 8 bytes: 7464 + 160 = 7624, which is oCustomFields.
                            ' Then 7624 + 205 = 7829, which is oSalesRep.
                            oPayRateAmount = 7464
                            oCustomFields = 7624
                            oSalesRep = 7829
                            oEmployee = 7830
                            ' Twenty 5-byte account entries: 7831 + 100 = 7931, which is
                            ' oPayMethod.
                            oAcctData = 7831
                            oPayMethod = 7931
                            oHoursPerPayPeriod = 7933
                            oHourlyBillingRate = 7941
                            oeTimeEmpID = 7949
                            oeTimeBadgeNum = 7957
                            oeTimeDept = 7967
                            oeTimePayClass = 7988
                            oeTimeHomeTimeClock = 8004
                            oeTimeProfile = 8020
                            oSpecialAllowance1 = 8036
                            oSpecialAllowance2 = 8038
                            oExtra401k = 8040
                            oExtraSpecial1 = 8048
                            oExtraSpecial2 = 8056
                            oEmail = 8064
                            oDirectDepositActive = 8129
                            ' Four slots of 64 bytes: 8130 + 256 = 8386, which is
                            ' oEmployeeLastName.
                            oDirDep = 8130
                            oEmployeeLastName = 8386
                            oEmployeeFirstName = 8407
                            oEmployeeMiddleInitial = 8423
                        Else
                            ' Version 9 has no index field, and its record ID and name start at 0
                            ' and 21. The GUID and split name fields exist only from version 10;
                            ' for 9 the ptVersion < 10 block sets them to -1.
                            If ptVersion >= 9 Then
                                ' Version 10 also takes this base layout. Its only differences are
                                ' the fields set in the nested ptVersion >= 10 block below.
                                oEmployeeID = 0
                                oIndex = -1
                                oName = 21
                                ' A 40-byte name: 21 + 40 = 61.
                                oAddress1 = 61
                                oAddress2 = 92
                                oCity = 123
                                oState = 144
                                oZipcode = 147
                                oCountry = 160
                                oSocialSecurityNumber = 176
                                oInactive = 188
                                oEmployeeType = 189
                                ' Prior-years data with 8-byte amounts: 198 + 8 = 206, 206 + 240 =
                                ' 446, and 446 + 80 = 526.
                                oPrevUnused = 198
                                oPrevYrsEE = 206
                                oPrevYrsER = 446
                                oPrevWeeks = 526
                                oPrevHoursLevel = 528
                                oPrevPayLevel = 688
                                ' 848 + 8 × 650 = 6048, which is oPension.
                                oPayroll = 848
                                oPension = 6048
                                oPayFrequency = 6049
                                oDeferred = 6051
                                ' EE: 6108 + 30 × 56 = 7788, which is oER. ER: 7788 + 10 × 56 =
                                ' 8348, which is oW2IDState.
                                oEE = 6108
                                oER = 7788
                                oW2IDState = 8348
                                oW2IDLocal = 8351
                                oStateFilingStatus = 8361
                                oLocalFilingStatus = 8363
                                oFederalFilingStatus = 8365
                                oFederalAllowances = 8367
                                oStateAllowances = 8369
                                oLocalAllowances = 8371
                                oAdditionalFederalWithholding = 8373
                                oAdditionalStateWithholding = 8381
                                oAdditionalLocalWithholding = 8389
                                oPayType = 8397
                                oDateHired = 8399
                                oDateTerminated = 8405
                                oTelephone = 8411
                                ' Twenty 8-byte rates: 8432 + 160 = 8592, which is oCustomFields.
                                ' Then 8592 + 205 = 8797, which is oSalesRep.
                                oPayRateAmount = 8432
                                oCustomFields = 8592
                                oSalesRep = 8797
                                oEmployee = 8798
                                oAcctData = 8799
                                oPayMethod = 9139
                                oHoursPerPayPeriod = 9141
                                oHourlyBillingRate = 9149
                                oeTimeEmpID = 9157
                                oeTimeBadgeNum = 9165
                                oeTimeDept = 9175
                                oeTimePayClass = 9196
                                oeTimeHomeTimeClock = 9212
                                oeTimeProfile = 9228
                                oSpecialAllowance1 = 9244
                                oSpecialAllowance2 = 9246
                                oExtra401k = 9248
                                oExtraSpecial1 = 9256
                                oExtraSpecial2 = 9264
                                ' 65 bytes of email end at 9337, the byte version 10 uses for
                                ' DirectDepositActive.
                                oEmail = 9272
                                ' There are 4 slots of 60 bytes: 9338 + 240 = 9578, which is
                                ' oGUID.
                                If ptVersion >= 10 Then
                                    oDirectDepositActive = 9337
                                    oDirDep = 9338
                                    oGUID = 9578
                                    ' After the 16-byte GUID the name parts follow: 9578 + 16 =
                                    ' 9594, then 21 and 16 bytes later, at 9615 and 9631.
                                    oEmployeeLastName = 9594
                                    oEmployeeFirstName = 9615
                                    oEmployeeMiddleInitial = 9631
                                End If
                            Else
                                ' Only this layout carries a date of last raise; the ptVersion >=
                                ' 9 block below sets that field to -1 for the rest.
                                oEmployeeID = 0
                                oIndex = -1
                                oName = 21
                                ' A 31-byte name: 21 + 31 = 52.
                                oAddress1 = 52
                                oAddress2 = 83
                                oCity = 114
                                oState = 135
                                oZipcode = 138
                                oCountry = 151
                                oSocialSecurityNumber = 167
                                oInactive = 179
                                oEmployeeType = 180
                                ' Prior-years data with 8-byte amounts: 189 + 8 = 197, and 197 +
                                ' 240 = 437.
                                oPrevUnused = 189
                                oPrevYrsEE = 197
                                oPrevYrsER = 437
                                oPrevWeeks = 517
                                oPrevHoursLevel = 519
                                oPrevPayLevel = 679
                                ' 839 + 8 × 650 = 6039, which is oPension.
                                oPayroll = 839
                                oPension = 6039
                                oPayFrequency = 6040
                                oDeferred = 6042
                                ' EE: 6099 + 30 × 56 = 7779, which is oER. ER: 7779 + 10 × 56 =
                                ' 8339, which is oW2IDState.
                                oEE = 6099
                                oER = 7779
                                oW2IDState = 8339
                                oW2IDLocal = 8342
                                oStateFilingStatus = 8352
                                oLocalFilingStatus = 8354
                                oFederalFilingStatus = 8356
                                oFederalAllowances = 8358
                                oStateAllowances = 8360
                                oLocalAllowances = 8362
                                oAdditionalFederalWithholding = 8364
                                oAdditionalStateWithholding = 8372
                                oAdditionalLocalWithholding = 8380
                                oPayType = 8388
                                oDateHired = 8390
                                oDateTerminated = 8394
                                ' Falls between DateTerminated at 8394 and Telephone at 8402, 4
                                ' bytes each.
                                oDateLastRaise = 8398
                                oTelephone = 8402
                                ' Twenty 8-byte rates: 8423 + 160 = 8583, which is oCustomFields.
                                ' Then 8583 + 205 = 8788, which is oSalesRep.
                                oPayRateAmount = 8423
                                oCustomFields = 8583
                                oSalesRep = 8788
                                oEmployee = 8789
                                oAcctData = 8790
                                oPayMethod = 9110
                                oHoursPerPayPeriod = 9112
                                oHourlyBillingRate = 9120
                                oeTimeEmpID = 9128
                                oeTimeBadgeNum = 9136
                                oeTimeDept = 9146
                                oeTimePayClass = 9167
                                oeTimeHomeTimeClock = 9183
                                oeTimeProfile = 9199
                                oSpecialAllowance1 = 9215
                                oSpecialAllowance2 = 9217
                                oExtra401k = 9219
                                oExtraSpecial1 = 9227
                                oExtraSpecial2 = 9235
                                ' No later block assigns oEmail, so layouts below 9 keep this -1.
                                oEmail = -1
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' The version branches above assign only the fields their layout has. These trailing
        ' blocks set the newer fields to -1 for older versions, so no field keeps a value from an
        ' earlier call or stays at the Short default of 0. For example, 16 gets -1 here for the
        ' 17-only contact fields.
        If ptVersion < 17 Then
            oNickname = -1
            oPhoneWork = -1
            oPhoneMobile = -1
            oEmailHome = -1
            oEthnicOrigin = -1
            oMaritalStatus = -1
            oEmergencyName = -1
            oEmergencyRelationship = -1
            oEmergencyPhone1 = -1
            oEmergencyPhone2 = -1
            oEmploymentStatus = -1
            oJobTitle = -1
            oJobCode = -1
            oSupervisorGUID = -1
            oDivision = -1
            oLocation = -1
            oDepartment = -1
            oI9VerificationStatus = -1
            oI9VerificationDate = -1
            oNextReviewDate = -1
            oPhotoGUID = -1
        End If
        If ptVersion < 16 Then
            ' This covers the fields that the 14 branch and older branches never assign, from
            ' EmployeeSuffix to SickTimeAccrualCap.
            oEmployeeSuffix = -1
            oBirthDate = -1
            oGender = -1
            oIsMedInsAvail = -1
            oRehireDate = -1
            oIsW2viaEmail = -1
            oExtraSIMPLE = -1
            oExtraR401k = -1
            oExtraIRA = -1
            oExtraRIRA = -1
            oExtra403b = -1
            oExtraR403b = -1
            oExtra457b = -1
            oExtra408k = -1
            oUses401k = -1
            oUsesSIMPLE = -1
            oUsesR401k = -1
            oUsesIRA = -1
            oUsesRIRA = -1
            oUses403b = -1
            oUsesR403b = -1
            oUses457b = -1
            oUses408k = -1
            oVacationAmount = -1
            oSickAmount = -1
            oExtVacAccrualMethod = -1
            oExtSickAccrualMethod = -1
            oExtraMEDFSA = -1
            oExtraDEPJOINTFSA = -1
            oExtraDEPFSA = -1
            oExtraADOPTFSA = -1
            oLastVacAccrualDate = -1
            oLastSickAccrualDate = -1
            oDEPFSAStatus = -1
            oVacationAccrualCap = -1
            oSickTimeAccrualCap = -1
        End If
        If ptVersion < 14 Then
            ' Branches below 14 set no counter position, so this is their only assignment.
            oLastUpdateCounter = -1
        End If
        ' Before version 10 the record has no direct deposit block. With a base of -10000, base
        ' plus slot plus field offset stays negative: the largest sum is -10000 + 3 × 60 + 52 =
        ' -9768. A base of -1 would give 231, which is a real byte inside the record.
        If ptVersion < 10 Then
            oDirectDepositActive = -2
            oDirDep = -10000
            ' Version 10 set these in its nested block; versions below 10 get -1 here.
            oGUID = -1
            oEmployeeLastName = -1
            oEmployeeFirstName = -1
            oEmployeeMiddleInitial = -1
        End If
        ' This block runs after the branches, so only versions below 9 keep the offset set above.
        If ptVersion >= 9 Then
            oDateLastRaise = -1
        End If

        'Set the length variables
        If ptVersion >= 19 Then
            oAmountLength = 20
        Else
            If ptVersion >= 13 Then
                ' 12 bytes for versions 13 to 18, matching gaps such as 11724 to 11736 in version
                ' 16.
                oAmountLength = 12
            Else
                'All previous versions were 8 bytes
                oAmountLength = 8
            End If
        End If

        ' Only the first 5 bytes of an account entry are addressed: the flag byte and the 4-byte
        ' index. Before 11 the stride is 17, and 20 entries take 8799 to 9139 in version 9.
        If ptVersion >= 11 Then
            oAcctDataLength = 5
        Else
            'All previous versions were 17 bytes
            oAcctDataLength = 17
        End If


        ' Direct deposit slot layout: a 2-byte account type, 18 bytes of account, 10 bytes of
        ' routing number, a 2-byte prenote status, a 16-byte GUID (32 to 48), a 4-byte date, and
        ' then an amount of oAmountLength bytes. In version 19 the amount is 20 bytes, so the
        ' allocation method sits at 72 and a slot is 76 bytes.
        If ptVersion >= 19 Then
            oDirDepAccountType = 0
            oDirDepRoutingAccount = 2
            oDirDepRoutingNumber = 20
            oDirDepPrenoteStatus = 30
            oDirDepPrenoteGUID = 32
            oDirDepPrenoteStatusDate = 48
            oDirDepAmountPercentDist = 52
            oDirDepAllocationMethod = 72
            oDirDepLen = 76
        Else
            ' A 12-byte amount from 52 puts the allocation method at 64, and 4 bytes more make a
            ' slot 68 bytes.
            If ptVersion >= 13 Then
                oDirDepAccountType = 0
                oDirDepRoutingAccount = 2
                oDirDepRoutingNumber = 20
                oDirDepPrenoteStatus = 30
                oDirDepPrenoteGUID = 32
                oDirDepPrenoteStatusDate = 48
                oDirDepAmountPercentDist = 52
                oDirDepAllocationMethod = 64
                oDirDepLen = 68
            Else
                ' An 8-byte amount from 52 puts the allocation method at 60, giving a 64-byte
                ' slot.
                If ptVersion >= 11 Then
                    oDirDepAccountType = 0
                    oDirDepRoutingAccount = 2
                    oDirDepRoutingNumber = 20
                    oDirDepPrenoteStatus = 30
                    oDirDepPrenoteGUID = 32
                    oDirDepPrenoteStatusDate = 48
                    oDirDepAmountPercentDist = 52
                    oDirDepAllocationMethod = 60
                    oDirDepLen = 64
                Else
                    ' Before 11 a slot ends after the 8-byte amount at 60 and has no allocation
                    ' method.
                    oDirDepAccountType = 0
                    oDirDepRoutingAccount = 2
                    oDirDepRoutingNumber = 20
                    oDirDepPrenoteStatus = 30
                    oDirDepPrenoteGUID = 32
                    oDirDepPrenoteStatusDate = 48
                    oDirDepAmountPercentDist = 52
                    oDirDepAllocationMethod = -1
                    oDirDepLen = 60
                End If
            End If
        End If

        ' One EE or ER entry from version 16 on is laid out as follows: 1 flag byte, a 4-byte
        ' account index (1 to 5), the CalcOn byte, a 31-byte overlay or name (6 to 37), a 12-byte
        ' amount, 2 bytes (37 to 49 to 51), 6 adjust bytes (51 to 57), and 4 bytes to 61.
        If ptVersion >= 16 Then
            oEEUseCustom = 0
            oEEGLAccountIndex = 1
            oEECalcOn = 5
            oEEOverlay = 6
            oEEAmount = 37
            oEEExtra = 49
            oEEAdjust = 51
            oEEUnused = 57
            oEELen = 61
            oERUseCustom = 0
            oERLiabilityAccountIndex = 1
            oERCalcOn = 5
            oERCalcName = 6
            oERAmount = 37
            oERUnknown = 49
            oERAdjust = 51
            oERExpenseAccountIndex = 57
            oERLen = 61
        Else
            ' Same as 16 but with a 16-byte overlay (6 to 22), so every later field moves back by
            ' 15 and an entry is 46 bytes.
            If ptVersion >= 13 Then
                oEEUseCustom = 0
                oEEGLAccountIndex = 1
                oEECalcOn = 5
                oEEOverlay = 6
                oEEAmount = 22
                oEEExtra = 34
                oEEAdjust = 36
                oEEUnused = 42
                oEELen = 46
                oERUseCustom = 0
                oERLiabilityAccountIndex = 1
                oERCalcOn = 5
                oERCalcName = 6
                oERAmount = 22
                oERUnknown = 34
                oERAdjust = 36
                oERExpenseAccountIndex = 42
                oERLen = 46
            Else
                ' Versions 11 and 12 have no separate amount field; an EE amount is kept in the
                ' 16-byte overlay at 6. The -1 amount offsets are not used by EEAmount, which
                ' reads the overlay for these versions.
                If ptVersion >= 11 Then
                    oEEUseCustom = 0
                    oEEGLAccountIndex = 1
                    oEECalcOn = 5
                    oEEOverlay = 6
                    oEEAmount = -1
                    oEEExtra = -1
                    oEEAdjust = 22
                    oEEUnused = 28
                    ' Entry layout: flag 0, account index 1 to 5, CalcOn 5, overlay 6 to 22,
                    ' adjust 22 to 28, and 4 bytes 28 to 32.
                    oEELen = 32
                    oERUseCustom = 0
                    oERLiabilityAccountIndex = 1
                    oERCalcOn = 5
                    oERCalcName = 6
                    oERAmount = -1
                    oERUnknown = -1
                    oERAdjust = 22
                    oERExpenseAccountIndex = 28
                    oERLen = 32
                Else
                    ' Before version 11 the entry has no account index, and the CalcOn byte and
                    ' overlay start at 17 and 18. The 16-byte overlay runs to the adjust bytes at
                    ' 34.
                    oEEUseCustom = 0
                    oEEGLAccountIndex = -1
                    oEECalcOn = 17
                    oEEOverlay = 18
                    oEEAmount = -1
                    oEEExtra = -1
                    oEEAdjust = 34
                    oEEUnused = 40
                    ' 30 entries of 56 bytes span 1680 bytes, which is oER - oEE in versions 9 and
                    ' 10 and below 9.
                    oEELen = 56
                    oERUseCustom = 0
                    oERLiabilityAccountIndex = -1
                    oERCalcOn = 17
                    oERCalcName = 18
                    oERAmount = -1
                    oERUnknown = -1
                    oERAdjust = 34
                    oERExpenseAccountIndex = 40
                    oERLen = 56
                End If
            End If
        End If
        ' One payroll block from version 13 on is a 12-byte Unused amount, 30 EE amounts (12 to
        ' 372), 10 ER amounts (372 to 492), a 2-byte weeks count, then 20 hours and 20 pay
        ' amounts. That gives 12 + 360 + 120 + 2 + 240 + 240 = 974.
        If ptVersion >= 13 Then
            oPayrollUnused = 0
            oPayrollEE = 12
            oPayrollER = 372
            oPayrollWeeks = 492
            oPayrollHoursLevel = 494
            oPayrollPayLevel = 734
            oPayrollLen = 974
        Else
            ' The same block with 8-byte amounts: 8 + 240 + 80 + 2 + 160 + 160 = 650.
            oPayrollUnused = 0
            ' The block opens with one 8-byte Unused amount, so EE starts at 8, and 8 + 240 = 248
            ' is where ER starts.
            oPayrollEE = 8
            oPayrollER = 248
            oPayrollWeeks = 328
            oPayrollHoursLevel = 330
            oPayrollPayLevel = 490
            oPayrollLen = 650
        End If
        ' The name width is also the distance from oName to oAddress1 in each layout: 41 to 87 in
        ' 16+, 41 to 81 in 11 to 15, and 21 to 52 before 9. For version 9 the gap from 21 to 61
        ' matches 40.
        If ptVersion >= 16 Then
            oNameLength = 46
        Else
            If ptVersion >= 9 Then
                oNameLength = 40
            Else
                oNameLength = 31
            End If
        End If
    End Sub
End Class

End Namespace
