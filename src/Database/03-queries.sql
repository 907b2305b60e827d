-- Stored queries read by LoadQuery.GetQuery(id) (table ST_Queries), written for MariaDB.
-- Callers fill the var... placeholders with String.Replace before running the text, and read the
-- result columns named in each comment. Keep the rows ordered by QueryID, one comment per query.

USE `DordeRo`;

-- 66 GET_PRICE_LISTS (Buffer.LoadPriceLists): PriceListTitleID, PriceListTitle.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (66,
'SELECT PriceListTitleID, PriceListTitle
FROM tblPriceList
WHERE IsDeleted=0
ORDER BY PriceListTitleID');

-- 67 PERMITINFORMATION_GET_PERMIT_INFORMATION (ManagePermitInformation.SetDataToGrid): the live permits whose
-- holder name or number contains varSearch. PermitInformationAutoID, PermitHolderName, PermitNumber, ExpiryDate.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (67,
'SELECT PermitInformationAutoID, PermitHolderName, PermitNumber, ExpiryDate
FROM tblPermitInformation
WHERE IsDeleted=0 AND (PermitHolderName LIKE ''%varSearch%'' OR PermitNumber LIKE ''%varSearch%'')
ORDER BY PermitHolderName');

-- 86 Get_Item20_Content (Items20.Load, POS2Items20.Load): one row per item detail and price list,
-- with everything ItemD / POS2ItemD carry. No placeholders.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (86,
'SELECT tblItemD.ItemDAutoID, tblItemD.ItemMAutoID, tblItemM.ItemName, tblItemD.FullItemName, tblItemD.ItemCode,
    tblItemD.SubItemID, IFNULL(SubItems.PromptTag, '''') AS SubItem,
    tblItemD.Amount, tblItemD.VATPercentage, tblItemD.ServiceTaxPrecentage, tblItemD.ServiceChargesPercentage,
    tblItemD.PriceListTitleID, tblItemM.ItemTypeID, tblItemM.ItemCategoryID, tblItemM.ItemGroupID, tblItemM.ItemSubGroupID,
    tblItemD.InvoiceGroupID, tblItemD.DiscountApplicable, tblItemD.CounterID,
    tblItemM.AllowPriceEditing, tblItemM.FlavorTitles, tblItemD.FoodCost, tblItemD.ApplicablePurchaseUnitPrice,
    tblItemM.IsFavorite
FROM tblItemD
    INNER JOIN tblItemM ON tblItemM.ItemMAutoID=tblItemD.ItemMAutoID
    LEFT JOIN ST_Prompts AS SubItems ON SubItems.PromptSeparator=2005 AND SubItems.PromptValue=tblItemD.SubItemID AND SubItems.IsDeleted=0
WHERE tblItemD.IsDeleted=0 AND tblItemM.IsDeleted=0 AND tblItemM.IsDead=0
ORDER BY tblItemM.ItemName, tblItemD.SubItemID, tblItemD.PriceListTitleID');

-- 87 Get_Item_Category_Item20 (Items20.LoadItemCategory): ItemGroupID, ItemCategoryID, ItemCategory.
-- varPriceList becomes " AND tblItemM.ItemTypeID IN(..)" or " AND PriceListTitleID=n AND tblItemM.ItemTypeID IN(..)".
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (87,
'SELECT tblItemM.ItemGroupID, tblItemM.ItemCategoryID, IFNULL(Categories.PromptTag, '''') AS ItemCategory
FROM tblItemM
    INNER JOIN tblItemD ON tblItemD.ItemMAutoID=tblItemM.ItemMAutoID
    LEFT JOIN ST_Prompts AS Categories ON Categories.PromptSeparator=2001 AND Categories.PromptValue=tblItemM.ItemCategoryID AND Categories.IsDeleted=0
WHERE tblItemM.IsDeleted=0 AND tblItemM.IsDead=0 AND tblItemD.IsDeleted=0 varPriceList
GROUP BY tblItemM.ItemGroupID, tblItemM.ItemCategoryID, Categories.PromptTag, Categories.PromptPriority
ORDER BY tblItemM.ItemGroupID, Categories.PromptPriority, ItemCategory');

-- 110 GET_ItemGroup_Item20 (Items20.LoadItemGroups): ItemGroupID, ItemGroup, one row per group.
-- varPriceList as in 87.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (110,
'SELECT tblItemM.ItemGroupID, IFNULL(ItemGroups.PromptTag, '''') AS ItemGroup
FROM tblItemM
    INNER JOIN tblItemD ON tblItemD.ItemMAutoID=tblItemM.ItemMAutoID
    LEFT JOIN ST_Prompts AS ItemGroups ON ItemGroups.PromptSeparator=2002 AND ItemGroups.PromptValue=tblItemM.ItemGroupID AND ItemGroups.IsDeleted=0
WHERE tblItemM.IsDeleted=0 AND tblItemM.IsDead=0 AND tblItemD.IsDeleted=0 varPriceList
GROUP BY tblItemM.ItemGroupID, ItemGroups.PromptTag, ItemGroups.PromptPriority
ORDER BY ItemGroups.PromptPriority, ItemGroup');

-- 8 GET_SECTIONS (ManageSection search; AppEnums.Query.GET_SECTIONS = 8):
-- varSearchText (quotes doubled by the caller), varPromptSeparator (2046, section types).
-- ResultAutoID (hidden key), ResultTitle, ResultTypeID (shown: the section type's caption).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (8,
'SELECT tblSection.SectionAutoID AS ResultAutoID, tblSection.SectionTitle AS ResultTitle,
    IFNULL(SectionTypes.PromptTag, '''') AS ResultTypeID
FROM tblSection
    LEFT JOIN ST_Prompts AS SectionTypes ON SectionTypes.PromptSeparator=varPromptSeparator AND SectionTypes.PromptValue=tblSection.SectionTypeID AND SectionTypes.IsDeleted=0
WHERE tblSection.IsDeleted=0 AND tblSection.SectionTitle LIKE ''%varSearchText%''
ORDER BY tblSection.SectionOrder, tblSection.SectionTitle');
