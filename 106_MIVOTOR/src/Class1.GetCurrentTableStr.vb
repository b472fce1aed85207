' Maps a table name to a hard-coded column layout, so callers get each column's name, type code,
' width and decimals without asking the database. One function holds a chain of name tests, each
' building a fresh jagged array for its table. Where a layout carries the identity flag, it is on
' the column at index 0. Related header and detail layouts repeat the header's key at index 0, as
' PAYMST's PayID reappears as PayId in PAYDET, PAYSUBDET and PAYRETURN. Widths written as IDLEN or
' VK_CAPS follow those constants rather than literals.
Imports System.ComponentModel
Imports System.XML
Imports MIVOTOR.SLCore
Partial Public Class Class1
    ''' <summary>
    ''' Returns the column layout of one table as a jagged String array, with one inner array per
    ''' column in the order listed here: name, type code, width, decimals and, on a few key columns
    ''' only, an identity flag. No return type is declared, so the result is typed Object and
    ''' callers must cast it back to String()(). A column's position is its array index, so
    ''' inserting a column mid-list shifts the index of every later column for any caller that reads
    ''' by position.
    ''' </summary>
    Public Shared Function GetCurrentTableStr(ByVal cTableName As String)
        ' The name is upper-cased and trimmed before matching, so " journal " and "Journal" both
        ' select the JOURNAL layout. Every name tested below must therefore be written as an
        ' upper-case literal; a literal with any lower-case letter could never match.
        cTableName = Trim(UCase(cTableName))
        ' This starts as a one-slot array whose only entry is Nothing. When no branch matches,
        ' that array is returned unchanged, so an unknown table name yields one Nothing entry
        ' rather than an empty array or an exception. Callers must check element 0 for Nothing
        ' before reading its fields.
        Dim TblStr(0)() As String
        ' The branches are tested in order and the first equal name wins. Each name appears only
        ' once, so the order affects only how many comparisons run before a match.
        If cTableName = "USERGRPMST" Then
            ' ReDim takes the upper bound, not the count, so ReDim TblStr(1) makes two slots, 0
            ' and 1. In each branch the bound must equal the highest index assigned below it. A
            ' lower bound throws IndexOutOfRangeException on the extra assignment. A higher bound
            ' leaves trailing Nothing entries that a caller looping to the upper bound would read
            ' as columns.
            ReDim TblStr(1)
            ' The fifth element, True, marks the identity column. Only key columns carry it, so
            ' rows have four or five elements, and any reader must check a row's Length before
            ' reading index 4. Numbers and True are stored as their string forms ("10", "0",
            ' "True") by implicit conversion, which compiles only with Option Strict Off. Widths
            ' and decimals therefore come back as text and must be parsed by the caller.
            TblStr(0) = New String() {"groupId", "N", IDLEN, 0, True}
            ' Name is 40 wide, the same as FASMAST's Name at index 1.
            TblStr(1) = New String() {"Name", "C", 40, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "ACCGRPMST" Then
            ' Twelve columns, indices 0 to 11. AccgrpId carries the identity flag. Agent and
            ' AgentId at 9 and 10 pair a text column with a numeric one, as FASMAST's Agent and
            ' AgentID do at 55 and 56. MobNo here is coded "N", while FASMAST's Mobile is "C" 40,
            ' so a value moved between them changes representation.
            ReDim TblStr(11)
            TblStr(0) = New String() {"AccgrpId", "N", 10, 0, True}
            TblStr(1) = New String() {"GrpName", "C", 40, 0}
            TblStr(2) = New String() {"ContPerson", "C", 40, 0}
            TblStr(3) = New String() {"Addr1", "C", 40, 0}
            TblStr(4) = New String() {"Addr2", "C", 40, 0}
            TblStr(5) = New String() {"Addr3", "C", 40, 0}
            TblStr(6) = New String() {"City", "C", 40, 0}
            TblStr(7) = New String() {"PhoneNo", "C", 40, 0}
            TblStr(8) = New String() {"MobNo", "N", 10, 0}
            TblStr(9) = New String() {"Agent", "C", 40, 0}
            TblStr(10) = New String() {"AgentId", "N", 10, 0}
            TblStr(11) = New String() {"DOJ", "D", 10, 0}
        ElseIf cTableName = "JOURNAL" Then
            ' ReDim TblStr(35) gives 36 columns, indices 0 to 35. Appending a column means raising
            ' this bound to 36 along with adding the new TblStr(36) line.
            ReDim TblStr(35)
            ' JOURNAL and LSTYEARJRNL share the names Voucher, VoucherChr, SubVoucher, Date,
            ' Amount, Code, AdjVchrNo and AdjVchrChr, but not all positions and widths. VoucherChr
            ' is 6 wide here and 3 there. Code sits at 8 here and 7 there, and AdjVchrNo at 20
            ' here and 8 there. Code that moves rows between the two must match columns by name,
            ' not by index.
            TblStr(0) = New String() {"Voucher", "N", 6, 0}
            TblStr(1) = New String() {"VoucherChr", "C", 6, 0}
            TblStr(2) = New String() {"SubVoucher", "N", 6, 0}
            TblStr(3) = New String() {"Date", "D", 10, 0}
            TblStr(4) = New String() {"DRAC", "N", 10, 0}
            TblStr(5) = New String() {"CRAC", "N", 10, 0}
            TblStr(6) = New String() {"Amount", "N", 14, 2}
            TblStr(7) = New String() {"Narration", "C", 200, 0}
            ' Code is "C" 3 here, as in BRSMST, OPNRECONCHQ, TDS16ADET, LSTYEARJRNL and the
            ' BSINVOICE layouts, but it is "C" 6 in NOTEMST and "N" 10 in SCHEDULES.
            TblStr(8) = New String() {"Code", "C", 3, 0}
            TblStr(9) = New String() {"Cheque", "C", 12, 0}
            TblStr(10) = New String() {"ChqDt", "D", 10, 0}
            TblStr(11) = New String() {"ChqBank", "C", 30, 0}
            TblStr(12) = New String() {"ChqType", "C", 2, 0}
            TblStr(13) = New String() {"ClearingDt", "D", 10, 0}
            ' PaySlip at 14 is coded "D", while PayInSlip at 35, like PayInSlip in OPNRECONCHQ, is
            ' coded "N".
            TblStr(14) = New String() {"PaySlip", "D", 10, 0}
            TblStr(15) = New String() {"BRS_mark", "C", 1, 0}
            TblStr(16) = New String() {"BRS_date", "D", 10, 0}
            ' Point is "N" 10 here and in every other layout that carries it except BSINVOICEMST,
            ' which sizes it with IDLEN.
            TblStr(17) = New String() {"Point", "N", 10, 0}
            TblStr(18) = New String() {"DocNo", "N", 10, 0}
            TblStr(19) = New String() {"DocChr", "C", 6, 0}
            TblStr(20) = New String() {"AdjVchrNo", "N", 10, 0}
            TblStr(21) = New String() {"AdjVchrChr", "C", 6, 0}
            ' RefRate1 keeps four decimals while RefRate2 and RefRate3 keep two, so the three
            ' rates cannot share one display mask.
            TblStr(22) = New String() {"RefRate1", "N", 10, 4}
            TblStr(23) = New String() {"RefRate2", "N", 10, 2}
            TblStr(24) = New String() {"RefRate3", "N", 10, 2}
            TblStr(25) = New String() {"RefAmt1", "N", 14, 2}
            TblStr(26) = New String() {"RefAmt2", "N", 14, 2}
            TblStr(27) = New String() {"RefAmt3", "N", 14, 2}
            TblStr(28) = New String() {"RefName", "C", 30, 0}
            TblStr(29) = New String() {"Qty1", "N", 10, 0}
            TblStr(30) = New String() {"Qty2", "N", 10, 0}
            TblStr(31) = New String() {"DueDays", "N", 3, 0}
            TblStr(32) = New String() {"iCounter", "N", 10, 0}
            TblStr(33) = New String() {"TaxType", "C", 12, 0}
            TblStr(34) = New String() {"TDSPoint", "N", 10, 0}
            TblStr(35) = New String() {"PayInSlip", "N", 10, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "JOURNAL2" Then
            ReDim TblStr(13)
            ' Fourteen columns, indices 0 to 13. Voucher and VoucherChr keep JOURNAL's indices 0
            ' and 1 and its widths, but Date moves from 3 to 2 and Amount from 6 to 3. A single
            ' Account_Id with separate CrAmt and DrAmt columns takes the place of JOURNAL's DRAC
            ' and CRAC pair. ChqNo here is 10 wide, where JOURNAL's Cheque is 12.
            TblStr(0) = New String() {"Voucher", "N", 6, 0}
            TblStr(1) = New String() {"VoucherChr", "C", 6, 0}
            TblStr(2) = New String() {"Date", "D", 10, 0}
            TblStr(3) = New String() {"Amount", "N", 14, 2}
            TblStr(4) = New String() {"Narration", "C", 200, 0}
            TblStr(5) = New String() {"SrNo", "N", 3, 0}
            TblStr(6) = New String() {"AcType", "C", 3, 0}
            TblStr(7) = New String() {"Account_Id", "N", 10, 0}
            TblStr(8) = New String() {"CrAmt", "N", 14, 2}
            TblStr(9) = New String() {"DrAmt", "N", 14, 2}
            TblStr(10) = New String() {"ChqNo", "C", 10, 0}
            TblStr(11) = New String() {"ChqDt", "D", 10, 0}
            TblStr(12) = New String() {"ChqBank", "C", 30, 0}
            TblStr(13) = New String() {"Note", "C", 60, 0}
            '----------------------------------------------------------------------------------------------------------
        ElseIf cTableName = "FASMAST" Then
            ' FASMAST is the widest layout here. ReDim TblStr(116) gives 117 columns, indices 0 to
            ' 116, so a column appended at the end needs the bound raised to 117 together with a
            ' new TblStr(117) line.
            ReDim TblStr(116)
            ' Account_Id is width 6 here and carries no identity flag. JOURNAL2, OPNRECONCHQ,
            ' TRANSACTIONLOG, TDSMNGMST, TDSTABLE, PAYMST and RECPAYMST all give their Account_Id
            ' width 10.
            TblStr(0) = New String() {"Account_Id", "N", 6, 0}
            TblStr(1) = New String() {"Name", "C", 40, 0}
            TblStr(2) = New String() {"lnk_Account_Id", "N", 10, 0}
            TblStr(3) = New String() {"A_Id", "C", 10, 0}
            TblStr(4) = New String() {"Op_Balance", "N", 14, 2}
            TblStr(5) = New String() {"Current_Bal", "N", 14, 2}
            TblStr(6) = New String() {"PrvCloseBal", "N", 14, 2}
            TblStr(7) = New String() {"Budget", "N", 10, 0}
            TblStr(8) = New String() {"SchCode", "N", 10, 0}
            TblStr(9) = New String() {"Location", "C", 1, 0}
            TblStr(10) = New String() {"Heading", "C", 2, 0}
            TblStr(11) = New String() {"Share", "N", 10, 5}
            TblStr(12) = New String() {"Op_Interest", "N", 10, 2}
            TblStr(13) = New String() {"FullName", "C", 60, 0}
            TblStr(14) = New String() {"Group_Id", "N", 10, 0}
            TblStr(15) = New String() {"Net_debit", "N", 14, 2}
            TblStr(16) = New String() {"Net_Credit", "N", 14, 2}
            TblStr(17) = New String() {"DrLimit", "N", 14, 2}
            ' The width comes from IDLEN rather than a literal, so every column in every table
            ' sized by IDLEN changes together if that value changes. This includes character
            ' columns as well as numeric ones.
            TblStr(18) = New String() {"Program_Grp", "C", IDLEN, 0}
            TblStr(19) = New String() {"ContactPerson", "C", 30, 0}
            TblStr(20) = New String() {"Addr1", "C", 40, 0}
            TblStr(21) = New String() {"Addr2", "C", 40, 0}
            TblStr(22) = New String() {"Addr3", "C", 40, 0}
            TblStr(23) = New String() {"City", "C", 30, 0}
            TblStr(24) = New String() {"PinCode", "C", 10, 0}
            TblStr(25) = New String() {"District", "C", IDLEN, 0}
            TblStr(26) = New String() {"State", "C", IDLEN, 0}
            TblStr(27) = New String() {"Country", "C", IDLEN, 0}
            TblStr(28) = New String() {"Area", "C", IDLEN, 0}
            TblStr(29) = New String() {"Phone", "C", 40, 0}
            TblStr(30) = New String() {"Phone2", "C", 40, 0}
            TblStr(31) = New String() {"Phone3", "C", 40, 0}
            TblStr(32) = New String() {"Fax", "C", 40, 0}
            ' DueDays is "C" 3 here, but "N" 3 in JOURNAL and "N" 5 in BSINVOICEMST, so the same
            ' name does not guarantee the same representation across layouts.
            TblStr(33) = New String() {"DueDays", "C", 3, 0}
            TblStr(34) = New String() {"Dhara", "N", 5, 2}
            TblStr(35) = New String() {"Discount", "N", 6, 2}
            TblStr(36) = New String() {"DOB", "D", 10, 0}
            TblStr(37) = New String() {"DOM", "N", 10, 0}
            TblStr(38) = New String() {"DOJ", "D", 10, 0}
            TblStr(39) = New String() {"TdsId", "N", 10, 0}
            TblStr(40) = New String() {"Remarks", "C", 100, 0}
            TblStr(41) = New String() {"RefBy", "C", 40, 0}
            TblStr(42) = New String() {"Category", "C", 20, 0}
            TblStr(43) = New String() {"Mobile", "C", 40, 0}
            TblStr(44) = New String() {"EMail", "C", 40, 0}
            TblStr(45) = New String() {"Web", "C", 30, 0}
            TblStr(46) = New String() {"Active", "C", 1, 0}
            TblStr(47) = New String() {"RelativeFlg", "C", 1, 0}
            TblStr(48) = New String() {"GSTNO", "C", 20, 0}
            TblStr(49) = New String() {"CSTNo", "C", 20, 0}
            TblStr(50) = New String() {"GSTDt", "D", 10, 0}
            TblStr(51) = New String() {"CSTDt", "D", 10, 0}
            TblStr(52) = New String() {"PANNo", "C", 30, 0}
            TblStr(53) = New String() {"Ward", "C", 10, 0}
            ' ROIDr sits at 54, while ROICr is far away at 107. The two are not adjacent, so
            ' neither index can be derived from the other.
            TblStr(54) = New String() {"ROIDr", "N", 5, 2}
            TblStr(55) = New String() {"Agent", "C", 30, 0}
            TblStr(56) = New String() {"AgentID", "N", 10, 0}
            TblStr(57) = New String() {"TranspID", "N", 10, 0}
            TblStr(58) = New String() {"Station", "C", 20, 0}
            TblStr(59) = New String() {"RefAccNo", "C", IDLEN, 0}
            TblStr(60) = New String() {"LocalOgs", "C", 10, 0}
            TblStr(61) = New String() {"ECCNo", "C", 25, 0}
            TblStr(62) = New String() {"RegNo", "C", 25, 0}
            TblStr(63) = New String() {"Division", "C", 25, 0}
            TblStr(64) = New String() {"Range", "C", IDLEN, 0}
            TblStr(65) = New String() {"RangeAddr", "C", 25, 0}
            TblStr(66) = New String() {"Collector", "C", 25, 0}
            TblStr(67) = New String() {"CollecAddr", "C", 40, 0}
            TblStr(68) = New String() {"ServTaxNo", "C", 30, 0}
            TblStr(69) = New String() {"AccTaxType", "C", 1, 0}
            TblStr(70) = New String() {"TdsNature", "C", IDLEN, 0}
            TblStr(71) = New String() {"TdsPtg", "N", 7, 4}
            TblStr(72) = New String() {"Tdslimit", "N", 10, 2}
            TblStr(73) = New String() {"CommPtg", "N", 6, 2}
            TblStr(74) = New String() {"Decperctg", "N", 6, 2}
            ' FAddr1 to FAddr3 form a second address triplet at 75 to 77, after Addr1 to Addr3 at
            ' 20 to 22. All six are 40 wide.
            TblStr(75) = New String() {"FAddr1", "C", 40, 0}
            TblStr(76) = New String() {"FAddr2", "C", 40, 0}
            TblStr(77) = New String() {"FAddr3", "C", 40, 0}
            TblStr(78) = New String() {"IsCompany", "C", 1, 0}
            TblStr(79) = New String() {"DL1No", "C", 20, 0}
            TblStr(80) = New String() {"DL2No", "C", 20, 0}
            TblStr(81) = New String() {"DL1Dt", "D", 10, 0}
            TblStr(82) = New String() {"DL2Dt", "D", 10, 0}
            TblStr(83) = New String() {"CostCenter", "C", 20, 0}
            TblStr(84) = New String() {"LstChqNo", "C", IDLEN, 0}
            TblStr(85) = New String() {"AccountCode", "C", 10, 0}
            TblStr(86) = New String() {"TINNo1", "C", 25, 0}
            TblStr(87) = New String() {"TINDate1", "D", 10, 0}
            TblStr(88) = New String() {"TINNo2", "C", 25, 0}
            TblStr(89) = New String() {"TINDate2", "D", 20, 0}
            ' Five more triplets, A to E, run without gaps from 90. Letter k (A = 0) starts at 90
            ' + 3k, so C starts at 96 and E ends at 104. Inserting a column anywhere in this run
            ' moves every later triplet and the columns from 105 onward.
            TblStr(90) = New String() {"AAddr1", "C", 40, 0}
            TblStr(91) = New String() {"AAddr2", "C", 40, 0}
            TblStr(92) = New String() {"AAddr3", "C", 40, 0}
            TblStr(93) = New String() {"BAddr1", "C", 40, 0}
            TblStr(94) = New String() {"BAddr2", "C", 40, 0}
            TblStr(95) = New String() {"BAddr3", "C", 40, 0}
            TblStr(96) = New String() {"CAddr1", "C", 40, 0}
            TblStr(97) = New String() {"CAddr2", "C", 40, 0}
            TblStr(98) = New String() {"CAddr3", "C", 40, 0}
            TblStr(99) = New String() {"DAddr1", "C", 40, 0}
            TblStr(100) = New String() {"DAddr2", "C", 40, 0}
            TblStr(101) = New String() {"DAddr3", "C", 40, 0}
            TblStr(102) = New String() {"EAddr1", "C", 40, 0}
            TblStr(103) = New String() {"EAddr2", "C", 40, 0}
            TblStr(104) = New String() {"EAddr3", "C", 40, 0}
            TblStr(105) = New String() {"OpnDepAmt", "N", 12, 2}
            ' CrLimit is 12 wide with 2 decimals, while DrLimit at 17 is 14 wide, so the two limit
            ' columns do not share one size.
            TblStr(106) = New String() {"CrLimit", "N", 12, 2}
            TblStr(107) = New String() {"ROICr", "N", 5, 2}
            TblStr(108) = New String() {"FbtPtg", "N", 6, 2}
            TblStr(109) = New String() {"DepWdvPerc", "N", 6, 2}
            TblStr(110) = New String() {"DepSLMPerc", "N", 6, 2}
            TblStr(111) = New String() {"LimitDays", "N", 3, 0}
            TblStr(112) = New String() {"ContactPerson2", "C", 30, 0}
            TblStr(113) = New String() {"BloodGrp", "C", IDLEN, 0}
            TblStr(114) = New String() {"BusinessType", "C", 30, 0}
            TblStr(115) = New String() {"AccNo", "C", 20, 0}
            TblStr(116) = New String() {"FaxNo", "C", 40, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "PROGGROUP" Then
            ' A one-column layout. It is the only layout whose flagged column is coded "C", so a
            ' reader must not assume that an identity column is coded "N".
            ReDim TblStr(0)
            TblStr(0) = New String() {"Program_Grp", "C", IDLEN, 0, True}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "SCHEDULES" Then
            ' Ten columns with no identity flag. Code, AltSchCode and ParSchCode are all coded
            ' "N", but ParSchCode takes its width from IDLEN while the other two are fixed at 10.
            ' Group at index 1 is a SQL reserved word, so any statement built from these names has
            ' to bracket or quote it.
            ReDim TblStr(9)
            TblStr(0) = New String() {"Sch", "C", 30, 0}
            TblStr(1) = New String() {"Group", "C", 30, 0}
            TblStr(2) = New String() {"AssLiab", "C", 1, 0}
            TblStr(3) = New String() {"Code", "N", 10, 0}
            TblStr(4) = New String() {"ListOrder", "N", 3, 0}
            TblStr(5) = New String() {"AddLess", "C", 1, 0}
            TblStr(6) = New String() {"Annexure", "C", 5, 0}
            TblStr(7) = New String() {"AltSchCode", "N", 10, 0}
            TblStr(8) = New String() {"MergeFlg", "C", 1, 0}
            TblStr(9) = New String() {"ParSchCode", "N", IDLEN, 0}
        ElseIf cTableName = "ACBALANCE" Then
            ' After the AcId key at index 0, the twelve months run from Apr to Mar, each actual
            ' column immediately followed by its Bud column, which accounts for the 24 slots after
            ' the key. For month m in that sequence (Apr = 1, Mar = 12), the actual is at index 2m
            ' - 1 and the budget at 2m. For example, Apr is at 1 and 2, Dec (m = 9) is at 17 and
            ' 18, and Mar is at 23 and 24. Reordering any month breaks that arithmetic for every
            ' later month.
            ReDim TblStr(24)
            ' Apart from AcId, every column in this layout is "N" with width 12 and 2 decimals, so
            ' the month and budget columns can all share one format.
            TblStr(0) = New String() {"AcId", "N", 10, 0, True}
            TblStr(1) = New String() {"Apr", "N", 12, 2}
            TblStr(2) = New String() {"BudApr", "N", 12, 2}
            TblStr(3) = New String() {"May", "N", 12, 2}
            TblStr(4) = New String() {"BudMay", "N", 12, 2}
            TblStr(5) = New String() {"Jun", "N", 12, 2}
            TblStr(6) = New String() {"BudJun", "N", 12, 2}
            TblStr(7) = New String() {"Jul", "N", 12, 2}
            TblStr(8) = New String() {"BudJul", "N", 12, 2}
            TblStr(9) = New String() {"Aug", "N", 12, 2}
            TblStr(10) = New String() {"BudAug", "N", 12, 2}
            TblStr(11) = New String() {"Sep", "N", 12, 2}
            TblStr(12) = New String() {"BudSep", "N", 12, 2}
            TblStr(13) = New String() {"Oct", "N", 12, 2}
            TblStr(14) = New String() {"BudOct", "N", 12, 2}
            TblStr(15) = New String() {"Nov", "N", 12, 2}
            TblStr(16) = New String() {"BudNov", "N", 12, 2}
            TblStr(17) = New String() {"Dec", "N", 12, 2}
            TblStr(18) = New String() {"BudDec", "N", 12, 2}
            TblStr(19) = New String() {"Jan", "N", 12, 2}
            TblStr(20) = New String() {"BudJan", "N", 12, 2}
            TblStr(21) = New String() {"Feb", "N", 12, 2}
            TblStr(22) = New String() {"BudFeb", "N", 12, 2}
            TblStr(23) = New String() {"MAr", "N", 12, 2}
            TblStr(24) = New String() {"BudMar", "N", 12, 2}
        ElseIf cTableName = "FOOTERNOTE" Then
            ReDim TblStr(2)
            ' Three columns with no identity flag. Module is 3 characters wide, like ModuleCode in
            ' TRANSACTIONLOG and Module in TDSTABLE.
            TblStr(0) = New String() {"Module", "C", 3, 0}
            TblStr(1) = New String() {"SrNo", "N", 2, 0}
            TblStr(2) = New String() {"Note", "C", 100, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "TDS16AMST" Then
            ReDim TblStr(18)
            ' TdsId and Serial at 0 and 1 have the same codes and widths as the first two columns
            ' of TDS16ADET ("N" 10 and "N" 12), so header and detail rows line up on those
            ' positions.
            TblStr(0) = New String() {"TdsId", "N", 10, 0}
            TblStr(1) = New String() {"Serial", "N", 12, 0}
            TblStr(2) = New String() {"Account_ID", "N", 10, 0}
            TblStr(3) = New String() {"Book_ID", "N", 10, 0}
            TblStr(4) = New String() {"Nature", "C", 30, 0}
            TblStr(5) = New String() {"TdsPtg", "N", 8, 0}
            TblStr(6) = New String() {"FromDt", "D", 10, 0}
            TblStr(7) = New String() {"ToDt", "D", 10, 0}
            ' sDate and EDate also appear in ACCPARAM at 12 and 13, with the same "D" code and
            ' width 10.
            TblStr(8) = New String() {"sDate", "D", 10, 0}
            TblStr(9) = New String() {"EDate", "D", 10, 0}
            TblStr(10) = New String() {"TdsCerty", "N", 6, 0}
            TblStr(11) = New String() {"TdsDate", "D", 10, 0}
            TblStr(12) = New String() {"TotAmt", "N", 14, 2}
            TblStr(13) = New String() {"TotTds", "N", 14, 2}
            TblStr(14) = New String() {"Bank", "C", 30, 0}
            TblStr(15) = New String() {"BankBr", "C", 30, 0}
            TblStr(16) = New String() {"Person", "C", 40, 0}
            TblStr(17) = New String() {"Desig", "C", 30, 0}
            TblStr(18) = New String() {"Remark", "C", 100, 0}
            '--------------------------------------------------------------------------------------------
        ElseIf cTableName = "TDS16ADET" Then
            ReDim TblStr(19)
            ' Twenty columns, indices 0 to 19. Voucher here is "C" 10 and SubVoucher is "C" 6,
            ' while JOURNAL codes both "N" with width 6. Values taken from the journal therefore
            ' arrive here as text.
            TblStr(0) = New String() {"TdsId", "N", 10, 0}
            TblStr(1) = New String() {"Serial", "N", 12, 0}
            TblStr(2) = New String() {"Date", "D", 10, 0}
            TblStr(3) = New String() {"Amount", "N", 14, 2}
            TblStr(4) = New String() {"TdsAmt", "N", 14, 2}
            TblStr(5) = New String() {"TdsRate", "N", 8, 4}
            TblStr(6) = New String() {"Surcharge", "N", 8, 2}
            TblStr(7) = New String() {"ECess", "N", 8, 2}
            TblStr(8) = New String() {"Total", "N", 10, 2}
            TblStr(9) = New String() {"Cheque", "C", 10, 0}
            TblStr(10) = New String() {"BSR", "C", 10, 0}
            TblStr(11) = New String() {"Depdt", "D", 10, 0}
            TblStr(12) = New String() {"TvNo", "C", 10, 0}
            TblStr(13) = New String() {"Detail", "C", 30, 0}
            TblStr(14) = New String() {"Point", "N", 10, 0}
            TblStr(15) = New String() {"Voucher", "C", 10, 0}
            TblStr(16) = New String() {"VoucherChr", "C", 6, 0}
            TblStr(17) = New String() {"SubVoucher", "C", 6, 0}
            TblStr(18) = New String() {"Code", "C", 3, 0}
            TblStr(19) = New String() {"JournalCtr", "N", 10, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "OPNRECONCHQ" Then
            ReDim TblStr(13)
            ' VchrDate and ClearingDt are 8 wide, as are BRSMST's ClearingDt and LSTYEARJRNL's
            ' Date, while most "D" columns are 10. A caller sizing date fields must read each
            ' row's width rather than assume one value.
            TblStr(0) = New String() {"SrNo", "N", 4, 0}
            TblStr(1) = New String() {"VchrDate", "D", 8, 0}
            TblStr(2) = New String() {"BankAcc", "N", 10, 0}
            TblStr(3) = New String() {"Account_Id", "N", 10, 0}
            TblStr(4) = New String() {"Cheque", "C", 10, 0}
            TblStr(5) = New String() {"DrAmt", "N", 14, 2}
            TblStr(6) = New String() {"CrAmt", "N", 14, 2}
            TblStr(7) = New String() {"ClearingDt", "D", 8, 0}
            TblStr(8) = New String() {"ChqBank", "C", 30, 0}
            TblStr(9) = New String() {"ChqType", "C", 2, 0}
            TblStr(10) = New String() {"PayInSlip", "N", 10, 0}
            TblStr(11) = New String() {"Remarks", "C", 30, 0}
            TblStr(12) = New String() {"Code", "C", 3, 0}
            TblStr(13) = New String() {"Point", "N", 10, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "ACCPARAM" Then
            ReDim TblStr(16)
            ' Seventeen columns with no identity flag. Seven of them are one-character "C"
            ' columns, at 8 to 11 and 14 to 16. Appending a column after AccSchedule means raising
            ' the bound from 16 to 17.
            TblStr(0) = New String() {"BSAcc", "N", 10, 0}
            TblStr(1) = New String() {"TradAcc", "N", 10, 0}
            TblStr(2) = New String() {"StkValue", "N", 14, 2}
            TblStr(3) = New String() {"ClsStkDate", "D", 10, 0}
            TblStr(4) = New String() {"ClsStkPoint", "N", 10, 0}
            TblStr(5) = New String() {"BnkSlipFormat", "C", 2, 0}
            TblStr(6) = New String() {"CashVchrFmt", "C", 2, 0}
            TblStr(7) = New String() {"ChqPrnFmt", "C", IDLEN, 0}
            TblStr(8) = New String() {"RcptPtyChng", "C", 1, 0}
            TblStr(9) = New String() {"SummALAccJV", "C", 1, 0}
            TblStr(10) = New String() {"RcptAllPtyInv", "C", 1, 0}
            TblStr(11) = New String() {"LdgrSysAccLst", "C", 1, 0}
            TblStr(12) = New String() {"sDate", "D", 10, 0}
            TblStr(13) = New String() {"EDate", "D", 10, 0}
            TblStr(14) = New String() {"AccTaxDet", "C", 1, 0}
            TblStr(15) = New String() {"AccMst", "C", 1, 0}
            TblStr(16) = New String() {"AccSchedule", "C", 1, 0}
            '-----------------------------------------------------------------------------------
        ElseIf cTableName = "TRANSACTIONLOG" Then
            ReDim TblStr(15)
            ' TranLogId at 0 is flagged. ProcessDate is a "D" column, while ProcessTime is a
            ' separate 10-character "C" column, so the time is held as text. ModuleNo ("N" 6) and
            ' ModuleChr ("C" 3) follow ModuleId.
            TblStr(0) = New String() {"TranLogId", "N", 10, 0, True}
            TblStr(1) = New String() {"ModuleCode", "C", 3, 0}
            TblStr(2) = New String() {"ProcessDate", "D", 10, 0}
            TblStr(3) = New String() {"ProcessType", "C", IDLEN, 0}
            TblStr(4) = New String() {"ProcessTime", "C", 10, 0}
            TblStr(5) = New String() {"ModuleId", "N", 10, 0}
            TblStr(6) = New String() {"ModuleNo", "N", 6, 0}
            TblStr(7) = New String() {"ModuleChr", "C", 3, 0}
            TblStr(8) = New String() {"ModuleDate", "D", 10, 0}
            TblStr(9) = New String() {"BookAcc", "N", 10, 0}
            TblStr(10) = New String() {"Account_Id", "N", 10, 0}
            TblStr(11) = New String() {"ModuleGAmt", "N", 14, 2}
            TblStr(12) = New String() {"ModuleNAmt", "N", 14, 2}
            TblStr(13) = New String() {"UserName", "C", 30, 0}
            TblStr(14) = New String() {"Remark", "C", 50, 0}
            TblStr(15) = New String() {"IPAddress", "C", 20, 0}
        ElseIf cTableName = "CLOSESTKDET" Then
            ReDim TblStr(2)
            ' Three columns, none flagged, so the layout has no identity column.
            TblStr(0) = New String() {"SrlNo", "N", 3, 0}
            TblStr(1) = New String() {"Narration", "C", 40, 0}
            TblStr(2) = New String() {"StkAmount", "N", 14, 2}
            '------------------------------------------------------------------------------------------
        ElseIf cTableName = "PAYMST" Then
            ReDim TblStr(14)
            ' PayID at 0 carries no identity flag. VoucherNo and VoucherChr at 1 and 2 match
            ' RECPAYMST, JVMST and NOTEMST in name, index, code and width ("N" 6 and "C" 2).
            TblStr(0) = New String() {"PayID", "N", 10, 0}
            TblStr(1) = New String() {"VoucherNo", "N", 6, 0}
            TblStr(2) = New String() {"VoucherChr", "C", 2, 0}
            TblStr(3) = New String() {"PayDate", "D", 10, 0}
            TblStr(4) = New String() {"BookId", "N", 10, 0}
            TblStr(5) = New String() {"Account_id", "N", 10, 0}
            TblStr(6) = New String() {"CurrencyId", "N", 10, 0}
            TblStr(7) = New String() {"Rate", "N", 6, 2}
            TblStr(8) = New String() {"CurAmt", "N", 12, 2}
            TblStr(9) = New String() {"Mode", "C", 4, 0}
            TblStr(10) = New String() {"CashId", "N", 10, 0}
            TblStr(11) = New String() {"Point", "N", 10, 0}
            TblStr(12) = New String() {"NetAmt", "N", 14, 2}
            TblStr(13) = New String() {"Remarks", "C", 50, 0}
            TblStr(14) = New String() {"AdjType", "C", 1, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "PAYDET" Then
            ReDim TblStr(11)
            TblStr(0) = New String() {"PayId", "N", 10, 0}
            ' SrNo at index 1 is "N" 6. PAYSUBDET's PAYSrNo has the same code and width, but sits
            ' at index 2 there.
            TblStr(1) = New String() {"SrNo", "N", 6, 0}
            TblStr(2) = New String() {"ChqNo", "C", 10, 0}
            TblStr(3) = New String() {"ChqBank", "C", 30, 0}
            TblStr(4) = New String() {"ChqDate", "D", 10, 0}
            TblStr(5) = New String() {"ClrgDate", "D", 10, 0}
            TblStr(6) = New String() {"CurrencyId", "N", 10, 0}
            TblStr(7) = New String() {"Rate", "N", 6, 2}
            TblStr(8) = New String() {"CurAmt", "N", 12, 2}
            TblStr(9) = New String() {"Amount", "N", 12, 2}
            ' BankId and Type take their widths from IDLEN and VK_CAPS, so they change with those
            ' constants, and both carry 2 in the decimals slot. BANKMST's own BankId is a fixed
            ' "N" 10 with 0 decimals, so the two layouts give that column different shapes.
            TblStr(10) = New String() {"BankId", "N", IDLEN, 2}
            TblStr(11) = New String() {"Type", "C", VK_CAPS, 2}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "PAYSUBDET" Then
            ReDim TblStr(40)
            TblStr(0) = New String() {"PayId", "N", 10, 0}
            ' ModCode is 4 characters here but 20 in RECPAYSUBDET.
            TblStr(1) = New String() {"ModCode", "C", 4, 0}
            TblStr(2) = New String() {"PAYSrNo", "N", 6, 0}
            TblStr(3) = New String() {"InvId", "N", 10, 0}
            TblStr(4) = New String() {"Amount", "N", 12, 2}
            TblStr(5) = New String() {"Status", "C", 1, 0}
            ' From index 6 onward, six numbered groups of five columns repeat in the order AlAmt,
            ' AlCaption, AlAcId, AlSign, AlEffect. Group k starts at 6 + 5(k - 1): group 2 starts
            ' at 11 and group 6 at 31, ending at 35. The AlDiff to PayDate columns follow from
            ' index 36, so adding or removing a group shifts all of them.
            TblStr(6) = New String() {"AlAmt1", "N", 12, 2}
            ' Every AlCaption column in this layout takes its width from IDLEN, while RECPAYSUBDET
            ' fixes its captions at 30 for groups 1 to 8.
            TblStr(7) = New String() {"AlCaption1", "C", IDLEN, 0}
            TblStr(8) = New String() {"AlAcId1", "N", 10, 0}
            TblStr(9) = New String() {"AlSign1", "C", 1, 0}
            TblStr(10) = New String() {"AlEffect1", "C", 1, 0}
            TblStr(11) = New String() {"AlAmt2", "N", 12, 2}
            TblStr(12) = New String() {"AlCaption2", "C", IDLEN, 0}
            TblStr(13) = New String() {"AlAcId2", "N", 10, 0}
            TblStr(14) = New String() {"AlSign2", "C", 1, 0}
            TblStr(15) = New String() {"AlEffect2", "C", 1, 0}
            TblStr(16) = New String() {"AlAmt3", "N", 12, 2}
            TblStr(17) = New String() {"AlCaption3", "C", IDLEN, 0}
            TblStr(18) = New String() {"AlAcId3", "N", 10, 0}
            TblStr(19) = New String() {"AlSign3", "C", 1, 0}
            TblStr(20) = New String() {"AlEffect3", "C", 1, 0}
            TblStr(21) = New String() {"AlAmt4", "N", 12, 2}
            TblStr(22) = New String() {"AlCaption4", "C", IDLEN, 0}
            TblStr(23) = New String() {"AlAcId4", "N", 10, 0}
            TblStr(24) = New String() {"AlSign4", "C", 1, 0}
            TblStr(25) = New String() {"AlEffect4", "C", 1, 0}
            TblStr(26) = New String() {"AlAmt5", "N", 12, 2}
            TblStr(27) = New String() {"AlCaption5", "C", IDLEN, 0}
            TblStr(28) = New String() {"AlAcId5", "N", 10, 0}
            TblStr(29) = New String() {"AlSign5", "C", 1, 0}
            TblStr(30) = New String() {"AlEffect5", "C", 1, 0}
            TblStr(31) = New String() {"AlAmt6", "N", 12, 2}
            TblStr(32) = New String() {"AlCaption6", "C", IDLEN, 0}
            TblStr(33) = New String() {"AlAcId6", "N", 10, 0}
            TblStr(34) = New String() {"AlSign6", "C", 1, 0}
            TblStr(35) = New String() {"AlEffect6", "C", 1, 0}
            TblStr(36) = New String() {"AlDiff", "N", 12, 2}
            TblStr(37) = New String() {"AlAcYes", "N", 12, 2}
            TblStr(38) = New String() {"ExRate", "N", 12, 2}
            TblStr(39) = New String() {"FinalAmt", "N", 12, 2}
            TblStr(40) = New String() {"PayDate", "D", 10, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "PAYRETURN" Then
            ReDim TblStr(7)
            ' PAYRETURN and RECRETURN have identical shapes: eight columns with the same codes and
            ' widths at every index. Only the names at 0 and 2 differ, PayId and PayDate here
            ' against RecId and RecDate there, so copying between them by index keeps each value
            ' in a column of the same size.
            TblStr(0) = New String() {"PayId", "N", 10, 0}
            TblStr(1) = New String() {"SrNo", "N", 6, 0}
            TblStr(2) = New String() {"PayDate", "D", 10, 0}
            TblStr(3) = New String() {"Mode", "C", 4, 0}
            TblStr(4) = New String() {"BookId", "N", 10, 0}
            TblStr(5) = New String() {"ChqNo", "C", 10, 0}
            TblStr(6) = New String() {"ChqDt", "D", 10, 0}
            TblStr(7) = New String() {"Amount", "N", 12, 2}
        ElseIf cTableName = "RECPAYMST" Then
            ReDim TblStr(24)
            ' Twenty-five columns, indices 0 to 24. RecPayId at 0 reappears at index 0 of
            ' RECPAYDET and RECPAYSUBDET with the same width 10. Mode sits at 4 here but at 9 in
            ' PAYMST, and Remarks is 100 wide here against 50 there, so the two layouts cannot be
            ' read with one set of indices.
            TblStr(0) = New String() {"RecPayId", "N", 10, 0}
            TblStr(1) = New String() {"VoucherNo", "N", 6, 0}
            TblStr(2) = New String() {"VoucherChr", "C", 2, 0}
            TblStr(3) = New String() {"RecPayDate", "D", 10, 0}
            TblStr(4) = New String() {"Mode", "C", 4, 0}
            TblStr(5) = New String() {"BookId", "N", 10, 0}
            TblStr(6) = New String() {"Account_Id", "N", 10, 0}
            TblStr(7) = New String() {"BillAccId", "N", 10, 0}
            TblStr(8) = New String() {"CurrencyId", "N", 10, 0}
            TblStr(9) = New String() {"Rate", "N", 6, 2}
            TblStr(10) = New String() {"CurAmt", "N", 12, 2}
            TblStr(11) = New String() {"SlipChr", "C", 2, 0}
            TblStr(12) = New String() {"SlipNo", "N", 6, 0}
            TblStr(13) = New String() {"ChngBillPty", "C", 1, 0}
            TblStr(14) = New String() {"Point", "N", 10, 0}
            TblStr(15) = New String() {"NetAmt", "N", 12, 2}
            TblStr(16) = New String() {"Remarks", "C", 100, 0}
            TblStr(17) = New String() {"ClrDate", "D", 10, 0}
            TblStr(18) = New String() {"AdjType", "C", 10, 0}
            TblStr(19) = New String() {"mType", "C", 10, 0}
            TblStr(20) = New String() {"RefNo", "N", 6, 0}
            TblStr(21) = New String() {"RefChr", "C", 3, 0}
            TblStr(22) = New String() {"Adjustment", "C", 1, 0}
            TblStr(23) = New String() {"ChqNameId", "N", 10, 0}
            TblStr(24) = New String() {"OpenFlg", "C", 1, 0}
            '------------------------------------------------------------------------------------------------------------------------
        ElseIf cTableName = "RECPAYDET" Then
            ReDim TblStr(17)
            TblStr(0) = New String() {"RecPayId", "N", 10, 0}
            ' RecPayId and SrNo at 0 and 1 follow PAYDET's PayId and SrNo in code and width.
            ' PartyId at 2 then shifts every later column by one compared with PAYDET, so ChqNo is
            ' at 3 here but at 2 there.
            TblStr(1) = New String() {"SrNo", "N", 6, 0}
            TblStr(2) = New String() {"PartyId", "N", IDLEN, 0}
            TblStr(3) = New String() {"ChqNo", "C", 10, 0}
            TblStr(4) = New String() {"ChqBank", "C", 30, 0}
            TblStr(5) = New String() {"ChqDate", "D", 10, 0}
            TblStr(6) = New String() {"ClrgDate", "D", 10, 0}
            TblStr(7) = New String() {"CurrencyId", "N", 10, 0}
            TblStr(8) = New String() {"Rate", "N", 6, 2}
            TblStr(9) = New String() {"CurAmt", "N", 12, 2}
            TblStr(10) = New String() {"Amount", "N", 12, 2}
            TblStr(11) = New String() {"ChqName", "C", 30, 0}
            ' ChqType is 30 wide here, while JOURNAL and OPNRECONCHQ give ChqType 2 characters.
            TblStr(12) = New String() {"ChqType", "C", 30, 0}
            TblStr(13) = New String() {"Type", "C", 30, 0}
            TblStr(14) = New String() {"BankId", "N", IDLEN, 0}
            TblStr(15) = New String() {"mType", "C", 10, 0}
            ' Narration is 500 characters, the largest literal width in any layout here.
            TblStr(16) = New String() {"Narration", "C", 500, 0}
            TblStr(17) = New String() {"ChqretId", "N", 10, 0}
        ElseIf cTableName = "RECPAYSUBDET" Then
            ReDim TblStr(64)
            ' Sixty-five columns, indices 0 to 64. The eight columns before the groups are
            ' PAYSUBDET's first six in a different order (the serial at 1 and ModCode at 2), plus
            ' RecPayDate and InvPtyId. That is why the first group starts at 8 here instead of 6.
            TblStr(0) = New String() {"RecPayId", "N", 10, 0}
            TblStr(1) = New String() {"RecPaySrNo", "N", 6, 0}
            TblStr(2) = New String() {"ModCode", "C", 20, 0}
            TblStr(3) = New String() {"InvId", "N", 10, 0}
            TblStr(4) = New String() {"RecPayDate", "D", 10, 0}
            TblStr(5) = New String() {"Amount", "N", 12, 2}
            TblStr(6) = New String() {"Status", "C", 1, 0}
            TblStr(7) = New String() {"InvPtyId", "N", 10, 0}
            ' From index 8 onward, nine numbered groups of five columns repeat in the order ALAmt,
            ' ALCaption, ALAcId, ALSign, ALEffect. Group k starts at 8 + 5(k - 1): group 2 starts
            ' at 13 and group 9 at 48, ending at 52. That is three more groups than the PAYSUBDET
            ' layout, so code that walks both tables by group number must use each table's own
            ' count and starting index. ALDiff and the columns after it begin at 53.
            TblStr(8) = New String() {"ALAmt1", "N", 12, 2}
            ' Captions are 30 wide in groups 1 to 8 but take IDLEN in group 9 at index 49. Code
            ' that sizes a caption by group must read each row's width rather than copy group 1's.
            TblStr(9) = New String() {"ALCaption1", "C", 30, 0}
            TblStr(10) = New String() {"ALAcId1", "N", 10, 0}
            TblStr(11) = New String() {"ALSign1", "C", 1, 0}
            TblStr(12) = New String() {"ALEffect1", "C", 1, 0}
            TblStr(13) = New String() {"ALAmt2", "N", 12, 2}
            TblStr(14) = New String() {"ALCaption2", "C", 30, 0}
            TblStr(15) = New String() {"ALAcId2", "N", 10, 0}
            TblStr(16) = New String() {"ALSign2", "C", 1, 0}
            TblStr(17) = New String() {"ALEffect2", "C", 1, 0}
            TblStr(18) = New String() {"ALAmt3", "N", 12, 2}
            TblStr(19) = New String() {"ALCaption3", "C", 30, 0}
            TblStr(20) = New String() {"ALAcId3", "N", 10, 0}
            TblStr(21) = New String() {"ALSign3", "C", 1, 0}
            TblStr(22) = New String() {"ALEffect3", "C", 1, 0}
            TblStr(23) = New String() {"ALAmt4", "N", 12, 2}
            TblStr(24) = New String() {"ALCaption4", "C", 30, 0}
            TblStr(25) = New String() {"ALAcId4", "N", 10, 0}
            TblStr(26) = New String() {"ALSign4", "C", 1, 0}
            TblStr(27) = New String() {"ALEffect4", "C", 1, 0}
            TblStr(28) = New String() {"ALAmt5", "N", 12, 2}
            TblStr(29) = New String() {"ALCaption5", "C", 30, 0}
            TblStr(30) = New String() {"ALAcId5", "N", 10, 0}
            TblStr(31) = New String() {"ALSign5", "C", 1, 0}
            TblStr(32) = New String() {"ALEffect5", "C", 1, 0}
            TblStr(33) = New String() {"ALAmt6", "N", 12, 2}
            TblStr(34) = New String() {"ALCaption6", "C", 30, 0}
            TblStr(35) = New String() {"ALAcId6", "N", 10, 0}
            TblStr(36) = New String() {"ALSign6", "C", 1, 0}
            TblStr(37) = New String() {"ALEffect6", "C", 1, 0}
            TblStr(38) = New String() {"ALAmt7", "N", 12, 2}
            TblStr(39) = New String() {"ALCaption7", "C", 30, 0}
            TblStr(40) = New String() {"ALAcId7", "N", 10, 0}
            TblStr(41) = New String() {"ALSign7", "C", 1, 0}
            TblStr(42) = New String() {"ALEffect7", "C", 1, 0}
            TblStr(43) = New String() {"ALAmt8", "N", 12, 2}
            TblStr(44) = New String() {"ALCaption8", "C", 30, 0}
            TblStr(45) = New String() {"ALAcId8", "N", 10, 0}
            TblStr(46) = New String() {"ALSign8", "C", 1, 0}
            TblStr(47) = New String() {"ALEffect8", "C", 1, 0}
            TblStr(48) = New String() {"ALAmt9", "N", 12, 2}
            TblStr(49) = New String() {"ALCaption9", "C", IDLEN, 0}
            TblStr(50) = New String() {"ALAcId9", "N", 10, 0}
            TblStr(51) = New String() {"ALSign9", "C", 1, 0}
            TblStr(52) = New String() {"ALEffect9", "C", 1, 0}
            TblStr(53) = New String() {"ALDiff", "N", 12, 2}
            TblStr(54) = New String() {"ALAcYes", "N", 12, 2}
            TblStr(55) = New String() {"ExRate", "N", 12, 2}
            TblStr(56) = New String() {"FinalAmt", "N", 12, 2}
            ' mType appears here after the group block, and also in RECPAYMST at 19 and RECPAYDET
            ' at 15, always "C" 10.
            TblStr(57) = New String() {"mType", "C", 10, 0}
            ' The last seven columns, 58 to 64, are all "N" with width 7 and 2 decimals, narrower
            ' than the 12-wide amounts before them.
            TblStr(58) = New String() {"LPC", "N", 7, 2}
            TblStr(59) = New String() {"Claim", "N", 7, 2}
            TblStr(60) = New String() {"RateDiff", "N", 7, 2}
            TblStr(61) = New String() {"ReturnGds", "N", 7, 2}
            TblStr(62) = New String() {"BankCharges", "N", 7, 2}
            TblStr(63) = New String() {"Inst", "N", 7, 2}
            TblStr(64) = New String() {"AgentAmt", "N", 7, 2}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "RECRETURN" Then
            ReDim TblStr(7)
            ' Index for index, this layout has the same codes and widths as PAYRETURN. Only RecId
            ' and RecDate at 0 and 2 are named differently.
            TblStr(0) = New String() {"RecId", "N", 10, 0}
            TblStr(1) = New String() {"SrNo", "N", 6, 0}
            TblStr(2) = New String() {"RecDate", "D", 10, 0}
            TblStr(3) = New String() {"Mode", "C", 4, 0}
            TblStr(4) = New String() {"BookId", "N", 10, 0}
            TblStr(5) = New String() {"ChqNo", "C", 10, 0}
            TblStr(6) = New String() {"ChqDt", "D", 10, 0}
            TblStr(7) = New String() {"Amount", "N", 12, 2}
        ElseIf cTableName = "USERACTIVITYLOG" Then
            ReDim TblStr(7)
            ' Eight columns with no identity flag. Date and Time are separate, and Time is a
            ' 10-character "C" column like ProcessTime in TRANSACTIONLOG.
            TblStr(0) = New String() {"UserName", "C", 30, 0}
            TblStr(1) = New String() {"Module", "C", 30, 0}
            TblStr(2) = New String() {"Activity", "C", 30, 0}
            TblStr(3) = New String() {"Date", "D", 10, 0}
            TblStr(4) = New String() {"Time", "C", 10, 0}
            TblStr(5) = New String() {"Remarks", "C", 100, 0}
            TblStr(6) = New String() {"MemoRem", "C", 100, 0}
            TblStr(7) = New String() {"Marks", "C", 1, 0}
        ElseIf cTableName = "TDSMNGMST" Then
            ReDim TblStr(4)
            ' TdsId at 0 is "N" 10, as at index 0 of TDS16AMST, TDS16ADET and TDSTABLE, and at
            ' index 39 in FASMAST.
            TblStr(0) = New String() {"TdsId", "N", 10, 0}
            TblStr(1) = New String() {"Nature", "C", 40, 0}
            TblStr(2) = New String() {"Perc", "N", 7, 3}
            TblStr(3) = New String() {"Amount", "N", 10, 2}
            TblStr(4) = New String() {"Account_Id", "N", 10, 0}
            '------------------------------------------------------------------------------------------
        ElseIf cTableName = "BRSMST" Then
            ReDim TblStr(5)
            ' All six names also occur in JOURNAL, but at other indices and partly with other
            ' widths. VoucherChr is 3 here and 6 there, Cheque 10 here and 12 there, and
            ' ClearingDt 8 here and 10 there. Moving data between the two layouts must go by name.
            TblStr(0) = New String() {"Voucher", "N", 6, 0}
            TblStr(1) = New String() {"VoucherChr", "C", 3, 0}
            TblStr(2) = New String() {"Code", "C", 3, 0}
            TblStr(3) = New String() {"Cheque", "C", 10, 0}
            TblStr(4) = New String() {"ClearingDt", "D", 8, 0}
            TblStr(5) = New String() {"Point", "N", 10, 0}
            '------------------------------------------------------------------------------------------
        ElseIf cTableName = "TDSTABLE" Then
            ReDim TblStr(9)
            TblStr(0) = New String() {"TdsId", "N", 10, 0}
            TblStr(1) = New String() {"Module", "C", 3, 0}
            TblStr(2) = New String() {"ModuleId", "N", 10, 0}
            ' BillNo here is a 10-character "C" column, while BSINVOICEMST codes BillNo "N" with
            ' width 6, so a bill number moved between them changes type.
            TblStr(3) = New String() {"BillNo", "C", 10, 0}
            TblStr(4) = New String() {"Date", "D", 10, 0}
            TblStr(5) = New String() {"Account_Id", "N", 10, 0}
            TblStr(6) = New String() {"Amount", "N", 12, 2}
            TblStr(7) = New String() {"Point", "N", 10, 0}
            TblStr(8) = New String() {"PtyBVID", "N", 10, 0}
            TblStr(9) = New String() {"TDSBVID", "N", 10, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "LSTYEARJRNL" Then
            ReDim TblStr(9)
            TblStr(0) = New String() {"Voucher", "N", 6, 0}
            TblStr(1) = New String() {"VoucherChr", "C", 3, 0}
            TblStr(2) = New String() {"SubVoucher", "N", 3, 0}
            TblStr(3) = New String() {"Date", "D", 8, 0}
            ' DrAc and CrAc are 6 wide here, where JOURNAL's DRAC and CRAC are 10. Date is 8 wide
            ' against JOURNAL's 10.
            TblStr(4) = New String() {"DrAc", "N", 6, 0}
            TblStr(5) = New String() {"CrAc", "N", 6, 0}
            TblStr(6) = New String() {"Amount", "N", 14, 2}
            TblStr(7) = New String() {"Code", "C", 3, 0}
            TblStr(8) = New String() {"AdjVchrNo", "N", 6, 0}
            TblStr(9) = New String() {"AdjVchrChr", "C", 3, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "JVMST" Then
            ReDim TblStr(15)
            ' Sixteen columns, indices 0 to 15. DrAcId and CrAcId at 4 and 5 take the place of
            ' PAYMST's single Account_id. OPENFlg at 15 matches RECPAYMST's OpenFlg at 24 and
            ' BSINVOICEMST's at 72 in code and width.
            TblStr(0) = New String() {"JVId", "N", 10, 0}
            TblStr(1) = New String() {"VoucherNo", "N", 6, 0}
            TblStr(2) = New String() {"VoucherChr", "C", 2, 0}
            TblStr(3) = New String() {"PayDate", "D", 10, 0}
            TblStr(4) = New String() {"DrAcId", "N", 10, 0}
            TblStr(5) = New String() {"CrAcId", "N", 10, 0}
            TblStr(6) = New String() {"Mode", "C", 4, 0}
            TblStr(7) = New String() {"CashId", "N", 10, 0}
            TblStr(8) = New String() {"Point", "N", 10, 0}
            TblStr(9) = New String() {"NetAmt", "N", 12, 2}
            ' Remarks and Remarks2 at 10 and 14 are each 150 wide, while NOTEMST's pair is 100
            ' each.
            TblStr(10) = New String() {"Remarks", "C", 150, 0}
            TblStr(11) = New String() {"TranType", "C", 4, 0}
            TblStr(12) = New String() {"AdjAc", "C", 4, 0}
            TblStr(13) = New String() {"AgainstBill", "C", 1, 0}
            TblStr(14) = New String() {"Remarks2", "C", 150, 0}
            TblStr(15) = New String() {"OPENFlg", "C", 1, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "JVDET" Then
            ReDim TblStr(5)
            ' JVId and SrNo at 0 and 1 have the same codes and widths as PAYDET's PayId and SrNo
            ' ("N" 10 and "N" 6). InvId at 4 is "N" 10, as in PAYSUBDET and RECPAYSUBDET.
            TblStr(0) = New String() {"JVId", "N", 10, 0}
            TblStr(1) = New String() {"SrNo", "N", 6, 0}
            TblStr(2) = New String() {"AdjAmt", "N", 12, 2}
            TblStr(3) = New String() {"Status", "C", 1, 0}
            TblStr(4) = New String() {"InvId", "N", 10, 0}
            TblStr(5) = New String() {"Type", "C", 4, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "BANKMST" Then
            ReDim TblStr(1)
            ' Two columns, neither flagged. BankId is a fixed 10 here, while PAYDET and RECPAYDET
            ' size their BankId with IDLEN.
            TblStr(0) = New String() {"BankId", "N", 10, 0}
            TblStr(1) = New String() {"Bank", "C", 40, 0}
            '--------------------------------------------------------------------------------------
        ElseIf cTableName = "NOTEMST" Then
            ReDim TblStr(9)
            ' Ten columns with no identity flag. PartyId and BookId take their widths from IDLEN.
            ' NetAmt keeps 0 decimals here, while NetAmt in PAYMST, RECPAYMST, JVMST and
            ' BSINVOICEMST keeps 2.
            TblStr(0) = New String() {"NoteId", "N", 10, 0}
            TblStr(1) = New String() {"VoucherNo", "N", 6, 0}
            TblStr(2) = New String() {"VoucherChr", "C", 2, 0}
            TblStr(3) = New String() {"Date", "D", 10, 0}
            TblStr(4) = New String() {"PartyId", "N", IDLEN, 0}
            TblStr(5) = New String() {"NetAmt", "N", 10, 0}
            TblStr(6) = New String() {"Remarks", "C", 100, 0}
            TblStr(7) = New String() {"Remarks2", "C", 100, 0}
            TblStr(8) = New String() {"Code", "C", 6, 0}
            TblStr(9) = New String() {"BookId", "N", IDLEN, 2}
            '----------------------------------------------------------------------------------------
        ElseIf cTableName = "ALSETTINGS" Then
            ReDim TblStr(11)
            ' Columns 0 to 6 match ADDLESSDET's first seven in code and width. Only the names at
            ' index 2 differ, Caption here and AlCaption there, and only this layout flags
            ' EntryId. The two layouts then diverge, with ShowPerc to Formula here and a single
            ' AlAmt there.
            TblStr(0) = New String() {"EntryId", "N", IDLEN, 0, True}
            TblStr(1) = New String() {"ModType", "C", 3, 0}
            ' The caption width comes from VK_CAPS, the same constant used for ADDLESSDET's
            ' AlCaption and PAYDET's Type, so those three columns change together.
            TblStr(2) = New String() {"Caption", "C", VK_CAPS, 0}
            TblStr(3) = New String() {"AccEff", "C", 1, 0}
            TblStr(4) = New String() {"AccId", "N", IDLEN, 0}
            TblStr(5) = New String() {"AlSign", "C", 1, 0}
            TblStr(6) = New String() {"AlPerc", "N", 6, 2}
            TblStr(7) = New String() {"ShowPerc", "C", 1, 0}
            TblStr(8) = New String() {"IsRound", "C", 1, 0}
            TblStr(9) = New String() {"EffNetAmt", "C", 1, 0}
            TblStr(10) = New String() {"App", "C", 8, 0}
            TblStr(11) = New String() {"Formula", "C", 8, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "ADDLESSDET" Then
            ReDim TblStr(7)
            ' This is the same EntryId column name as in ALSETTINGS, but it carries no fifth
            ' element. Readers that look for the identity flag at index 4 treat it here as an
            ' ordinary column.
            TblStr(0) = New String() {"EntryId", "N", IDLEN, 0}
            TblStr(1) = New String() {"ModType", "C", 3, 0}
            TblStr(2) = New String() {"AlCaption", "C", VK_CAPS, 0}
            TblStr(3) = New String() {"AccEff", "C", 1, 0}
            TblStr(4) = New String() {"AccId", "N", IDLEN, 0}
            TblStr(5) = New String() {"AlSign", "C", 1, 0}
            TblStr(6) = New String() {"AlPerc", "N", 6, 2}
            TblStr(7) = New String() {"AlAmt", "N", 10, 2}
            '------------------------------------------------------------------------------------
        ElseIf cTableName = "BSINVOICEMST" Then
            ReDim TblStr(85)
            ' Eighty-six columns, indices 0 to 85. InvId at 0 has no identity flag, even though
            ' BSINVOICEDET repeats it at index 0.
            TblStr(0) = New String() {"InvId", "N", IDLEN, 0}
            TblStr(1) = New String() {"Code", "C", 3, 0}
            TblStr(2) = New String() {"SrNo", "N", 6, 0}
            TblStr(3) = New String() {"SrChr", "C", 3, 0}
            TblStr(4) = New String() {"OrdNo", "N", 6, 0}
            TblStr(5) = New String() {"OrdChr", "C", 3, 0}
            TblStr(6) = New String() {"OrderNo", "C", 10, 0}
            TblStr(7) = New String() {"Date", "D", 10, 0}
            TblStr(8) = New String() {"BillNo", "N", 6, 0}
            TblStr(9) = New String() {"BillChr", "C", 3, 0}
            TblStr(10) = New String() {"BillDate", "D", 10, 0}
            TblStr(11) = New String() {"SaleChlnId", "N", IDLEN, 0}
            TblStr(12) = New String() {"ChlnNo", "N", 6, 0}
            TblStr(13) = New String() {"ChlnChr", "C", 3, 0}
            TblStr(14) = New String() {"ChlnDate", "D", 10, 0}
            TblStr(15) = New String() {"BookID", "N", IDLEN, 0}
            TblStr(16) = New String() {"AccId", "N", IDLEN, 0}
            TblStr(17) = New String() {"AgentID", "N", IDLEN, 0}
            TblStr(18) = New String() {"HasteID", "N", IDLEN, 0}
            TblStr(19) = New String() {"TransID", "N", IDLEN, 0}
            ' The ids from 15 to 20 all take width IDLEN. Station is one of these "N" columns
            ' here, while FASMAST's Station is "C" 20.
            TblStr(20) = New String() {"Station", "N", IDLEN, 0}
            TblStr(21) = New String() {"RefNAme", "C", 25, 0}
            TblStr(22) = New String() {"Add1", "C", 40, 0}
            TblStr(23) = New String() {"Add2", "C", 40, 0}
            TblStr(24) = New String() {"Case1", "N", 10, 0}
            TblStr(25) = New String() {"Case2", "N", 10, 0}
            TblStr(26) = New String() {"LrNo", "C", 10, 0}
            TblStr(27) = New String() {"LrDate", "D", 10, 0}
            TblStr(28) = New String() {"Freight", "N", 12, 2}
            TblStr(29) = New String() {"Weight", "N", 10, 2}
            TblStr(30) = New String() {"GrossAmt", "N", 12, 2}
            TblStr(31) = New String() {"NetAmt", "N", 12, 2}
            ' Current-year amounts (PaidAmt 32, JvAmt 37, DrNoteAmt 38, CrNoteAmt 39, ReturnAmt
            ' 41) are interleaved with their Ly counterparts (LyReturnAmt 36, LyPaidAmt 40,
            ' LyJvAmt 42, LyDrNoteAmt 43, LyCrNoteAmt 44). They are not stored as pairs, so
            ' neither index follows from the other.
            TblStr(32) = New String() {"PaidAmt", "N", 12, 2}
            TblStr(33) = New String() {"DueDays", "N", 5, 0}
            TblStr(34) = New String() {"AlAcYes", "N", 12, 2}
            TblStr(35) = New String() {"Status", "C", 1, 0}
            TblStr(36) = New String() {"LyReturnAmt", "N", 12, 2}
            TblStr(37) = New String() {"JvAmt", "N", 12, 2}
            TblStr(38) = New String() {"DrNoteAmt", "N", 12, 2}
            TblStr(39) = New String() {"CrNoteAmt", "N", 12, 2}
            TblStr(40) = New String() {"LyPaidAmt", "N", 12, 2}
            TblStr(41) = New String() {"ReturnAmt", "N", 12, 2}
            TblStr(42) = New String() {"LyJvAmt", "N", 12, 2}
            TblStr(43) = New String() {"LyDrNoteAmt", "N", 12, 2}
            TblStr(44) = New String() {"LyCrNoteAmt", "N", 12, 2}
            TblStr(45) = New String() {"Remarks", "C", 100, 0}
            TblStr(46) = New String() {"RdUrd", "C", 6, 0}
            TblStr(47) = New String() {"LocalOgs", "C", 6, 0}
            ' From index 48 onward, six numbered groups of four columns repeat in the order
            ' AlSign, AlCap, AlPer, AlAmt. This puts the sign first, unlike the five-column groups
            ' of the payment and receipt detail tables. Group k starts at 48 + 4(k - 1): group 2
            ' starts at 52 and group 6 at 68, ending at 71. OpenFlg and the columns after it begin
            ' at 72.
            TblStr(48) = New String() {"AlSign1", "C", 1, 0}
            TblStr(49) = New String() {"AlCap1", "C", 10, 0}
            TblStr(50) = New String() {"AlPer1", "N", 6, 2}
            TblStr(51) = New String() {"AlAmt1", "N", 10, 2}
            TblStr(52) = New String() {"AlSign2", "C", 1, 0}
            TblStr(53) = New String() {"AlCap2", "C", 10, 0}
            TblStr(54) = New String() {"AlPer2", "N", 6, 2}
            TblStr(55) = New String() {"AlAmt2", "N", 10, 2}
            TblStr(56) = New String() {"AlSign3", "C", 1, 0}
            TblStr(57) = New String() {"AlCap3", "C", 10, 0}
            TblStr(58) = New String() {"AlPer3", "N", 6, 2}
            TblStr(59) = New String() {"AlAmt3", "N", 10, 2}
            TblStr(60) = New String() {"AlSign4", "C", 1, 0}
            TblStr(61) = New String() {"AlCap4", "C", 10, 0}
            TblStr(62) = New String() {"AlPer4", "N", 6, 2}
            TblStr(63) = New String() {"AlAmt4", "N", 10, 2}
            TblStr(64) = New String() {"AlSign5", "C", 1, 0}
            TblStr(65) = New String() {"AlCap5", "C", 10, 0}
            TblStr(66) = New String() {"AlPer5", "N", 6, 2}
            TblStr(67) = New String() {"AlAmt5", "N", 10, 2}
            TblStr(68) = New String() {"AlSign6", "C", 1, 0}
            TblStr(69) = New String() {"AlCap6", "C", 10, 0}
            TblStr(70) = New String() {"AlPer6", "N", 6, 2}
            TblStr(71) = New String() {"AlAmt6", "N", 10, 2}
            TblStr(72) = New String() {"OpenFlg", "C", 1, 0}
            TblStr(73) = New String() {"OpnRcvdAmt", "N", 12, 2}
            TblStr(74) = New String() {"OpnRcvdDt", "D", 10, 0}
            TblStr(75) = New String() {"OpnRetAmt", "N", 12, 2}
            TblStr(76) = New String() {"OpnRetDt", "D", 10, 0}
            ' The totals keep fewer decimals than the detail columns: TotMtr keeps 2 against
            ' Meter's 3 in BSINVOICEDET, and TotWt keeps 2 against Weight's 3.
            TblStr(77) = New String() {"TotMtr", "N", 8, 2}
            TblStr(78) = New String() {"TotWt", "N", 12, 2}
            TblStr(79) = New String() {"TotPcs", "N", 5, 0}
            TblStr(80) = New String() {"WeaverId", "N", IDLEN, 0}
            TblStr(81) = New String() {"WvrGrpId", "N", IDLEN, 0}
            TblStr(82) = New String() {"Type", "C", 30, 0}
            TblStr(83) = New String() {"Point", "N", IDLEN, 0}
            TblStr(84) = New String() {"TDSPer", "N", 6, 2}
            TblStr(85) = New String() {"TDSAmt", "N", 12, 2}
            '------------------------------------------------------------------------------------
        ElseIf cTableName = "BSINVOICEDET" Then
            ReDim TblStr(27)
            ' InvId at 0 repeats BSINVOICEMST's key, and InvDetId at 1 reappears at index 1 of
            ' BSINVOICESUBDET, so the three invoice layouts link through their first two
            ' positions. The nine columns at 0 to 8, SrNo included, all take width IDLEN.
            TblStr(0) = New String() {"InvId", "N", IDLEN, 0}
            TblStr(1) = New String() {"InvDetId", "N", IDLEN, 0}
            TblStr(2) = New String() {"SrNo", "N", IDLEN, 0}
            TblStr(3) = New String() {"ChlnId", "N", IDLEN, 0}
            TblStr(4) = New String() {"RcvId", "N", IDLEN, 0}
            TblStr(5) = New String() {"GenItemId", "N", IDLEN, 0}
            TblStr(6) = New String() {"ItemId", "N", IDLEN, 0}
            TblStr(7) = New String() {"ScreenId", "N", IDLEN, 0}
            TblStr(8) = New String() {"DesignID", "N", IDLEN, 0}
            TblStr(9) = New String() {"Taka", "N", 5, 0}
            TblStr(10) = New String() {"Pcs", "N", 5, 0}
            ' Meter and Weight both keep three decimals here. BSINVOICESUBDET keeps two for Meter
            ' and three for Weight, with Weight one narrower at 9.
            TblStr(11) = New String() {"Meter", "N", 10, 3}
            TblStr(12) = New String() {"Weight", "N", 10, 3}
            TblStr(13) = New String() {"RateApp", "C", 1, 0}
            TblStr(14) = New String() {"Rate", "N", 10, 2}
            TblStr(15) = New String() {"Amount", "N", 12, 2}
            TblStr(16) = New String() {"ChlnDetId", "N", IDLEN, 0}
            TblStr(17) = New String() {"OrdId", "N", IDLEN, 0}
            TblStr(18) = New String() {"OrdDetId", "N", IDLEN, 0}
            TblStr(19) = New String() {"InwDate", "D", 10, 0}
            TblStr(20) = New String() {"GreyTaka", "N", 5, 0}
            TblStr(21) = New String() {"GreyMtr", "N", 10, 3}
            TblStr(22) = New String() {"ShtPtg", "N", 6, 2}
            TblStr(23) = New String() {"ShtMtr", "N", 12, 2}
            TblStr(24) = New String() {"Status", "C", 1, 0}
            TblStr(25) = New String() {"LotNo", "N", 5, 0}
            TblStr(26) = New String() {"LotChr", "C", 3, 0}
            TblStr(27) = New String() {"Code", "C", 3, 0}
            '-------------------------------------------------------------------------------------
        ElseIf cTableName = "BSINVOICESUBDET" Then
            ReDim TblStr(4)
            ' InvSubId at 0 carries no identity flag. The five columns need the bound 4 in ReDim
            ' TblStr(4).
            TblStr(0) = New String() {"InvSubId", "N", IDLEN, 0}
            TblStr(1) = New String() {"InvDetId", "N", IDLEN, 0}
            TblStr(2) = New String() {"Pcs", "N", 6, 0}
            TblStr(3) = New String() {"Meter", "N", 10, 2}
            TblStr(4) = New String() {"Weight", "N", 9, 3}
        End If
        ' Every call builds new outer and inner arrays, so a caller that changes the returned
        ' layout does not affect what later calls return for the same table.
        Return TblStr
    End Function
End Class
