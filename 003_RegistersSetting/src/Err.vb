''' <summary>
''' Error codes grouped by their top hex digit: &amp;H1xxx configuration, &amp;H2xxx menu form,
''' &amp;H3xxx database. GetErrorMessage shows the value in hex, so the hex form is what users read
''' out.
''' </summary>
Public Class Err
	''' <summary>
	''' A group base value ending in 000 has no text in GetErrorMessage, so passing it returns only
	''' the code suffix.
	''' </summary>
	Public Const CONFIG_ERR As Integer = &H1000
	''' <summary>
	''' Within a group the low three hex digits number the failures from 001 upward, so &amp;H1002
	''' reads as group 1, item 002. Both configuration codes with an item number have text in
	''' GetErrorMessage.
	''' </summary>
	Public Const CONFIG_GET_ERR As Integer = &H1001
	Public Const CONFIG_GET_USER_ERR As Integer = &H1002

	''' <summary>
	''' Menu form codes start at &amp;H2000, so a displayed value beginning with 2, such as "2002",
	''' belongs to this group. Both numbered members below have message text.
	''' </summary>
	Public Const FORM_MENU_ERR As Integer = &H2000
	Public Const FORM_MENU_INIT_ERR As Integer = &H2001
	Public Const FORM_MENU_LOAD_ERR As Integer = &H2002

	''' <summary>
	''' In database codes the second hex digit mostly follows the subject in the names, for example
	''' &amp;H34xx member, &amp;H36xx receipt slip and &amp;H38xx customer.
	''' </summary>
	Public Const DB_ERR As Integer = &H3000
	''' <summary>
	''' Apart from DB_ERR_GET_PRICEROW1, this is the only database code with message text. A
	''' connection failure shows "データベース接続に失敗しました(エラーコード：3001)".
	''' </summary>
	Public Const DB_ERR_OPEN As Integer = &H3001
	Public Const DB_ERR_TEST As Integer = &H3002
	''' <summary>
	''' The &amp;H30xx codes run without a gap from &amp;H3001 to &amp;H3028. The subject is carried
	''' by the name rather than by the second hex digit, so store, campaign, price, set, point, tax
	''' and change-price failures all share the 0.
	''' </summary>
	Public Const DB_ERR_GET_STORENAME As Integer = &H3003
	Public Const DB_ERR_GET_REGICODE As Integer = &H3004
	Public Const DB_ERR_GET_VERSION As Integer = &H3005
	Public Const DB_ERR_PUT_VERSION As Integer = &H3006
	Public Const DB_ERR_GET_EDITSTORECODEREGCODE As Integer = &H3007
	Public Const DB_ERR_PUT_EDITSTORECODEREGCODE As Integer = &H3008
	Public Const DB_ERR_SET_EDITONSTORECODEREGCODE As Integer = &H3009
	Public Const DB_ERR_SET_EDITOFFSTORECODEREGCODE As Integer = &H300A
	Public Const DB_ERR_GET_STORENAMEFROMPOINTCONNECT As Integer = &H300B

	''' <summary>
	''' Campaign codes take the next free value, &amp;H300C, instead of opening a fresh block. A new
	''' subject added here would likewise continue from the last used value.
	''' </summary>
	Public Const DB_ERR_GET_CAMPAIGNLIST As Integer = &H300C
	Public Const DB_ERR_GET_CAMPAIGNINFO As Integer = &H300D
	Public Const DB_ERR_ADD_CAMPAIGNINFO As Integer = &H300E
	Public Const DB_ERR_EXISTS_CAMPAIGNINFO As Integer = &H300F
	Public Const DB_ERR_GET_CAMPAIGNFILE As Integer = &H3010

	Public Const DB_ERR_GET_MMTINFO As Integer = &H3011
	Public Const DB_ERR_GET_MMTLIST As Integer = &H3012
	Public Const DB_ERR_ADD_MMTINFO As Integer = &H3013
	Public Const DB_ERR_EXISTS_MMTINFO As Integer = &H3014
	Public Const DB_ERR_GET_MMTFILE As Integer = &H3015

	''' <summary>
	''' Of these three, only DB_ERR_GET_PRICEROW1 has text in GetErrorMessage. For example,
	''' &amp;H3017 returns just "(エラーコード：3017)".
	''' </summary>
	Public Const DB_ERR_GET_PRICEROW1 As Integer = &H3016
	Public Const DB_ERR_GET_PRICEROW2 As Integer = &H3017
	Public Const DB_ERR_GET_PRICEROWGIFTPRESENT As Integer = &H3018

	Public Const DB_ERR_GET_PARTSGOODSBYSETGOODSCODE As Integer = &H3019
	Public Const DB_ERR_GET_SETGOODSBYPARTSGOODSCODE As Integer = &H301A
	Public Const DB_ERR_PUT_GOODSSET1 As Integer = &H301B
	Public Const DB_ERR_PUT_GOODSSET2 As Integer = &H301C
	Public Const DB_ERR_EXISTS_GOODSSET As Integer = &H301D

	Public Const DB_ERR_GET_POINT As Integer = &H301E
	Public Const DB_ERR_GET_POINTCHANGE As Integer = &H301F
	Public Const DB_ERR_EXISTS_POINTCHANGE As Integer = &H3020
	Public Const DB_ERR_GET_POINTCONFIG As Integer = &H3021
	Public Const DB_ERR_PUT_POINTCONFIG As Integer = &H3022

	''' <summary>
	''' All four tax constants hold &amp;H3023, so a displayed "3023" cannot say which of them was
	''' raised. Comparing any two of them with = is always True. In a Select Case, only the first of
	''' them listed would ever match.
	''' </summary>
	Public Const DB_ERR_GET_TAXRATE As Integer = &H3023
	Public Const DB_ERR_GET_TAXINFO As Integer = &H3023
	Public Const DB_ERR_GET_TAXINFO_NEWROW As Integer = &H3023
	Public Const DB_ERR_PUT_TAXRATE As Integer = &H3023

	''' <summary>
	''' Change-price codes pick up at &amp;H3024, right after the shared tax value, so the
	''' &amp;H30xx run stays free of holes.
	''' </summary>
	Public Const DB_ERR_GET_CHANGEPRICELIST As Integer = &H3024
	Public Const DB_ERR_GET_CHANGEPRICEINFO As Integer = &H3025
	Public Const DB_ERR_ADD_CHANGEPRICEINFO As Integer = &H3026
	Public Const DB_ERR_EXISTS_CHANGEPRICEINFO As Integer = &H3027
	Public Const DB_ERR_GET_CHANGEPRICEFILE As Integer = &H3028

	''' <summary>
	''' Goods codes start a new block at &amp;H3101 rather than continuing after &amp;H3028.
	''' </summary>
	Public Const DB_ERR_GET_GOODSFILE As Integer = &H3101
	Public Const DB_ERR_GET_GOODSPRICEFILE As Integer = &H3102
	Public Const DB_ERR_GET_GOODSCOSTPRICEFILE As Integer = &H3103
	Public Const DB_ERR_GET_GOODSINFOBYPLUCODE1 As Integer = &H3104
	''' <summary>
	''' PLUCODE2 and PLUCODE3 both hold &amp;H3105, so the displayed code does not separate them.
	''' The next value, &amp;H3106, belongs to DB_ERR_EXISTS_GOODSINFO.
	''' </summary>
	Public Const DB_ERR_GET_GOODSINFOBYPLUCODE2 As Integer = &H3105
	Public Const DB_ERR_GET_GOODSINFOBYPLUCODE3 As Integer = &H3105
	Public Const DB_ERR_EXISTS_GOODSINFO As Integer = &H3106
	Public Const DB_ERR_GET_GOODSINFO1 As Integer = &H3107
	Public Const DB_ERR_GET_GOODSINFO2 As Integer = &H3108
	Public Const DB_ERR_GET_GOODSINFO3 As Integer = &H3109
	Public Const DB_ERR_GET_GOODSINFOBYSECTIONCODECAPACITY As Integer = &H310A
	Public Const DB_ERR_SEARCH_GOODSINFOBYGOODSNAME As Integer = &H310B
	Public Const DB_ERR_GET_EMPTYMINGOODSCODE As Integer = &H310C
	Public Const DB_ERR_ADD_GOODSINFO As Integer = &H310D

	''' <summary>
	''' These four constants, and the first three of the cost group below, all hold &amp;H320E. That
	''' value lies in the &amp;H32xx range although it sits between &amp;H310D and &amp;H3110 here.
	''' A user reading out "320E" therefore points to one of these seven names, not to the
	''' register-service or goods-sub codes declared under &amp;H32xx.
	''' </summary>
	Public Const DB_ERR_PUT_EASYREGGOODSINFO1 As Integer = &H320E
	Public Const DB_ERR_PUT_EASYREGGOODSINFO2 As Integer = &H320E
	Public Const DB_ERR_GET_EASYREGGOODSINFO1 As Integer = &H320E
	Public Const DB_ERR_GET_EASYREGGOODSINFO2 As Integer = &H320E

	Public Const DB_ERR_PUT_GOODSCOST As Integer = &H320E
	Public Const DB_ERR_GET_GOODSCOSTSTOREPRICEBYGOODSCODE As Integer = &H320E
	Public Const DB_ERR_PUT_GOODSCOSTSTOREPRICE As Integer = &H320E
	''' <summary>
	''' &amp;H320F is held only by the delete of goods cost store price, so of this group only that
	''' failure has a code of its own.
	''' </summary>
	Public Const DB_ERR_DELETE_GOODSCOSTSTOREPRICE As Integer = &H320F

	''' <summary>
	''' Store-price and goods delete codes return to &amp;H31xx at &amp;H3110. No constant here
	''' takes &amp;H310E or &amp;H310F.
	''' </summary>
	Public Const DB_ERR_GET_GOODSSTOREPRICEBYGOODSCODE As Integer = &H3110
	Public Const DB_ERR_PUT_GOODSSTOREPRICE As Integer = &H3111
	Public Const DB_ERR_DELETE_GOODSSTOREPRICE As Integer = &H3112
	Public Const DB_ERR_DELETE_GOODS As Integer = &H3113
	Public Const DB_ERR_GET_GOODSNEWROW As Integer = &H3114

	''' <summary>
	''' The &amp;H32xx group is sparse: &amp;H3201, then &amp;H3233 to &amp;H323A, then &amp;H3247
	''' to &amp;H324A. The values between those runs are held by no constant here.
	''' </summary>
	Public Const DB_ERR_GET_SECTIONUSERTAXFILE As Integer = &H3201
	Public Const DB_ERR_GET_REGISTERSERVICEFILE As Integer = &H3233
	Public Const DB_ERR_GET_REGISTERSERVICELIST As Integer = &H3234
	Public Const DB_ERR_GET_REGISTERSERVICEINFO As Integer = &H3235
	Public Const DB_ERR_EXISTS_REGISTERSERVICEINFO As Integer = &H3236
	Public Const DB_ERR_ADD_REGISTERSERVICEINFO As Integer = &H3237

	''' <summary>
	''' Gift-present, notice and delete codes continue the register-service run to &amp;H323A with
	''' no gaps.
	''' </summary>
	Public Const DB_ERR_GET_REGISTERSERVICEGIFTPRESENT As Integer = &H3238
	Public Const DB_ERR_GET_REGISTERSERVICENOTICE As Integer = &H3239
	Public Const DB_ERR_DELETE_REGISTERSERVICEINFO As Integer = &H323A

	Public Const DB_ERR_GET_GOODSSUBFILE As Integer = &H3247
	Public Const DB_ERR_GET_GOODSSUBINFO As Integer = &H3248
	Public Const DB_ERR_ADD_GOODSSUBINFO As Integer = &H3249
	Public Const DB_ERR_EXISTS_GOODSSUBINFO As Integer = &H324A

	''' <summary>
	''' The &amp;H33xx group holds section, liquor section, stock, report, menu, table and order
	''' codes. &amp;H330A is skipped between liquor section and stock, and &amp;H3317 to &amp;H3332
	''' are free before the menu codes.
	''' </summary>
	Public Const DB_ERR_GET_SECTIONINFO1 As Integer = &H3301
	Public Const DB_ERR_GET_SECTIONINFO2 As Integer = &H3302
	Public Const DB_ERR_GET_SECTIONINFO_NEWROW As Integer = &H3303
	Public Const DB_ERR_PUT_SECTIONINFO As Integer = &H3304

	Public Const DB_ERR_GET_LIQUORSECTIONINFO1 As Integer = &H3305
	Public Const DB_ERR_GET_LIQUORSECTIONINFO2 As Integer = &H3306
	Public Const DB_ERR_GET_LIQUORSECTIONINFO_NEWROW As Integer = &H3307
	Public Const DB_ERR_PUT_LIQUORSECTIONINFO As Integer = &H3308
	Public Const DB_ERR_GET_LIQUORSECTIONINFO3 As Integer = &H3309

	''' <summary>
	''' Stock codes are numbered in declaration order, not by action. GET_STOCK3 (&amp;H3310)
	''' therefore comes after SET, DELETE and PUT, and GET_SOLD (&amp;H3312) falls between
	''' GET_STOCK4 and GET_STOCK5.
	''' </summary>
	Public Const DB_ERR_GET_STOCK1 As Integer = &H330B
	Public Const DB_ERR_GET_STOCK2 As Integer = &H330C
	Public Const DB_ERR_SET_STOCK As Integer = &H330D
	Public Const DB_ERR_DELETE_STOCK As Integer = &H330E
	Public Const DB_ERR_PUT_STOCK As Integer = &H330F
	Public Const DB_ERR_GET_STOCK3 As Integer = &H3310
	Public Const DB_ERR_GET_STOCK4 As Integer = &H3311
	Public Const DB_ERR_GET_SOLD As Integer = &H3312
	Public Const DB_ERR_GET_STOCK5 As Integer = &H3313

	Public Const DB_ERR_PUT_REPORT As Integer = &H3314
	Public Const DB_ERR_GET_REPORT As Integer = &H3315
	Public Const DB_ERR_GET_REPORT1 As Integer = &H3316

	''' <summary>
	''' Price number, menu and table codes restart at &amp;H3333 and run to &amp;H333A.
	''' </summary>
	Public Const DB_ERR_GET_PRICENUMBER As Integer = &H3333
	Public Const DB_ERR_GET_MENU As Integer = &H3334
	Public Const DB_ERR_GET_MENUCATEGORYNAME As Integer = &H3335
	Public Const DB_ERR_GET_TABLESTATE As Integer = &H3336
	Public Const DB_ERR_GET_TABLEINFO As Integer = &H3337
	Public Const DB_ERR_GET_TABLENUMBER As Integer = &H3338
	Public Const DB_ERR_PUT_TABLESTATE As Integer = &H3339
	Public Const DB_ERR_MOVE_TABLE As Integer = &H333A

	''' <summary>
	''' Order customer codes continue at &amp;H333B, and the order slip codes below end the
	''' &amp;H33xx group at &amp;H3347.
	''' </summary>
	Public Const DB_ERR_GET_ORDERCUSTOMERINFO As Integer = &H333B
	Public Const DB_ERR_PUT_ORDERCUSTOMERINFOCHECK As Integer = &H333C
	Public Const DB_ERR_GET_ORDERCUSTOMERINFONONCHECK As Integer = &H333D
	Public Const DB_ERR_PUT_ORDERCUSTOMERINFO As Integer = &H333E
	Public Const DB_ERR_SET_ORDERCUSTOMERINFOTOTAL As Integer = &H333F

	Public Const DB_ERR_GET_ORDERSLIP As Integer = &H3340
	Public Const DB_ERR_GET_ORDERSLIPCODE As Integer = &H3341
	Public Const DB_ERR_GET_ORDERUSEDTABLE As Integer = &H3342
	Public Const DB_ERR_PUT_ORDERSLIP As Integer = &H3343
	Public Const DB_ERR_GET_ORDER1 As Integer = &H3344
	Public Const DB_ERR_GET_ORDER2 As Integer = &H3345
	Public Const DB_ERR_PUT_ORDERSLIPPRINTON As Integer = &H3346
	Public Const DB_ERR_PUT_ORDERSLIPCHECKED As Integer = &H3347

	''' <summary>
	''' Member codes fill &amp;H3401 to &amp;H3413 without gaps, including the sales, price and mail
	''' entries declared further down.
	''' </summary>
	Public Const DB_ERR_PUT_MEMBERINFO1 As Integer = &H3401
	Public Const DB_ERR_PUT_MEMBERINFO2 As Integer = &H3402
	Public Const DB_ERR_GET_MEMBERINFOBYMEMBERCODE As Integer = &H3403
	Public Const DB_ERR_GET_MEMBERINFOBYPHONENUMBER As Integer = &H3404
	Public Const DB_ERR_GET_MEMBERINFOBYMEMBERNAME As Integer = &H3405
	Public Const DB_ERR_GET_MEMBERPOINT As Integer = &H3406
	Public Const DB_ERR_EDIT_MEMBERPOINT As Integer = &H3407
	Public Const DB_ERR_UPDATE_MEMBERACCESSLOG As Integer = &H3408
	Public Const DB_ERR_GET_MEMBERACCESSLOG As Integer = &H3409
	Public Const DB_ERR_GET_OLDMEMBERINFO As Integer = &H340A
	Public Const DB_ERR_GET_MEMBERLASTBUY As Integer = &H340B

	Public Const DB_ERR_GET_MEMBERSALESDATA As Integer = &H340C

	Public Const DB_ERR_GET_MEMBERPRICEFILE As Integer = &H340D
	Public Const DB_ERR_GET_MEMBERPRICELIST As Integer = &H340E
	Public Const DB_ERR_GET_MEMBERPRICEINFO As Integer = &H340F
	Public Const DB_ERR_ADD_MEMBERPRICEINFO As Integer = &H3410
	Public Const DB_ERR_EXISTS_MEMBERPRICEINFO As Integer = &H3411
	Public Const DB_ERR_ADD_MEMBERMAILADDRESS As Integer = &H3412
	Public Const DB_ERR_GET_MAILBYACCESSNUMBER As Integer = &H3413

	''' <summary>
	''' &amp;H35xx covers user info and time card failures, numbered &amp;H3501 to &amp;H3509 in
	''' declaration order.
	''' </summary>
	Public Const DB_ERR_GET_USERINFO1 As Integer = &H3501
	Public Const DB_ERR_GET_USERINFO2 As Integer = &H3502
	Public Const DB_ERR_GET_USERINFO_NEWROW As Integer = &H3503
	Public Const DB_ERR_PUT_USERINFO As Integer = &H3504
	Public Const DB_ERR_SET_TIMECARD As Integer = &H3505
	Public Const DB_ERR_DELETE_TIMECARD As Integer = &H3506
	Public Const DB_ERR_GET_TIMECARD As Integer = &H3507
	Public Const DB_ERR_GET_TODAYUSER As Integer = &H3508
	Public Const DB_ERR_GET_OUTRANGE_USER As Integer = &H3509

	''' <summary>
	''' Receipt slip codes run from &amp;H3601 to &amp;H3612 with no gaps across the blank-separated
	''' groups below. The blank lines mark no jump in value.
	''' </summary>
	Public Const DB_ERR_GET_RECEIPTSLIPCODE As Integer = &H3601
	Public Const DB_ERR_GET_RECEIPTSLIPCODE_FROM_MEMBERCODE As Integer = &H3602
	Public Const DB_ERR_GET_RECEIPTSLIPCODESUM_FROM_MEMBERCODE As Integer = &H3603
	Public Const DB_ERR_PUT_RECEIPTSLIP As Integer = &H3604
	Public Const DB_ERR_PUT_RECEIPTSLIPGIFTPRESENT As Integer = &H3605

	Public Const DB_ERR_GET_RECEIPTSLIP As Integer = &H3606
	Public Const DB_ERR_GET_RECEIPTSLIPSUM As Integer = &H3607
	Public Const DB_ERR_MAKE_UNCHECKEDRECEIPTSLIPFILE As Integer = &H3608
	Public Const DB_ERR_MAKE_CHECKEDRECEIPTSLIPFILE As Integer = &H3609
	Public Const DB_ERR_GET_UNCHECKEDRECEIPTSLIPRECEIPTSLIPCODE As Integer = &H360A
	Public Const DB_ERR_GET_CHECKEDRECEIPTSLIPDAY As Integer = &H360B
	Public Const DB_ERR_ADD_CHECKEDRECEIPTSLIP As Integer = &H360C
	Public Const DB_ERR_ADD_UNCHECKEDRECEIPTSLIP As Integer = &H360D

	Public Const DB_ERR_PUT_RECEIPTPRINTTIMES As Integer = &H360E
	Public Const DB_ERR_PUT_REPRINTTIMES As Integer = &H360F
	Public Const DB_ERR_GET_REPRINTTIMES As Integer = &H3610

	Public Const DB_ERR_SET_RECEIPTSLIP As Integer = &H3611
	Public Const DB_ERR_GET_RECEIPTSLIP2 As Integer = &H3612

	''' <summary>
	''' Supply slip codes (&amp;H3701 to &amp;H3703) and the supplier codes after them share the
	''' second digit 7, so that digit alone does not separate slips from suppliers.
	''' </summary>
	Public Const DB_ERR_GET_EMPTYMINSUPPLYSLIPCODE As Integer = &H3701
	Public Const DB_ERR_PUT_SUPPLYSLIP As Integer = &H3702
	Public Const DB_ERR_GET_SUPPLYSLIP As Integer = &H3703

	Public Const DB_ERR_GET_SUPPLIERINFO1 As Integer = &H3704
	Public Const DB_ERR_GET_SUPPLIERINFO2 As Integer = &H3705
	Public Const DB_ERR_GET_SUPPLIERINFO3 As Integer = &H3706
	Public Const DB_ERR_GET_EMPTYMINSUPPLIERCODE As Integer = &H3707
	Public Const DB_ERR_PUT_SUPPLIERINFO As Integer = &H3708
	Public Const DB_ERR_EXISTS_SUPPLIERINFO As Integer = &H3709
	Public Const DB_ERR_SEARCH_SUPPLIERINFOBYSUPPLIERNAME As Integer = &H370A
	Public Const DB_ERR_PUT_GOODSCODEBYSUPPLIERGOODSCODE As Integer = &H370B
	Public Const DB_ERR_GET_SUPPLIERGOODSCODEBYGOODSCODE As Integer = &H370C
	Public Const DB_ERR_GET_GOODSCODEBYSUPPLIERGOODSCODE As Integer = &H370D

	''' <summary>
	''' Supplier cost and report codes continue to &amp;H371B without gaps, so supplier-related
	''' values span &amp;H3704 to &amp;H371B.
	''' </summary>
	Public Const DB_ERR_GET_SUPPLIERCOSTLIST As Integer = &H370E
	Public Const DB_ERR_DELETE_SUPPLIERCOSTITEM As Integer = &H370F

	Public Const DB_ERR_GET_SUPPLIERCOSTLOG As Integer = &H3710
	Public Const DB_ERR_GET_SUPPLIERCOSTLOG2 As Integer = &H3711
	Public Const DB_ERR_GET_SUPPLIERCOSTLOG3 As Integer = &H3712
	Public Const DB_ERR_GET_SUPPLIERCOSTROW As Integer = &H3713
	Public Const DB_ERR_PUT_SUPPLIERCOST As Integer = &H3714
	' 日付範囲で仕入れ先集計と一覧成形
	Public Const DB_ERR_GET_SUPPLIERREPORT As Integer = &H3715

	''' <summary>
	''' These mirror the customer pre-report codes. The last two hex digits 16 to 1B stand for the
	''' same actions in both groups: first get, second get, delete, put, modify, get file.
	''' &amp;H3716 and &amp;H3816 are matching failures for supplier and customer.
	''' </summary>
	Public Const DB_ERR_GET_SUPPLIERPREREPORT1 As Integer = &H3716
	Public Const DB_ERR_GET_SUPPLIERPREREPORT2 As Integer = &H3717
	Public Const DB_ERR_DELETE_SUPPLIERPREREPORT As Integer = &H3718
	Public Const DB_ERR_PUT_SUPPLIERPREREPORT As Integer = &H3719
	Public Const DB_ERR_MODIFY_SUPPLIERPREREPORT As Integer = &H371A
	Public Const DB_ERR_GET_SUPPLIERFILE As Integer = &H371B

	''' <summary>
	''' Out-store slip codes &amp;H3801 to &amp;H3805 come before the customer codes within
	''' &amp;H38xx, so the second digit 8 also covers both.
	''' </summary>
	Public Const DB_ERR_GET_EMPTYMINOUTSTORESLIPCODE As Integer = &H3801
	Public Const DB_ERR_PUT_OUTSTORESLIP As Integer = &H3802

	Public Const DB_ERR_PUT_OUTSTORESLIPCOUNT As Integer = &H3803
	Public Const DB_ERR_GET_OUTSTORESLIPCOUNT As Integer = &H3804

	Public Const DB_ERR_GET_OUTSTORESLIP As Integer = &H3805

	''' <summary>
	''' Customer codes continue the &amp;H38xx sequence with no gaps up to &amp;H381C. Report codes
	''' line up with the supplier ones: &amp;H3815 matches &amp;H3715.
	''' </summary>
	Public Const DB_ERR_GET_CUSTOMERINFO1 As Integer = &H3806
	Public Const DB_ERR_GET_CUSTOMERINFO2 As Integer = &H3807
	Public Const DB_ERR_GET_CUSTOMERINFO3 As Integer = &H3808
	Public Const DB_ERR_GET_EMPTYMINCUSTOMERCODE As Integer = &H3809
	Public Const DB_ERR_PUT_CUSTOMERINFO As Integer = &H380A
	Public Const DB_ERR_EXISTS_CUSTOMERINFO As Integer = &H380B
	Public Const DB_ERR_SEARCH_CUSTOMERINFOBYCUSTOMERNAME As Integer = &H380C
	Public Const DB_ERR_GET_CUSTOMERPRICELIST As Integer = &H380D
	Public Const DB_ERR_DELETE_CUSTOMERPRICEITEM As Integer = &H380E
	Public Const DB_ERR_GET_CUSTOMERPRICELOG1 As Integer = &H380F
	Public Const DB_ERR_GET_CUSTOMERPRICELOG2 As Integer = &H3810
	Public Const DB_ERR_GET_CUSTOMERPRICELOG3 As Integer = &H3811
	Public Const DB_ERR_GET_CUSTOMERPRICEROW As Integer = &H3812
	Public Const DB_ERR_GET_CUSTOMERPRICE As Integer = &H3813
	Public Const DB_ERR_PUT_CUSTOMERPRICE As Integer = &H3814
	' 日付範囲で得意先集計と一覧成形
	Public Const DB_ERR_GET_CUSTOMERREPORT As Integer = &H3815

	Public Const DB_ERR_GET_CUSTOMERPREREPORT1 As Integer = &H3816
	Public Const DB_ERR_GET_CUSTOMERPREREPORT2 As Integer = &H3817
	Public Const DB_ERR_DELETE_CUSTOMERPREREPORT As Integer = &H3818
	Public Const DB_ERR_PUT_CUSTOMERPREREPORT As Integer = &H3819
	Public Const DB_ERR_MODIFY_CUSTOMERPREREPORT As Integer = &H381A
	Public Const DB_ERR_GET_CUSTOMERFILE As Integer = &H381B
	Public Const DB_ERR_GET_CUSTOMERSPECIALPRICEPARTNERLIST As Integer = &H381C

	''' <summary>
	''' &amp;H39xx holds the touch panel codes &amp;H3901 to &amp;H3906, the highest values declared
	''' here. GetErrorMessage gives none of them text.
	''' </summary>
	Public Const DB_ERR_GET_TOUCHFILE As Integer = &H3901
	Public Const DB_ERR_GET_TOUCH As Integer = &H3902
	Public Const DB_ERR_GET_TOUCH_NEWDR As Integer = &H3903
	Public Const DB_ERR_PUT_TOUCH As Integer = &H3904
	Public Const DB_ERR_DELETE_TOUCHPANELBYGOODSCODE As Integer = &H3905
	Public Const DB_ERR_EDIT_TOUCHPANELPAGE As Integer = &H3906

	''' <summary>
	''' エラーメッセージを取得する関数
	''' </summary>
	''' <param name="errorCode">取得するメッセージのエラーコード</param>
	''' <returns>エラーメッセージ</returns>
	Public Shared Function GetErrorMessage(ByVal errorCode As Integer) As String
		' Stays Nothing for any code without a Case below.
		Dim errorMessage As String = Nothing
		' Only the codes listed here get text. Every other constant, including the group base
		' values, falls through with no message.
		Select Case errorCode
			' Each Case matches one exact value, so a code gets text only when its own constant is
			' listed here. A Case on a shared value such as &H3023 or &H320E would give that text
			' to every name holding it.
			Case CONFIG_GET_ERR
				errorMessage = "設定取得に失敗しました"
			Case CONFIG_GET_USER_ERR
				errorMessage = "係員情報取得に失敗しました"
			' For example, GetErrorMessage(FORM_MENU_INIT_ERR) returns
			' "メニュー画面の初期化に失敗しました(エラーコード：2001)".
			Case FORM_MENU_INIT_ERR
				errorMessage = "メニュー画面の初期化に失敗しました"
			' Uses the same text as FORM_MENU_INIT_ERR, so only the hex code tells these two
			' apart.
			Case FORM_MENU_LOAD_ERR
				errorMessage = "メニュー画面の初期化に失敗しました"
			Case DB_ERR_OPEN
				errorMessage = "データベース接続に失敗しました"
			' A new message needs a new Case here; declaring a constant gives it no text. Put any
			' new Case before End Select, and do not repeat a value already listed, or that Case
			' will never be reached.
			Case DB_ERR_GET_PRICEROW1
				errorMessage = "価格取得に失敗しました"

		End Select

		' Concatenation treats Nothing as an empty string, so an unlisted code returns only the
		' suffix. For example, DB_ERR_TEST gives "(エラーコード：3002)". "X" gives uppercase hex with no
		' prefix or padding: &H300A prints as "300A", and -1 prints as "FFFFFFFF".
		Return errorMessage & "(エラーコード：" & errorCode.ToString("X") & ")"
	End Function
End Class
