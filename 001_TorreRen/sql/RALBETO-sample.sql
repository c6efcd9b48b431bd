-- RALBETO sample data for the TorreRen example and tests. Load after RALBETO.sql.

-- Company 1 is the web shop's customer (RALBETOCustomerID = 1) and pays list prices.
-- Company 2 buys at pricing level 2 with a rebate of -10 (ten percent off).
INSERT INTO [Company] ([CompanyID], [CompanyName], [CompanyPricingLevel], [CompanyRebate], [GroupID]) VALUES (1, 'Christmas Orders Kiosk', 0, 0, NULL);
INSERT INTO [Company] ([CompanyID], [CompanyName], [CompanyPricingLevel], [CompanyRebate], [GroupID]) VALUES (2, 'Harbour Cafe', 2, -10, 20);

-- Employee 1 imports orders and is the web shop's sales rep.
INSERT INTO [Employee] ([EmployeeID], [EmployeeName]) VALUES (1, 'Order Import');
INSERT INTO [ProductLocation] ([ProductLocationID], [ProductLocationName]) VALUES (1, 'Main store');

INSERT INTO [Config] ([ConfigName], [ConfigValue]) VALUES ('DefaultCustomerCustomization', '');
INSERT INTO [Config] ([ConfigName], [ConfigValue]) VALUES ('DefaultSpecialsCheckoutDate', 'True');
INSERT INTO [Config] ([ConfigName], [ConfigValue]) VALUES ('DefaultRetailReadyEnable', 'False');
INSERT INTO [Config] ([ConfigName], [ConfigValue]) VALUES ('DefaultRetailReadySpecialsOnly', 'False');
INSERT INTO [Config] ([ConfigName], [ConfigValue]) VALUES ('DefaultRetailReadySpecialsCheckOutDate', 'False');
INSERT INTO [Config] ([ConfigName], [ConfigValue]) VALUES ('InvoiceNoPrefix', 'INV');
INSERT INTO [Config] ([ConfigName], [ConfigValue]) VALUES ('DefaultOrderImportEmployeeID', '1');
INSERT INTO [Config] ([ConfigName], [ConfigValue]) VALUES ('DefaultOrderImportLocationID', '1');

-- The same codes exist in IXRORIO's PRODUCT. PRAWNS1 is inactive.
INSERT INTO [Product] ([ProductID], [ProductPLUCode], [ProductDescription], [ProductInactive], [ProductPrice], [ProductCost], [ProductWeightBased], [ProductCustomText5], [PriceLvl1], [PriceLvl2], [PriceLvl3]) VALUES (101, 'HAM1', 'Leg ham', 0, 12.50, 8.00, 1, NULL, 12.00, 11.00, 10.50);
INSERT INTO [Product] ([ProductID], [ProductPLUCode], [ProductDescription], [ProductInactive], [ProductPrice], [ProductCost], [ProductWeightBased], [ProductCustomText5], [PriceLvl1], [PriceLvl2], [PriceLvl3]) VALUES (102, 'TURKEY1', 'Whole turkey', 0, 25.00, 15.00, 1, NULL, 24.00, 22.00, 21.00);
INSERT INTO [Product] ([ProductID], [ProductPLUCode], [ProductDescription], [ProductInactive], [ProductPrice], [ProductCost], [ProductWeightBased], [ProductCustomText5], [PriceLvl1], [PriceLvl2], [PriceLvl3]) VALUES (103, 'PUDDING1', 'Christmas pudding', 0, 9.95, 4.00, 0, NULL, 9.50, 9.00, 8.75);
INSERT INTO [Product] ([ProductID], [ProductPLUCode], [ProductDescription], [ProductInactive], [ProductPrice], [ProductCost], [ProductWeightBased], [ProductCustomText5], [PriceLvl1], [PriceLvl2], [PriceLvl3]) VALUES (104, 'DEPOSIT', 'Deposit', 0, 0, 0, 0, NULL, 0, 0, 0);
INSERT INTO [Product] ([ProductID], [ProductPLUCode], [ProductDescription], [ProductInactive], [ProductPrice], [ProductCost], [ProductWeightBased], [ProductCustomText5], [PriceLvl1], [PriceLvl2], [PriceLvl3]) VALUES (105, 'PRAWNS1', 'King prawns', 1, 30.00, 20.00, 1, NULL, 29.00, 28.00, 27.00);

-- Company 1 pays 8.50 for the pudding.
INSERT INTO [ProductException] ([CompanyID], [ProductID], [ExceptionActive], [ExceptionDateRequired], [ExceptionStartDate], [ExceptionEndDate], [ExceptionPrice]) VALUES (1, 103, 1, 0, NULL, NULL, 8.50);

-- Spotless units of measure mapped to RALBETO's.
INSERT INTO [SpotlessUnitOfMeasure] ([RalbetoUom], [SpotlessUom]) VALUES ('EACH', 'EA');
INSERT INTO [SpotlessUnitOfMeasure] ([RalbetoUom], [SpotlessUom]) VALUES ('KILO', 'KG');
