''' <summary>
''' Members of a Module are promoted to the containing namespace, so code in DordeRo can name these
''' enums without the AppEnums prefix.
''' </summary>
Public Module AppEnums

    ''' <summary>
    ''' Every right has an explicit value, mostly in steps of 10 from 10 to 460. The exceptions are
    ''' POS_ALLOW_EDIT_PRICE at 15 and PUBLISH_MIS_DATA at 650. A new right can take an unused
    ''' number without moving any existing value, so any integer already converted from a member
    ''' stays the same.
    ''' </summary>
    Public Enum AccessRights
        POS_CANCEL_ORDER_TICKET = 10
        POS_ALLOW_EDIT_PRICE = 15
        POS_CANCEL_ORDER_TICKET_AFTER_PRINTING = 20
        POS_ITEM_TRANSFER = 30
        POS_TABLE_TRANSFER = 40
        POS_ADD_CUSTOM_ITEM = 50
        POS_MANAGE_FAVORITE_ITEM = 60
        POS_REMOTE_DESKTOP = 70

        PRINT_OPTION_SETTLE_NON_CHARGEABLE = 80
        PRINT_OPTION_SETTLE_COMPLIMENTARY = 90
        PRINT_OPTION_SETTLE_VOID = 100
        PRINT_OPTION_SKIP_VAT = 110
        PRINT_OPTION_SKIP_SERVICE_TAX = 120
        PRINT_OPTION_SKIP_SERVICE_CHARGES = 130
        PRINT_OPTION_APPLY_DISCOUNT = 140
        PRINT_OPTION_APPLY_PRICE_LIST = 150

        SETTLEMENT_ACCESS = 160
        SETTLEMENT_SETTLE_INVOICE = 170
        SETTLEMENT_SETTLE_COMPLIMENTARY = 180
        SETTLEMENT_SETTLE_VOID = 190
        SETTLEMENT_UNSETTLE = 200
        SETTLEMENT_EDIT_INVOICE = 210

        MANAGE_ACCOUNTS = 220
        MANAGE_CONTACTS = 230

        ANALYSIS_ACCESS = 240
        ANALYSIS_DASHBOARD = 250
        ANALYSIS_SHOW_GRAPH = 260
        ANALYSIS_SHOW_MENU_ENGINEERING = 270

        REPORTS_SALE = 280
        REPORTS_COLLECTION = 290
        REPORTS_CASHIER = 300
        REPORTS_ORDER_TICKET = 310
        REPORTS_GUEST = 320
        REPORTS_PERMIT = 330

        ITEM_MANAGEMENT_ACCESS = 340
        ITEM_MANAGEMENT_UPDATE = 350

        MANAGE_PRICE_LIST = 360

        MANAGE_STAFF_MEMBERS = 370

        CONFIGURATION_MANAGE_GLOBAL = 380
        CONFIGURATION_MANAGE_LOCAL = 390
        CONFIGURATION_MANAGE_USERS = 400
        CONFIGURATION_MANAGE_PRINTER = 410
        CONFIGURATION_MANAGE_INVOICE_GROUP = 420

        SECTION_ACCESS = 430
        SECTION_UPDATE = 440

        MANAGE_LAYOUT = 450
        SET_REFRESH_TIMER = 460
        PUBLISH_MIS_DATA = 650


    End Enum

    ''' <summary>
    ''' No member has an explicit value, so they number from 0 in listed order:
    ''' AVAILABLE_FOR_SALE_INHOUSE is 0 and SELF_CONSUMABLES is 5. Inserting or reordering members
    ''' shifts the later values. That also changes ItemType and the three Integer constants below,
    ''' because they are built from these members.
    ''' </summary>
    Public Enum ITEM_TYPE
        AVAILABLE_FOR_SALE_INHOUSE

        AVAILABLE_FOR_SALE_TRADING
        AVAILABLE_FOR_SALE_SERVICE
        RAW_MATERIAL_BOM
        RAW_MATERIAL_INGREDIENT
        SELF_CONSUMABLES
    End Enum

    ''' <summary>
    ''' The ITEM_TYPE values that the item views sell: Items20 keeps the POS item and the grouped
    ''' sets, POS2Items20 the selling, raw material and kitchen consumable items.
    ''' </summary>
    Public Enum ItemType
        ''' <summary>
        ''' Each value is copied from an ITEM_TYPE member, so POS_ITEM is 0, UNIT_GROUPED_SET is 1
        ''' and VALUE_GROUPED_SET is 2. These values follow any renumbering of ITEM_TYPE.
        ''' </summary>
        POS_ITEM = ITEM_TYPE.AVAILABLE_FOR_SALE_INHOUSE
        UNIT_GROUPED_SET = ITEM_TYPE.AVAILABLE_FOR_SALE_TRADING
        VALUE_GROUPED_SET = ITEM_TYPE.AVAILABLE_FOR_SALE_SERVICE
    End Enum
    ''' <summary>
    ''' The enum-to-Integer conversion is widening, so this constant is 0, the same number as
    ''' ItemType.POS_ITEM. RawMaterialItemTypeID below is 4 and KitchenConsumableItemTypeID is 5.
    ''' RAW_MATERIAL_BOM (3) has no matching constant.
    ''' </summary>
    Public Const SellingItemTypeID As Integer = ITEM_TYPE.AVAILABLE_FOR_SALE_INHOUSE
    Public Const RawMaterialItemTypeID As Integer = ITEM_TYPE.RAW_MATERIAL_INGREDIENT
    Public Const KitchenConsumableItemTypeID As Integer = ITEM_TYPE.SELF_CONSUMABLES

    ''' <summary>
    ''' An implicit member is one more than the member before it. This gives 0 and 1 for the first
    ''' pair, 51 and 52 for the next, and 501, 502 and 503 for the AUTO group. Each AUTO value for
    ''' consumption and disposal is therefore its manual counterpart plus 450 (51 to 501, 52 to
    ''' 502).
    ''' </summary>
    Public Enum STN_TYPE
        STN_DEFAULT
        STN_DEFAULT_RETURN
        STN_CONSUMPTION = 51
        STN_DISPOSAL_SCRAP

        STN_AUTO_CONSUMPTION = 501
        STN_AUTO_DISPOSAL_SCRAP
        STN_AUTO_SUSPENSE
    End Enum

    ''' <summary>
    ''' Values run 0 to 4 in listed order, with NEVER as 0 and AS_ON_PERTICULAR_DATE as 4.
    ''' </summary>
    Public Enum INVOICE_RESET_POLICY
        NEVER
        DAILY
        MONTHLY
        YEARLY
        AS_ON_PERTICULAR_DATE
    End Enum

    ''' <summary>
    ''' Values run 0 to 3 in listed order. The name LOCATION_CATEGORY is also a member of
    ''' PromptSeparator, which is reached only through the qualified name
    ''' PromptSeparator.LOCATION_CATEGORY.
    ''' </summary>
    Public Enum LOCATION_CATEGORY
        WAREHOUSE_OR_GODOWN
        POS
        SCRAP_OR_DISPOSAL
        PREPARATION_OR_MANUFACTURING
    End Enum

    Public Enum InvoiceStrategies
        SECTIONWISE = 0
        GROUPWISE = 1
        SECTION_GROUPWISE = 2
        SERIALINVOICE = 3
        SERIALINVOICE_GROUPWISE = 4
    End Enum

    ''' <summary>
    ''' The values rise in listed order from OPEN (0) to BILLED (6). A "greater than PREPARED" test
    ''' therefore matches SERVED, CANCELED and BILLED alike, because CANCELED (5) sits between
    ''' SERVED and BILLED.
    ''' </summary>
    Public Enum KOTStatusID
        OPEN = 0
        ORDER_TICKET_PRINTED = 1
        PREPARATION_ACCEPTED = 2
        PREPARED = 3
        SERVED = 4
        CANCELED = 5
        BILLED = 6
    End Enum

    Public Enum InvoiceStatusID
        OPEN = 0
        BILLED = 1
        EDIT_OPEN = 2
    End Enum

    ''' <summary>
    ''' STANDARD, NON_CHARGEABLE, COMPLEMENTARY, PACKAGE and VOID have the same numbers as the
    ''' matching InvoiceTypeID members (0, 1, 2, 3, 99). ROOM_SERVICE (4) has no InvoiceTypeID
    ''' counterpart.
    ''' </summary>
    Public Enum SettlementTypeID
        STANDARD = 0
        NON_CHARGEABLE = 1
        COMPLEMENTARY = 2
        PACKAGE = 3
        ROOM_SERVICE = 4
        VOID = 99
    End Enum

    ''' <summary>
    ''' The values have gaps: 2 and 3 are unused between CASH and COUPON.
    ''' </summary>
    Public Enum AutoSettlementType
        DO_NOT_SETTLE = 0
        CASH = 1
        COUPON = 4
    End Enum

    ''' <summary>
    ''' ROOM_SERVICE is listed before TAKE_AWAY but has the larger value. [Enum].GetValues returns
    ''' members sorted by value, so it yields TAKE_AWAY (50) before ROOM_SERVICE (51).
    ''' </summary>
    Public Enum SectionType
        DEFAULT_SALE_POINT = 0
        HOME_DELIVERY = 1
        ROOM_SERVICE = 51
        TAKE_AWAY = 50
    End Enum

    ''' <summary>
    ''' The implicit members take 1, 2 and 3 after STANDARD = 0, which lines them up with
    ''' SettlementTypeID. VOID is set to 99 to match as well.
    ''' </summary>
    Public Enum InvoiceTypeID
        STANDARD = 0
        NON_CHARGEABLE
        COMPLEMENTRY
        PACKAGE
        VOID = 99
    End Enum

    Public Enum PrecentageAmountModeID
        PERCENTAGE = 0
        AMOUNT = 1
    End Enum

    ''' <summary>
    ''' UN is 0 and Q1 through Q4 are 1 through 4, so each Q member's value equals its digit.
    ''' </summary>
    Public Enum MEID
        UN
        Q1
        Q2
        Q3
        Q4
    End Enum

    ''' <summary>
    ''' The values are not in listed order. ORDER_TICKET through TODAYS_CASHIER_REPORT have no value
    ''' of their own, so they count up from TODAYS_BUSINESS_REPORT = 10 and become 11 to 16. Moving
    ''' or deleting TODAYS_BUSINESS_REPORT would renumber all six.
    ''' </summary>
    Public Enum ReportID
        SALE_REPORT = 102
        INVOICE_THERMAL_WITHOUT_RATE = 2
        INVOICE_THERMAL = 1
        INVOICE_LASER = 3
        TODAYS_BUSINESS_REPORT = 10
        ORDER_TICKET
        PERMIT_SUMMARY_REPORT
        CANCELLED_ORDER_TICKET
        TOTALLING_SLIP
        ORDER_TICKET_CHECK
        TODAYS_CASHIER_REPORT
    End Enum

    ''' <summary>
    ''' GET_OCCASION_DETAILS = 1 starts an implicit run up to GET_LOCATION_DETAILS, which works out
    ''' to 69. Inserting a member anywhere in that run shifts every later member in it by one. Up to
    ''' 16 such insertions leave the run below Get_Item20_Content = 86. From 86 onward every member
    ''' is explicit, and VB accepts duplicate enum values without complaint, so a new explicit
    ''' number has to be checked against the existing ones.
    ''' </summary>
    Public Enum Query
        GET_OCCASION_DETAILS = 1
        SEARCH_CONTACTS
        LOAD_PRINTER

        ANALYSIS_GROUP_AND_SUB_GROUP_WISE_TOTAL_SALE
        ANALYSIS_GET_GROUP_AND_SUB_GROUP
        ANALYSIS_GET_NUMBER_OF_WORKING_DAYS
        ITEM_GET_ITEMS
        GET_SECTIONS
        ANALYSIS_SALE_BETWEEN_DATE_
        ANALYSIS_GET_SUM_OF_ALL_AMOUNT
        ANALYSIS_TOTAL_SALE_BETWEEN_DATE
        ANALYSIS_OF_NON_CHARGEABLE_AMOUNT_BETWEEN_DATE
        SALE_REPORT_GET_GROUP_NAME
        SALE_GET_CATEGORY_
        SALE_GET_SUB_GROUP
        COLLECTION_GET_CASHIER_NAME
        SALE_GET_PRICE_LIST
        SALE_GET_SALE_PERSON
        GET_INVOICE_GROUP
        SALE_GET_MENU_ITEM_NAME
        SALE_GET_DATE_WISE_SALE_ITEM
        INGREDIENT_GET_ITEM_VIEW
        INGREDIENT_GET_INGREDIENTS
        COLLECTION_GET_COLLECTION_SUMMARY
        INGREDIENT_GET_INHOUSE_COST
        MENU_CARD_PRINT
        GET_TRANSACTIONS
        COLLECTION_GET_DAY_WISE_COLLECTION_SUMMARY_
        GET_REFRESH_TRANSACTIONS
        COLLECTION_GET_GROUP_WISE_COLLECTION
        COLLECTION_GET_DAY_WISE_GROUP_COLLECTION
        COLLECTION_GET_GROUP_WISE_MERGE_SECTION_COLLECTION
        COLLECTION_GET_SUB_GROUP_WISE_COLLECTION
        COLLECTION_GET_DAY_WISE_SUB_GROUP_COLLECTION
        COLLECTION_GET_SUB_GROUP_WISE_MERGE_SECTION_COLLECTION
        COLLECTION_GET_SECTION_WISE_TAX_COLLECTION_
        COLLECTION_GET_MERGE_SECTION_TAX_COLLECTION_
        COLLECTION_GET_INVOICE_GROUP_WISE_COLLECTION
        COLLECTION_GET_COLLECTION_WITH_ITEM_DETAILS
        CASHIER_GET_USERS_
        GET_CASHIER__REPORT
        CASHIER_GET_CASHIER_UNSETTLED_BILL_REPORT
        ORDER_TICKER_GET_ORDER_TICKET
        ORDER_TICKET_GET_DELETED_ORDER_TICKET
        ORDER_TICKET_GET_VOID_ORDER_TICKET
        GUEST_APC__ANALYSIS
        GUEST_PAX_ANALYSIS
        GUEST_ANALYSIS_GET_SECTION_WISE
        ANALYSIS_GET_TOTALING_SLIP
        GUEST_ANALYSIS_GET_INDIVIDUAL_PROMINANT_REPORT
        GUEST_ANALYSIS_PROMINANT_REPORT
        GUEST_ANALYSIS_CREDITOR_REPORT
        CASHIER_GET_CASHIER_SUMMARY
        GET_ALLIENCE_NAME_FOR_ACCOUNT_STATEMENT
        GET_TIME_SLAB_COLUMN
        GUEST_SECTION_WISE_PAX
        GUEST_GET_TIME_SLAB_COUNT
        INVOICE_GROUP_GET_INVOICE_GROUPS
        COLLECTION_GET_SETTLEMENT_TYPE
        PARCELTAG_GET_CONTACT_DETAILS
        SALE_AGENT_GET_SALE_AGENTS
        INGREDIENT_GET_INGREDIENT_FROM_ORANGE_CUBE
        INGREDIENT_INGREDIENT_AND_COSTING_REPORT
        PRICE_LIST_RESERT_PRICE_LIST_STATUS
        PRICE_LIST_GET_PRICE_LIST_DETAILS

        GET_PRICE_LISTS
        PERMITINFORMATION_GET_PERMIT_INFORMATION
        GET_SALE_PERSONS

        GET_LOCATION_DETAILS

        ''' <summary>
        ''' The explicit values from here on are all distinct. Numbers such as 138, 142 to 147, 154,
        ''' 169 to 172, 174, 180 to 193 and 212 are unused.
        ''' </summary>
        Get_Item20_Content = 86
        Get_Item_Category_Item20 = 87
        Get_Pricelist_Item20 = 88

        GET_PRICE_LIST_PRINT = 99
        INGREDIENT_GET_COST_DETAILS = 100

        GET_ItemGroup_Item20 = 110

        GET_CLUB_GROUP_WISE_SALE = 114
        GET_ALL_PAYMENTTYPE_TRANSACTIONS = 115
        COLLECTION_GET_GROUP_WISE_MERGE_SECTION_DAY_WISE_ = 116
        COLLECTION_GET_SUB_GROUP_WISE_MERGE_SECTION_DAYWISE = 117
        COLLECTION_GET_DAY_WISE_INVOICE_NUMBER = 118

        GET_GUEST_COUNT = 119

        GET_PERMIT_INFORMATION = 120
        GET_PERMIT_REQUIRED_ITEMS = 121
        GET_COLLECTION = 122

        GET_TAX_CHARGES = 123

        GET_PURCHASE_QUANTITY = 126
        GET_STN_IN_QUANTITY = 127
        GET_STN_OUT_QUANTITY = 128

        GET_VAT_AND_SERVICE_TAX_EFFECTIVE_AMOUNT = 129
        GET_VAT_AND_SERVICE_TAX_EFFECTIVE_AMOUNT_DAY_WISE = 130
        GET_VAT_AND_SERVICE_TAX_EFFECTIVE_AMOUNT_MERGE_SECTION = 131
        GET_ALL_VAT_AND_SERVICE_TAX_EFFECTIVE_AMOUNT = 132
        GET_CANCELLED_ORDER_TICKET = 133
        GET_PERMIT_REQUIRED_ITEM_NAME = 134
        GET_PERMIT_REQUIRED_ITEM_QUANTITY = 135
        GET_PERMIT_REQURED_ITEM_AMOUNT = 136
        GET_PRICE_LIST_TITLE = 137

        GET_ORDER_TICKET_SUMMARY = 139
        GET_CANCELLED_ORDER_TICKET_SUMMARY = 140

        GET_SALE_QUANTITY = 141

        GET_SALE_DATA_FOR_PUBLISH = 148
        GET_COLLECTION_FOR_PUBLISH = 149

        GET_TOTAL_SALE_ITEMS = 150

        GET_ITEMS_QUANTITY_INVOICETYPE_WISE = 151

        GET_SECTION_WISE_SALE_DATA_FOR_PUBLISH = 152
        GET_SECTION_WISE_COLLECTION_DATA_FOR_PUBLISH = 153

        GET_PERMIT_REQUIRED_SUB_ITEM_NAME = 155
        GET_PERMIT_REQUIRED_INVOICE_NUMBER_AND_DATE = 156
        GET_PERMIT_NAME = 157

        GET_FLR5_ITEM_QUANTITY = 158

        GET_SUB_ITEMS = 159
        GET_FLR1A_ITEM_QUANTITY = 160

        GET_PERTICULAR_GROUP_SUB_ITEMS = 161
        GET_FLR_OPENING_BALANCE = 162
        GET_FLR3_SALES_ITEM = 163
        GET_SUB_ITEM_WISE_DISPOSAL_QUANTITY = 164
        GET_FLR4_SOLD_ITEMS = 165

        SALE_SUMMARY_CLUB_GROUP_SALE = 166
        SALE_SUMMARY_SETTLMENT_DETAILS = 167
        SALE_SUMMARY_ITEM_GROUP_SALE = 168

        QUICK_REPORT_TOTALLING_SLIP = 173

        PUBLISH_GET_SALE_DATA = 175
        PUBLISH_GET_COLLECTION_DATA = 176

        PUBLISH_GET_SALE_DATA_SECTIONWISE = 177
        PUBLISH_GET_COLLECTION_DATA_SECTIONWISE = 178
        COLLECTION_GET_DAY_WISE_INVOICE_GROUP_WISE_COLLECTION = 179

        ANALYSIS_INVOICE_DETAILS = 194
        ANALYSIS_SETTLEMENT_DETAILS = 195
        ANALYSIS_INVOICE_SUMMARY = 196
        ANALYSIS_SETTLEMENT_GROUP = 197
        ANALYSIS_BAR_GRAPH = 198
        ANALYSIS_GROUP_PIE_CHART = 199
        ANALYSIS_SUB_GROUP_PIE_CHART = 200
        ANASLYSIS_INVOICE_GROUP_PIE_CHART = 201

        ANALYSIS_BUSINESS_TOTAL_SALE = 202
        ANALYSIS_BUSINESS_NC_SALE = 203
        ANALYSIS_BUSINESS_COMPLEMENTARY_SALE = 204
        ANALYSIS_AVERAGE_SALE = 206

        ANALYSIS_TODAYS_TOTAL_SALE = 207
        ANALYSIS_MONTHLY_AVERAGE_SALE = 210

        ''' <summary>
        ''' These three members are listed after 210 but have values of their own (205, 209, 208).
        ''' Their position does not affect any value, and none of these numbers repeats another
        ''' member.
        ''' </summary>
        ANALYSIS_PAX = 205
        ANALYSIS_TODAYS_PAX = 209
        ANALYSIS_NC_AMOUNT = 208

        ANALYSIS_UNSETTLE_DETAILS = 211

        SALE_SUMMARY_CATEGORY_GROUP_SALE = 213

        GROUP_WISE_COLLECTION = 214
    End Enum

    ''' <summary>
    ''' Every member has an explicit value between 2001 and 2050, and the listed order is unrelated
    ''' to the values. ITEM_TYPE and LOCATION_CATEGORY here share names with enums of this module.
    ''' Inside this module, a bare ITEM_TYPE still names the enum type, while the member is reached
    ''' as PromptSeparator.ITEM_TYPE.
    ''' </summary>
    Public Enum PromptSeparator

        AUTO_SETTLEMENT_MODE = 2013
        SECTION_TYPE = 2046
        KOT_CANCELLATION_STATE = 2006
        RESET_TYPE = 2031
        ITEM_GROUP = 2002
        ITEM_CLUB_GROUP = 2033
        ITEM_CATEGORY = 2001
        SUB_ITEM = 2005
        COUNTER_ID = 2021
        ITEM_TYPE = 2030
        TIME_SLAB = 2015
        LOCATION_CATEGORY = 2040
        SERVICE_CHARGE_CAPTION = 2050

    End Enum

    ''' <summary>
    ''' Values run 0 to 2 in listed order, so POS is 0.
    ''' </summary>
    Public Enum POSMODE
        POS
        POS_CLASSIC
        POS_DUOS
    End Enum
    ''' <summary>
    ''' DORDERO is 0 and DORDERO_INVENTORY is 1.
    ''' </summary>
    Public Enum ITEMPOSMODE
        DORDERO
        DORDERO_INVENTORY
    End Enum

End Module
