-- RALBETO: every table TorreRen reads or writes. The generated tables follow the FieldType
-- constants and typed tables of their clsRalbetoDb* classes; Orders, OrdersDelivery, Product,
-- ProductException, Company, Config, Employee and ProductLocation follow the columns their
-- classes and the Database writer use.

-- Order headers. OrderInactive is the inverse of RALBETOOrder.Active; OrderAccountID holds the invoice number.
CREATE TABLE [Orders] (
    [OrderID] [int] IDENTITY(1,1) NOT NULL,
    [EmployeeID] [int] NOT NULL,
    [CompanyID] [int] NOT NULL,
    [SalesRepID] [int] NULL,
    [ProductLocationID] [int] NOT NULL,
    [OrderedDate] [datetime2] NOT NULL,
    [OrderCheckoutDate] [datetime2] NOT NULL,
    [OrderNo] [varchar](255) NULL,
    [OrderNote] [varchar](max) NULL,
    [OrderInstructions] [varchar](max) NULL,
    [OrderSource] [varchar](255) NULL,
    [OrderCreatedSource] [varchar](255) NULL,
    [OrderInactive] [bit] NOT NULL,
    [OrderAccountID] [varchar](255) NULL,
    CONSTRAINT [PK_Orders] PRIMARY KEY ([OrderID])
);

-- Delivery details, at most one row per order.
CREATE TABLE [OrdersDelivery] (
    [OrderID] [int] NOT NULL,
    [OnlineOrderID] [int] NOT NULL,
    [Email] [varchar](255) NULL,
    [CompanyName] [varchar](255) NULL,
    [FirstName] [varchar](255) NULL,
    [LastName] [varchar](255) NULL,
    [Address1] [varchar](255) NULL,
    [Address2] [varchar](255) NULL,
    [City] [varchar](255) NULL,
    [State] [varchar](255) NULL,
    [Country] [varchar](255) NULL,
    [Postcode] [varchar](255) NULL,
    [Phone] [varchar](255) NULL,
    [AllowMarketing] [bit] NOT NULL,
    [Completed] [bit] NOT NULL,
    [Paid] [bit] NOT NULL,
    [PaymentReference] [varchar](255) NULL,
    [PaymentAmount] [money] NOT NULL,
    CONSTRAINT [PK_OrdersDelivery] PRIMARY KEY ([OrderID])
);

-- Order lines, one per product of an order.
CREATE TABLE [OrdersDetails] (
    [OrderID] [int] NOT NULL,
    [ProductID] [int] NOT NULL,
    [OrderItemType] [varchar](255) NOT NULL,
    [ItemUnitPrice] [money] NOT NULL,
    [ItemQuantity] [decimal](18, 4) NULL,
    [OrderItemWeight] [decimal](18, 4) NULL,
    [OrderItemQuantity] [decimal](18, 4) NULL,
    [ProductPick] [bit] NOT NULL,
    [PriceChangeReason] [varchar](255) NOT NULL,
    [OrderItemWeightBased] [bit] NOT NULL,
    [InPickingList] [bit] NOT NULL,
    [OrderItemNote] [varchar](max) NOT NULL,
    [OrderDetailsID] [int] NULL,
    [OrderItemPickInfo] [varchar](255) NULL,
    [OrderItemCost] [decimal](18, 4) NULL,
    [OrderItemStatusCode] [varchar](255) NULL,
    [OrderItemReady] [bit] NULL,
    [OrderItemIsProduced] [bit] NULL,
    [OrdersDetailMinBBD] [datetime] NULL,
    [OrdersDetailMaxBBD] [datetime] NULL,
    [OrdersDetailBatchNo] [nvarchar](255) NULL,
    [OrdersDetailLock] [bit] NULL,
    [OrdersDetailLockDate] [datetime] NULL,
    [OrdersDetailLockMachine] [nvarchar](255) NULL,
    [OrdersDetailLevelUpdated] [bit] NULL,
    [OrdersDetailCartonCount] [int] NULL,
    [OrdersDetailCartonPicked] [int] NULL,
    [OrdersDetailOnlineLineID] [bigint] NULL,
    CONSTRAINT [PK_OrdersDetails] PRIMARY KEY ([OrderID], [ProductID])
);

