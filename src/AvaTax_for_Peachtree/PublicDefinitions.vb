' Holds fixed lookup values exposed to COM: a journal-type enumeration, a class that maps record
' kinds to data-file names, and a class that maps named status conditions to numeric codes. None
' of these types keeps state, and every property getter returns a literal, so instances can be
' created, shared or discarded freely and members can be read in any order. Nothing here opens a
' file or checks a code; the values only matter where other code uses them. Option Strict Off
' permits implicit narrowing and late-bound calls throughout the file.
Option Strict Off
Option Explicit On

Namespace AvaTax_for_Peachtree
''' <summary>
''' As a standard module it cannot be instantiated, and Visual Basic promotes its nested types to
''' the enclosing namespace. Code in that namespace can therefore write ptj, ptf or bts without the
''' module name.
''' </summary>
Public Module PublicDefinitions
    ''' <summary>
    ''' ComVisible together with the fixed Guid publishes the enumeration to COM under a stable
    ''' identity. Keep the Guid unchanged so that COM clients that already reference this type keep
    ''' resolving it.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> _
    <System.Runtime.InteropServices.Guid("D4F3AEB8-A475-4b17-B50B-27F0F88DA227")> _
    Public Enum ptj
        ''' <summary>
        ''' First member with no initializer, so its value is 0.
        ''' </summary>
        GeneralJournal
        CashReceiptJournal
        CashDisbursementJournal
        SalesJournal
        PurchaseJournal
        ''' <summary>
        ''' Value 5. No member is assigned 6, so casting 6 to ptj yields a value that matches no
        ''' name.
        ''' </summary>
        PayrollJournal
        ''' <summary>
        ''' The explicit 7 breaks the implicit sequence. Inserting a new member above PayrollJournal
        ''' would shift PayrollJournal to 6 but leave this one at 7, so check every value after any
        ''' edit.
        ''' </summary>
        InventoryAdjustmentJournal = 7
        ''' <summary>
        ''' Continues from the explicit 7, giving 8.
        ''' </summary>
        AssemblyAdjustmentJournal
        ''' <summary>
        ''' Explicitly 10, so 9 has no name. The two members after it become 11 and 12.
        ''' </summary>
        PurchaseOrderJournal = 10
        ''' <summary>
        ''' Implicitly 11, one more than PurchaseOrderJournal.
        ''' </summary>
        SalesOrderJournal
        ''' <summary>
        ''' Implicitly 12 and the largest value in the enumeration.
        ''' </summary>
        QuoteJournal
    End Enum

    ''' <summary>
    ''' The three ComClass arguments are the class, interface and event identifiers, in that order,
    ''' and they stay fixed so the COM identity survives rebuilds. Every public property below
    ''' becomes part of the exposed interface, so removing or reordering properties changes what
    ''' existing COM clients see. Each getter returns a bare file name with no folder, so any path
    ''' must be joined by the caller.
    ''' </summary>
    <Microsoft.VisualBasic.ComClass("A94507F2-B561-49d9-BAB7-233F4FDE4D10", "E01E0E1D-911A-433a-A5F0-6EFA83B734FA", "63B23643-8B14-4809-8FB5-7376A5D6CFAA")> Public Class ptf
        ''' <summary>
        ''' Assigning to the property's own name inside Get sets the return value, so no Return
        ''' statement is needed. Every getter in this class and in bts follows the same pattern.
        ''' </summary>
        Public ReadOnly Property Address() As String
            Get
                ' Every literal in this class has a base name of at most eight characters plus a
                ' three-letter extension. New entries can keep to that shape.
                Address = "Address.dat"
            End Get
        End Property
        Public ReadOnly Property Aflocat() As String
            Get
                Aflocat = "Aflocat.dat"
            End Get
        End Property
        Public ReadOnly Property Alarm() As String
            Get
                Alarm = "Alarm.dat"
            End Get
        End Property
        Public ReadOnly Property Alert() As String
            Get
                Alert = "Alert.dat"
            End Get
        End Property
        ''' <summary>
        ''' Returns BudgetAr.dat, not the Budget.dat returned by Budget. The two getters lead to
        ''' different files even though their names share a stem.
        ''' </summary>
        Public ReadOnly Property ArchivedBudgetSummary() As String
            Get
                ArchivedBudgetSummary = "BudgetAr.dat"
            End Get
        End Property
        ''' <summary>
        ''' Returns ChartAr.dat, a different file from the Chart.dat returned by Chart.
        ''' </summary>
        Public ReadOnly Property ArchivedChartSummary() As String
            Get
                ArchivedChartSummary = "ChartAr.dat"
            End Get
        End Property
        ''' <summary>
        ''' Returns PeriodAr.dat; no property in this class returns a file without the Ar suffix for
        ''' this stem.
        ''' </summary>
        Public ReadOnly Property ArchivedPeriodData() As String
            Get
                ArchivedPeriodData = "PeriodAr.dat"
            End Get
        End Property
        ''' <summary>
        ''' The file name is an abbreviation (Attchmnt), so searching for the property name will not
        ''' find the file.
        ''' </summary>
        Public ReadOnly Property Attachment() As String
            Get
                Attachment = "Attchmnt.dat"
            End Get
        End Property
        ''' <summary>
        ''' Returns AtmntBdl.dat, which is spelled differently from the Attchmnt.dat of Attachment.
        ''' </summary>
        Public ReadOnly Property AttachmentBundle() As String
            Get
                AttachmentBundle = "AtmntBdl.dat"
            End Get
        End Property
        Public ReadOnly Property AuditTrail() As String
            Get
                AuditTrail = "Audittr.dat"
            End Get
        End Property
        Public ReadOnly Property AverageDayToPay() As String
            Get
                AverageDayToPay = "AvgDTPay.dat"
            End Get
        End Property
        Public ReadOnly Property BankReconciliation() As String
            Get
                BankReconciliation = "Bankrec.dat"
            End Get
        End Property
        Public ReadOnly Property BOMHistory() As String
            Get
                BOMHistory = "BOMHist.dat"
            End Get
        End Property
        Public ReadOnly Property BOMItems() As String
            Get
                BOMItems = "BOMItems.dat"
            End Get
        End Property
        Public ReadOnly Property Budget() As String
            Get
                ' Budget.dat and BDDetail.dat, returned by the next property, are separate files.
                ' The detail file does not reuse the Budget stem.
                Budget = "Budget.dat"
            End Get
        End Property
        Public ReadOnly Property BudgetDetail() As String
            Get
                BudgetDetail = "BDDetail.dat"
            End Get
        End Property
        Public ReadOnly Property CashFlow() As String
            Get
                CashFlow = "CashFlow.dat"
            End Get
        End Property
        Public ReadOnly Property CashFlowAccount() As String
            Get
                CashFlowAccount = "CFAcct.dat"
            End Get
        End Property
        Public ReadOnly Property CashFlowTransaction() As String
            Get
                CashFlowTransaction = "CFTrans.dat"
            End Get
        End Property
        Public ReadOnly Property ChangeOrder() As String
            Get
                ' Returns ChgOrder.dat, whereas ChangeOrderDetail returns CODetail.dat. The two
                ' related files use different abbreviations.
                ChangeOrder = "ChgOrder.dat"
            End Get
        End Property
        Public ReadOnly Property ChangeOrderDetail() As String
            Get
                ChangeOrderDetail = "CODetail.dat"
            End Get
        End Property
        Public ReadOnly Property Chart() As String
            Get
                Chart = "Chart.dat"
            End Get
        End Property
        ''' <summary>
        ''' The property name and the file name differ: CompanyInformation maps to Company.dat.
        ''' </summary>
        Public ReadOnly Property CompanyInformation() As String
            Get
                CompanyInformation = "Company.dat"
            End Get
        End Property
        ''' <summary>
        ''' Maps to the plural Contacts.dat while the property name is singular. Building the name
        ''' from the property name would give Contact.dat, which is a different file.
        ''' </summary>
        Public ReadOnly Property Contact() As String
            Get
                Contact = "Contacts.dat"
            End Get
        End Property
        ''' <summary>
        ''' CostCode maps to Cost.dat, dropping the Code part of the property name.
        ''' </summary>
        Public ReadOnly Property CostCode() As String
            Get
                CostCode = "Cost.dat"
            End Get
        End Property
        Public ReadOnly Property Customer() As String
            Get
                Customer = "Customer.dat"
            End Get
        End Property
        Public ReadOnly Property DefaultPayrollFields() As String
            Get
                DefaultPayrollFields = "DefPRFld.dat"
            End Get
        End Property
        Public ReadOnly Property EarningSummary() As String
            Get
                EarningSummary = "EarnSumm.dat"
            End Get
        End Property
        ''' <summary>
        ''' ESPRFld.dat and ESWage.dat, returned by the next property, share the ES prefix.
        ''' EmployeePayrollFields uses EmpPRFld.dat instead, so the prefixes are not
        ''' interchangeable.
        ''' </summary>
        Public ReadOnly Property EarningSummaryPRFields() As String
            Get
                EarningSummaryPRFields = "ESPRFld.dat"
            End Get
        End Property
        Public ReadOnly Property EarningSummaryWage() As String
            Get
                EarningSummaryWage = "ESWage.dat"
            End Get
        End Property
        Public ReadOnly Property Employee() As String
            Get
                Employee = "Employee.dat"
            End Get
        End Property
        Public ReadOnly Property EmployeePayInfo() As String
            Get
                EmployeePayInfo = "EmpPayIf.dat"
            End Get
        End Property
        Public ReadOnly Property EmployeePayrollFields() As String
            Get
                EmployeePayrollFields = "EmpPRFld.dat"
            End Get
        End Property
        ''' <summary>
        ''' EmployeeReview maps to Review.dat, with no employee prefix in the file name.
        ''' </summary>
        Public ReadOnly Property EmployeeReview() As String
            Get
                EmployeeReview = "Review.dat"
            End Get
        End Property
        Public ReadOnly Property EventLog() As String
            Get
                EventLog = "EventLog.dat"
            End Get
        End Property
        Public ReadOnly Property General() As String
            Get
                General = "General.dat"
            End Get
        End Property
        Public ReadOnly Property GroupData() As String
            Get
                GroupData = "GrpData.dat"
            End Get
        End Property
        Public ReadOnly Property InventoryChain() As String
            Get
                InventoryChain = "InvChain.dat"
            End Get
        End Property
        Public ReadOnly Property InventoryComponent() As String
            Get
                InventoryComponent = "InvComp.dat"
            End Get
        End Property
        Public ReadOnly Property InventoryCost() As String
            Get
                InventoryCost = "InvCost.dat"
            End Get
        End Property
        ''' <summary>
        ''' Job returns Project.dat. Deriving the file from the property name would point at a
        ''' Job.dat that no property here names.
        ''' </summary>
        Public ReadOnly Property Job() As String
            Get
                Job = "Project.dat"
            End Get
        End Property
        Public ReadOnly Property JobEstimate() As String
            Get
                JobEstimate = "JobEst.dat"
            End Get
        End Property
        ''' <summary>
        ''' JrnlHdr and JrnlRow, returned by the next property, are separate files. Here the file
        ''' base names match the property names exactly.
        ''' </summary>
        Public ReadOnly Property JrnlHdr() As String
            Get
                JrnlHdr = "JrnlHdr.dat"
            End Get
        End Property
        Public ReadOnly Property JrnlRow() As String
            Get
                JrnlRow = "JrnlRow.dat"
            End Get
        End Property
        Public ReadOnly Property JrnlSerialNumber() As String
            Get
                JrnlSerialNumber = "JrnlSNo.dat"
            End Get
        End Property
        Public ReadOnly Property LineItem() As String
            Get
                LineItem = "LineItem.dat"
            End Get
        End Property
        ''' <summary>
        ''' MemorizedJrnlHdr returns STxHdr.dat with an upper-case T, but MemorizedJrnlRow returns
        ''' StxRow.dat with a lower-case t. An ordinal, case-sensitive string comparison treats the
        ''' two stems differently.
        ''' </summary>
        Public ReadOnly Property MemorizedJrnlHdr() As String
            Get
                MemorizedJrnlHdr = "STxHdr.dat"
            End Get
        End Property
        Public ReadOnly Property MemorizedJrnlRow() As String
            Get
                MemorizedJrnlRow = "StxRow.dat"
            End Get
        End Property
        ''' <summary>
        ''' Phase.dat sits beside Cost.dat from CostCode; both drop the Code suffix of their
        ''' property names.
        ''' </summary>
        Public ReadOnly Property PhaseCode() As String
            Get
                PhaseCode = "Phase.dat"
            End Get
        End Property
        Public ReadOnly Property QuantityDiscount() As String
            Get
                QuantityDiscount = "QtyDisc.dat"
            End Get
        End Property
        Public ReadOnly Property RaiseHistory() As String
            Get
                RaiseHistory = "RaiseHst.dat"
            End Get
        End Property
        Public ReadOnly Property ReceiptTag() As String
            Get
                ReceiptTag = "RecptTag.dat"
            End Get
        End Property
        ''' <summary>
        ''' RecurringTransaction maps to RecurEx.dat, which has no obvious link to the property
        ''' name.
        ''' </summary>
        Public ReadOnly Property RecurringTransaction() As String
            Get
                RecurringTransaction = "RecurEx.dat"
            End Get
        End Property
        Public ReadOnly Property Roles() As String
            Get
                Roles = "Roles.dat"
            End Get
        End Property
        ''' <summary>
        ''' SalesTaxCode maps to TaxCode.dat. This is distinct from TaxAuth.dat and TaxTable.dat,
        ''' returned further down.
        ''' </summary>
        Public ReadOnly Property SalesTaxCode() As String
            Get
                SalesTaxCode = "TaxCode.dat"
            End Get
        End Property
        Public ReadOnly Property StatusCode() As String
            Get
                StatusCode = "StatCode.dat"
            End Get
        End Property
        Public ReadOnly Property StatusHistory() As String
            Get
                StatusHistory = "StatHist.dat"
            End Get
        End Property
        Public ReadOnly Property StatusNote() As String
            Get
                StatusNote = "StatNote.dat"
            End Get
        End Property
        Public ReadOnly Property SystemPreferences() As String
            Get
                SystemPreferences = "SysPref.dat"
            End Get
        End Property
        Public ReadOnly Property TaxAuthority() As String
            Get
                TaxAuthority = "TaxAuth.dat"
            End Get
        End Property
        Public ReadOnly Property TaxTable() As String
            Get
                TaxTable = "TaxTable.dat"
            End Get
        End Property
        ''' <summary>
        ''' Ticket.dat is a different file from WorkTkt.dat, which WorkTicket returns. Choose the
        ''' property by the file needed, not by the shared word.
        ''' </summary>
        Public ReadOnly Property Ticket() As String
            Get
                Ticket = "Ticket.dat"
            End Get
        End Property
        Public ReadOnly Property UnitMeasure() As String
            Get
                UnitMeasure = "UnitMeas.dat"
            End Get
        End Property
        Public ReadOnly Property UPSInfo() As String
            Get
                UPSInfo = "UPSInfo.dat"
            End Get
        End Property
        Public ReadOnly Property UPSShipment() As String
            Get
                UPSShipment = "UPSShip.dat"
            End Get
        End Property
        ''' <summary>
        ''' User returns Permiss.dat, while UserRole returns UserRole.dat. The user file name does
        ''' not follow the property name.
        ''' </summary>
        Public ReadOnly Property User() As String
            Get
                User = "Permiss.dat"
            End Get
        End Property
        Public ReadOnly Property UserRole() As String
            Get
                UserRole = "UserRole.dat"
            End Get
        End Property
        Public ReadOnly Property Vendor() As String
            Get
                Vendor = "Vendor.dat"
            End Get
        End Property
        Public ReadOnly Property VendorInsurance() As String
            Get
                VendorInsurance = "VendIns.dat"
            End Get
        End Property
        Public ReadOnly Property WorkTicket() As String
            Get
                WorkTicket = "WorkTkt.dat"
            End Get
        End Property
        ''' <summary>
        ''' This is the only literal written entirely in upper case. A case-sensitive comparison
        ''' against a mixed-case name such as PayMethd.dat fails, while comparisons that ignore case
        ''' still match.
        ''' </summary>
        Public ReadOnly Property PaymentMethods() As String
            Get
                PaymentMethods = "PAYMETHD.DAT"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Exposes numeric status codes as named read-only Short properties under its own fixed COM
    ''' identifiers. Callers need an instance, for example New bts().EndOfFile, because the
    ''' properties are not Shared. No value here is repeated, so each code maps back to at most one
    ''' name.
    ''' </summary>
    <Microsoft.VisualBasic.ComClass("217D9528-EE99-490a-8833-82FC0082A500", "9BF52B1C-6E33-455d-A921-A714471D1FBE", "90349397-AD98-4157-96B5-F4BB8CC784D6")> Public Class bts
        ''' <summary>
        ''' Zero is the only value in this class that does not name an error condition, so a test
        ''' against OK separates success from every other listed code.
        ''' </summary>
        Public ReadOnly Property OK() As Short
            Get
                OK = 0
            End Get
        End Property
        ''' <summary>
        ''' The sequence starts at 2; no property returns 1. A lookup that searches all properties
        ''' for a returned value of 1 finds no name.
        ''' </summary>
        Public ReadOnly Property IOError() As Short
            Get
                IOError = 2
            End Get
        End Property
        Public ReadOnly Property FileNotOpened() As Short
            Get
                FileNotOpened = 3
            End Get
        End Property
        ''' <summary>
        ''' Value 4; it is a separate code from EndOfFile (9), so the two conditions can be told
        ''' apart by value alone.
        ''' </summary>
        Public ReadOnly Property KeyValueNotFound() As Short
            Get
                KeyValueNotFound = 4
            End Get
        End Property
        Public ReadOnly Property DuplicateKeyValue() As Short
            Get
                DuplicateKeyValue = 5
            End Get
        End Property
        Public ReadOnly Property InvalidKeyNumber() As Short
            Get
                InvalidKeyNumber = 6
            End Get
        End Property
        Public ReadOnly Property DifferentKeyNumber() As Short
            Get
                DifferentKeyNumber = 7
            End Get
        End Property
        Public ReadOnly Property InvalidPositioning() As Short
            Get
                InvalidPositioning = 8
            End Get
        End Property
        ''' <summary>
        ''' Value 9. A loop that reads records until a non-OK code appears must treat this code
        ''' separately from real failures.
        ''' </summary>
        Public ReadOnly Property EndOfFile() As Short
            Get
                EndOfFile = 9
            End Get
        End Property
        Public ReadOnly Property ModifiableKeyValueError() As Short
            Get
                ModifiableKeyValueError = 10
            End Get
        End Property
        Public ReadOnly Property InvalidFileName() As Short
            Get
                InvalidFileName = 11
            End Get
        End Property
        Public ReadOnly Property FileNotFound() As Short
            Get
                FileNotFound = 12
            End Get
        End Property
        Public ReadOnly Property ExtendedFileError() As Short
            Get
                ExtendedFileError = 13
            End Get
        End Property
        Public ReadOnly Property PreImageOpenError() As Short
            Get
                PreImageOpenError = 14
            End Get
        End Property
        Public ReadOnly Property PreImageIOError() As Short
            Get
                PreImageIOError = 15
            End Get
        End Property
        Public ReadOnly Property ExpansionError() As Short
            Get
                ExpansionError = 16
            End Get
        End Property
        Public ReadOnly Property CloseError() As Short
            Get
                CloseError = 17
            End Get
        End Property
        Public ReadOnly Property DiskFull() As Short
            Get
                DiskFull = 18
            End Get
        End Property
        Public ReadOnly Property UnrecoverableError() As Short
            Get
                UnrecoverableError = 19
            End Get
        End Property
        Public ReadOnly Property RecordManagerInactive() As Short
            Get
                RecordManagerInactive = 20
            End Get
        End Property
        Public ReadOnly Property KeyBufferTooShort() As Short
            Get
                KeyBufferTooShort = 21
            End Get
        End Property
        ''' <summary>
        ''' Despite the name, the getter returns the code 22, not a length. The same holds for
        ''' PositionBlockLength (23) and NumberOfKeys (26) below.
        ''' </summary>
        Public ReadOnly Property DataBufferLength() As Short
            Get
                DataBufferLength = 22
            End Get
        End Property
        Public ReadOnly Property PositionBlockLength() As Short
            Get
                PositionBlockLength = 23
            End Get
        End Property
        Public ReadOnly Property PageSizeError() As Short
            Get
                PageSizeError = 24
            End Get
        End Property
        Public ReadOnly Property CreateIOError() As Short
            Get
                CreateIOError = 25
            End Get
        End Property
        ''' <summary>
        ''' Returns the code 26, not a count of keys.
        ''' </summary>
        Public ReadOnly Property NumberOfKeys() As Short
            Get
                NumberOfKeys = 26
            End Get
        End Property
        Public ReadOnly Property InvalidKeyPosition() As Short
            Get
                InvalidKeyPosition = 27
            End Get
        End Property
        Public ReadOnly Property InvalidRecordLength() As Short
            Get
                InvalidRecordLength = 28
            End Get
        End Property
        Public ReadOnly Property InvalidKeyLength() As Short
            Get
                InvalidKeyLength = 29
            End Get
        End Property
        ''' <summary>
        ''' Value 30, continuing the unbroken run from 2 up to 32.
        ''' </summary>
        Public ReadOnly Property NotABtrieveFile() As Short
            Get
                NotABtrieveFile = 30
            End Get
        End Property
        Public ReadOnly Property FileAlreadyExtended() As Short
            Get
                FileAlreadyExtended = 31
            End Get
        End Property
        Public ReadOnly Property ExtendIOError() As Short
            Get
                ExtendIOError = 32
            End Get
        End Property
        ''' <summary>
        ''' Jumps from 32 to 34, so no property returns 33.
        ''' </summary>
        Public ReadOnly Property InvalidExtensionName() As Short
            Get
                InvalidExtensionName = 34
            End Get
        End Property
        Public ReadOnly Property DirectoryError() As Short
            Get
                DirectoryError = 35
            End Get
        End Property
        Public ReadOnly Property TransactionError() As Short
            Get
                TransactionError = 36
            End Get
        End Property
        Public ReadOnly Property TransactionIsActive() As Short
            Get
                TransactionIsActive = 37
            End Get
        End Property
        Public ReadOnly Property TransactionControlFileIOError() As Short
            Get
                TransactionControlFileIOError = 38
            End Get
        End Property
        Public ReadOnly Property EndAbortTransactionError() As Short
            Get
                EndAbortTransactionError = 39
            End Get
        End Property
        Public ReadOnly Property MaximumNumberOfTransactionFilesExceeded() As Short
            Get
                MaximumNumberOfTransactionFilesExceeded = 40
            End Get
        End Property
        ''' <summary>
        ''' Value 41. The run from 34 through 69 continues without gaps.
        ''' </summary>
        Public ReadOnly Property OperationNotAllowed() As Short
            Get
                OperationNotAllowed = 41
            End Get
        End Property
        Public ReadOnly Property IncompleteAcceleratedAccess() As Short
            Get
                IncompleteAcceleratedAccess = 42
            End Get
        End Property
        Public ReadOnly Property InvalidRecordAddress() As Short
            Get
                InvalidRecordAddress = 43
            End Get
        End Property
        Public ReadOnly Property NullKeyPath() As Short
            Get
                NullKeyPath = 44
            End Get
        End Property
        Public ReadOnly Property InconsistentKeyFlags() As Short
            Get
                InconsistentKeyFlags = 45
            End Get
        End Property
        Public ReadOnly Property AccessToFileDenied() As Short
            Get
                AccessToFileDenied = 46
            End Get
        End Property
        Public ReadOnly Property MaximumOpenFiles() As Short
            Get
                MaximumOpenFiles = 47
            End Get
        End Property
        Public ReadOnly Property InvalidAlternateSequenceDefinition() As Short
            Get
                InvalidAlternateSequenceDefinition = 48
            End Get
        End Property
        Public ReadOnly Property KeyTypeError() As Short
            Get
                KeyTypeError = 49
            End Get
        End Property
        Public ReadOnly Property OwnerAlreadySet() As Short
            Get
                OwnerAlreadySet = 50
            End Get
        End Property
        Public ReadOnly Property InvalidOwner() As Short
            Get
                InvalidOwner = 51
            End Get
        End Property
        Public ReadOnly Property ErrorWritingCache() As Short
            Get
                ErrorWritingCache = 52
            End Get
        End Property
        Public ReadOnly Property InvalidInterface() As Short
            Get
                InvalidInterface = 53
            End Get
        End Property
        Public ReadOnly Property VariablePageError() As Short
            Get
                VariablePageError = 54
            End Get
        End Property
        Public ReadOnly Property AutoincrementError() As Short
            Get
                AutoincrementError = 55
            End Get
        End Property
        Public ReadOnly Property IncompleteIndex() As Short
            Get
                IncompleteIndex = 56
            End Get
        End Property
        Public ReadOnly Property ExpandedMemoryError() As Short
            Get
                ExpandedMemoryError = 57
            End Get
        End Property
        Public ReadOnly Property CompressionBufferTooShort() As Short
            Get
                CompressionBufferTooShort = 58
            End Get
        End Property
        Public ReadOnly Property FileAlreadyExists() As Short
            Get
                FileAlreadyExists = 59
            End Get
        End Property
        Public ReadOnly Property RejectCountReached() As Short
            Get
                RejectCountReached = 60
            End Get
        End Property
        Public ReadOnly Property WorkSpaceTooSmall() As Short
            Get
                WorkSpaceTooSmall = 61
            End Get
        End Property
        Public ReadOnly Property IncorrectDescription() As Short
            Get
                IncorrectDescription = 62
            End Get
        End Property
        Public ReadOnly Property InvalidExtendedInsertBuffer() As Short
            Get
                InvalidExtendedInsertBuffer = 63
            End Get
        End Property
        Public ReadOnly Property FilterLimitReached() As Short
            Get
                FilterLimitReached = 64
            End Get
        End Property
        Public ReadOnly Property IncorrectFieldOffset() As Short
            Get
                IncorrectFieldOffset = 65
            End Get
        End Property
        Public ReadOnly Property MaximumNumberOfOpenDatabaseExceeded() As Short
            Get
                MaximumNumberOfOpenDatabaseExceeded = 66
            End Get
        End Property
        Public ReadOnly Property CannotOpenSqlDataDictionary() As Short
            Get
                CannotOpenSqlDataDictionary = 67
            End Get
        End Property
        Public ReadOnly Property RIDeleteCascadeOperation() As Short
            Get
                RIDeleteCascadeOperation = 68
            End Get
        End Property
        ''' <summary>
        ''' Value 69, the last value before the next gap.
        ''' </summary>
        Public ReadOnly Property DamagedRecordEncounteredOnCascade() As Short
            Get
                DamagedRecordEncounteredOnCascade = 69
            End Get
        End Property
        ''' <summary>
        ''' Jumps from 69 to 71, so 70 has no name.
        ''' </summary>
        Public ReadOnly Property RIDefinitionViolation() As Short
            Get
                RIDefinitionViolation = 71
            End Get
        End Property
        Public ReadOnly Property CannotOpenReferencedFile() As Short
            Get
                CannotOpenReferencedFile = 72
            End Get
        End Property
        Public ReadOnly Property RIDefinitionNotSynchronized() As Short
            Get
                RIDefinitionNotSynchronized = 73
            End Get
        End Property
        ''' <summary>
        ''' Value 74. The next property skips 75.
        ''' </summary>
        Public ReadOnly Property AutomaticTransactionAbort() As Short
            Get
                AutomaticTransactionAbort = 74
            End Get
        End Property
        ''' <summary>
        ''' Jumps from 74 to 76, so no property returns 75.
        ''' </summary>
        Public ReadOnly Property ConflictOnReferencedFile() As Short
            Get
                ConflictOnReferencedFile = 76
            End Get
        End Property
        Public ReadOnly Property WaitErrorEncountered() As Short
            Get
                WaitErrorEncountered = 77
            End Get
        End Property
        Public ReadOnly Property DeadlockDetected() As Short
            Get
                DeadlockDetected = 78
            End Get
        End Property
        Public ReadOnly Property ProgrammingError() As Short
            Get
                ProgrammingError = 79
            End Get
        End Property
        Public ReadOnly Property RecordConflict() As Short
            Get
                RecordConflict = 80
            End Get
        End Property
        Public ReadOnly Property LockError() As Short
            Get
                LockError = 81
            End Get
        End Property
        Public ReadOnly Property LostPosition() As Short
            Get
                LostPosition = 82
            End Get
        End Property
        Public ReadOnly Property ReadOutsideTransaction() As Short
            Get
                ReadOutsideTransaction = 83
            End Get
        End Property
        ''' <summary>
        ''' RecordLocked (84) and FileLocked (85) are adjacent but separate codes. Checking only one
        ''' of them misses the other condition.
        ''' </summary>
        Public ReadOnly Property RecordLocked() As Short
            Get
                RecordLocked = 84
            End Get
        End Property
        Public ReadOnly Property FileLocked() As Short
            Get
                FileLocked = 85
            End Get
        End Property
        Public ReadOnly Property FileTableFull() As Short
            Get
                FileTableFull = 86
            End Get
        End Property
        Public ReadOnly Property HandleTableFull() As Short
            Get
                HandleTableFull = 87
            End Get
        End Property
        ''' <summary>
        ''' Value 88, the last before the gap at 89.
        ''' </summary>
        Public ReadOnly Property IncompatibleModeError() As Short
            Get
                IncompatibleModeError = 88
            End Get
        End Property
        ''' <summary>
        ''' Jumps from 88 to 90, so 89 matches no property.
        ''' </summary>
        Public ReadOnly Property RedirectionDeviceTableFull() As Short
            Get
                RedirectionDeviceTableFull = 90
            End Get
        End Property
        Public ReadOnly Property ServerError() As Short
            Get
                ServerError = 91
            End Get
        End Property
        Public ReadOnly Property TransactionTableFull() As Short
            Get
                TransactionTableFull = 92
            End Get
        End Property
        Public ReadOnly Property IncompatibleLockType() As Short
            Get
                IncompatibleLockType = 93
            End Get
        End Property
        Public ReadOnly Property PermissionError() As Short
            Get
                PermissionError = 94
            End Get
        End Property
        Public ReadOnly Property SessionNoLongerValid() As Short
            Get
                SessionNoLongerValid = 95
            End Get
        End Property
        Public ReadOnly Property CommunicationsEnvironmentError() As Short
            Get
                CommunicationsEnvironmentError = 96
            End Get
        End Property
        Public ReadOnly Property DataMessageTooSmall() As Short
            Get
                DataMessageTooSmall = 97
            End Get
        End Property
        Public ReadOnly Property InternalTransactionError() As Short
            Get
                InternalTransactionError = 98
            End Get
        End Property
        Public ReadOnly Property CannotAccessNetWareRuntime() As Short
            Get
                CannotAccessNetWareRuntime = 99
            End Get
        End Property
        Public ReadOnly Property NoCacheBuffersAvailable() As Short
            Get
                NoCacheBuffersAvailable = 100
            End Get
        End Property
        Public ReadOnly Property InsufficientOperatingSystemMemory() As Short
            Get
                InsufficientOperatingSystemMemory = 101
            End Get
        End Property
        Public ReadOnly Property InsufficientStackSpace() As Short
            Get
                InsufficientStackSpace = 102
            End Get
        End Property
        ''' <summary>
        ''' Value 103. The following property skips 104.
        ''' </summary>
        Public ReadOnly Property ChunkOffsetTooBig() As Short
            Get
                ChunkOffsetTooBig = 103
            End Get
        End Property
        ''' <summary>
        ''' Jumps from 103 to 105, leaving 104 unnamed. The gaps in this class are therefore 1, 33,
        ''' 70, 75, 89 and 104.
        ''' </summary>
        Public ReadOnly Property VariableTailAllocationNotSpecified() As Short
            Get
                VariableTailAllocationNotSpecified = 105
            End Get
        End Property
        Public ReadOnly Property CannotGetNextChunk() As Short
            Get
                CannotGetNextChunk = 106
            End Get
        End Property
        ''' <summary>
        ''' Value 107, the largest code in this class and well within the Short range of -32768 to
        ''' 32767. Any status above 107 matches no property.
        ''' </summary>
        Public ReadOnly Property ChunkOperationCannotBePerformed() As Short
            Get
                ChunkOperationCannotBePerformed = 107
            End Get
        End Property
    End Class
End Module
End Namespace
