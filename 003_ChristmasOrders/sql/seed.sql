-- Seed rows the web shop needs, run against the ChristmasOrders database after the site has
-- created its schema (scripts/start.sh does this on every start; each insert is skipped when
-- its row is already there).

-- Payment types: payment.aspx matches these names ("Stripe Payment", "Rewardle Payment").
INSERT INTO [PaymentType] ([Name], [Enabled])
SELECT N'Stripe Payment', 1
WHERE NOT EXISTS (SELECT 1 FROM [PaymentType] WHERE [Name] = N'Stripe Payment');

INSERT INTO [PaymentType] ([Name], [Enabled])
SELECT N'Rewardle Payment', 1
WHERE NOT EXISTS (SELECT 1 FROM [PaymentType] WHERE [Name] = N'Rewardle Payment');

-- The first admin account, with no password: set it with "Forgot password" on
-- /admin/Login.aspx (the reset mail goes to admin@example.com).
INSERT INTO [UserAccounts] ([ID], [DisplayName], [Email], [PasswordSalt], [PasswordHash], [Enabled], [LockedOut], [LoginAttempts], [PasswordResetKey], [IsAdmin])
SELECT '9C0B5E4A-3A51-4C39-9D55-3F3A1E0C0001', N'Administrator', N'admin@example.com', NULL, NULL, 1, 0, 0, NULL, 1
WHERE NOT EXISTS (SELECT 1 FROM [UserAccounts] WHERE LOWER([Email]) = N'admin@example.com');

-- Sample products, under codes the RALBETO sample data knows, so an uploaded order resolves
-- (admins change them on /admin/Products.aspx).
INSERT INTO [Product] ([Category], [Code], [Name], [WeightBased], [Tax], [Price], [SortOrder])
SELECT N'Meat', N'HAM1', N'Leg ham', 1, 0, 12.50, 0
WHERE NOT EXISTS (SELECT 1 FROM [Product] WHERE [Code] = N'HAM1');

INSERT INTO [Product] ([Category], [Code], [Name], [WeightBased], [Tax], [Price], [SortOrder])
SELECT N'Meat', N'TURKEY1', N'Whole turkey', 1, 0, 25.00, 1
WHERE NOT EXISTS (SELECT 1 FROM [Product] WHERE [Code] = N'TURKEY1');

INSERT INTO [Product] ([Category], [Code], [Name], [WeightBased], [Tax], [Price], [SortOrder])
SELECT N'Desserts', N'PUDDING1', N'Christmas pudding', 0, 1, 9.95, 2
WHERE NOT EXISTS (SELECT 1 FROM [Product] WHERE [Code] = N'PUDDING1');