CREATE TABLE [SpotlessProcessedOrders] (
    [SpotlessID] [int] IDENTITY(1,1) NOT NULL,
    [PayloadID] [varchar](255) NOT NULL,
    [OrderID] [int] NOT NULL,
    [BuyerOrderID] [varchar](255) NOT NULL,
    [SpotlessBranchID] [varchar](255) NULL,
    [MincomAxis] [varchar](255) NULL,
    CONSTRAINT [PK_SpotlessProcessedOrders] PRIMARY KEY ([SpotlessID])
);

CREATE TABLE [SpotlessProcessedOrdersItems] (
    [SpotlessItemID] [int] IDENTITY(1,1) NOT NULL,
    [OrderID] [int] NOT NULL,
    [ProductID] [int] NOT NULL,
    [LineNumber] [varchar](255) NOT NULL,
    CONSTRAINT [PK_SpotlessProcessedOrdersItems] PRIMARY KEY ([SpotlessItemID])
);

CREATE TABLE [SpotlessUnitOfMeasure] (
    [SpotlessUnitOfMeasureID] [int] IDENTITY(1,1) NOT NULL,
    [RalbetoUom] [varchar](255) NOT NULL,
    [SpotlessUom] [varchar](255) NOT NULL,
    CONSTRAINT [PK_SpotlessUnitOfMeasure] PRIMARY KEY ([SpotlessUnitOfMeasureID])
);

-- PriceLvl1 to PriceLvl10 hold the price of each company pricing level.
CREATE TABLE [Product] (
    [ProductID] [int] NOT NULL,
    [ProductPLUCode] [varchar](255) NOT NULL,
    [ProductDescription] [varchar](255) NULL,
    [ProductInactive] [bit] NOT NULL,
    [ProductPrice] [money] NOT NULL,
    [ProductCost] [money] NOT NULL,
    [ProductWeightBased] [bit] NOT NULL,
    [ProductCustomText5] [varchar](255) NULL,
    [PriceLvl1] [money] NULL,
    [PriceLvl2] [money] NULL,
    [PriceLvl3] [money] NULL,
    [PriceLvl4] [money] NULL,
    [PriceLvl5] [money] NULL,
    [PriceLvl6] [money] NULL,
    [PriceLvl7] [money] NULL,
    [PriceLvl8] [money] NULL,
    [PriceLvl9] [money] NULL,
    [PriceLvl10] [money] NULL,
    CONSTRAINT [PK_Product] PRIMARY KEY ([ProductID])
);

-- Fixed prices of a product for a company, optionally between two dates (end exclusive).
CREATE TABLE [ProductException] (
    [ExceptionID] [int] IDENTITY(1,1) NOT NULL,
    [CompanyID] [int] NOT NULL,
    [ProductID] [int] NOT NULL,
    [ExceptionActive] [bit] NOT NULL,
    [ExceptionDateRequired] [bit] NOT NULL,
    [ExceptionStartDate] [datetime] NULL,
    [ExceptionEndDate] [datetime] NULL,
    [ExceptionPrice] [money] NOT NULL,
    CONSTRAINT [PK_ProductException] PRIMARY KEY ([ExceptionID])
);

-- CompanyPricingLevel 0 is list price, n the product's PriceLvl n; CompanyRebate is a percentage.
CREATE TABLE [Company] (
    [CompanyID] [int] NOT NULL,
    [CompanyName] [varchar](255) NULL,
    [CompanyPricingLevel] [int] NOT NULL,
    [CompanyRebate] [money] NOT NULL,
    [GroupID] [int] NULL,
    CONSTRAINT [PK_Company] PRIMARY KEY ([CompanyID])
);

CREATE TABLE [Config] (
    [ConfigName] [varchar](255) NOT NULL,
    [ConfigValue] [varchar](255) NOT NULL,
    CONSTRAINT [PK_Config] PRIMARY KEY ([ConfigName])
);

CREATE TABLE [Employee] (
    [EmployeeID] [int] NOT NULL,
    [EmployeeName] [varchar](255) NULL,
    CONSTRAINT [PK_Employee] PRIMARY KEY ([EmployeeID])
);

CREATE TABLE [ProductLocation] (
    [ProductLocationID] [int] NOT NULL,
    [ProductLocationName] [varchar](255) NULL,
    CONSTRAINT [PK_ProductLocation] PRIMARY KEY ([ProductLocationID])
);

