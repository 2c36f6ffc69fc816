' Keeps every register setting in one shared structure that is loaded from a single INI-style
' settings file and written back one key at a time. GetConfig must run first: it records the base
' path, file path and password that every later read and write uses, fills each structure field
' from its section and key with a fallback value, opens the log and creates the settings editor on
' its first complete pass. After that, the Get methods read only the in-memory copy. The Put and
' Set methods assign the field and then write the matching key through ConfigFileIO, so memory and
' file move together. ShowEditor shows the file in a dialog and then reloads everything through
' GetConfig.
Imports System.Text

Imports Utility

''' <summary>
''' Every member is Shared, so there is one set of settings per process, and all callers see the
''' same values through these methods.
''' </summary>
Public Class Config

    ''' <summary>
    ''' One field per setting. Many values are not kept in the type the accessors return: flags are
    ''' held as the text "True" or "False", dates as fixed-format strings, some switches as 0 or 1
    ''' integers, and two numbers as text that is parsed on read. The accessors below do these
    ''' conversions. Because this is a value type held in a Shared field, members are assigned in
    ''' place through _config; working on a copy of the structure would leave the shared settings
    ''' unchanged.
    ''' </summary>
    Private Structure ConfigData

        ''' <summary>
        ''' IsTrial treats any nonzero number as trial mode; GetConfig loads it from Security/Trial
        ''' with fallback 0, so a file without the key reads as not trial.
        ''' </summary>
        Dim trial As Integer

        ''' <summary>
        ''' Held as 14-digit text, four-digit year down to seconds in 24-hour form, or as empty text
        ''' when unset; the date getters and setters convert to and from DateTime.
        ''' </summary>
        Dim startDay As String

        ''' <summary>
        ''' Same 14-digit text form as startDay. The GetConfig fallback is the moment of loading
        ''' plus 14 days.
        ''' </summary>
        Dim endDay As String

        ''' <summary>
        ''' The three certificate dates use the same 14-digit text as startDay, but their GetConfig
        ''' fallback is empty, so their getters return DateTime.MinValue until a date is stored.
        ''' </summary>
        Dim certStartDay As String

        Dim certEndDay As String

        Dim certDay As String

        ''' <summary>
        ''' Plain integer with GetConfig fallback 0; it is stored and returned without any range
        ''' check.
        ''' </summary>
        Dim certType As Integer

        Dim certID As String

        ''' <summary>
        ''' The only Double setting; written and read as a Double with fallback 0.0.
        ''' </summary>
        Dim certRemainingDays As Double

        ''' <summary>
        ''' The store and terminal texts are written in groups by SetStoreAddressPhoneNo and
        ''' SetStoreNameNoTerminalNameNo. PutNoInfo can also change storeNo and terminalNo, but only
        ''' in memory.
        ''' </summary>
        Dim storeAddress As String

        Dim storePhoneNo As String

        Dim storeNo As String

        Dim storeName As String

        Dim terminalNo As String

        Dim terminalName As String

        ''' <summary>
        ''' The use flags are integers. GetConfig falls back to 1 for the first cash drawer, the
        ''' line display and the first printer, and to 0 for the second drawer and for printers 2
        ''' and 3.
        ''' </summary>
        Dim cashDrawer1UseFlag As Integer

        Dim cashDrawer2UseFlag As Integer

        Dim lineDisplayUseFlag As Integer

        Dim posPrinter1UseFlag As Integer

        Dim posPrinter2UseFlag As Integer

        Dim posPrinter3UseFlag As Integer

        ''' <summary>
        ''' A single text value with an empty fallback, read and written by its own pair of methods.
        ''' </summary>
        Dim posPrinter23Name As String

        Dim orderUseFlag As Integer

        Dim torrenia As Integer

        ''' <summary>
        ''' Free text with a fixed Japanese fallback line in GetConfig.
        ''' </summary>
        Dim receiptLast As String

        ''' <summary>
        ''' These four flags are held as text, and their getters return the raw string rather than a
        ''' Boolean. The gift card flag below is also held as text, but its getter converts to a
        ''' Boolean.
        ''' </summary>
        Dim journalUseFlag As String

        Dim stopReceiptUseFlag As String

        Dim giftCardChangeFlag As String

        Dim buyPointNonMemberFlag As String

        Dim buyPointTaxTreatFlag As String

        ''' <summary>
        ''' The six point flags are text. Their getters return True only for the exact text "True",
        ''' and their setters write Boolean.ToString output; every one falls back to "False".
        ''' </summary>
        Dim pointBRFlag As String
        Dim pointGCFlag As String
        Dim pointCPFlag As String
        Dim pointPCFlag As String
        Dim pointCCFlag As String
        Dim pointACFlag As String

        ''' <summary>
        ''' Integer with GetConfig fallback 2.
        ''' </summary>
        Dim regBottleTaxConfig As Integer

        ''' <summary>
        ''' These four reg flags are text that their getters compare against "True";
        ''' RegSubSumReceipt is the one whose fallback is "True".
        ''' </summary>
        Dim regBottleTaxConfigReceipt As String

        Dim regSubSumReceipt As String

        Dim regSubSumDisplay As String

        Dim regiDigitSound As String

        ''' <summary>
        ''' Tax and discount rounding settings both fall back to 5. They live under different keys
        ''' from BottleRounding and DiscountRounding.
        ''' </summary>
        Dim regTaxRounding As Integer

        Dim regDiscountRounding As Integer

        ''' <summary>
        ''' Integer with fallback 0.
        ''' </summary>
        Dim regPi As Integer

        ''' <summary>
        ''' Text flag; the getter compares it exactly with "True".
        ''' </summary>
        Dim regiSameLabel As String

        ''' <summary>
        ''' Both index settings fall back to 0.
        ''' </summary>
        Dim regReprintReceiptIndex As Integer

        Dim regSubtotalDiscountIndex As Integer

        ''' <summary>
        ''' The member card bounds are kept as text with fallback "0" each, so any numeric
        ''' comparison between them is left to callers.
        ''' </summary>
        Dim memberCardStart As String

        Dim memberCardEnd As String

        ''' <summary>
        ''' Text path with a fixed absolute fallback to an .mdb file.
        ''' </summary>
        Dim memberCardPrintPath As String

        ''' <summary>
        ''' Text flag with an empty fallback, which reads as False. In GetConfig it also chooses the
        ''' fallbacks for KeyComment1 and for button 16, so it has to be loaded before those keys.
        ''' </summary>
        Dim mailMemberUse As String

        Dim mailPath As String

        ''' <summary>
        ''' Text flag that is only read here. Its empty fallback makes GetRegisterServiceUse return
        ''' False.
        ''' </summary>
        Dim registerServiceUse As String

        ''' <summary>
        ''' The type integers for keys Q, E, T, U, I, P, Z, C, B and backslash fall back to 1
        ''' through 10 in that order.
        ''' </summary>
        Dim keyQType As Integer

        Dim keyEType As Integer

        Dim keyTType As Integer

        Dim keyUType As Integer

        Dim keyIType As Integer

        Dim keyPType As Integer

        Dim keyZType As Integer

        Dim keyCType As Integer

        Dim keyBType As Integer

        Dim keyBackSlashType As Integer

        ''' <summary>
        ''' S, F and H each have a type and a separate value, and all six fall back to 0.
        ''' </summary>
        Dim keySType As Integer

        Dim keySVal As Integer

        Dim keyFType As Integer

        Dim keyFVal As Integer

        Dim keyHType As Integer

        Dim keyHVal As Integer

        ''' <summary>
        ''' Two comment lines that GetKeyComment joins with CR LF and SetKeyComment fills from an
        ''' array.
        ''' </summary>
        Dim keyComment1 As String

        Dim keyComment2 As String

        ''' <summary>
        ''' Buttons 1 to 20 each have a type and a text, reached by number through Select Case in
        ''' the four button methods. In GetConfig, buttons 1 to 15 and 18 to 20 fall back to a type
        ''' equal to their own number. Button 16 depends on mailMemberUse, and button 17 falls back
        ''' to 0 with empty text.
        ''' </summary>
        Dim button1Type As Integer

        Dim button1Text As String

        Dim button2Type As Integer

        Dim button2Text As String

        Dim button3Type As Integer

        Dim button3Text As String

        Dim button4Type As Integer

        Dim button4Text As String

        Dim button5Type As Integer

        Dim button5Text As String

        Dim button6Type As Integer

        Dim button6Text As String

        Dim button7Type As Integer

        Dim button7Text As String

        Dim button8Type As Integer

        Dim button8Text As String

        Dim button9Type As Integer

        Dim button9Text As String

        Dim button10Type As Integer

        Dim button10Text As String

        Dim button11Type As Integer

        Dim button11Text As String

        Dim button12Type As Integer

        Dim button12Text As String

        Dim button13Type As Integer

        Dim button13Text As String

        Dim button14Type As Integer

        Dim button14Text As String

        Dim button15Type As Integer

        Dim button15Text As String

        Dim button16Type As Integer

        Dim button16Text As String

        Dim button17Type As Integer

        Dim button17Text As String

        Dim button18Type As Integer

        Dim button18Text As String

        Dim button19Type As Integer

        Dim button19Text As String

        Dim button20Type As Integer

        Dim button20Text As String

        ''' <summary>
        ''' Display location integers. The three location fields fall back to -1, while position,
        ''' font size and seconds fall back to 1, 1 and 10.
        ''' </summary>
        Dim touchMainDisplayLocation As Integer

        Dim touchSubDisplayLocation As Integer

        Dim subDisplayLocation As Integer

        Dim subDisplayPosition As Integer

        Dim subDisplayFontSize As Integer

        Dim subDisplaySecond As Integer

        ''' <summary>
        ''' Stored as the given text; the setter takes a String, not a Boolean.
        ''' </summary>
        Dim searchCaseAmountRFlag As String

        ''' <summary>
        ''' Both character sizes fall back to 0.
        ''' </summary>
        Dim characterSize1 As Integer

        Dim characterSize2 As Integer

        ''' <summary>
        ''' Fallback 32.
        ''' </summary>
        Dim searchType As Integer

        ''' <summary>
        ''' Fallback 18.
        ''' </summary>
        Dim logMonth As Integer

        Dim bottleRounding As Integer

        Dim discountRounding As Integer

        ''' <summary>
        ''' Fallback 2 for decimal figures and 0 for zero-fill figures.
        ''' </summary>
        Dim decimalPointFigures As Integer

        Dim fill0Figures As Integer

        ''' <summary>
        ''' Text path with a relative fallback.
        ''' </summary>
        Dim accessPath As String

        ''' <summary>
        ''' Stored as 0 or 1 but exposed as a Boolean: the getter treats any nonzero value as True,
        ''' and the fallback is 1.
        ''' </summary>
        Dim notesPrint As Integer

        ''' <summary>
        ''' Same 0/1-as-Boolean form as notesPrint, also with fallback 1. Its setter writes only
        ''' when the on/off state changes.
        ''' </summary>
        Dim partnerGoodsCodeSearch As Integer

        ''' <summary>
        ''' Both bounds fall back to 0, and each is set on its own.
        ''' </summary>
        Dim liqSecMin As Integer

        Dim liqSecMax As Integer

        ''' <summary>
        ''' The printer type is kept as text with fallback "2". It is set together with the printer
        ''' by SetOutSaleSlipPrinter.
        ''' </summary>
        Dim outSaleSlipPrinterType As String

        Dim outSaleSlipPrinter As String

        ''' <summary>
        ''' Read-only here, with fallbacks 900 and 600.
        ''' </summary>
        Dim outSaleSlipPrinterWidth As Integer

        Dim outSaleSlipPrinterHeight As Integer

        Dim outSaleSlip1 As String
        Dim outSaleSlip2 As String
        Dim outSaleSlip3 As String
        Dim outSaleSlip4 As String
        Dim outSaleSlip5 As String
        Dim outSaleSlip6 As String

        Dim outSaleSlip11 As String
        Dim outSaleSlip12 As String
        Dim outSaleSlip13 As String

        ''' <summary>
        ''' Integer with fallback 0.
        ''' </summary>
        Dim windowConfig As Integer

        ''' <summary>
        ''' The current window geometry. Width and height are loaded from the crossed keys that
        ''' SetWindowSize describes, and windowState holds "max" or other text.
        ''' </summary>
        Dim windowLeft As Integer

        Dim windowTop As Integer

        Dim windowWidth As Integer

        Dim windowHeight As Integer

        Dim windowState As String

        ''' <summary>
        ''' The default window geometry, with the same layout and the same crossed width and height
        ''' keys as the current geometry.
        ''' </summary>
        Dim windowLeftDefault As Integer

        Dim windowTopDefault As Integer

        Dim windowWidthDefault As Integer

        Dim windowHeightDefault As Integer

        Dim windowStateDefault As String

        ''' <summary>
        ''' Main connection host and port. They are written with the second pair by
        ''' SetConnectAddressPort.
        ''' </summary>
        Dim connectAddress As String

        Dim connectPort As Integer

        ''' <summary>
        ''' The second host falls back to vbNullString, which is Nothing, and its port falls back to
        ''' 0. The first pair falls back to a fixed host and port 11012.
        ''' </summary>
        Dim connectAddress2 As String

        Dim connectPort2 As Integer

        ''' <summary>
        ''' Host and port with the same fallbacks as the first connection.
        ''' </summary>
        Dim waitAddress As String

        Dim waitPort As Integer

        ''' <summary>
        ''' The point connection settings are written together with pointEdit and ownInfoSalesSearch
        ''' by a single setter.
        ''' </summary>
        Dim pointConnectAddress As String

        Dim pointConnectPort As Integer

        Dim pointConnectCode As String

        Dim pointEdit As Integer

        Dim ownInfoSalesSearch As Integer

        ''' <summary>
        ''' Integer with fallback 0.
        ''' </summary>
        Dim serverCom As Integer

        Dim backupPath As String

        ''' <summary>
        ''' Integer, not text, with fallback 0.
        ''' </summary>
        Dim backupPW As Integer

        ''' <summary>
        ''' Both screen passwords are text with empty fallbacks. Only the unlock password has a
        ''' setter here.
        ''' </summary>
        Dim lockPassword As String

        Dim unlockPassword As String

        ''' <summary>
        ''' Held in milliseconds, while the file holds seconds. Both GetConfig and SetTimeToScreen
        ''' multiply by 1000 on the way in.
        ''' </summary>
        Dim timeToScreen As Long

        ''' <summary>
        ''' Loaded from the lowercase key "state" with fallback "max", and only read here.
        ''' </summary>
        Dim screenState As String

        ''' <summary>
        ''' A single field behind two accessor pairs, an integer pair and a Boolean pair, that both
        ''' use AutoReboot/ScheduleFlag.
        ''' </summary>
        Dim scheduleFlag As Integer

        ''' <summary>
        ''' Only the hour and minute, as "HH:mm" text, or empty.
        ''' </summary>
        Dim scheduleTime As String

        ''' <summary>
        ''' Full date and time as "yyyy/MM/dd HH:mm:ss" text, or empty.
        ''' </summary>
        Dim preDate As String

        Dim preDo As Integer

        Dim startFilePath As String

        ''' <summary>
        ''' Integer flag stored under RebootFlag with fallback 0.
        ''' </summary>
        Dim rebootFlag As Integer

        ''' <summary>
        ''' Stored as 0 or 1 and exposed as a Boolean.
        ''' </summary>
        Dim autoUpdate As Integer

        Dim download As String

        ''' <summary>
        ''' Loaded from the Point section with fallback 0. GetCouponPoint exposes it as a Boolean,
        ''' and there is no setter here.
        ''' </summary>
        Dim couponPoint As Integer

        ''' <summary>
        ''' Text that GetProfit0pGoodsCode parses to a Double on each call.
        ''' </summary>
        Dim profit0pGoodsCode As String

        ''' <summary>
        ''' Text with fallback "0" that GetUeta parses to an Integer on each call.
        ''' </summary>
        Dim ueta As String

        Dim prePlu As Integer

        ''' <summary>
        ''' Tax defaults from the Master section, with fallback 1 for cost and 2 for price.
        ''' </summary>
        Dim costTaxConfigDefault As Integer
        Dim priceTaxConfigDefault As Integer

        ''' <summary>
        ''' Assigns only the in-memory store and terminal numbers and writes nothing to the file, so
        ''' the values last until the next GetConfig reload replaces them from the file. Called on
        ''' _config itself it changes the shared settings; called on a copy it changes only that
        ''' copy.
        ''' </summary>
        Public Sub PutNoInfo(ByVal store As String, ByVal terminal As String)
            storeNo = store
            terminalNo = terminal
        End Sub

    End Structure

    ''' <summary>
    ''' The single in-memory copy of all settings. Getters read it directly and setters assign its
    ''' members before writing, so changes made to the file by other means are not seen until
    ''' GetConfig runs again.
    ''' </summary>
    Private Shared _config As ConfigData

    ''' <summary>
    ''' Prefix for the settings file. Every access uses _basePath &amp; _configPath as plain
    ''' concatenation with no separator inserted, so any path separator has to come from one of the
    ''' two parts. It stays empty until GetConfig sets it.
    ''' </summary>
    Private Shared _basePath As String = ""
    ''' <summary>
    ''' Returned by GetPath and replaced by the argument given to GetConfig.
    ''' </summary>
    Private Shared _configPath As String = ".\..\data\config.dat"
    ''' <summary>
    ''' Passed to every ConfigFileIO call and to the log and editor. GetConfig replaces it, so
    ''' GetPassword reports the one given last.
    ''' </summary>
    Private Shared _configPassword As String = "misavio"

    ''' <summary>
    ''' Created only by a GetConfig pass that reaches the end of loading, then reused by later
    ''' passes. ShowEditor depends on it being set.
    ''' </summary>
    Private Shared _configEditor As ConfigEditorForm = Nothing

    ''' <summary>
    ''' Returns only the file part. The file actually used is _basePath followed by this value.
    ''' </summary>
    Public Shared Function GetPath() As String
        Return _configPath
    End Function

    Public Shared Function GetPassword() As String
        Return _configPassword
    End Function

    ''' <summary>
    ''' Any nonzero stored value counts as trial, so 2 gives True just as 1 does. IIf returns an
    ''' Object, which is converted to Boolean on return.
    ''' </summary>
    Public Shared Function IsTrial() As Boolean
        Return IIf(_config.trial <> 0, True, False)
    End Function

    ''' <summary>
    ''' Parses the 14-digit text with a new DateTimeFormatInfo, which carries invariant settings, so
    ''' the result does not depend on the machine culture. When the text is missing, the current
    ''' time becomes the start day and is written at once, so later calls return that same moment
    ''' instead of a fresh Now. Text that is not 14 digits in this form makes ParseExact throw
    ''' FormatException, which is not caught here.
    ''' </summary>
    Public Shared Function GetStartDay() As DateTime
        Dim val As DateTime = Nothing
        ' Nothing is tested first. AndAlso stops there, so a null string never reaches the later
        ' comparisons.
        If (_config.startDay IsNot Nothing) AndAlso _config.startDay <> "" AndAlso _config.startDay.Length > 0 Then
            val = DateTime.ParseExact(_config.startDay, "yyyyMMddHHmmss", New System.Globalization.DateTimeFormatInfo())
        Else
            val = Now
            ' Persisting here fixes the start day. A later PutStartDay with Nothing empties it
            ' again, and the next call then stores a new Now.
            PutStartDay(val)
        End If
        Return val
    End Function

    ''' <summary>
    ''' For a DateTime, Nothing is DateTime.MinValue, so passing Nothing or MinValue stores empty
    ''' text rather than a date. Any other value is stored to the second, and milliseconds are
    ''' dropped.
    ''' </summary>
    Public Shared Sub PutStartDay(ByVal day As DateTime)
        If day <> Nothing Then
            _config.startDay = day.ToString("yyyyMMddHHmmss")
        Else
            _config.startDay = ""
        End If
        ' The text form is written, so the field and the file hold the same string.
        ConfigFileIO.WriteBinIniFile("Security", "StartDay", _config.startDay, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Unlike GetStartDay, empty text is not filled in. The method returns DateTime.MinValue, the
    ''' value of Nothing, which callers can test with = Nothing.
    ''' </summary>
    Public Shared Function GetEndDay() As DateTime
        Dim val As DateTime = Nothing
        If (_config.endDay IsNot Nothing) AndAlso _config.endDay <> "" AndAlso _config.endDay.Length > 0 Then
            val = DateTime.ParseExact(_config.endDay, "yyyyMMddHHmmss", New System.Globalization.DateTimeFormatInfo())
        End If
        Return val
    End Function

    ''' <summary>
    ''' Same convention as PutStartDay: Nothing or MinValue clears the stored end day to empty text,
    ''' and other values are stored to the second.
    ''' </summary>
    Public Shared Sub PutEndDay(ByVal day As DateTime)
        If day <> Nothing Then
            _config.endDay = day.ToString("yyyyMMddHHmmss")
        Else
            _config.endDay = ""
        End If
        ConfigFileIO.WriteBinIniFile("Security", "EndDay", _config.endDay, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Empty text gives DateTime.MinValue. Because the GetConfig fallback for this key is empty,
    ''' that is the result until PutCertStartDay stores a date.
    ''' </summary>
    Public Shared Function GetCertStartDay() As DateTime
        Dim val As DateTime = Nothing
        If (_config.certStartDay IsNot Nothing) AndAlso _config.certStartDay <> "" AndAlso _config.certStartDay.Length > 0 Then
            val = DateTime.ParseExact(_config.certStartDay, "yyyyMMddHHmmss", New System.Globalization.DateTimeFormatInfo())
        End If
        Return val
    End Function

    ''' <summary>
    ''' Nothing or MinValue stores empty text, so GetCertStartDay then returns MinValue again.
    ''' </summary>
    Public Shared Sub PutCertStartDay(ByVal day As DateTime)
        If day <> Nothing Then
            _config.certStartDay = day.ToString("yyyyMMddHHmmss")
        Else
            _config.certStartDay = ""
        End If
        ConfigFileIO.WriteBinIniFile("Security", "CertStartDay", _config.certStartDay, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Same empty-to-MinValue rule as GetCertStartDay. Stored text is parsed as 14 digits with
    ''' invariant format info.
    ''' </summary>
    Public Shared Function GetCertEndDay() As DateTime
        Dim val As DateTime = Nothing
        If (_config.certEndDay IsNot Nothing) AndAlso _config.certEndDay <> "" AndAlso _config.certEndDay.Length > 0 Then
            val = DateTime.ParseExact(_config.certEndDay, "yyyyMMddHHmmss", New System.Globalization.DateTimeFormatInfo())
        End If
        Return val
    End Function

    ''' <summary>
    ''' Nothing or MinValue clears the stored text; any other value is written to the second under
    ''' Security/CertEndDay.
    ''' </summary>
    Public Shared Sub PutCertEndDay(ByVal day As DateTime)
        If day <> Nothing Then
            _config.certEndDay = day.ToString("yyyyMMddHHmmss")
        Else
            _config.certEndDay = ""
        End If
        ConfigFileIO.WriteBinIniFile("Security", "CertEndDay", _config.certEndDay, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Returns MinValue while the text is empty, which is the GetConfig fallback for CertDay.
    ''' </summary>
    Public Shared Function GetCertDay() As DateTime
        Dim val As DateTime = Nothing
        If (_config.certDay IsNot Nothing) AndAlso _config.certDay <> "" AndAlso _config.certDay.Length > 0 Then
            val = DateTime.ParseExact(_config.certDay, "yyyyMMddHHmmss", New System.Globalization.DateTimeFormatInfo())
        End If
        Return val
    End Function

    ''' <summary>
    ''' Follows the same clear-on-Nothing rule as the other date setters.
    ''' </summary>
    Public Shared Sub PutCertDay(ByVal day As DateTime)
        If day <> Nothing Then
            _config.certDay = day.ToString("yyyyMMddHHmmss")
        Else
            _config.certDay = ""
        End If
        ConfigFileIO.WriteBinIniFile("Security", "CertDay", _config.certDay, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetCertType() As Integer
        Return _config.certType
    End Function

    ''' <summary>
    ''' Writes the integer as given under Security/CertType; no range is enforced.
    ''' </summary>
    Public Shared Sub PutCertType(ByVal val As Integer)
        _config.certType = val
        ConfigFileIO.WriteBinIniFile("Security", "CertType", _config.certType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetCertID() As String
        Return _config.certID
    End Function

    ''' <summary>
    ''' Stores the identifier text as given, including empty text or Nothing, and writes it under
    ''' Security/CertID.
    ''' </summary>
    Public Shared Sub PutCertID(ByVal id As String)
        _config.certID = id
        ConfigFileIO.WriteBinIniFile("Security", "CertID", _config.certID, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetCertRemainingDays() As Double
        Return _config.certRemainingDays
    End Function

    ''' <summary>
    ''' Written as a Double, so fractional days survive the round trip through the file.
    ''' </summary>
    Public Shared Sub PutCertRemainingDays(ByVal val As Double)
        _config.certRemainingDays = val
        ConfigFileIO.WriteBinIniFile("Security", "CertRemainingDays", _config.certRemainingDays, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetStoreAddress() As String
        Return _config.storeAddress
    End Function

    Public Shared Function GetStorePhoneNo() As String
        Return _config.storePhoneNo
    End Function

    ''' <summary>
    ''' Both fields are assigned before either write. If the second write throws, memory holds both
    ''' new values while the file has only the new address.
    ''' </summary>
    Public Shared Sub SetStoreAddressPhoneNo(ByVal address As String, ByVal phone As String)
        _config.storeAddress = address
        _config.storePhoneNo = phone
        ConfigFileIO.WriteBinIniFile("User", "StoreAddress", _config.storeAddress, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "StorePhoneNo", _config.storePhoneNo, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetStoreNo() As String
        Return _config.storeNo
    End Function

    Public Shared Function GetStoreName() As String
        Return _config.storeName
    End Function

    Public Shared Function GetTerminalNo() As String
        Return _config.terminalNo
    End Function

    Public Shared Function GetTerminalName() As String
        Return _config.terminalName
    End Function

    ''' <summary>
    ''' The parameters come in name, number, name, number order: storeCode goes to StoreNo and
    ''' regiCode to TerminalNo. All four fields are assigned before the four separate writes.
    ''' </summary>
    Public Shared Sub SetStoreNameNoTerminalNameNo(ByVal storeName As String, _
                                               ByVal storeCode As String, _
                                               ByVal regiName As String, _
                                               ByVal regiCode As String)
        _config.storeName = storeName
        _config.storeNo = storeCode
        _config.terminalName = regiName
        _config.terminalNo = regiCode
        ConfigFileIO.WriteBinIniFile("User", "StoreName", _config.storeName, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "StoreNo", _config.storeNo, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "TerminalName", _config.terminalName, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "TerminalNo", _config.terminalNo, _basePath & _configPath, _configPassword)
    End Sub


    ''' <summary>
    ''' The first drawer is stored under User/CashDrawerUse, without a 1. This is the key GetConfig
    ''' reads for it, with fallback 1.
    ''' </summary>
    Public Shared Function GetCashDrawer1Use() As Integer
        Return _config.cashDrawer1UseFlag
    End Function

    ''' <summary>
    ''' Writes the integer as given; callers use it as a flag, but values other than 0 and 1 are
    ''' stored unchanged.
    ''' </summary>
    Public Shared Sub PutCashDrawer1Use(ByVal val As Integer)
        _config.cashDrawer1UseFlag = val
        ConfigFileIO.WriteBinIniFile("User", "CashDrawerUse", _config.cashDrawer1UseFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' The GetConfig fallback is 0, unlike the first drawer's 1.
    ''' </summary>
    Public Shared Function GetCashDrawer2Use() As Integer
        Return _config.cashDrawer2UseFlag
    End Function

    ''' <summary>
    ''' Key CashDrawer2Use; the value is stored without checks.
    ''' </summary>
    Public Shared Sub PutCashDrawer2Use(ByVal val As Integer)
        _config.cashDrawer2UseFlag = val
        ConfigFileIO.WriteBinIniFile("User", "CashDrawer2Use", _config.cashDrawer2UseFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 1 in GetConfig.
    ''' </summary>
    Public Shared Function GetLineDisplayUse() As Integer
        Return _config.lineDisplayUseFlag
    End Function

    ''' <summary>
    ''' Writes User/LineDisplayUse as given.
    ''' </summary>
    Public Shared Sub PutLineDisplayUse(ByVal val As Integer)
        _config.lineDisplayUseFlag = val
        ConfigFileIO.WriteBinIniFile("User", "LineDisplayUse", _config.lineDisplayUseFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' The first printer uses key PosPrinterUse, without a 1, and falls back to 1.
    ''' </summary>
    Public Shared Function GetPosPrinter1Use() As Integer
        Return _config.posPrinter1UseFlag
    End Function

    ''' <summary>
    ''' Must write PosPrinterUse, not PosPrinter1Use, because that is the key GetConfig reads.
    ''' </summary>
    Public Shared Sub PutPosPrinter1Use(ByVal val As Integer)
        _config.posPrinter1UseFlag = val
        ConfigFileIO.WriteBinIniFile("User", "PosPrinterUse", _config.posPrinter1UseFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Falls back to 0, as printer 3 does.
    ''' </summary>
    Public Shared Function GetPosPrinter2Use() As Integer
        Return _config.posPrinter2UseFlag
    End Function

    Public Shared Sub PutPosPrinter2Use(ByVal val As Integer)
        _config.posPrinter2UseFlag = val
        ConfigFileIO.WriteBinIniFile("User", "PosPrinter2Use", _config.posPrinter2UseFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Key PosPrinter3Use, with fallback 0.
    ''' </summary>
    Public Shared Function GetPosPrinter3Use() As Integer
        Return _config.posPrinter3UseFlag
    End Function

    Public Shared Sub PutPosPrinter3Use(ByVal val As Integer)
        _config.posPrinter3UseFlag = val
        ConfigFileIO.WriteBinIniFile("User", "PosPrinter3Use", _config.posPrinter3UseFlag, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetPosPrinter23Name() As String
        Return _config.posPrinter23Name
    End Function

    ''' <summary>
    ''' Stores the text as given under User/PosPrinter23Name.
    ''' </summary>
    Public Shared Sub PutPosPrinter23Name(ByVal text As String)
        _config.posPrinter23Name = text
        ConfigFileIO.WriteBinIniFile("User", "PosPrinter23Name", _config.posPrinter23Name, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Integer flag with fallback 0.
    ''' </summary>
    Public Shared Function GetOrderUse() As Integer
        Return _config.orderUseFlag
    End Function

    ''' <summary>
    ''' Key OrderUse; the value is written without checks.
    ''' </summary>
    Public Shared Sub PutOrderUse(ByVal val As Integer)
        _config.orderUseFlag = val
        ConfigFileIO.WriteBinIniFile("User", "OrderUse", _config.orderUseFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' 1 turns on the store's own report layout (User/Torrenia, 0 by default).
    ''' </summary>
    Public Shared Function GetTorrenia() As Integer
        Return _config.torrenia
    End Function

    Public Shared Function GetReceiptLast() As String
        Return _config.receiptLast
    End Function

    ''' <summary>
    ''' Replaces the whole line; the fallback text applies only while the key is absent from the
    ''' file.
    ''' </summary>
    Public Shared Sub PutReceiptLast(ByVal line As String)
        _config.receiptLast = line
        ConfigFileIO.WriteBinIniFile("User", "ReceiptLast", _config.receiptLast, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Returns the raw text, not a Boolean, so callers compare it with "True" or "False"
    ''' themselves. The setter writes only those two spellings, but a file edited by other means may
    ''' hold others.
    ''' </summary>
    Public Shared Function GetJournalUseFlag() As String
        Return _config.journalUseFlag
    End Function

    ''' <summary>
    ''' Boolean.ToString gives "True" or "False", the same spelling GetConfig uses as the fallback.
    ''' </summary>
    Public Shared Sub SetJournalUseFlag(ByVal flag As Boolean)
        _config.journalUseFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "JournalUseFlag", _config.journalUseFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Raw text like GetJournalUseFlag, with fallback "False".
    ''' </summary>
    Public Shared Function GetStopReceiptUseFlag() As String
        Return _config.stopReceiptUseFlag
    End Function

    ''' <summary>
    ''' Stores "True" or "False" from the Boolean.
    ''' </summary>
    Public Shared Sub SetStopReceiptUseFlag(ByVal flag As Boolean)
        _config.stopReceiptUseFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "StopReceiptUseFlag", _config.stopReceiptUseFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Raw text. Callers see "False" on a file without the key.
    ''' </summary>
    Public Shared Function GetBuyPointNonMemberFlag() As String
        Return _config.buyPointNonMemberFlag
    End Function

    Public Shared Sub SetBuyPointNonMemberFlag(ByVal flag As Boolean)
        _config.buyPointNonMemberFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "BuyPointNonMemberFlag", _config.buyPointNonMemberFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Raw text, the same as the other buy point flag.
    ''' </summary>
    Public Shared Function GetBuyPointTaxTreatFlag() As String
        Return _config.buyPointTaxTreatFlag
    End Function

    Public Shared Sub SetBuyPointTaxTreatFlag(ByVal flag As Boolean)
        _config.buyPointTaxTreatFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "BuyPointTaxTreatFlag", _config.buyPointTaxTreatFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Only the exact text "True" gives True. "False", empty text, Nothing and any other text all
    ''' give False.
    ''' </summary>
    Public Shared Function GetGiftCardChangeFlag() As Boolean
        If _config.giftCardChangeFlag = "True" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes the Boolean.ToString spelling, which is what the getter compares with.
    ''' </summary>
    Public Shared Sub SetGiftCardChangeFlag(ByVal flag As Boolean)
        _config.giftCardChangeFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "GiftCardChangeFlag", _config.giftCardChangeFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Uses the same exact "True" test as GetGiftCardChangeFlag. The six point flag getters below
    ''' follow it, each with its own User key.
    ''' </summary>
    Public Shared Function GetPointBRFlag() As Boolean
        If _config.pointBRFlag = "True" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes "True" or "False" under User/PointBRFlag.
    ''' </summary>
    Public Shared Sub SetPointBRFlag(ByVal flag As Boolean)
        _config.pointBRFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "PointBRFlag", _config.pointBRFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Returns True only for the exact text "True".
    ''' </summary>
    Public Shared Function GetPointGCFlag() As Boolean
        If _config.pointGCFlag = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub SetPointGCFlag(ByVal flag As Boolean)
        _config.pointGCFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "PointGCFlag", _config.pointGCFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Same exact comparison as the other point flags.
    ''' </summary>
    Public Shared Function GetPointCPFlag() As Boolean
        If _config.pointCPFlag = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub SetPointCPFlag(ByVal flag As Boolean)
        _config.pointCPFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "PointCPFlag", _config.pointCPFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Exact "True" comparison with fallback "False".
    ''' </summary>
    Public Shared Function GetPointPCFlag() As Boolean
        If _config.pointPCFlag = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub SetPointPCFlag(ByVal flag As Boolean)
        _config.pointPCFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "PointPCFlag", _config.pointPCFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Exact "True" comparison.
    ''' </summary>
    Public Shared Function GetPointCCFlag() As Boolean
        If _config.pointCCFlag = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub SetPointCCFlag(ByVal flag As Boolean)
        _config.pointCCFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "PointCCFlag", _config.pointCCFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' The last of the six point flags, with the same comparison.
    ''' </summary>
    Public Shared Function GetPointACFlag() As Boolean
        If _config.pointACFlag = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub SetPointACFlag(ByVal flag As Boolean)
        _config.pointACFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "PointACFlag", _config.pointACFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 2. The integer is returned as stored.
    ''' </summary>
    Public Shared Function GetRegBottleTaxConfig() As Integer
        Return _config.regBottleTaxConfig
    End Function

    ''' <summary>
    ''' Writes the integer as given; no range is enforced.
    ''' </summary>
    Public Shared Sub PutRegBottleTaxConfig(ByVal val As Integer)
        _config.regBottleTaxConfig = val
        ConfigFileIO.WriteBinIniFile("User", "RegBottleTaxConfig", _config.regBottleTaxConfig, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Exact "True" comparison, with fallback "False".
    ''' </summary>
    Public Shared Function GetRegBottleTaxConfigReceipt() As Boolean
        If _config.regBottleTaxConfigReceipt = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub PutRegBottleTaxConfigReceipt(ByVal val As Boolean)
        _config.regBottleTaxConfigReceipt = val.ToString()
        ConfigFileIO.WriteBinIniFile("User", "RegBottleTaxConfigReceipt", _config.regBottleTaxConfigReceipt, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Exact "True" comparison. Unlike the other text flags, its GetConfig fallback is "True", so a
    ''' file without the key reads True.
    ''' </summary>
    Public Shared Function GetRegSubSumReceipt() As Boolean
        If _config.regSubSumReceipt = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub PutRegSubSumReceipt(ByVal val As Boolean)
        _config.regSubSumReceipt = val.ToString()
        ConfigFileIO.WriteBinIniFile("User", "RegSubSumReceipt", _config.regSubSumReceipt, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Exact "True" comparison, with fallback "False".
    ''' </summary>
    Public Shared Function GetRegSubSumDisplay() As Boolean
        If _config.regSubSumDisplay = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub PutRegSubSumDisplay(ByVal val As Boolean)
        _config.regSubSumDisplay = val.ToString()
        ConfigFileIO.WriteBinIniFile("User", "RegSubSumDisplay", _config.regSubSumDisplay, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Exact "True" comparison, with fallback "False".
    ''' </summary>
    Public Shared Function GetRegiDigitSound() As Boolean
        If _config.regiDigitSound = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub PutRegiDigitSound(ByVal val As Boolean)
        _config.regiDigitSound = val.ToString()
        ConfigFileIO.WriteBinIniFile("User", "RegiDigitSound", _config.regiDigitSound, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 5. The number is returned as stored.
    ''' </summary>
    Public Shared Function GetRegTaxRounding() As Integer
        Return _config.regTaxRounding
    End Function

    ''' <summary>
    ''' Writes the integer as given under User/RegTaxRounding.
    ''' </summary>
    Public Shared Sub PutRegTaxRounding(ByVal val As Integer)
        _config.regTaxRounding = val
        ConfigFileIO.WriteBinIniFile("User", "RegTaxRounding", _config.regTaxRounding, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Also falls back to 5, but is separate from the DiscountRounding key that GetConfig loads
    ''' into discountRounding.
    ''' </summary>
    Public Shared Function GetRegDiscountRounding() As Integer
        Return _config.regDiscountRounding
    End Function

    Public Shared Sub PutRegDiscountRounding(ByVal val As Integer)
        _config.regDiscountRounding = val
        ConfigFileIO.WriteBinIniFile("User", "RegDiscountRounding", _config.regDiscountRounding, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 0.
    ''' </summary>
    Public Shared Function GetRegPi() As Integer
        Return _config.regPi
    End Function

    Public Shared Sub PutRegPi(ByVal val As Integer)
        _config.regPi = val
        ConfigFileIO.WriteBinIniFile("User", "RegPi", _config.regPi, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Exact "True" comparison, with fallback "False".
    ''' </summary>
    Public Shared Function GetRegiSameLabel() As Boolean
        If _config.regiSameLabel = "True" Then
            Return True
        End If
        Return False
    End Function

    Public Shared Sub PutRegiSameLabel(ByVal val As Boolean)
        _config.regiSameLabel = val.ToString()
        ConfigFileIO.WriteBinIniFile("User", "RegiSameLabel", _config.regiSameLabel, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 0, returned as stored.
    ''' </summary>
    Public Shared Function GetRegReprintReceiptIndex() As Integer
        Return _config.regReprintReceiptIndex
    End Function

    Public Shared Sub PutRegReprintReceiptIndex(ByVal val As Integer)
        _config.regReprintReceiptIndex = val
        ConfigFileIO.WriteBinIniFile("User", "RegReprintReceiptIndex", _config.regReprintReceiptIndex, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 0, returned as stored.
    ''' </summary>
    Public Shared Function GetRegSubtotalDiscountIndex() As Integer
        Return _config.regSubtotalDiscountIndex
    End Function

    Public Shared Sub PutRegSubtotalDiscountIndex(ByVal val As Integer)
        _config.regSubtotalDiscountIndex = val
        ConfigFileIO.WriteBinIniFile("User", "RegSubtotalDiscountIndex", _config.regSubtotalDiscountIndex, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Returned as text, with fallback "0"; callers convert it if they need a number.
    ''' </summary>
    Public Shared Function GetMemberCardStart() As String
        Return _config.memberCardStart
    End Function

    Public Shared Function GetMemberCardEnd() As String
        Return _config.memberCardEnd
    End Function

    ''' <summary>
    ''' Stores both bounds as given, then writes start before end.
    ''' </summary>
    Public Shared Sub SetMemberCardStartEnd(ByVal startNo As String, ByVal endNo As String)
        _config.memberCardStart = startNo
        _config.memberCardEnd = endNo
        ConfigFileIO.WriteBinIniFile("User", "MemberCardStart", _config.memberCardStart, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "MemberCardEnd", _config.memberCardEnd, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' The fallback is a fixed absolute .mdb path, which is returned until a path is stored.
    ''' </summary>
    Public Shared Function GetMemberCardPrintPath() As String
        Return _config.memberCardPrintPath
    End Function

    Public Shared Sub PutMemberCardPrintPath(ByVal path As String)
        _config.memberCardPrintPath = path
        ConfigFileIO.WriteBinIniFile("User", "MemberCardPrintPath", _config.memberCardPrintPath, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' The fallback is empty, so a file without the key reads False. Changing it later does not
    ''' rewrite KeyComment1 or the button 16 keys, which were filled when GetConfig ran.
    ''' </summary>
    Public Shared Function GetMailMemberUse() As Boolean
        If _config.mailMemberUse = "True" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes only MailMemberUse and leaves the comment and button keys as they are.
    ''' </summary>
    Public Shared Sub SetMailMemberUse(ByVal use As Boolean)
        _config.mailMemberUse = use.ToString()
        ConfigFileIO.WriteBinIniFile("User", "MailMemberUse", _config.mailMemberUse, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetMailPath() As String
        Return _config.mailPath
    End Function

    ''' <summary>
    ''' Stores the path text as given, with an empty fallback.
    ''' </summary>
    Public Shared Sub SetMailPath(ByVal mailPath As String)
        _config.mailPath = mailPath
        ConfigFileIO.WriteBinIniFile("User", "MailPath", _config.mailPath, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Exact "True" comparison. The empty fallback gives False.
    ''' </summary>
    Public Shared Function GetRegisterServiceUse() As Boolean
        If _config.registerServiceUse = "True" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Fallback 1. The ten keys Q, E, T, U, I, P, Z, C, B and backslash fall back to 1 through 10
    ''' in that order.
    ''' </summary>
    Public Shared Function GetKeyQType() As Integer
        Return _config.keyQType
    End Function

    ''' <summary>
    ''' The file key puts the letter before "KeyType", as in QKeyType, the reverse of the method
    ''' name. The same pattern holds for the key type setters that follow.
    ''' </summary>
    Public Shared Sub SetKeyQType(ByVal type As Integer)
        _config.keyQType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "QKeyType", _config.keyQType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyEType() As Integer
        Return _config.keyEType
    End Function

    ''' <summary>
    ''' Writes EKeyType, whose fallback is 2.
    ''' </summary>
    Public Shared Sub SetKeyEType(ByVal type As Integer)
        _config.keyEType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "EKeyType", _config.keyEType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyTType() As Integer
        Return _config.keyTType
    End Function

    ''' <summary>
    ''' Writes TKeyType, whose fallback is 3.
    ''' </summary>
    Public Shared Sub SetKeyTType(ByVal type As Integer)
        _config.keyTType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "TKeyType", _config.keyTType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyUType() As Integer
        Return _config.keyUType
    End Function

    ''' <summary>
    ''' Writes UKeyType, whose fallback is 4.
    ''' </summary>
    Public Shared Sub SetKeyUType(ByVal type As Integer)
        _config.keyUType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "UKeyType", _config.keyUType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyIType() As Integer
        Return _config.keyIType
    End Function

    ''' <summary>
    ''' Writes IKeyType, whose fallback is 5.
    ''' </summary>
    Public Shared Sub SetKeyIType(ByVal type As Integer)
        _config.keyIType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "IKeyType", _config.keyIType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyPType() As Integer
        Return _config.keyPType
    End Function

    ''' <summary>
    ''' Writes PKeyType, whose fallback is 6.
    ''' </summary>
    Public Shared Sub SetKeyPType(ByVal type As Integer)
        _config.keyPType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "PKeyType", _config.keyPType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyZType() As Integer
        Return _config.keyZType
    End Function

    ''' <summary>
    ''' Writes ZKeyType, whose fallback is 7.
    ''' </summary>
    Public Shared Sub SetKeyZType(ByVal type As Integer)
        _config.keyZType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "ZKeyType", _config.keyZType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyCType() As Integer
        Return _config.keyCType
    End Function

    ''' <summary>
    ''' Writes CKeyType, whose fallback is 8.
    ''' </summary>
    Public Shared Sub SetKeyCType(ByVal type As Integer)
        _config.keyCType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "CKeyType", _config.keyCType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyBType() As Integer
        Return _config.keyBType
    End Function

    ''' <summary>
    ''' Writes BKeyType, whose fallback is 9.
    ''' </summary>
    Public Shared Sub SetKeyBType(ByVal type As Integer)
        _config.keyBType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "BKeyType", _config.keyBType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyBackSlashType() As Integer
        Return _config.keyBackSlashType
    End Function

    ''' <summary>
    ''' The key is spelled out as BackSlashKeyType, with fallback 10.
    ''' </summary>
    Public Shared Sub SetKeyBackSlashType(ByVal type As Integer)
        _config.keyBackSlashType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "BackSlashKeyType", _config.keyBackSlashType, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' The S key has both a type and a value, and both fall back to 0.
    ''' </summary>
    Public Shared Function GetKeySType() As Integer
        Return _config.keySType
    End Function

    Public Shared Sub SetKeySType(ByVal type As Integer)
        _config.keySType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "SKeyType", _config.keySType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeySVal() As Integer
        Return _config.keySVal
    End Function

    ''' <summary>
    ''' Writes SKeyVal separately from SKeyType, so a caller that changes both makes two calls.
    ''' </summary>
    Public Shared Sub SetKeySVal(ByVal val As Integer)
        _config.keySVal = val
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "SKeyVal", _config.keySVal, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyFType() As Integer
        Return _config.keyFType
    End Function

    ''' <summary>
    ''' The F type falls back to 0, like its value.
    ''' </summary>
    Public Shared Sub SetKeyFType(ByVal type As Integer)
        _config.keyFType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "FKeyType", _config.keyFType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyFVal() As Integer
        Return _config.keyFVal
    End Function

    ''' <summary>
    ''' Writes FKeyVal on its own.
    ''' </summary>
    Public Shared Sub SetKeyFVal(ByVal val As Integer)
        _config.keyFVal = val
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "FKeyVal", _config.keyFVal, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyHType() As Integer
        Return _config.keyHType
    End Function

    ''' <summary>
    ''' Writes HKeyType; GetKeyHType reads it back.
    ''' </summary>
    Public Shared Sub SetKeyhType(ByVal type As Integer)
        _config.keyHType = type
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "HKeyType", _config.keyHType, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetKeyHVal() As Integer
        Return _config.keyHVal
    End Function

    ''' <summary>
    ''' Writes HKeyVal on its own.
    ''' </summary>
    Public Shared Sub SetKeyHVal(ByVal val As Integer)
        _config.keyHVal = val
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "HKeyVal", _config.keyHVal, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Joins the two lines with CR LF. When the second line is empty the result still ends with a
    ''' line break, so "abc" and "" give "abc" followed by vbCrLf.
    ''' </summary>
    Public Shared Function GetKeyComment() As String
        Return _config.keyComment1 + vbCrLf + _config.keyComment2
    End Function

    ''' <summary>
    ''' Both lines are cleared first. An empty array therefore stores two empty lines, a one-element
    ''' array clears the second line, and elements after index 1 are ignored. Both keys are written
    ''' on every call.
    ''' </summary>
    Public Shared Sub SetKeyComment(ByVal text() As String)
        _config.keyComment1 = ""
        _config.keyComment2 = ""
        If (text.Length > 0) Then
            _config.keyComment1 = text(0)
        End If
        If (text.Length > 1) Then
            _config.keyComment2 = text(1)
        End If
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "KeyComment1", _config.keyComment1, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("ShortcutKeys", "KeyComment2", _config.keyComment2, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Buttons are numbered 1 to 20. Any other number, such as 0 or 21, falls through the Select
    ''' and returns 0, which is also the fallback type of button 17.
    ''' </summary>
    Public Shared Function GetButtonType(ByVal num As Integer) As Integer
        Dim val As Integer = 0
        Select Case num
            Case 1
                val = _config.button1Type
            Case 2
                val = _config.button2Type
            Case 3
                val = _config.button3Type
            Case 4
                val = _config.button4Type
            Case 5
                val = _config.button5Type
            Case 6
                val = _config.button6Type
            Case 7
                val = _config.button7Type
            Case 8
                val = _config.button8Type
            Case 9
                val = _config.button9Type
            Case 10
                val = _config.button10Type
            Case 11
                val = _config.button11Type
            Case 12
                val = _config.button12Type
            Case 13
                val = _config.button13Type
            Case 14
                val = _config.button14Type
            Case 15
                val = _config.button15Type
            Case 16
                val = _config.button16Type
            Case 17
                val = _config.button17Type
            Case 18
                val = _config.button18Type
            Case 19
                val = _config.button19Type
            Case 20
                val = _config.button20Type
        End Select
        Return val
    End Function

    ''' <summary>
    ''' Out-of-range numbers return empty text, the same as the fallback text of button 17.
    ''' </summary>
    Public Shared Function GetButtonText(ByVal num As Integer) As String
        Dim val As String = ""
        Select Case num
            Case 1
                val = _config.button1Text
            Case 2
                val = _config.button2Text
            Case 3
                val = _config.button3Text
            Case 4
                val = _config.button4Text
            Case 5
                val = _config.button5Text
            Case 6
                val = _config.button6Text
            Case 7
                val = _config.button7Text
            Case 8
                val = _config.button8Text
            Case 9
                val = _config.button9Text
            Case 10
                val = _config.button10Text
            Case 11
                val = _config.button11Text
            Case 12
                val = _config.button12Text
            Case 13
                val = _config.button13Text
            Case 14
                val = _config.button14Text
            Case 15
                val = _config.button15Text
            Case 16
                val = _config.button16Text
            Case 17
                val = _config.button17Text
            Case 18
                val = _config.button18Text
            Case 19
                val = _config.button19Text
            Case 20
                val = _config.button20Text
        End Select
        Return val
    End Function

    ''' <summary>
    ''' For numbers outside 1 to 20 nothing is stored and nothing is written. The file key is the
    ''' number followed by ButtonType, so 12 writes 12ButtonType, the key GetConfig reads.
    ''' </summary>
    Public Shared Sub SetButtonType(ByVal num As Integer, ByVal type As Integer)
        Select Case num
            Case 1
                _config.button1Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "1ButtonType", type, _basePath & _configPath, _configPassword)
            Case 2
                _config.button2Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "2ButtonType", type, _basePath & _configPath, _configPassword)
            Case 3
                _config.button3Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "3ButtonType", type, _basePath & _configPath, _configPassword)
            Case 4
                _config.button4Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "4ButtonType", type, _basePath & _configPath, _configPassword)
            Case 5
                _config.button5Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "5ButtonType", type, _basePath & _configPath, _configPassword)
            Case 6
                _config.button6Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "6ButtonType", type, _basePath & _configPath, _configPassword)
            Case 7
                _config.button7Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "7ButtonType", type, _basePath & _configPath, _configPassword)
            Case 8
                _config.button8Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "8ButtonType", type, _basePath & _configPath, _configPassword)
            Case 9
                _config.button9Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "9ButtonType", type, _basePath & _configPath, _configPassword)
            Case 10
                _config.button10Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "10ButtonType", type, _basePath & _configPath, _configPassword)
            Case 11
                _config.button11Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "11ButtonType", type, _basePath & _configPath, _configPassword)
            Case 12
                _config.button12Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "12ButtonType", type, _basePath & _configPath, _configPassword)
            Case 13
                _config.button13Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "13ButtonType", type, _basePath & _configPath, _configPassword)
            Case 14
                _config.button14Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "14ButtonType", type, _basePath & _configPath, _configPassword)
            Case 15
                _config.button15Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "15ButtonType", type, _basePath & _configPath, _configPassword)
            Case 16
                _config.button16Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "16ButtonType", type, _basePath & _configPath, _configPassword)
            Case 17
                _config.button17Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "17ButtonType", type, _basePath & _configPath, _configPassword)
            Case 18
                _config.button18Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "18ButtonType", type, _basePath & _configPath, _configPassword)
            Case 19
                _config.button19Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "19ButtonType", type, _basePath & _configPath, _configPassword)
            Case 20
                _config.button20Type = type
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "20ButtonType", type, _basePath & _configPath, _configPassword)
        End Select
    End Sub

    ''' <summary>
    ''' Same numbering and key form as SetButtonType, with ButtonText in place of ButtonType.
    ''' Out-of-range numbers are ignored.
    ''' </summary>
    Public Shared Sub SetButtonText(ByVal num As Integer, ByVal text As String)
        Select Case num
            Case 1
                _config.button1Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "1ButtonText", text, _basePath & _configPath, _configPassword)
            Case 2
                _config.button2Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "2ButtonText", text, _basePath & _configPath, _configPassword)
            Case 3
                _config.button3Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "3ButtonText", text, _basePath & _configPath, _configPassword)
            Case 4
                _config.button4Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "4ButtonText", text, _basePath & _configPath, _configPassword)
            Case 5
                _config.button5Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "5ButtonText", text, _basePath & _configPath, _configPassword)
            Case 6
                _config.button6Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "6ButtonText", text, _basePath & _configPath, _configPassword)
            Case 7
                _config.button7Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "7ButtonText", text, _basePath & _configPath, _configPassword)
            Case 8
                _config.button8Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "8ButtonText", text, _basePath & _configPath, _configPassword)
            Case 9
                _config.button9Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "9ButtonText", text, _basePath & _configPath, _configPassword)
            Case 10
                _config.button10Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "10ButtonText", text, _basePath & _configPath, _configPassword)
            Case 11
                _config.button11Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "11ButtonText", text, _basePath & _configPath, _configPassword)
            Case 12
                _config.button12Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "12ButtonText", text, _basePath & _configPath, _configPassword)
            Case 13
                _config.button13Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "13ButtonText", text, _basePath & _configPath, _configPassword)
            Case 14
                _config.button14Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "14ButtonText", text, _basePath & _configPath, _configPassword)
            Case 15
                _config.button15Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "15ButtonText", text, _basePath & _configPath, _configPassword)
            Case 16
                _config.button16Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "16ButtonText", text, _basePath & _configPath, _configPassword)
            Case 17
                _config.button17Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "17ButtonText", text, _basePath & _configPath, _configPassword)
            Case 18
                _config.button18Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "18ButtonText", text, _basePath & _configPath, _configPassword)
            Case 19
                _config.button19Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "19ButtonText", text, _basePath & _configPath, _configPassword)
            Case 20
                _config.button20Text = text
                ConfigFileIO.WriteBinIniFile("ShortcutKeys", "20ButtonText", text, _basePath & _configPath, _configPassword)
        End Select
    End Sub

    ''' <summary>
    ''' Read from Display/MainTouchPanel, with fallback -1.
    ''' </summary>
    Public Shared Function GetMainTouchDisplayLocation() As Integer
        Return _config.touchMainDisplayLocation
    End Function

    ''' <summary>
    ''' Writes the main touch location under MainTouchPanel.
    ''' </summary>
    Public Shared Sub PutMainTouchDisplayLocation(ByVal val As Integer)
        _config.touchMainDisplayLocation = val
        ConfigFileIO.WriteBinIniFile("Display", "MainTouchPanel", _config.touchMainDisplayLocation, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' The file key is TouchPanel, not SubTouchPanel, and the fallback is -1.
    ''' </summary>
    Public Shared Function GetSubTouchDisplayLocation() As Integer
        Return _config.touchSubDisplayLocation
    End Function

    ''' <summary>
    ''' Writes the sub touch location under TouchPanel.
    ''' </summary>
    Public Shared Sub PutSubTouchDisplayLocation(ByVal val As Integer)
        _config.touchSubDisplayLocation = val
        ConfigFileIO.WriteBinIniFile("Display", "TouchPanel", _config.touchSubDisplayLocation, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' The key is SubDisplay, with fallback -1.
    ''' </summary>
    Public Shared Function GetSubDisplayLocation() As Integer
        Return _config.subDisplayLocation
    End Function

    Public Shared Sub PutSubDisplayLocation(ByVal val As Integer)
        _config.subDisplayLocation = val
        ConfigFileIO.WriteBinIniFile("Display", "SubDisplay", _config.subDisplayLocation, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 1.
    ''' </summary>
    Public Shared Function GetSubDisplayPosition() As Integer
        Return _config.subDisplayPosition
    End Function

    Public Shared Sub PutSubDisplayPosition(ByVal val As Integer)
        _config.subDisplayPosition = val
        ConfigFileIO.WriteBinIniFile("Display", "SubDisplayPosition", _config.subDisplayPosition, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 1.
    ''' </summary>
    Public Shared Function GetSubDisplayFontSize() As Integer
        Return _config.subDisplayFontSize
    End Function

    Public Shared Sub PutSubDisplayFontSize(ByVal val As Integer)
        _config.subDisplayFontSize = val
        ConfigFileIO.WriteBinIniFile("Display", "SubDisplayFontSize", _config.subDisplayFontSize, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 10.
    ''' </summary>
    Public Shared Function GetSubDisplaySecond() As Integer
        Return _config.subDisplaySecond
    End Function

    Public Shared Sub PutSubDisplaySecond(ByVal val As Integer)
        _config.subDisplaySecond = val
        ConfigFileIO.WriteBinIniFile("Display", "SubDisplaySecond", _config.subDisplaySecond, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Returns the raw text, with fallback "False".
    ''' </summary>
    Public Shared Function GetSearchCaseAmountRFlag() As String
        Return _config.searchCaseAmountRFlag
    End Function

    ''' <summary>
    ''' Takes a String and stores it as given. ToString on a String returns the same text.
    ''' </summary>
    Public Shared Sub SetSearchCaseAmountRFlag(ByVal flag As String)
        _config.searchCaseAmountRFlag = flag.ToString()
        ConfigFileIO.WriteBinIniFile("User", "SearchCaseAmountRFlag", _config.searchCaseAmountRFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 0.
    ''' </summary>
    Public Shared Function GetCharacterSize1() As Integer
        Return _config.characterSize1
    End Function

    Public Shared Sub SetCharacterSize1(ByVal val As Integer)
        _config.characterSize1 = val
        ConfigFileIO.WriteBinIniFile("User", "CharacterSize1", _config.characterSize1, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 0.
    ''' </summary>
    Public Shared Function GetCharacterSize2() As Integer
        Return _config.characterSize2
    End Function

    Public Shared Sub SetCharacterSize2(ByVal val As Integer)
        _config.characterSize2 = val
        ConfigFileIO.WriteBinIniFile("User", "CharacterSize2", _config.characterSize2, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 32, returned as stored.
    ''' </summary>
    Public Shared Function GetSearchType() As Integer
        Return _config.searchType
    End Function

    Public Shared Sub SetSearchType(ByVal val As Integer)
        _config.searchType = val
        ConfigFileIO.WriteBinIniFile("User", "SearchType", _config.searchType, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 18, returned as stored.
    ''' </summary>
    Public Shared Function GetLogMonth() As Integer
        Return _config.logMonth
    End Function

    Public Shared Sub SetLogMonth(ByVal val As Integer)
        _config.logMonth = val
        ConfigFileIO.WriteBinIniFile("User", "LogMonth", _config.logMonth, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 2.
    ''' </summary>
    Public Shared Function GetDecimalPointFigures() As Integer
        Return _config.decimalPointFigures
    End Function

    Public Shared Sub SetDecimalPointFigures(ByVal val As Integer)
        _config.decimalPointFigures = val
        ConfigFileIO.WriteBinIniFile("User", "DecimalPointFigures", _config.decimalPointFigures, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 0.
    ''' </summary>
    Public Shared Function GetFill0Figures() As Integer
        Return _config.fill0Figures
    End Function

    Public Shared Sub SetFill0Figures(ByVal val As Integer)
        _config.fill0Figures = val
        ConfigFileIO.WriteBinIniFile("User", "Fill0Figures", _config.fill0Figures, _basePath & _configPath, _configPassword)
    End Sub


    ''' <summary>
    ''' The fallback is a relative .mdb path, so it is returned relative unless a full path is
    ''' stored.
    ''' </summary>
    Public Shared Function GetAccessPath() As String
        Return _config.accessPath
    End Function

    Public Shared Sub SetAccessPath(ByVal path As String)
        _config.accessPath = path
        ConfigFileIO.WriteBinIniFile("User", "AccessPath", _config.accessPath, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Any nonzero stored number counts as True. Because the fallback is 1, a file without the key
    ''' reads True.
    ''' </summary>
    Public Shared Function GetNotesPrint() As Boolean
        If _config.notesPrint = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Writes only 1 or 0, even though the getter accepts any nonzero value as True.
    ''' </summary>
    Public Shared Sub SetNotesPrint(ByVal val As Boolean)
        If val = True Then
            _config.notesPrint = 1
        Else
            _config.notesPrint = 0
        End If
        ConfigFileIO.WriteBinIniFile("User", "NotesPrint", _config.notesPrint, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Any nonzero value is True. The fallback is 1.
    ''' </summary>
    Public Shared Function GetPartnerGoodsCodeSearch() As Boolean
        If _config.partnerGoodsCodeSearch = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Writes only when the on/off state changes. A stored 2 already counts as on, so setting True
    ''' leaves 2 in place with no write, while setting False stores and writes 0.
    ''' </summary>
    Public Shared Sub SetPartnerGoodsCodeSearch(ByVal val As Boolean)
        If val = True Then
            If _config.partnerGoodsCodeSearch = 0 Then
                _config.partnerGoodsCodeSearch = 1
                ConfigFileIO.WriteBinIniFile("User", "PartnerGoodsCodeSearch", _config.partnerGoodsCodeSearch, _basePath & _configPath, _configPassword)
            End If
        Else
            If _config.partnerGoodsCodeSearch <> 0 Then
                _config.partnerGoodsCodeSearch = 0
                ConfigFileIO.WriteBinIniFile("User", "PartnerGoodsCodeSearch", _config.partnerGoodsCodeSearch, _basePath & _configPath, _configPassword)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fallback 0.
    ''' </summary>
    Public Shared Function GetLiqSecMin() As Integer
        Return _config.liqSecMin
    End Function

    Public Shared Sub SetLiqSecMin(ByVal val As Integer)
        _config.liqSecMin = val
        ConfigFileIO.WriteBinIniFile("User", "LiqSecMin", _config.liqSecMin, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 0.
    ''' </summary>
    Public Shared Function GetLiqSecMax() As Integer
        Return _config.liqSecMax
    End Function

    Public Shared Sub SetLiqSecMax(ByVal val As Integer)
        _config.liqSecMax = val
        ConfigFileIO.WriteBinIniFile("User", "LiqSecMax", _config.liqSecMax, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' The type is text with fallback "2", not an integer.
    ''' </summary>
    Public Shared Function GetOutSaleSlipPrinterType() As String
        Return _config.outSaleSlipPrinterType
    End Function

    Public Shared Function GetOutSaleSlipPrinter() As String
        Return _config.outSaleSlipPrinter
    End Function

    ''' <summary>
    ''' Stores the type and the printer together, then writes the type before the printer.
    ''' </summary>
    Public Shared Sub SetOutSaleSlipPrinter(ByVal type As String, ByVal printer As String)
        _config.outSaleSlipPrinterType = type
        _config.outSaleSlipPrinter = printer
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlipPrinterType", _config.outSaleSlipPrinterType, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlipPrinter", _config.outSaleSlipPrinter, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Only read here, with fallback 900.
    ''' </summary>
    Public Shared Function GetOutSaleSlipPrinterWidth() As Integer
        Return _config.outSaleSlipPrinterWidth
    End Function

    ''' <summary>
    ''' Only read here, with fallback 600.
    ''' </summary>
    Public Shared Function GetOutSaleSlipPrinterHeight() As Integer
        Return _config.outSaleSlipPrinterHeight
    End Function

    'Receipt
    Public Shared Function GetOutSaleSlip1() As String
        Return _config.outSaleSlip1
    End Function

    Public Shared Function GetOutSaleSlip2() As String
        Return _config.outSaleSlip2
    End Function

    Public Shared Function GetOutSaleSlip3() As String
        Return _config.outSaleSlip3
    End Function

    Public Shared Function GetOutSaleSlip4() As String
        Return _config.outSaleSlip4
    End Function

    Public Shared Function GetOutSaleSlip5() As String
        Return _config.outSaleSlip5
    End Function

    Public Shared Function GetOutSaleSlip6() As String
        Return _config.outSaleSlip6
    End Function

    ''' <summary>
    ''' All six lines are replaced together. A caller that changes one line has to pass the other
    ''' five as they are currently stored, as returned by GetOutSaleSlip1 to 6. Six writes follow
    ''' the six assignments.
    ''' </summary>
    Public Shared Sub SetOutSaleSlip(ByVal l1 As String, ByVal l2 As String, ByVal l3 As String, ByVal l4 As String, ByVal l5 As String, ByVal l6 As String)
        _config.outSaleSlip1 = l1
        _config.outSaleSlip2 = l2
        _config.outSaleSlip3 = l3
        _config.outSaleSlip4 = l4
        _config.outSaleSlip5 = l5
        _config.outSaleSlip6 = l6
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlip1", _config.outSaleSlip1, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlip2", _config.outSaleSlip2, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlip3", _config.outSaleSlip3, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlip4", _config.outSaleSlip4, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlip5", _config.outSaleSlip5, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlip6", _config.outSaleSlip6, _basePath & _configPath, _configPassword)
    End Sub

    'Invoice
    Public Shared Function GetOutSaleSlip11() As String
        Return _config.outSaleSlip11
    End Function

    Public Shared Function GetOutSaleSlip12() As String
        Return _config.outSaleSlip12
    End Function

    Public Shared Function GetOutSaleSlip13() As String
        Return _config.outSaleSlip13
    End Function

    Public Shared Sub SetOutSaleSlip11(ByVal txt As String)
        _config.outSaleSlip11 = txt
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlip11", _config.outSaleSlip11, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Sub SetOutSaleSlip12(ByVal txt As String)
        _config.outSaleSlip12 = txt
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlip12", _config.outSaleSlip12, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Sub SetOutSaleSlip13(ByVal txt As String)
        _config.outSaleSlip13 = txt
        ConfigFileIO.WriteBinIniFile("User", "OutSaleSlip13", _config.outSaleSlip13, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 0.
    ''' </summary>
    Public Shared Function GetWindowConfig() As Integer
        Return _config.windowConfig
    End Function

    ''' <summary>
    ''' Builds the point from the Left and Top values, which fall back to 0 and 0.
    ''' </summary>
    Public Shared Function GetWindowLocation() As System.Drawing.Point
        Dim point As System.Drawing.Point = New System.Drawing.Point(_config.windowLeft, _config.windowTop)
        Return point
    End Function
    ''' <summary>
    ''' Built from the width and height fields. Because GetConfig fills them from the crossed keys,
    ''' a new file gives 1024 wide by 768 high.
    ''' </summary>
    Public Shared Function GetWindowSize() As System.Drawing.Size
        Dim size As System.Drawing.Size = New System.Drawing.Size(_config.windowWidth, _config.windowHeight)
        Return size
    End Function
    ''' <summary>
    ''' Only the exact text "max" gives Maximized. "normal", empty text and any other text give
    ''' Normal.
    ''' </summary>
    Public Shared Function GetWindowState() As System.Windows.Forms.FormWindowState
        Dim state As System.Windows.Forms.FormWindowState = FormWindowState.Normal
        If (_config.windowState = "max") Then
            state = FormWindowState.Maximized
        End If
        Return state
    End Function

    ''' <summary>
    ''' Default location, filled from LeftDefault and TopDefault, each with fallback 0.
    ''' </summary>
    Public Shared Function GetWindowLocationDefault() As System.Drawing.Point
        Dim point As System.Drawing.Point = New System.Drawing.Point(_config.windowLeftDefault, _config.windowTopDefault)
        Return point
    End Function
    ''' <summary>
    ''' Default size. A new file gives 1024 by 768, just like the current size.
    ''' </summary>
    Public Shared Function GetWindowSizeDefault() As System.Drawing.Size
        Dim size As System.Drawing.Size = New System.Drawing.Size(_config.windowWidthDefault, _config.windowHeightDefault)
        Return size
    End Function
    ''' <summary>
    ''' Same "max" test as GetWindowState, applied to StateDefault.
    ''' </summary>
    Public Shared Function GetWindowStateDefault() As System.Windows.Forms.FormWindowState
        Dim state As System.Windows.Forms.FormWindowState = System.Windows.Forms.FormWindowState.Normal
        If (_config.windowStateDefault = "max") Then
            state = System.Windows.Forms.FormWindowState.Maximized
        End If
        Return state
    End Function

    ''' <summary>
    ''' Writes Window/Config as given.
    ''' </summary>
    Public Shared Sub SetWindowConfig(ByVal value As Integer)
        _config.windowConfig = value
        ConfigFileIO.WriteBinIniFile("Window", "Config", _config.windowConfig, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' X goes to Left and Y to Top, and both are written.
    ''' </summary>
    Public Shared Sub SetWindowLocation(ByVal point As System.Drawing.Point)
        _config.windowLeft = point.X
        _config.windowTop = point.Y
        ConfigFileIO.WriteBinIniFile("Window", "Left", _config.windowLeft, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("Window", "Top", _config.windowTop, _basePath & _configPath, _configPassword)
    End Sub
    Public Shared Sub SetWindowSize(ByVal size As System.Drawing.Size)
        _config.windowWidth = size.Width
        _config.windowHeight = size.Height
        ' The file keeps the height under "Width" and the width under "Height", as GetConfig
        ' reads them and as its defaults 768 and 1024 were written.
        ConfigFileIO.WriteBinIniFile("Window", "Width", _config.windowHeight, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("Window", "Height", _config.windowWidth, _basePath & _configPath, _configPassword)
    End Sub
    ''' <summary>
    ''' Only Maximized is stored as "max". Normal and Minimized both become "normal", so a minimized
    ''' state reads back as Normal.
    ''' </summary>
    Public Shared Sub SetWindowState(ByVal windowState As System.Windows.Forms.FormWindowState)
        If (windowState = FormWindowState.Maximized) Then
            _config.windowState = "max"
        Else
            _config.windowState = "normal"
        End If
        ConfigFileIO.WriteBinIniFile("Window", "State", _config.windowState, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Default location, written under LeftDefault and TopDefault.
    ''' </summary>
    Public Shared Sub SetWindowLocationDefault(ByVal point As System.Drawing.Point)
        _config.windowLeftDefault = point.X
        _config.windowTopDefault = point.Y
        ConfigFileIO.WriteBinIniFile("Window", "LeftDefault", _config.windowLeftDefault, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("Window", "TopDefault", _config.windowTopDefault, _basePath & _configPath, _configPassword)
    End Sub
    ''' <summary>
    ''' Stores the default size with the same crossed keys as SetWindowSize, so GetConfig reads it
    ''' back the right way round.
    ''' </summary>
    Public Shared Sub SetWindowSizeDefault(ByVal size As System.Drawing.Size)
        _config.windowWidthDefault = size.Width
        _config.windowHeightDefault = size.Height
        ' Swapped in the file as in SetWindowSize.
        ConfigFileIO.WriteBinIniFile("Window", "WidthDefault", _config.windowHeightDefault, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("Window", "HeightDefault", _config.windowWidthDefault, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Minimized and Normal both store "normal" under StateDefault.
    ''' </summary>
    Public Shared Sub SetWindowStateDefault(ByVal windowState As System.Windows.Forms.FormWindowState)
        If (windowState = System.Windows.Forms.FormWindowState.Maximized) Then
            _config.windowStateDefault = "max"
        Else
            _config.windowStateDefault = "normal"
        End If
        ConfigFileIO.WriteBinIniFile("Window", "StateDefault", _config.windowStateDefault, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Read from User/ConnectHost.
    ''' </summary>
    Public Shared Function GetConnectAddress() As String
        Return _config.connectAddress
    End Function

    Public Shared Function GetConnectPort() As Integer
        Return _config.connectPort
    End Function

    Public Shared Function GetConnectAddress2() As String
        Return _config.connectAddress2
    End Function

    Public Shared Function GetConnectPort2() As Integer
        Return _config.connectPort2
    End Function

    ''' <summary>
    ''' Writes all four keys every time. An unused second connection has to be passed explicitly,
    ''' for example as Nothing and 0, the GetConfig fallbacks.
    ''' </summary>
    Public Shared Sub SetConnectAddressPort(ByVal address1 As String, ByVal port1 As Integer, ByVal address2 As String, ByVal port2 As Integer)
        _config.connectAddress = address1
        _config.connectPort = port1
        _config.connectAddress2 = address2
        _config.connectPort2 = port2
        ConfigFileIO.WriteBinIniFile("User", "ConnectHost", _config.connectAddress, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "ConnectPort", _config.connectPort, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "ConnectHost2", _config.connectAddress2, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "ConnectPort2", _config.connectPort2, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Read from User/PointConnectHost.
    ''' </summary>
    Public Shared Function GetPointConnectAddress() As String
        Return _config.pointConnectAddress
    End Function

    Public Shared Function GetPointConnectPort() As Integer
        Return _config.pointConnectPort
    End Function

    ''' <summary>
    ''' Text, with fallback "1".
    ''' </summary>
    Public Shared Function GetPointConnectCode() As String
        Return _config.pointConnectCode
    End Function

    ''' <summary>
    ''' Integer, with fallback 0.
    ''' </summary>
    Public Shared Function GetPointEdit() As Integer
        Return _config.pointEdit
    End Function

    Public Shared Function GetOwnInfoSalesSearch() As Integer
        Return _config.ownInfoSalesSearch
    End Function

    ''' <summary>
    ''' The check argument goes to ownInfoSalesSearch and is written under its own key in the same
    ''' call. All five values are assigned before the five writes.
    ''' </summary>
    Public Shared Sub SetPointConnectAddressPortCodeEdit(ByVal address As String, ByVal port As Integer, ByVal code As String, ByVal edit As Integer, ByVal check As Integer)
        _config.pointConnectAddress = address
        _config.pointConnectPort = port
        _config.pointConnectCode = code
        _config.pointEdit = edit
        _config.ownInfoSalesSearch = check
        ConfigFileIO.WriteBinIniFile("User", "PointConnectHost", _config.pointConnectAddress, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "PointConnectPort", _config.pointConnectPort, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "PointConnectCode", _config.pointConnectCode, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "PointEdit", _config.pointEdit, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "OwnInfoSalesSearch", _config.ownInfoSalesSearch, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 0.
    ''' </summary>
    Public Shared Function GetServerCom() As Integer
        Return _config.serverCom
    End Function

    Public Shared Sub PutServerCom(ByVal val As Integer)
        _config.serverCom = val
        ConfigFileIO.WriteBinIniFile("User", "ServerCom", _config.serverCom, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetWaitAddress() As String
        Return _config.waitAddress
    End Function

    Public Shared Function GetWaitPort() As Integer
        Return _config.waitPort
    End Function

    ''' <summary>
    ''' Assigns the host and port together, then writes WaitHost before WaitPort.
    ''' </summary>
    Public Shared Sub SetWaitAddressPort(ByVal address As String, ByVal port As Integer)
        _config.waitAddress = address
        _config.waitPort = port
        ConfigFileIO.WriteBinIniFile("User", "WaitHost", _config.waitAddress, _basePath & _configPath, _configPassword)
        ConfigFileIO.WriteBinIniFile("User", "WaitPort", _config.waitPort, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetBackupPath() As String
        Return _config.backupPath
    End Function

    ''' <summary>
    ''' Stores the path as given; the fallback is empty.
    ''' </summary>
    Public Shared Sub SetBackupPath(ByVal path As String)
        _config.backupPath = path
        ConfigFileIO.WriteBinIniFile("User", "BackupPath", _config.backupPath, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' An integer with fallback 0.
    ''' </summary>
    Public Shared Function GetBackupPW() As Integer
        Return _config.backupPW
    End Function

    Public Shared Sub SetBackupPW(ByVal val As Integer)
        _config.backupPW = val
        ConfigFileIO.WriteBinIniFile("User", "BackupPW", _config.backupPW, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Only read here; it comes from the Screen section with an empty fallback.
    ''' </summary>
    Public Shared Function GetLockPassword() As String
        Return _config.lockPassword
    End Function

    Public Shared Function GetUnlockPassword() As String
        Return _config.unlockPassword
    End Function

    ''' <summary>
    ''' Writes under Screen/UnlockPassword in the same file as every other key.
    ''' </summary>
    Public Shared Sub SetUnlockPassword(ByVal pw As String)
        _config.unlockPassword = pw
        ConfigFileIO.WriteBinIniFile("Screen", "UnlockPassword", _config.unlockPassword, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Returns milliseconds. The file holds seconds and both loaders multiply by 1000, so 300
    ''' seconds, the fallback, gives 300000.
    ''' </summary>
    Public Shared Function GetTimeToScreen() As Long
        Return _config.timeToScreen
    End Function

    ''' <summary>
    ''' Writes the seconds value t, not the millisecond field, so the file keeps seconds. CLng comes
    ''' before the multiply because Integer arithmetic would overflow for any t above 2,147,483
    ''' seconds. No clamp is applied here; GetConfig's 0 to 3,000,000 second range takes effect on
    ''' the next load.
    ''' </summary>
    Public Shared Sub SetTimeToScreen(ByVal t As Integer)
        _config.timeToScreen = CLng(t) * 1000
        ConfigFileIO.WriteBinIniFile("Screen", "TimeToScreen", t, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Read from the lowercase key "state", with fallback "max".
    ''' </summary>
    Public Shared Function GetScreenState() As String
        Return _config.screenState
    End Function

    ''' <summary>
    ''' Boolean form of PutScheduleFlag. It writes 0 or 1 to the same AutoReboot/ScheduleFlag key,
    ''' so both method pairs share one field.
    ''' </summary>
    Public Shared Sub PutScheduleFlag1(ByVal value As Boolean)
        If (value = False) Then
            _config.scheduleFlag = 0
        Else
            _config.scheduleFlag = 1
        End If
        ConfigFileIO.WriteBinIniFile("AutoReboot", "ScheduleFlag", _config.scheduleFlag, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Any nonzero value, including a value such as 2 stored through PutScheduleFlag, reads True.
    ''' </summary>
    Public Shared Function GetScheduleFlag1() As Boolean
        If (_config.scheduleFlag = 0) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Stores any integer as given, so the integer and Boolean views can disagree about values
    ''' above 1.
    ''' </summary>
    Public Shared Sub PutScheduleFlag(ByVal value As Integer)
        _config.scheduleFlag = value
        ConfigFileIO.WriteBinIniFile("AutoReboot", "ScheduleFlag", _config.scheduleFlag, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetScheduleFlag() As Integer
        Return _config.scheduleFlag
    End Function

    ''' <summary>
    ''' Keeps only the hour and minute in 24-hour form; the date and the seconds are dropped.
    ''' </summary>
    Public Shared Sub PutScheduleTime(ByVal scheduleTime As DateTime)
        _config.scheduleTime = scheduleTime.ToString("HH:mm")
        ConfigFileIO.WriteBinIniFile("AutoReboot", "ScheduleTime", _config.scheduleTime, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Empty text gives Nothing, which is DateTime.MinValue. Otherwise ParseExact with a time-only
    ''' format uses the current date, so a stored "23:30" gives 23:30 on whichever day the call is
    ''' made.
    ''' </summary>
    Public Shared Function GetScheduleTime() As DateTime
        If (_config.scheduleTime Is Nothing) OrElse (_config.scheduleTime = "") Then
            Return Nothing
        End If
        Return DateTime.ParseExact(_config.scheduleTime, "HH:mm", New System.Globalization.DateTimeFormatInfo())
    End Function

    ''' <summary>
    ''' Stores year to second, with slashes and colons, under AutoReboot/PreDate.
    ''' </summary>
    Public Shared Sub PutPreDate(ByVal preDate As DateTime)
        _config.preDate = preDate.ToString("yyyy/MM/dd HH:mm:ss")
        ConfigFileIO.WriteBinIniFile("AutoReboot", "PreDate", _config.preDate, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Empty text gives Nothing. Otherwise the text is parsed with the same pattern it was written
    ''' with, using invariant format info.
    ''' </summary>
    Public Shared Function GetPreDate() As DateTime
        If (_config.preDate Is Nothing) OrElse (_config.preDate = "") Then
            Return Nothing
        End If
        Return DateTime.ParseExact(_config.preDate, "yyyy/MM/dd HH:mm:ss", New System.Globalization.DateTimeFormatInfo())
    End Function

    Public Shared Function GetPreDo() As Integer
        Return _config.preDo
    End Function

    ''' <summary>
    ''' Stores the integer as given under AutoReboot/PreDo, with fallback 0.
    ''' </summary>
    Public Shared Sub PutPreDo(ByVal preDo As Integer)
        _config.preDo = preDo
        ConfigFileIO.WriteBinIniFile("AutoReboot", "PreDo", _config.preDo, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Stores the path text as given, with an empty fallback.
    ''' </summary>
    Public Shared Sub PutStartFilePath(ByVal startFilePath As String)
        _config.startFilePath = startFilePath
        ConfigFileIO.WriteBinIniFile("AutoReboot", "StartFilePath", _config.startFilePath, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetStartFilePath() As String
        Return _config.startFilePath
    End Function


    ''' <summary>
    ''' Integer flag under RebootFlag, with fallback 0; stored as given.
    ''' </summary>
    Public Shared Sub PutDoReboot(ByVal value As Integer)
        _config.rebootFlag = value
        ConfigFileIO.WriteBinIniFile("AutoReboot", "RebootFlag", _config.rebootFlag, _basePath & _configPath, _configPassword)
    End Sub

    Public Shared Function GetDoReboot() As Integer
        Return _config.rebootFlag
    End Function

    ''' <summary>
    ''' Writes only 0 or 1.
    ''' </summary>
    Public Shared Sub PutAutoUpdate(ByVal value As Boolean)
        If (value = False) Then
            _config.autoUpdate = 0
        Else
            _config.autoUpdate = 1
        End If
        ConfigFileIO.WriteBinIniFile("AutoReboot", "AutoUpdate", _config.autoUpdate, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Any nonzero value reads True; the fallback 0 reads False.
    ''' </summary>
    Public Shared Function GetAutoUpdate() As Boolean
        If (_config.autoUpdate = 0) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Stored under the Update section, not AutoReboot.
    ''' </summary>
    Public Shared Sub PutDownload(ByVal path As String)
        _config.download = path
        ConfigFileIO.WriteBinIniFile("Update", "Download", _config.download, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Returns the stored text or the fixed GetConfig fallback.
    ''' </summary>
    Public Shared Function GetDownload() As String
        Return _config.download
    End Function

    ''' <summary>
    ''' Nonzero reads True. It comes from the Point section with fallback 0, and it has no setter
    ''' here.
    ''' </summary>
    Public Shared Function GetCouponPoint() As Boolean
        If (_config.couponPoint = 0) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Parses the text with Double.TryParse under the current culture. Empty text, text that is not
    ''' a number and a parsed zero all return 0, so "" and "abc" give 0 while "1200" gives 1200.
    ''' </summary>
    Public Shared Function GetProfit0pGoodsCode() As Double
        Dim val As Double = 0
        If (Double.TryParse(_config.profit0pGoodsCode, val)) AndAlso (val <> 0) Then
            Return val
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Integer.TryParse rejects decimals, so "3.5" gives 0, as do empty and non-numeric text, while
    ''' "3" gives 3. The fallback "0" also gives 0.
    ''' </summary>
    Public Shared Function GetUeta() As Integer
        Dim val As Integer = 0
        If (Integer.TryParse(_config.ueta, val)) AndAlso (val <> 0) Then
            Return val
        End If
        Return 0
    End Function

    Public Shared Function GetPrePlu() As Integer
        Return _config.prePlu
    End Function

    ''' <summary>
    ''' The key is "PrePlu", the same key GetConfig reads. A value written through this setter is
    ''' therefore what the next load reads.
    ''' </summary>
    Public Shared Sub PutPrePlu(ByVal val As Integer)
        _config.prePlu = val
        ConfigFileIO.WriteBinIniFile("Master", "PrePlu", _config.prePlu, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 1.
    ''' </summary>
    Public Shared Function GetCostTaxConfigDefault() As Integer
        Return _config.costTaxConfigDefault
    End Function

    Public Shared Sub PutCostTaxConfigDefault(ByVal val As Integer)
        _config.costTaxConfigDefault = val
        ConfigFileIO.WriteBinIniFile("Master", "CostTaxConfigDefault", _config.costTaxConfigDefault, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Fallback 2.
    ''' </summary>
    Public Shared Function GetPriceTaxConfigDefault() As Integer
        Return _config.priceTaxConfigDefault
    End Function

    Public Shared Sub PutPriceTaxConfigDefault(ByVal val As Integer)
        _config.priceTaxConfigDefault = val
        ConfigFileIO.WriteBinIniFile("Master", "PriceTaxConfigDefault", _config.priceTaxConfigDefault, _basePath & _configPath, _configPassword)
    End Sub

    ''' <summary>
    ''' Loads every setting into _config in a fixed order and returns 0, or 4097 if anything throws.
    ''' The three arguments are stored first because every ConfigFileIO call, the log and the editor
    ''' use them. Each ReadWriteBinIniFile call names a section and key and passes a fallback and
    ''' the field to fill. A failure part-way leaves earlier fields freshly loaded and later ones as
    ''' they were, and on that pass the log is not opened and the editor is not created.
    ''' </summary>
    Public Shared Function GetConfig(ByVal basePath As String, ByVal configPath As String, ByVal configPassword As String) As Integer
        ' Stays 0 unless the Catch sets 4097; nothing else changes it.
        Dim res As Integer = 0

        ' Receives TimeToScreen in seconds so it can be clamped before it is converted into the
        ' Long millisecond field.
        Dim retMsg As Integer = 0

        Try

            ' Assigned before any read, so every call below and every later setter uses these
            ' values.
            _basePath = basePath
            _configPath = configPath
            _configPassword = configPassword

            Dim tmp As New StringBuilder(256)

            'セキュリティー項目
            ConfigFileIO.ReadWriteBinIniFile("Security", "Trial", 0, _config.trial, _basePath & _configPath, _configPassword)
            ' The StartDay fallback is the moment of this load in 14-digit form.
            ConfigFileIO.ReadWriteBinIniFile("Security", "StartDay", Now.ToString("yyyyMMddHHmmss"), _config.startDay, _basePath & _configPath, _configPassword)
            ' Now is read again here, so the EndDay fallback is 14 days after this line runs
            ' rather than exactly 14 days after the StartDay fallback.
            ConfigFileIO.ReadWriteBinIniFile("Security", "EndDay", Now.AddDays(14.0).ToString("yyyyMMddHHmmss"), _config.endDay, _basePath & _configPath, _configPassword)
            ' The three certificate dates fall back to empty, which their getters turn into
            ' DateTime.MinValue.
            ConfigFileIO.ReadWriteBinIniFile("Security", "CertStartDay", "", _config.certStartDay, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Security", "CertEndDay", "", _config.certEndDay, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Security", "CertDay", "", _config.certDay, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Security", "CertType", 0, _config.certType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Security", "CertID", "", _config.certID, _basePath & _configPath, _configPassword)

            ' The fallback literal is 0.0, which matches the Double field.
            ConfigFileIO.ReadWriteBinIniFile("Security", "CertRemainingDays", 0.0, _config.certRemainingDays, _basePath & _configPath, _configPassword)

            'ユーザー項目   
            ConfigFileIO.ReadWriteBinIniFile("User", "StoreAddress", "店舗住所", _config.storeAddress, _basePath & _configPath, _configPassword)
            ' The store and terminal texts all fall back to fixed Japanese texts.
            ConfigFileIO.ReadWriteBinIniFile("User", "StorePhoneNo", "店舗電話番号", _config.storePhoneNo, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "StoreNo", "店舗番号", _config.storeNo, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "StoreName", "店舗名", _config.storeName, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "TerminalNo", "レジ番号", _config.terminalNo, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "TerminalName", "売り場名", _config.terminalName, _basePath & _configPath, _configPassword)
            ' The first drawer and the first printer use keys without a 1, matching
            ' PutCashDrawer1Use and PutPosPrinter1Use.
            ConfigFileIO.ReadWriteBinIniFile("User", "CashDrawerUse", 1, _config.cashDrawer1UseFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "CashDrawer2Use", 0, _config.cashDrawer2UseFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "LineDisplayUse", 1, _config.lineDisplayUseFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PosPrinterUse", 1, _config.posPrinter1UseFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PosPrinter2Use", 0, _config.posPrinter2UseFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PosPrinter3Use", 0, _config.posPrinter3UseFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PosPrinter23Name", "", _config.posPrinter23Name, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OrderUse", 0, _config.orderUseFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "Torrenia", 0, _config.torrenia, _basePath & _configPath, _configPassword)
            ' The main, point and wait connections share one fallback host and port 11012.
            ConfigFileIO.ReadWriteBinIniFile("User", "ConnectHost", "192.168.1.1", _config.connectAddress, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "ConnectPort", 11012, _config.connectPort, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PointConnectHost", "192.168.1.1", _config.pointConnectAddress, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PointConnectPort", 11012, _config.pointConnectPort, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PointConnectCode", "1", _config.pointConnectCode, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PointEdit", 0, _config.pointEdit, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OwnInfoSalesSearch", 0, _config.ownInfoSalesSearch, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "ServerCom", 0, _config.serverCom, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "WaitHost", "192.168.1.1", _config.waitAddress, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "WaitPort", 11012, _config.waitPort, _basePath & _configPath, _configPassword)
            ' The second host falls back to vbNullString, which is Nothing, and its port to 0.
            ConfigFileIO.ReadWriteBinIniFile("User", "ConnectHost2", vbNullString, _config.connectAddress2, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "ConnectPort2", 0, _config.connectPort2, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "ReceiptLast", "本日はご来店まことにありがとうございました", _config.receiptLast, _basePath & _configPath, _configPassword)
            ' The text flags from here fall back to "False", the spelling Boolean.ToString
            ' produces.
            ConfigFileIO.ReadWriteBinIniFile("User", "JournalUseFlag", "False", _config.journalUseFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "StopReceiptUseFlag", "False", _config.stopReceiptUseFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "GiftCardChangeFlag", "False", _config.giftCardChangeFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "BuyPointNonMemberFlag", "False", _config.buyPointNonMemberFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "BuyPointTaxTreatFlag", "False", _config.buyPointTaxTreatFlag, _basePath & _configPath, _configPassword)
            'Wariuchi
            ConfigFileIO.ReadWriteBinIniFile("User", "PointBRFlag", "False", _config.pointBRFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PointGCFlag", "False", _config.pointGCFlag, _basePath & _configPath, _configPassword)
            'Chose Kazu
            ConfigFileIO.ReadWriteBinIniFile("User", "PointCPFlag", "False", _config.pointCPFlag, _basePath & _configPath, _configPassword)
            'Point Kazu
            ConfigFileIO.ReadWriteBinIniFile("User", "PointPCFlag", "False", _config.pointPCFlag, _basePath & _configPath, _configPassword)
            'Change 
            ConfigFileIO.ReadWriteBinIniFile("User", "PointCCFlag", "False", _config.pointCCFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PointACFlag", "False", _config.pointACFlag, _basePath & _configPath, _configPassword)
            ' Fallback 2.
            ConfigFileIO.ReadWriteBinIniFile("User", "RegBottleTaxConfig", 2, _config.regBottleTaxConfig, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "RegBottleTaxConfigReceipt", "False", _config.regBottleTaxConfigReceipt, _basePath & _configPath, _configPassword)
            ' This is the only text flag whose fallback is "True".
            ConfigFileIO.ReadWriteBinIniFile("User", "RegSubSumReceipt", "True", _config.regSubSumReceipt, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "RegSubSumDisplay", "False", _config.regSubSumDisplay, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "RegiDigitSound", "False", _config.regiDigitSound, _basePath & _configPath, _configPassword)
            ' Both reg rounding keys fall back to 5.
            ConfigFileIO.ReadWriteBinIniFile("User", "RegTaxRounding", 5, _config.regTaxRounding, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "RegDiscountRounding", 5, _config.regDiscountRounding, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "RegPi", 0, _config.regPi, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "RegiSameLabel", "False", _config.regiSameLabel, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "RegReprintReceiptIndex", 0, _config.regReprintReceiptIndex, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "RegSubtotalDiscountIndex", 0, _config.regSubtotalDiscountIndex, _basePath & _configPath, _configPassword)
            ' The member card bounds fall back to the text "0".
            ConfigFileIO.ReadWriteBinIniFile("User", "MemberCardStart", "0", _config.memberCardStart, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "MemberCardEnd", "0", _config.memberCardEnd, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "MemberCardPrintPath", "C:\POS\mdb\MemberCardPrint.mdb", _config.memberCardPrintPath, _basePath & _configPath, _configPassword)
            ' MailMemberUse is read before KeyComment1 and the button 16 keys because their
            ' fallbacks depend on it. If it came after them, those fallbacks would be chosen from
            ' the value left by the previous load, or from Nothing on the first load.
            ConfigFileIO.ReadWriteBinIniFile("User", "MailMemberUse", "", _config.mailMemberUse, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "MailPath", "", _config.mailPath, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "RegisterServiceUse", "", _config.registerServiceUse, _basePath & _configPath, _configPassword)
            ' The key types Q through backslash fall back to 1 through 10.
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "QKeyType", 1, _config.keyQType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "EKeyType", 2, _config.keyEType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "TKeyType", 3, _config.keyTType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "UKeyType", 4, _config.keyUType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "IKeyType", 5, _config.keyIType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "PKeyType", 6, _config.keyPType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "ZKeyType", 7, _config.keyZType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "CKeyType", 8, _config.keyCType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "BKeyType", 9, _config.keyBType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "BackSlashKeyType", 10, _config.keyBackSlashType, _basePath & _configPath, _configPassword)
            ' S, F and H types and values fall back to 0.
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "SKeyType", 0, _config.keySType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "SKeyVal", 0, _config.keySVal, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "FKeyType", 0, _config.keyFType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "FKeyVal", 0, _config.keyFVal, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "HKeyType", 0, _config.keyHType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "HKeyVal", 0, _config.keyHVal, _basePath & _configPath, _configPassword)
            ' The fallback first comment line gains an extra entry only when MailMemberUse is
            ' exactly "True". IIf returns an Object, hence the ToString before concatenation.
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "KeyComment1", "Q:ﾘﾌﾟﾘﾝﾄ, E:ﾚｼｰﾄ無, T:ﾚｼｰﾄﾃｽﾄ, U:単価確認, I:商品検索, P:保留" & IIf(_config.mailMemberUse = "True", ", @:メール会員受付番号登録", "").ToString(), _config.keyComment1, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "KeyComment2", "A:キー設定, Z:戻, C:ｹｰｽ, B:両替, .:PLU, ＼:万券", _config.keyComment2, _basePath & _configPath, _configPassword)
            ' Buttons 1 to 15 fall back to a type equal to their number and a fixed Japanese
            ' label.
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "1ButtonType", 1, _config.button1Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "1ButtonText", "キー設定", _config.button1Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "2ButtonType", 2, _config.button2Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "2ButtonText", "リプリント", _config.button2Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "3ButtonType", 3, _config.button3Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "3ButtonText", "レシート無", _config.button3Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "4ButtonType", 4, _config.button4Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "4ButtonText", "レシート確認", _config.button4Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "5ButtonType", 5, _config.button5Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "5ButtonText", "価格確認", _config.button5Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "6ButtonType", 6, _config.button6Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "6ButtonText", "商品検索", _config.button6Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "7ButtonType", 7, _config.button7Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "7ButtonText", "保留", _config.button7Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "8ButtonType", 8, _config.button8Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "8ButtonText", "戻", _config.button8Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "9ButtonType", 9, _config.button9Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "9ButtonText", "ケース", _config.button9Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "10ButtonType", 10, _config.button10Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "10ButtonText", "両替", _config.button10Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "11ButtonType", 11, _config.button11Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "11ButtonText", "万券", _config.button11Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "12ButtonType", 12, _config.button12Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "12ButtonText", "Sキー", _config.button12Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "13ButtonType", 13, _config.button13Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "13ButtonText", "Fキー", _config.button13Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "14ButtonType", 14, _config.button14Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "14ButtonText", "Hキー", _config.button14Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "15ButtonType", 15, _config.button15Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "15ButtonText", "PLU", _config.button15Text, _basePath & _configPath, _configPassword)
            ' Button 16 falls back to type 16 with a label only when mail member use is on.
            ' Otherwise it falls back to type 0 with empty text, the same as button 17.
            If (_config.mailMemberUse = "True") Then
                ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "16ButtonType", 16, _config.button16Type, _basePath & _configPath, _configPassword)
                ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "16ButtonText", " メール 会員登録", _config.button16Text, _basePath & _configPath, _configPassword)
            Else
                ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "16ButtonType", 0, _config.button16Type, _basePath & _configPath, _configPassword)
                ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "16ButtonText", "", _config.button16Text, _basePath & _configPath, _configPassword)
            End If
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "17ButtonType", 0, _config.button17Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "17ButtonText", "", _config.button17Text, _basePath & _configPath, _configPassword)
            ' Buttons 18 to 20 fall back to types equal to their numbers.
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "18ButtonType", 18, _config.button18Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "18ButtonText", "会員", _config.button18Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "19ButtonType", 19, _config.button19Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "19ButtonText", "係員交代", _config.button19Text, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "20ButtonType", 20, _config.button20Type, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("ShortcutKeys", "20ButtonText", "休止画面", _config.button20Text, _basePath & _configPath, _configPassword)
            ' MainTouchPanel, TouchPanel and SubDisplay fill the main touch, sub touch and sub
            ' display locations, each falling back to -1.
            ConfigFileIO.ReadWriteBinIniFile("Display", "MainTouchPanel", -1, _config.touchMainDisplayLocation, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Display", "TouchPanel", -1, _config.touchSubDisplayLocation, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Display", "SubDisplay", -1, _config.subDisplayLocation, _basePath & _configPath, _configPassword)
            ' Position, font size and seconds fall back to 1, 1 and 10.
            ConfigFileIO.ReadWriteBinIniFile("Display", "SubDisplayPosition", 1, _config.subDisplayPosition, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Display", "SubDisplayFontSize", 1, _config.subDisplayFontSize, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Display", "SubDisplaySecond", 10, _config.subDisplaySecond, _basePath & _configPath, _configPassword)

            ConfigFileIO.ReadWriteBinIniFile("User", "SearchCaseAmountRFlag", "False", _config.searchCaseAmountRFlag, _basePath & _configPath, _configPassword)

            ConfigFileIO.ReadWriteBinIniFile("User", "CharacterSize1", 0, _config.characterSize1, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "CharacterSize2", 0, _config.characterSize2, _basePath & _configPath, _configPassword)
            ' SearchType falls back to 32 and LogMonth to 18.
            ConfigFileIO.ReadWriteBinIniFile("User", "SearchType", 32, _config.searchType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "LogMonth", 18, _config.logMonth, _basePath & _configPath, _configPassword)
            ' BottleRounding and DiscountRounding are separate keys from RegTaxRounding and
            ' RegDiscountRounding, each with fallback 5.
            ConfigFileIO.ReadWriteBinIniFile("User", "BottleRounding", 5, _config.bottleRounding, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "DiscountRounding", 5, _config.discountRounding, _basePath & _configPath, _configPassword)
            ' Two decimal figures and zero fill figures by fallback.
            ConfigFileIO.ReadWriteBinIniFile("User", "DecimalPointFigures", 2, _config.decimalPointFigures, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "Fill0Figures", 0, _config.fill0Figures, _basePath & _configPath, _configPassword)

            ConfigFileIO.ReadWriteBinIniFile("User", "AccessPath", ".\..\mdb\pos.mdb", _config.accessPath, _basePath & _configPath, _configPassword)
            ' Both fall back to 1, so both getters read True on a file without these keys.
            ConfigFileIO.ReadWriteBinIniFile("User", "NotesPrint", 1, _config.notesPrint, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "PartnerGoodsCodeSearch", 1, _config.partnerGoodsCodeSearch, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "LiqSecMin", 0, _config.liqSecMin, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "LiqSecMax", 0, _config.liqSecMax, _basePath & _configPath, _configPassword)
            ' The printer type falls back to the text "2", and the page falls back to 900 by 600.
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlipPrinterType", "2", _config.outSaleSlipPrinterType, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlipPrinter", "", _config.outSaleSlipPrinter, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlipPrinterWidth", 900, _config.outSaleSlipPrinterWidth, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlipPrinterHeight", 600, _config.outSaleSlipPrinterHeight, _basePath & _configPath, _configPassword)

            'Receipt
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlip1", "", _config.outSaleSlip1, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlip2", "", _config.outSaleSlip2, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlip3", "", _config.outSaleSlip3, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlip4", "", _config.outSaleSlip4, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlip5", "", _config.outSaleSlip5, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlip6", "", _config.outSaleSlip6, _basePath & _configPath, _configPassword)

            'Invoice
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlip11", "　納　品　書　", _config.outSaleSlip11, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlip12", "請求書兼領収書", _config.outSaleSlip12, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "OutSaleSlip13", "", _config.outSaleSlip13, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "BackupPath", "", _config.backupPath, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "BackupPW", 0, _config.backupPW, _basePath & _configPath, _configPassword)

            '都度ロード項目
            ConfigFileIO.ReadWriteBinIniFile("Window", "Config", 0, _config.windowConfig, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Window", "Left", 0, _config.windowLeft, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Window", "Top", 0, _config.windowTop, _basePath & _configPath, _configPassword)
            ' The targets are crossed as SetWindowSize describes. windowHeight takes "Width" with
            ' fallback 768 and windowWidth takes "Height" with fallback 1024, so GetWindowSize
            ' gives 1024 by 768.
            ConfigFileIO.ReadWriteBinIniFile("Window", "Width", 768, _config.windowHeight, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Window", "Height", 1024, _config.windowWidth, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Window", "State", "normal", _config.windowState, _basePath & _configPath, _configPassword)

            ConfigFileIO.ReadWriteBinIniFile("Window", "LeftDefault", 0, _config.windowLeftDefault, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Window", "TopDefault", 0, _config.windowTopDefault, _basePath & _configPath, _configPassword)
            ' The default size uses the same crossing and fallbacks as the current size.
            ConfigFileIO.ReadWriteBinIniFile("Window", "WidthDefault", 768, _config.windowHeightDefault, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Window", "HeightDefault", 1024, _config.windowWidthDefault, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Window", "StateDefault", "normal", _config.windowStateDefault, _basePath & _configPath, _configPassword)

            ' Both screen passwords fall back to empty text.
            ConfigFileIO.ReadWriteBinIniFile("Screen", "LockPassword", "", _config.lockPassword, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Screen", "UnlockPassword", "", _config.unlockPassword, _basePath & _configPath, _configPassword)
            ' Read into the local integer in seconds, not into the Long field, so it can be
            ' range-checked first; the fallback is 300.
            ConfigFileIO.ReadWriteBinIniFile("Screen", "TimeToScreen", 300, retMsg, _basePath & _configPath, _configPassword)
            ' Negative values become 0.
            If (retMsg < 0) Then
                retMsg = 0
            End If
            ' The upper bound is 50000 minutes, which is 3,000,000 seconds, so a stored 4000000 is
            ' cut to 3000000.
            If (retMsg > (50000 * 60)) Then
                retMsg = 50000 * 60
            End If
            ' Converted to Long before multiplying because the clamped maximum times 1000 is
            ' 3,000,000,000, above Integer's 2,147,483,647. The fallback 300 becomes 300000
            ' milliseconds.
            _config.timeToScreen = CLng(retMsg) * 1000
            ' The key is the lowercase "state", with fallback "max".
            ConfigFileIO.ReadWriteBinIniFile("Screen", "state", "max", _config.screenState, _basePath & _configPath, _configPassword)


            ' The AutoReboot integers fall back to 0 and its texts to empty, so GetScheduleTime
            ' and GetPreDate return Nothing on a new file.
            ConfigFileIO.ReadWriteBinIniFile("AutoReboot", "ScheduleFlag", 0, _config.scheduleFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("AutoReboot", "ScheduleTime", "", _config.scheduleTime, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("AutoReboot", "PreDate", "", _config.preDate, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("AutoReboot", "PreDo", 0, _config.preDo, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("AutoReboot", "StartFilePath", "", _config.startFilePath, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("AutoReboot", "RebootFlag", 0, _config.rebootFlag, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("AutoReboot", "AutoUpdate", 0, _config.autoUpdate, _basePath & _configPath, _configPassword)

            ' Fixed fallback text for the Download key in the Update section.
            ConfigFileIO.ReadWriteBinIniFile("Update", "Download", "http://update.example/POS/LiquorPOS/update.chk", _config.download, _basePath & _configPath, _configPassword)

            ' Falls back to 0, which GetCouponPoint reads as False.
            ConfigFileIO.ReadWriteBinIniFile("Point", "CouponPoint", 0, _config.couponPoint, _basePath & _configPath, _configPassword)
            ' An empty Profit0pGoodsCode and the Ueta fallback "0" both make their getters return
            ' 0.
            ConfigFileIO.ReadWriteBinIniFile("User", "Profit0pGoodsCode", "", _config.profit0pGoodsCode, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("User", "Ueta", "0", _config.ueta, _basePath & _configPath, _configPassword)
            ' The fallback is 21 and the key is "PrePlu". PutPrePlu writes under the same key.
            ConfigFileIO.ReadWriteBinIniFile("Master", "PrePlu", 21, _config.prePlu, _basePath & _configPath, _configPassword)
            ' Cost and price tax defaults fall back to 1 and 2.
            ConfigFileIO.ReadWriteBinIniFile("Master", "CostTaxConfigDefault", 1, _config.costTaxConfigDefault, _basePath & _configPath, _configPassword)
            ConfigFileIO.ReadWriteBinIniFile("Master", "PriceTaxConfigDefault", 2, _config.priceTaxConfigDefault, _basePath & _configPath, _configPassword)

            ' Runs only after every setting has loaded, using the same path parts and password. A
            ' reload through ShowEditor runs it again.
            MyLog.OpenLogFile(_basePath, _configPath, _configPassword)
            ' The editor is built once with the combined path. Later passes keep it, and
            ' ShowEditor refreshes its path and password before each display.
            If (_configEditor Is Nothing) Then
                _configEditor = New ConfigEditorForm(_basePath & _configPath, _configPassword)
            End If

        Catch
            ' The exception is discarded, and 4097 is the only failure code returned.
            res = 4097
        Finally

        End Try

        Return res

    End Function

    ''' <summary>
    ''' Needs a prior GetConfig that reached the end of loading, because _configEditor is Nothing
    ''' until then and the call on it would throw NullReferenceException. The path and password are
    ''' passed to the editor again in case a later GetConfig changed them, and ShowDialog blocks
    ''' until the dialog closes.
    ''' </summary>
    Public Shared Function ShowEditor() As Integer
        _configEditor.SetPathPassword(_basePath & _configPath, _configPassword)
        _configEditor.ShowDialog()
        ' The reload repeats the full GetConfig pass, including the log open. Its return code is
        ' passed back to the caller; a failed reload leaves a mix of old and new values in memory.
        Return GetConfig(_basePath, _configPath, _configPassword)
    End Function

End Class
