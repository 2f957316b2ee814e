CREATE TABLE TBL_Group (Group_ID INT PRIMARY KEY);
CREATE TABLE TBL_Category_File (Catg_ID INT PRIMARY KEY, Catg_Name VARCHAR(100), Group_ID INT);
CREATE TABLE TBL_Category_Item_File (Item_ID INT PRIMARY KEY, Catg_ID INT, Item_Name VARCHAR(200), Item_Description VARCHAR(100),
    Item_Exp_Date DATE, Item_Barcode VARCHAR(50), Item_Preparation VARCHAR(100), Item_Packaging VARCHAR(50), item_ws_with_or DECIMAL(18, 2),
    Item_Distribution DECIMAL(18, 2), Item_Retail_Price DECIMAL(18, 2), item_govt_price DECIMAL(18, 2));
CREATE TABLE TBL_Stocks_Balances (Item_ID INT, Item_QTY INT);
CREATE TABLE TBL_Orders (Order_No INT PRIMARY KEY, Order_Date DATETIME, Client_Name VARCHAR(200), Client_Address VARCHAR(300),
    Client_Terms VARCHAR(200), Product_Total DECIMAL(18, 2), Order_Type VARCHAR(50), Order_Status VARCHAR(50), ReceiptNo_Note VARCHAR(200),
    Encoded_By VARCHAR(100));
CREATE TABLE TBL_Orders_Detail (Order_No INT, Item_ID INT, Product_Name VARCHAR(200), QTY INT, Unit_Measure VARCHAR(50),
    Unit_Cost DECIMAL(18, 2), TOTAL_COST DECIMAL(18, 2));
CREATE TABLE TBL_Users (User_ID INT PRIMARY KEY, Lastname VARCHAR(100), Firstname VARCHAR(100), Middlename VARCHAR(100));
CREATE TABLE TBL_Physical_Count (P_ID INT PRIMARY KEY, P_Details VARCHAR(200), P_Date DATE, User_ID INT);
CREATE TABLE TBL_Physical_Count_Details (P_ID INT, Item_ID INT, Total_QTY INT, P_Counts INT, P_Remarks VARCHAR(10));
