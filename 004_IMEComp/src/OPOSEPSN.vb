' Gathers the numeric codes shared by the point-of-sale device classes (cash drawer, check
' scanner, line display, electronic journal, lock, MICR, magnetic stripe reader, printer, scanner,
' totals) into one place: error numbers, DirectIO command numbers with their argument values, and
' status-update codes. There are no methods or state, only Public Const values, so callers compare
' event or result codes against these names or pass them as DirectIO arguments. Most error codes
' are built as a per-class base plus a small offset, so the base tells which device class a code
' belongs to. Several names deliberately share one value, and some values repeat across unrelated
' groups, so the meaning of a number depends on where it was received or passed.
Option Strict Off
Option Explicit On 
''' <summary>
''' A Module exposes its members without qualification, so any file in the project can write
''' OPOS_EPTR_CUTTER directly. Const values are fixed at compile time and copied into each use site,
''' so changing one here only affects code that is rebuilt.
''' </summary>
Module OPOSEPSN
	'-------------------------------------------------------------------------
	'    OPOSEPSN.BAS
	' OPOS Standard Header File ( EPSON V1.8 ExtendCommon )
	'-------------------------------------------------------------------------
	
	'
	' Define constants
	'
	
	' Base error number
	Public Const PROP_ERRNUMBER As Integer = 0
	''' <summary>
	''' Paired with PROP_ERRNUMBER as a numeric and text error marker; nothing else in this module
	''' is derived from either value.
	''' </summary>
	Public Const PROP_ERRSTRING As String = "[Error]"
	
	''' <summary>
	''' Each device class gets its own block ten thousand wide, and its codes are base + offset. For
	''' example, OPOS_EX_BADCO is 10000 + 1 = 10001. Offsets must stay below 10000 or they would run
	''' into the next class's block.
	''' </summary>
	Public Const EPSNERREXT As Integer = 10000
	Public Const CASHERREXT As Integer = 20000
	Public Const COINERREXT As Integer = 30000
	Public Const TOTERREXT As Integer = 40000
	Public Const LOCKERREXT As Integer = 50000
	Public Const DISPERREXT As Integer = 60000
	Public Const MICRERREXT As Integer = 70000
	Public Const MSRERREXT As Integer = 80000
	Public Const KBDERREXT As Integer = 90000
	''' <summary>
	''' The printer base is 100000, which is exactly ten times the general base. Keep this in mind
	''' when reading the printer status-update codes further down, because their values fall inside
	''' this block.
	''' </summary>
	Public Const PTRERREXT As Integer = 100000
	Public Const SCALERREXT As Integer = 110000
	Public Const SCANERREXT As Integer = 120000
	Public Const SIGERREXT As Integer = 130000
	Public Const CHKERREXT As Integer = 140000
	''' <summary>
	''' EJERREXT (150000) is the highest device-class base. The port and parameter bases below jump
	''' to 200000 and 300000, leaving room for more device classes in between. All of these values
	''' are far below the Integer limit of 2147483647, so the sums cannot overflow.
	''' </summary>
	Public Const EJERREXT As Integer = 150000


	' Port Lib error code
	Public Const PORTERREXT As Integer = 200000

	' Param Wrapper error code
	Public Const PARAMERREXT As Integer = 300000


	'	Define error codes
	' * Standard error codes
	Public Const OPOS_EX_BADCO As Integer = (EPSNERREXT + 1)
	''' <summary>
	''' The general error codes run in sequence from 10001. Where two names share one offset, the
	''' two names compare equal, so a Select Case on one of them also catches the other.
	''' </summary>
	Public Const OPOS_EX_BADPORT As Integer = (EPSNERREXT + 2)
	Public Const OPOS_EX_BADDEVICE As Integer = (EPSNERREXT + 3)
	Public Const OPOS_EX_BADPROPIDX As Integer = (EPSNERREXT + 4)
	Public Const OPOS_EX_BADPROPVAL As Integer = (EPSNERREXT + 5)
	Public Const OPOS_EX_NOTSUPPORTED As Integer = (EPSNERREXT + 6)
	Public Const OPOS_EX_NOASB As Integer = (EPSNERREXT + 7)
	''' <summary>
	''' OPOS_EX_NOASB and OPOS_EX_NOINPUT are both 10007. OPOS_EX_MICRMODE and OPOS_EX_PORTLOCKED, a
	''' few lines down, are both 10018.
	''' </summary>
	Public Const OPOS_EX_NOINPUT As Integer = (EPSNERREXT + 7)
	Public Const OPOS_EX_BUSY As Integer = (EPSNERREXT + 8)
	Public Const OPOS_EX_INCAPABLE As Integer = (EPSNERREXT + 9)
	Public Const OPOS_EX_INVALIDMODE As Integer = (EPSNERREXT + 10)
	Public Const OPOS_EX_REOPEN As Integer = (EPSNERREXT + 11)
	Public Const OPOS_EX_BADPEEKRANGE As Integer = (EPSNERREXT + 12)
	Public Const OPOS_EX_BADDISPRANGE As Integer = (EPSNERREXT + 13)
	Public Const OPOS_EX_NOTCLAIMED As Integer = (EPSNERREXT + 14)
	Public Const OPOS_EX_TIMEOUT As Integer = (EPSNERREXT + 15)
	Public Const OPOS_EX_PORTUSED As Integer = (EPSNERREXT + 16)
	Public Const OPOS_EX_PORTBUSY As Integer = (EPSNERREXT + 17)
	Public Const OPOS_EX_MICRMODE As Integer = (EPSNERREXT + 18)
	Public Const OPOS_EX_PORTLOCKED As Integer = (EPSNERREXT + 18)
	Public Const OPOS_EX_DEVBUSY As Integer = (EPSNERREXT + 19)
	Public Const OPOS_EX_BADINF As Integer = (EPSNERREXT + 20)
	Public Const OPOS_EX_DISPOSE_ERROREVENT As Integer = (EPSNERREXT + 21)
	Public Const OPOS_EX_EXCEED_FILE_LIMIT As Integer = (EPSNERREXT + 22)
	Public Const OPOS_EX_UNAUTHORIZED As Integer = (EPSNERREXT + 23)
	Public Const OPOS_EX_WAITING_REMOVAL As Integer = (EPSNERREXT + 24)

	' OPOS 1.8 standard code
	Public Const OPOS_EX_SOVERSION As Integer = (EPSNERREXT + 100)
	''' <summary>
	''' This code uses the parameter base with offset 0, so its value is exactly 300000.
	''' OPOS_EX_SOVERSION (10100) and OPOS_EFIRMWARE_WRITE_FAILED (10030) sit well above the
	''' sequential general codes so that the run can grow without colliding with them.
	''' </summary>
	Public Const OPOS_EX_BADPARAM As Integer = (PARAMERREXT + 0)

	' EPSON CustomerDisplay Error code
	Public Const OPOS_EFIRMWARE_WRITE_FAILED As Integer = (EPSNERREXT + 30)


	'
	'  StatUpdateEvent data (status update codes)
	'   This constant is coming from CashDrawer class.
	'   For CashDrawer ONLY
	'
	Public Const DRW_DI_OPEN_DRAWER As Integer = 1

	'
	'   OPOS STANDARD CONSTANTS
	'
	Public Const CHK_DI_ENDINSERTION_EXTEND As Integer = 2
	''' <summary>
	''' The check scanner DirectIO command numbers run from 2 to 18. The value 16 is not defined,
	''' and command 1 (DRW_DI_OPEN_DRAWER) belongs to the cash drawer, so a given number only has
	''' meaning for the device class it is sent to.
	''' </summary>
	Public Const CHK_DI_PRESCAN As Integer = 3
	Public Const CHK_DI_READ_AREA As Integer = 4
	Public Const CHK_DI_IMAGE_FILTER As Integer = 5
	Public Const CHK_DI_ATTACHED_DATA As Integer = 6
	Public Const CHK_DI_SIZE_OFFSET As Integer = 7
	Public Const CHK_DI_BORDER_COLOR As Integer = 8
	Public Const CHK_DI_ROTATE_IMAGE As Integer = 9
	Public Const CHK_DI_TMSTORE_SET_INDEX As Integer = 10
	Public Const CHK_DI_TMSTORE_ERRORMODE As Integer = 11
	Public Const CHK_DI_TMSTORE_GET_FREEMEM As Integer = 12
	Public Const CHK_DI_CHANGE_MODE As Integer = 13
	Public Const CHK_DI_SHARPNESS_IMAGE As Integer = 14
	Public Const CHK_DI_GET_SUPPORT_FUNCTION As Integer = 15
	Public Const CHK_DI_RETRIEVEQUALITY As Integer = 17
	Public Const CHK_DI_RECOVER_ERROR As Integer = 18


	''' <summary>
	''' The hex literal &amp;H80000000 fits an Integer only as its sign bit, so this value is
	''' -2147483648. It therefore differs from every combination of the single-bit flags that
	''' follow.
	''' </summary>
	Public Const CHK_DI_EXTEND_DEFAULT As Integer = &H80000000
	''' <summary>
	''' The extend flags each occupy one bit (1, 2, 4, 8, 16), so they can be combined with Or and
	''' tested with And. For example, CHK_DI_EXTEND_PRESCAN Or CHK_DI_EXTEND_FILTER gives &amp;H5.
	''' </summary>
	Public Const CHK_DI_EXTEND_PRESCAN As Integer = &H1
	Public Const CHK_DI_EXTEND_READAREA As Integer = &H2
	Public Const CHK_DI_EXTEND_FILTER As Integer = &H4
	Public Const CHK_DI_EXTEND_ATTACHED As Integer = &H8
	Public Const CHK_DI_EXTEND_TMSTORE As Integer = &H10


	Public Const CHK_DI_ROTATE_OFF As Integer = &H0
	Public Const CHK_DI_ROTATE_ON As Integer = &H1

	Public Const CHK_DI_ERRORMODE_CANCEL As Integer = &H0
	Public Const CHK_DI_ERRORMODE_RETRY As Integer = &H1

	Public Const CHK_DI_MODE_CHECKSCANNER As Integer = &H0
	Public Const CHK_DI_MODE_CARDSCANNER As Integer = &H1

	Public Const CHK_DI_SHARPNESS_OFF As Integer = &H0
	Public Const CHK_DI_SHARPNESS_ON As Integer = &H1


	''' <summary>
	''' These support-function values are single bits, so one returned value can report several
	''' features at once. For example, &amp;H9 means both CHK_DI_CHECKSCANNER and CHK_DI_SHARPNESS;
	''' test each one with And.
	''' </summary>
	Public Const CHK_DI_CHECKSCANNER As Integer = &H1
	Public Const CHK_DI_CARDSCANNER As Integer = &H2
	Public Const CHK_DI_TMSTORAGE As Integer = &H4
	Public Const CHK_DI_SHARPNESS As Integer = &H8

	Public Const CHK_DI_200X200 As Integer = &H1
	Public Const CHK_DI_100X100 As Integer = &H2

	'
	' CheckScannerErrorEvent data (error codes)
	'
	Public Const OPOS_ECHK_DATAERROR As Integer = (CHKERREXT + 3)
	''' <summary>
	''' The check scanner error codes are CHKERREXT plus an offset, starting at 140003. No offset 12
	''' is defined here, so the sequence jumps from OPOS_ECHK_ENCODE (140011) to OPOS_ECHK_EXIST
	''' (140013).
	''' </summary>
	Public Const OPOS_ECHK_CANCEL As Integer = (CHKERREXT + 4)
	Public Const OPOS_ECHK_DATAEND As Integer = (CHKERREXT + 5)
	Public Const OPOS_ECHK_TIMEOUT As Integer = (CHKERREXT + 6)
	Public Const OPOS_ECHK_NODATA As Integer = (CHKERREXT + 7)
	Public Const OPOS_ECHK_RESPONSE As Integer = (CHKERREXT + 8)
	Public Const OPOS_ECHK_PTRERROR As Integer = (CHKERREXT + 9)
	Public Const OPOS_ECHK_BADSIZE As Integer = (CHKERREXT + 10)
	Public Const OPOS_ECHK_ENCODE As Integer = (CHKERREXT + 11)
	Public Const OPOS_ECHK_EXIST As Integer = (CHKERREXT + 13)
	Public Const OPOS_ECHK_SAMEID As Integer = (CHKERREXT + 14)
	Public Const OPOS_ECHK_SAMETAG As Integer = (CHKERREXT + 15)
	Public Const OPOS_ECHK_TMSTORE_NOROOM As Integer = (CHKERREXT + 16)
	Public Const OPOS_ECHK_TMSTORE_WRITE As Integer = (CHKERREXT + 17)


	'
	' Class constants of I/O status
	'
	Public Const ECHK_CIF_TIFF As Integer = 2
	''' <summary>
	''' ECHK_CIF_* are bit flags (2, 4, 8) that can be combined. The ECHK_IF_* values below are
	''' plain sequence numbers (2, 3, 4), so a flag must not be passed where a single format number
	''' is expected. For example, BMP is 4 as a flag but 3 as a format.
	''' </summary>
	Public Const ECHK_CIF_BMP As Integer = 4
	Public Const ECHK_CIF_JPEG As Integer = 8
	''' <summary>
	''' The same split applies to colour: ECHK_CCL_* are bits 1 to 16 that can be combined, while
	''' ECHK_CL_* are the sequential choices 1 to 5. FULL is 16 in the first group and 5 in the
	''' second.
	''' </summary>
	Public Const ECHK_CCL_MONO As Integer = 1
	Public Const ECHK_CCL_GRAYSCALE As Integer = 2
	Public Const ECHK_CCL_16 As Integer = 4
	Public Const ECHK_CCL_256 As Integer = 8
	Public Const ECHK_CCL_FULL As Integer = 16
	Public Const ECHK_IF_TIFF As Integer = 2
	Public Const ECHK_IF_BMP As Integer = 3
	Public Const ECHK_IF_JPEG As Integer = 4
	Public Const ECHK_IMS_EMPTY As Integer = 1
	Public Const ECHK_IMS_OK As Integer = 2
	Public Const ECHK_IMS_FULL As Integer = 3
	Public Const ECHK_MM_DOTS As Integer = 1
	Public Const ECHK_MM_TWIPS As Integer = 2
	Public Const ECHK_MM_ENGLISH As Integer = 3
	Public Const ECHK_MM_METRIC As Integer = 4
	Public Const ECHK_CL_MONO As Integer = 1
	Public Const ECHK_CL_GRAYSCALE As Integer = 2
	Public Const ECHK_CL_16 As Integer = 3
	Public Const ECHK_CL_256 As Integer = 4
	Public Const ECHK_CL_FULL As Integer = 5
	''' <summary>
	''' The clear modes (1 to 4) and locate modes (1 to 3) use the same small numbers for different
	''' meanings. The file-ID, file-index and tag-data choices are offset by one between the two
	''' groups, so ECHK_LOCATE_BY_FILEID (1) equals ECHK_CLR_ALL, not ECHK_CLR_BY_FILEID.
	''' </summary>
	Public Const ECHK_CLR_ALL As Integer = 1
	Public Const ECHK_CLR_BY_FILEID As Integer = 2
	Public Const ECHK_CLR_BY_FILEINDEX As Integer = 3
	Public Const ECHK_CLR_BY_IMAGETAGDATA As Integer = 4
	Public Const ECHK_LOCATE_BY_FILEID As Integer = 1
	Public Const ECHK_LOCATE_BY_FILEINDEX As Integer = 2
	Public Const ECHK_LOCATE_BY_IMAGETAGDATA As Integer = 3
	''' <summary>
	''' The crop values are negative so that they cannot be confused with real coordinates, which
	''' are zero or positive. ENTIRE_IMAGE, RIGHT and BOTTOM are all -1, and only RESET_ALL uses -2.
	''' </summary>
	Public Const ECHK_CROP_AREA_RESET_ALL As Integer = -2
	Public Const ECHK_CROP_AREA_ENTIRE_IMAGE As Integer = -1
	Public Const ECHK_CROP_AREA_RIGHT As Integer = -1
	Public Const ECHK_CROP_AREA_BOTTOM As Integer = -1

	' StatusUpdateEvent data (status update codes)
	Public Const ECHK_SUE_SCANCOMPLETE As Integer = 11


	' Direct I/O Command Numbers
	Public Const ECHK_DI_ENDINSERTION_EXTEND As Integer = 2
	''' <summary>
	''' These names repeat the CHK_DI_* command numbers 2 to 12 with the same values, so either set
	''' of names produces the same DirectIO call.
	''' </summary>
	Public Const ECHK_DI_PRESCAN As Integer = 3
	Public Const ECHK_DI_READ_AREA As Integer = 4
	Public Const ECHK_DI_IMAGE_FILTER As Integer = 5
	Public Const ECHK_DI_ATTACHED_DATA As Integer = 6
	Public Const ECHK_DI_SIZE_OFFSET As Integer = 7
	Public Const ECHK_DI_BORDER_COLOR As Integer = 8
	Public Const ECHK_DI_ROTATE_IMAGE As Integer = 9
	Public Const ECHK_DI_TMSTORE_SET_INDEX As Integer = 10
	Public Const ECHK_DI_TMSTORE_ERRORMODE As Integer = 11
	Public Const ECHK_DI_TMSTORE_GET_FREEMEM As Integer = 12


	''' <summary>
	''' This is the same sign-bit value, -2147483648, as CHK_DI_EXTEND_DEFAULT, and the bit flags
	''' that follow match CHK_DI_EXTEND_* one for one.
	''' </summary>
	Public Const ECHK_DI_EXTEND_DEFAULT As Integer = &H80000000
	Public Const ECHK_DI_EXTEND_PRESCAN As Integer = &H1
	Public Const ECHK_DI_EXTEND_READAREA As Integer = &H2
	Public Const ECHK_DI_EXTEND_FILTER As Integer = &H4
	Public Const ECHK_DI_EXTEND_ATTACHED As Integer = &H8
	Public Const ECHK_DI_EXTEND_TMSTORE As Integer = &H10

	Public Const ECHK_DI_ROTATE_OFF As Integer = &H0
	Public Const ECHK_DI_ROTATE_ON As Integer = &H1


	Public Const ECHK_DI_ERRORMODE_CANCEL As Integer = &H0
	Public Const ECHK_DI_ERRORMODE_RETRY As Integer = &H1


	'
	' OPOS1.3 STANDARD CONSTANTS  ( Do not use return value )
	'
	Public Const OPOS_EECHK_NOCHECK As Integer = 201
	''' <summary>
	''' These are older names for the check scanner errors. The coded entries have the same values
	''' as their OPOS_ECHK_* counterparts, for example 140003. The three bare numbers 201, 202 and
	''' 203 lie outside every per-class block.
	''' </summary>
	Public Const OPOS_EECHK_CHECK As Integer = 202
	Public Const OPOS_EECHK_DATAERROR As Integer = (CHKERREXT + 3)
	Public Const OPOS_EECHK_CANCEL As Integer = (CHKERREXT + 4)
	Public Const OPOS_EECHK_DATAEND As Integer = (CHKERREXT + 5)
	Public Const OPOS_EECHK_TIMEOUT As Integer = (CHKERREXT + 6)
	Public Const OPOS_EECHK_NODATA As Integer = (CHKERREXT + 7)
	Public Const OPOS_EECHK_RESPONSE As Integer = (CHKERREXT + 8)
	Public Const OPOS_EECHK_PTRERROR As Integer = (CHKERREXT + 9)
	Public Const OPOS_EECHK_BADSIZE As Integer = (CHKERREXT + 10)
	Public Const OPOS_EECHK_ENCODE As Integer = (CHKERREXT + 11)
	''' <summary>
	''' OPOS_EECHK_NOROOM (203) is a different value from OPOS_EECHK_TMSTORE_NOROOM (140016), so a
	''' test for one of them does not match the other.
	''' </summary>
	Public Const OPOS_EECHK_NOROOM As Integer = 203
	Public Const OPOS_EECHK_EXIST As Integer = (CHKERREXT + 13)
	Public Const OPOS_EECHK_SAMEID As Integer = (CHKERREXT + 14)
	Public Const OPOS_EECHK_SAMETAG As Integer = (CHKERREXT + 15)
	Public Const OPOS_EECHK_TMSTORE_NOROOM As Integer = (CHKERREXT + 16)
	Public Const OPOS_EECHK_TMSTORE_WRITE As Integer = (CHKERREXT + 17)


	'*****************************************************************************
	'
	' Constant definitions for the LineDisplay object
	'
	'Error codes

	' ( EPSON StandardError Code )
	Public Const OPOS_EDISP_TOOMANYWINDOWS As Integer = (DISPERREXT + 1)
	''' <summary>
	''' The line display error codes start at 60001.
	''' </summary>
	Public Const OPOS_EDISP_TOOMANYDEFGLYPH As Integer = (DISPERREXT + 2)

	' Direct I/O Command Numbers
	Public Const DISP_DI_SYNC As Integer = 0
	Public Const DISP_DI_OUTPUT_NORMAL As Integer = 1
	Public Const DISP_DI_GRAPHIC As Integer = 2
	Public Const DISP_DI_SETIMAGE As Integer = 3
	Public Const DISP_DI_GETMODE As Integer = 4
	Public Const DISP_DI_SETFONT As Integer = 5
	Public Const DISP_DI_GW_STYLE As Integer = 6

	' ( ST910-USD StandardError Code )
	Public Const DISP_DI_OUTPUT As Integer = 1
	Public Const DISP_DI_FLASH_BITMAP As Integer = 7

	Public Const DISP_DI_DUMMY As Integer = 0


	''' <summary>
	''' The mode (1, 2), font (10, 11) and window-style (20, 21) arguments are kept in separate
	''' numeric ranges, so no value from one group equals a value from another.
	''' </summary>
	Public Const DISP_DI_MODE_CHARACTER As Integer = 1
	Public Const DISP_DI_MODE_GRAPHICS As Integer = 2
	Public Const DISP_DI_FONT_A As Integer = 10
	Public Const DISP_DI_FONT_B As Integer = 11
	Public Const DISP_DI_GW_NORMAL As Integer = 20
	Public Const DISP_DI_GW_TRANSPARENT As Integer = 21


	' **************************************************************************
	'   OPOS STANDARD CONSTANTS
	' **************************************************************************

	' Direct I/O Command Numbers
	Public Const EJ_DI_RECOVER_ERROR As Integer = 0


	' ErrorEvent data (error codes)
	Public Const OPOS_EEJ_EJ_PRINTING As Integer = (EJERREXT + 1)
	''' <summary>
	''' The electronic journal error codes are 150001 to 150005. Its single DirectIO command,
	''' EJ_DI_RECOVER_ERROR, is 0.
	''' </summary>
	Public Const OPOS_EEJ_PTR_PRINTING As Integer = (EJERREXT + 2)
	Public Const OPOS_EEJ_MEDIUM_USED As Integer = (EJERREXT + 3)
	Public Const OPOS_EEJ_MARKERORDER As Integer = (EJERREXT + 4)
	Public Const OPOS_EEJ_BADFILE As Integer = (EJERREXT + 5)


	'*****************************************************************************
	'
	' Constant definitions for the Lock object
	'
	' (EPSON Extended Error numbers)
	Public Const OPOS_ELOCK_NOTSUPPORTDEVICE As Integer = (LOCKERREXT + 1)
	''' <summary>
	''' The lock errors use offsets 1 to 6 from 50000. The magnetic stripe reader errors further
	''' down use the same offsets and meanings from 80000, so, for example, KBHOOKOPEN is 50002 for
	''' the lock and 80002 for the reader.
	''' </summary>
	Public Const OPOS_ELOCK_KBHOOKOPEN As Integer = (LOCKERREXT + 2)
	Public Const OPOS_ELOCK_KBHOOKSTART As Integer = (LOCKERREXT + 3)
	Public Const OPOS_ELOCK_KBHOOKSTOP As Integer = (LOCKERREXT + 4)
	Public Const OPOS_ELOCK_KBHOOKCLOSE As Integer = (LOCKERREXT + 5)
	Public Const OPOS_ELOCK_FAILURE As Integer = (LOCKERREXT + 6)


	' DirectIO command numbers
	Public Const MICR_DI_CLEANING As Integer = 0
	''' <summary>
	''' MICR command numbers are 0, 1, 5 and 6. The argument values that follow (DUMMY 0, E13B 1,
	''' CMC7 2) reuse 0 to 2, so a number such as 1 names a command or a font only by the parameter
	''' it is passed in.
	''' </summary>
	Public Const MICR_DI_GETSTATUS As Integer = 1
	Public Const MICR_DI_RECOVER_ERROR As Integer = 5
	Public Const MICR_DI_SELECT_CHECK_FONT As Integer = 6
	Public Const MICR_DI_DUMMY As Integer = 0
	Public Const MICR_DI_MICR_CHECK_E13B As Integer = 1
	Public Const MICR_DI_MICR_CHECK_CMC7 As Integer = 2

	' MICR specific ErrorEvent data (error codes)
	Public Const OPOS_EMICR_ERRORDEVICESTATUS As Integer = (MICRERREXT + 1)
	Public Const OPOS_EMICR_DATAERROR As Integer = (MICRERREXT + 2)
	Public Const OPOS_EMICR_COMPORT As Integer = (MICRERREXT + 3)
	Public Const OPOS_EMICR_DATAEND As Integer = (MICRERREXT + 4)
	''' <summary>
	''' MICR error offsets are 1 to 4 and then 7, so DIGITERROR is 70007 and offsets 5 and 6 are not
	''' defined here.
	''' </summary>
	Public Const OPOS_EMICR_DIGITERROR As Integer = (MICRERREXT + 7)

	'*****************************************************************************
	'
	' Constant definitions for the MagneticStripeReader object
	'
	'
	' (EPSON Standard Error numbers)

	'  EPSON Standard Error Code
	Public Const OPOS_EMSR_NOTSUPPORTDEVICE As Integer = (MSRERREXT + 1)
	Public Const OPOS_EMSR_KBHOOKOPEN As Integer = (MSRERREXT + 2)
	Public Const OPOS_EMSR_KBHOOKSTART As Integer = (MSRERREXT + 3)
	Public Const OPOS_EMSR_KBHOOKSTOP As Integer = (MSRERREXT + 4)
	Public Const OPOS_EMSR_KBHOOKCLOSE As Integer = (MSRERREXT + 5)
	Public Const OPOS_EMSR_FAILURE As Integer = (MSRERREXT + 6)

	'  StatUpdateEvent data (status update codes)
	Public Const OPOS_EMSR_SEPARATOR As Integer = (MSRERREXT + 10)
	''' <summary>
	''' These are status-update codes, yet they sit in the reader's error block at offsets 10 to 15
	''' (80010 to 80015), just above the error offsets 1 to 6, so the two groups never share a
	''' value.
	''' </summary>
	Public Const OPOS_EMSR_ACCOUNTNUMBER As Integer = (MSRERREXT + 11)
	Public Const OPOS_EMSR_TITLE As Integer = (MSRERREXT + 12)
	Public Const OPOS_EMSR_SECONDFIELD As Integer = (MSRERREXT + 13)
	Public Const OPOS_EMSR_EXPIRATIONDATA As Integer = (MSRERREXT + 14)
	Public Const OPOS_EMSR_SERVICECODE As Integer = (MSRERREXT + 15)
	''' <summary>
	''' This is an alias: EXPIRATIONDATE and EXPIRATIONDATA both evaluate to 80014.
	''' </summary>
	Public Const OPOS_EMSR_EXPIRATIONDATE As Integer = OPOS_EMSR_EXPIRATIONDATA

	'*****************************************************************************
	'
	' Constant definitions for the Printer object
	'
	'
	'  This constant is unique Printer class ONLY.
	Public Const PTR_DI_OUTPUT_NORMAL As Integer = 100
	''' <summary>
	''' The printer command numbers are grouped by hundreds, such as output and bitmap in the 100s,
	''' labels at 200, recovery at 300 and accessories at 400. A new command should be placed in its
	''' group's range so it does not collide with another group.
	''' </summary>
	Public Const PTR_DI_OUTPUT_REALTIME As Integer = 101
	Public Const PTR_DI_SET_BITMAP_MODE As Integer = 110
	Public Const PTR_DI_PRINT_FLASH_BITMAP As Integer = 111
	Public Const PTR_DI_PRINT_FLASH_BITMAP2 As Integer = 112
	Public Const PTR_DI_DELETE_NVIMAGE As Integer = 116
	Public Const PTR_DI_SELECT_SLIP As Integer = 120
	Public Const PTR_DI_SLIP_CHANGE_SIDE As Integer = 121
	Public Const PTR_DI_RESET_MAINTENANCE_COUNTER As Integer = 130
	Public Const PTR_DI_GET_MAINTENANCE_COUNTER As Integer = 131
	Public Const PTR_DI_SET_INTERNATIONAL_CHAR As Integer = 140
	Public Const PTR_DI_WAIT_FOR_OUTPUT As Integer = 150
	Public Const PTR_DI_PANEL_SWITCH As Integer = 160
	Public Const PTR_DI_GET_SUPPORT_FUNCTION As Integer = 170
	Public Const PTR_DI_SELECT_PAGE_MODE As Integer = 180

	'  Common Label Print
	Public Const PTR_DI_LABEL_REMOVE As Integer = 200
	''' <summary>
	''' The label commands are consecutive from 200 to 204, just after PTR_DI_LABEL_REMOVE.
	''' </summary>
	Public Const PTR_DI_LABEL_SET_PRINT_MODE As Integer = 201
	Public Const PTR_DI_LABEL_SET_COUNT_MODE As Integer = 202
	Public Const PTR_DI_LABEL_PRINT_COUNT As Integer = 203
	Public Const PTR_DI_LABEL_SET_COUNT_VALUE As Integer = 204

	''' <summary>
	''' Recovery and hardware reset are 300 and 301, separate from the label range that ends at 204.
	''' </summary>
	Public Const PTR_DI_RECOVER_ERROR As Integer = 300
	Public Const PTR_DI_HARDWARE_RESET As Integer = 301

	' common unique method
	Public Const PTR_DI_ANC_BUZZER As Integer = 400
	Public Const PTR_DI_ANC_LED_GREEN As Integer = 401
	Public Const PTR_DI_ANC_LED_RED As Integer = 402

	Public Const PTR_DI_DELAYED_CUT As Integer = 500
	Public Const PTR_DI_CUT_AND_FEED_TOF As Integer = 501
	Public Const PTR_DI_DRAWLINE As Integer = 650
	Public Const PTR_DI_DRAWRECTANGLE As Integer = 651

	Public Const PTR_DI_SET_PAPERLAYOUT As Integer = 700
	Public Const PTR_DI_GET_PAPERLAYOUT As Integer = 701
	Public Const PTR_DI_OPERATION_MODE As Integer = 750
	Public Const PTR_DI_CODE128_TYPE As Integer = 800

	Public Const PTR_DI_SLIP_EMPHASIS As Integer = 900

	Public Const PTR_DI_RING_BUZZER As Integer = 1000
	Public Const PTR_DI_RING_BUZZER_WITH_TIME As Integer = 1001
	Public Const PTR_DI_GET_BATTERY_STATUS As Integer = 1100

	Public Const PTR_DI_SELECT_FONTPAGE As Integer = 1200
	Public Const PTR_DI_UNITE_DATA_MODE As Integer = 1300
	Public Const PTR_DI_SPECIAL_FONT_MODE As Integer = 1400

	Public Const PTR_DI_SOUND_MELODY As Integer = 1500
	Public Const PTR_DI_SET_BITMAP_PRINTING_TYPE As Integer = 1600

	'  Common Kanji Print	ver1.8
	Public Const PTR_DI_SET_SLIP_ROTATE_FONT_TYPE As Integer = 1700

	' dot11t Print		ver1.8
	Public Const PTR_DI_PRINT_FRANKING As Integer = 1800

	'  Get OffLine condition	ver1.8
	Public Const PTR_DI_GET_OFFLINE_CONDITION As Integer = 1900


	'  Set Slip Paper Type
	Public Const PTR_DI_SELECT_SLIP_PAPER_TYPE As Integer = 2000

	' *************************************************************************
	'   OPOS STANDARD CONSTANTS
	'**************************************************************************

	Public Const PTR_DI_DUMMY As Integer = 0
	Public Const PTR_DI_ROTATE As Integer = 1
	Public Const PTR_DI_TRANSACTION As Integer = 2

	Public Const PTR_DI_BMP_NORMAL As Integer = 0
	Public Const PTR_DI_BMP_DOWNLOAD As Integer = 1
	Public Const PTR_DI_BMP_LUSTER As Integer = 2
	''' <summary>
	''' -1 is used as a "delete everything" argument, which cannot clash with any non-negative image
	''' number.
	''' </summary>
	Public Const PTR_DI_DELETE_ALL As Integer = (-1)

	Public Const PTR_DI_SLIP_FULLSLIP As Integer = 0
	Public Const PTR_DI_SLIP_VALIDATION As Integer = 1

	Public Const PTR_DI_SLIP_FRONT_SIDE As Integer = 0
	Public Const PTR_DI_SLIP_REVERSE_SIDE As Integer = 1

	Public Const PTR_DI_VALIDATION As Integer = 1
	Public Const PTR_DI_EMPHASIS As Integer = 2

	Public Const PTR_DI_NORMAL_DOT_PAGE_MODE As Integer = 0
	Public Const PTR_DI_HALF_DOT_PAGE_MODE As Integer = 1

	Public Const PTR_DI_LABEL_RIGHT_SPACE As Integer = 0
	Public Const PTR_DI_LABEL_RIGHT_ZERO As Integer = 1
	Public Const PTR_DI_LABEL_LEFT_SPACE As Integer = 2


	Public Const PTR_DI_CHAR_USA As Integer = 0
	Public Const PTR_DI_CHAR_FRANCE As Integer = 1
	Public Const PTR_DI_CHAR_GERMANY As Integer = 2
	Public Const PTR_DI_CHAR_UK As Integer = 3
	Public Const PTR_DI_CHAR_DENMARK1 As Integer = 4
	Public Const PTR_DI_CHAR_SWEDEN As Integer = 5
	Public Const PTR_DI_CHAR_ITALY As Integer = 6
	Public Const PTR_DI_CHAR_SPAIN1 As Integer = 7
	Public Const PTR_DI_CHAR_JAPAN As Integer = 8
	Public Const PTR_DI_CHAR_NORWAY As Integer = 9
	Public Const PTR_DI_CHAR_DENMARK2 As Integer = 10
	Public Const PTR_DI_CHAR_SPAIN2 As Integer = 11
	Public Const PTR_DI_CHAR_LATIN_AMERICA As Integer = 12
	Public Const PTR_DI_CHAR_KOREA As Integer = 13
	Public Const PTR_DI_CHAR_SLOVENIA As Integer = 14
	''' <summary>
	''' SLOVENIA and CROATIA are both 14, so one character-set setting serves both names, and a
	''' value read back as 14 cannot tell them apart.
	''' </summary>
	Public Const PTR_DI_CHAR_CROATIA As Integer = 14
	Public Const PTR_DI_CHAR_CHINA As Integer = 15
	Public Const PTR_DI_CHAR_VIETNAM As Integer = 16
	Public Const PTR_DI_CHAR_ARABIA As Integer = 17

	Public Const PTR_DI_CODE_A As Integer = 0
	Public Const PTR_DI_CODE_B As Integer = 1
	Public Const PTR_DI_CODE_C As Integer = 2

	Public Const PTR_DI_DISABLE_EMPHASIS As Integer = 0
	Public Const PTR_DI_ENABLE_EMPHASIS As Integer = 1

	''' <summary>
	''' The power source uses bits &amp;H100 and &amp;H200, and the battery level uses the low bits
	''' &amp;H1 to &amp;H10. A status can therefore hold one of each; for example, &amp;H210 means
	''' battery power with a full battery.
	''' </summary>
	Public Const PTR_DI_POWERED_BY_AC As Integer = &H100
	Public Const PTR_DI_POWERED_BY_BATTERY As Integer = &H200
	Public Const PTR_DI_BATTERY_FULL As Integer = &H10
	Public Const PTR_DI_BATTERY_MIDDLE As Integer = &H8
	Public Const PTR_DI_BATTERY_NEAR_EMPTY As Integer = &H4
	Public Const PTR_DI_BATTERY_CLOSE_EMPTY As Integer = &H2
	Public Const PTR_DI_BATTERY_REMOVED As Integer = &H1

	Public Const PTR_DI_THAICODE42 As Integer = 20
	Public Const PTR_DI_THAICODE11 As Integer = 21
	Public Const PTR_DI_THAICODE13 As Integer = 22
	Public Const PTR_DI_THAICODE14 As Integer = 23
	Public Const PTR_DI_THAICODE16 As Integer = 24
	Public Const PTR_DI_THAICODE17 As Integer = 25
	Public Const PTR_DI_THAICODE18 As Integer = 26

	Public Const PTR_DI_TCVN3_PAGE1 As Integer = 30
	Public Const PTR_DI_TCVN3_PAGE2 As Integer = 31

	Public Const PTR_DI_LINE_THIN As Integer = 1
	Public Const PTR_DI_LINE_NORMAL As Integer = 2
	Public Const PTR_DI_LINE_THICK As Integer = 3

	Public Const PTR_DI_SERIAL_MODE As Integer = 0
	Public Const PTR_DI_PEEL_OFF_MODE As Integer = 1

	Public Const PTR_DI_UNITE_EXIT As Integer = 0
	Public Const PTR_DI_UNITE_TRANSPARENT As Integer = 1
	Public Const PTR_DI_UNITE_OPAQUE As Integer = 2
	''' <summary>
	''' The unite modes are 0 to 2, and the alignments use the separate bits &amp;H100, &amp;H200
	''' and &amp;H400, so a mode and an alignment can be combined with Or. For example,
	''' PTR_DI_UNITE_TRANSPARENT Or PTR_DI_UNITE_MIDDLE_ALIGNMENT is &amp;H201.
	''' </summary>
	Public Const PTR_DI_UNITE_UPPER_ALIGNMENT As Integer = &H100
	Public Const PTR_DI_UNITE_MIDDLE_ALIGNMENT As Integer = &H200
	Public Const PTR_DI_UNITE_LOWER_ALIGNMENT As Integer = &H400

	Public Const PTR_DI_FONT_NORMAL As Integer = 0
	Public Const PTR_DI_FONT_SPECIAL As Integer = 1

	Public Const PTR_DI_BITMAP_PRINTING_NORMAL As Integer = 0
	Public Const PTR_DI_BITMAP_PRINTING_MULTI_TONE As Integer = 1

	Public Const PTR_DI_SOUND_PATTERN_1 As Integer = 1
	Public Const PTR_DI_SOUND_PATTERN_2 As Integer = 2
	Public Const PTR_DI_SOUND_PATTERN_3 As Integer = 3
	Public Const PTR_DI_SOUND_PATTERN_4 As Integer = 4
	Public Const PTR_DI_SOUND_PATTERN_5 As Integer = 5
	Public Const PTR_DI_SOUND_PATTERN_ERROR As Integer = 100
	Public Const PTR_DI_SOUND_PATTERN_NOPAPER As Integer = 101

	Public Const PTR_DI_ROTATE_FONT_A As Integer = 0
	Public Const PTR_DI_ROTATE_FONT_B As Integer = 1

	Public Const PTR_DI_CONDITION_ONLINE As Integer = 0
	Public Const PTR_DI_CONDITION_RECEIPT_ONLY_OFFLINE As Integer = 1
	Public Const PTR_DI_CONDITION_SLIP_ONLY_OFFLINE As Integer = 2
	Public Const PTR_DI_CONDITION_OFFLINE_EXECUTE As Integer = 3

	''' <summary>
	''' The offline-condition results continue the 0 to 3 sequence with 4 and 5, so a single
	''' returned number picks exactly one condition.
	''' </summary>
	Public Const PTR_DI_CONDITION_RECOVERBLE As Integer = 4
	Public Const PTR_DI_CONDITION_UNRECOVERBLE As Integer = 5

	Public Const PTR_DI_SLIP_PAPER_NORMAL As Integer = 1
	Public Const PTR_DI_SLIP_PAPER_COPY As Integer = 2


	' ErrorEvent data (error codes)
	'Printer
	Public Const OPOS_EPTR_BADSTATION As Integer = (PTRERREXT + 1)
	Public Const OPOS_EPTR_NOSTATION As Integer = (PTRERREXT + 2)
	Public Const OPOS_EPTR_UNRECOVERABLE As Integer = (PTRERREXT + 3)
	Public Const OPOS_EPTR_CUTTER As Integer = (PTRERREXT + 4)
	Public Const OPOS_EPTR_MECHANICAL As Integer = (PTRERREXT + 5)
	Public Const OPOS_EPTR_OVERHEAT As Integer = (PTRERREXT + 6)
	''' <summary>
	''' OVERHEAT and AUTORECOVERABLE are both 100006.
	''' </summary>
	Public Const OPOS_EPTR_AUTORECOVERABLE As Integer = (PTRERREXT + 6)
	Public Const OPOS_EPTR_ROTATE90 As Integer = (PTRERREXT + 7)
	'Printer(Common Label Print)
	Public Const OPOS_EPTR_LABEL_REMOVAL As Integer = (PTRERREXT + 8)
	''' <summary>
	''' The label-print errors continue the printer error sequence at offsets 8 to 11 (100008 to
	''' 100011).
	''' </summary>
	Public Const OPOS_EPTR_BUTTON_OPERATION As Integer = (PTRERREXT + 9)
	Public Const OPOS_EPTR_LABEL_JAM As Integer = (PTRERREXT + 10)
	Public Const OPOS_EPTR_REMOVE_BUTTON As Integer = (PTRERREXT + 11)

	' ***************************************************************************
	'   OPOS STANDARD CONSTANTS
	' ***************************************************************************

	' This constant is unique Printer class ONLY.
	Public Const PTR_SUE_BLACK_INK_EMPTY As Integer = 2007
	Public Const PTR_SUE_BLACK_INK_NEAREMPTY As Integer = 2008
	Public Const PTR_SUE_BLACK_INK_OK As Integer = 2009
	Public Const PTR_SUE_BLACK_INK_CARTRIDGE_REMOVED As Integer = 2010
	Public Const PTR_SUE_BLACK_INK_CARTRIDGE_OK As Integer = 2011
	Public Const PTR_SUE_BLACK_HEAD_BEGIN_CLEANING As Integer = 2012
	Public Const PTR_SUE_BLACK_HEAD_END_CLEANING As Integer = 2013
	''' <summary>
	''' The battery status-update codes 100001 to 100008 are equal to OPOS_EPTR_BADSTATION through
	''' OPOS_EPTR_LABEL_REMOVAL (100001 to 100008). A received number must therefore be read
	''' according to the event that carried it, not by value alone.
	''' </summary>
	Public Const PTR_SUE_POWERED_BY_AC As Integer = 100001
	Public Const PTR_SUE_POWERED_BY_BATTERY As Integer = 100002
	Public Const PTR_SUE_BATTERY_FULL As Integer = 100003
	Public Const PTR_SUE_BATTERY_MIDDLE As Integer = 100004
	Public Const PTR_SUE_BATTERY_NEAR_EMPTY As Integer = 100005
	Public Const PTR_SUE_BATTERY_CLOSE_EMPTY As Integer = 100006
	Public Const PTR_SUE_BATTERY_OK As Integer = 100007
	Public Const PTR_SUE_BATTERY_REMOVED As Integer = 100008

	'
	' Printer(Common Label Print)
	'  This constant is unique Printer class ONLY.
	Public Const PTR_DIE_SET_BITMAP_MODE As Integer = 110
	''' <summary>
	''' PTR_DIE_SET_BITMAP_MODE repeats the value 110 of PTR_DI_SET_BITMAP_MODE. The label and
	''' button codes continue from there, 111 to 115.
	''' </summary>
	Public Const PTR_DIE_LABEL_REMOVAL As Integer = 111
	Public Const PTR_DIE_LABEL_REMOVE_OK As Integer = 112
	Public Const PTR_DIE_BUTTON_OPERATION As Integer = 113
	Public Const PTR_DIE_LABEL_JAM As Integer = 114
	Public Const PTR_DIE_BUTTON_OK As Integer = 115

	''' <summary>
	''' The memory-location values 1 to 3 are a separate small sequence and have no link to the
	''' 110-range values above.
	''' </summary>
	Public Const PTR_DIE_MEMORY As Integer = 1
	Public Const PTR_DIE_VRAM As Integer = 2
	Public Const PTR_DIE_NVRAM As Integer = 3


	'*****************************************************************************
	'
	' Constant definitions for the Scanner object
	'
	'Error codes
	' ( EPSON StandardError Code )
	Public Const OPOS_ESCAN_PORTCOMM As Integer = (SCANERREXT + 1)
	''' <summary>
	''' The scanner error codes are 120001 to 120006. NOTRESPONSE and LOCKED continue the same
	''' sequence after FAILURE.
	''' </summary>
	Public Const OPOS_ESCAN_DATAFORMAT As Integer = (SCANERREXT + 2)
	Public Const OPOS_ESCAN_DATAEND As Integer = (SCANERREXT + 3)
	Public Const OPOS_ESCAN_FAILURE As Integer = (SCANERREXT + 4)

	Public Const OPOS_ESCAN_NOTRESPONSE As Integer = (SCANERREXT + 5)
	Public Const OPOS_ESCAN_LOCKED As Integer = (SCANERREXT + 6)

	' ( OPOS StandardError Code )
	Public Const OPOS_SCAN_OUTPUT As Integer = 0
	''' <summary>
	''' OUTPUT and MULTI are 0 and 1, while the extra scanner values start at 10, so the two groups
	''' never overlap.
	''' </summary>
	Public Const OPOS_SCAN_MULTI As Integer = 1

	'
	'****	Original Define	****
	'
	Public Const OPOS_SCAN_RESET As Integer = 10
	''' <summary>
	''' The scanner values 10 to 17 are consecutive, with RESET at 10.
	''' </summary>
	Public Const OPOS_SCAN_ENABLE As Integer = 11
	Public Const OPOS_SCAN_NOINDICATION As Integer = 12
	Public Const OPOS_SCAN_STATUS As Integer = 13
	Public Const OPOS_SCAN_SWITCHREAD As Integer = 14
	Public Const OPOS_SCAN_NOTONFILE As Integer = 15
	Public Const OPOS_SCAN_REDLIGHTFLASH As Integer = 16
	Public Const OPOS_SCAN_DISP_STATUS As Integer = 17

	'*****************************************************************************
	'
	' Constant definitions for TOT classes
	'

	' ErrorEvent data (error codes)
	Public Const OPOS_ETOT_NOTMAPMEMORY As Integer = (TOTERREXT + 1)
	''' <summary>
	''' The totals error codes are 40001 to 40009.
	''' </summary>
	Public Const OPOS_ETOT_INIT_DEVICE As Integer = (TOTERREXT + 2)
	Public Const OPOS_ETOT_READFILE As Integer = (TOTERREXT + 3)
	Public Const OPOS_ETOT_WRITEFILE As Integer = (TOTERREXT + 4)
	Public Const OPOS_ETOT_LOCKED As Integer = (TOTERREXT + 5)
	Public Const OPOS_ETOT_NODEFRAGMENTATION As Integer = (TOTERREXT + 6)
	Public Const OPOS_ETOT_NOMEMORY As Integer = (TOTERREXT + 7)
	Public Const OPOS_ETOT_DELETE As Integer = (TOTERREXT + 8)
	Public Const OPOS_ETOT_RWPORT As Integer = (TOTERREXT + 9)

	' DirectIO command number
	Public Const TOT_DI_BACKUP As Integer = 1
	''' <summary>
	''' The totals command numbers are 1 and 2.
	''' </summary>
	Public Const TOT_DI_DEFRAGMENTATION As Integer = 2

	' DirectIO command argument
	Public Const TOT_DIE_FORWARD As Integer = 1
	''' <summary>
	''' The totals argument values are 1 and 2 as well, so FORWARD equals TOT_DI_BACKUP in value and
	''' each name only makes sense in its own parameter.
	''' </summary>
	Public Const TOT_DIE_ROLLBACK As Integer = 2

End Module
