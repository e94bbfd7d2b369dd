-- Demo data shared by both companies: users (ADMIN/admin, JOHN/john), menus, documents,
-- notifications, tasks and dashboards. Dates are relative to the day of loading.
set search_path = dbo, public;

insert into RTUSER values ('ADMIN', 'Administrator', 'bmltZGE=', 'U', 'E001'), ('JOHN', 'John Carter', 'bmhvag==', 'U', 'E002');
insert into HREMPIMAGE values ('E001', decode('89504e470d0a1a0a0000000d49484452000000080000000808020000004b6d29dc0000001149444154789c6388ea89c28a188696040042995001f76d529a0000000049454e44ae426082', 'hex'));

insert into INTT values ('CUST', 'Customers', 'MAS', 'rtsp_ListCustomers'), ('SUPP', 'Suppliers', 'MAS', 'rtsp_ListSuppliers'),
    ('ITEM', 'Items', 'MAS', 'rtsp_ListItems'), ('PO', 'Purchase Order', 'PUR', null), ('GRN', 'Goods Receipt', 'PUR', null),
    ('SINV', 'Sales Invoice', 'SAL', null), ('LEAVE', 'Leave Request', 'HR', null);

insert into rtMenuMaster (MENU_CD, MENU_Name, MENU_ParentMenu, MENU_ERPProject, MENU_FormName, MENU_TTGroup, MENU_TTType,
    MENU_CTRLKEY, MENU_SHCUTKEY, MENU_OPENTYPE, MENU_INACTIVE) values
    ('MAS', 'Masters', '', '', '', '', '', '', '', '', 0),
    ('TRN', 'Transactions', '', '', '', '', '', '', '', '', 0),
    ('RPT', 'Reports', '', '', '', '', '', '', '', '', 0),
    ('UTL', 'Utilities', '', '', '', '', '', '', '', '', 0),
    ('M10', 'Customers', 'MAS', '', '999', '', 'CUST', 'Control', 'K', '', 0),
    ('M20', 'Suppliers', 'MAS', '', '999', '', 'SUPP', '', 'F7', '', 0),
    ('M30', 'Inventory', 'MAS', '', '', '', '', '', '', '', 0),
    ('M31', 'Items', 'M30', '', '999', '', 'ITEM', 'Alt', 'I', '', 0),
    ('T10', 'Purchasing', 'TRN', '', '', '', '', '', '', '', 0),
    ('T11', 'Purchase Documents', 'T10', 'RightUTL', 'frmDocumentSearch', 'PUR', '', 'Control', 'P', '', 0),
    ('T20', 'Sales Invoices', 'TRN', 'RightUTL', 'frmDocumentSearch', 'SAL', '', '', 'F8', '', 0),
    ('T30', 'Leave Requests', 'TRN', 'RightUTL', 'frmDocumentSearch', '', 'LEAVE', '', '', 'Window', 0),
    ('T40', 'Document Browser', 'TRN', 'RightUTL', 'frmDocumentSearch', '', '', '', '', 'FullScreen', 0),
    ('R10', 'BI Tables', 'RPT', 'RTBITool', 'frmBITablesMaster', '', '', '', '', '', 0),
    ('R20', 'Sales Analysis', 'RPT', 'RTBITool', 'frmBITablesMaster', '', 'SINV', '', '', '', 0),
    ('U10', 'Change Password', 'UTL', 'RightUTL', 'frmChangePassword', '', '', '', '', 'PopUp', 0),
    ('U20', 'Change Financial Year', 'UTL', 'RightUTL', 'frmChangeFinanctialYear', '', '', '', '', 'PopUp', 0),
    ('U30', 'Document Search', 'UTL', 'RightUTL', 'frmDocumentSearch', '', '', '', '', '', 0),
    ('U90', 'Old Utility', 'UTL', 'RightUTL', 'frmDocumentSearch', '', '', '', '', '', 1);
insert into rtMenuUser values ('M10', 'JOHN'), ('M31', 'JOHN'), ('T20', 'JOHN'), ('R20', 'JOHN'), ('U10', 'JOHN'), ('U20', 'JOHN');
insert into rtMenuFavorite values ('M10', 'ADMIN'), ('U10', 'ADMIN'), ('T20', 'JOHN');
insert into rtMenuHelp values ('999', 'CUST', 'Customers: the list of customers with their city.'),
    ('T11', '', 'Purchase Documents: the purchase orders and goods receipts on file.'),
    ('T11', 'PO', 'Purchase Orders: the purchase orders on file, one row per document.');

insert into CUSTOMER values ('C001', 'Harbour Stores', 'Dubai'), ('C002', 'Greenfield Market', 'Sharjah'), ('C003', 'Oasis Retail', 'Abu Dhabi');
insert into SUPPLIER values ('S001', 'Coastal Supplies', 'Muscat'), ('S002', 'Desert Packaging', 'Doha');
insert into ITEM values ('I001', 'Olive Oil 1L', 'BTL', 18.50), ('I002', 'Basmati Rice 5kg', 'BAG', 42.00), ('I003', 'Dates 1kg', 'BOX', 25.75);

insert into DMSSUBMIT (SUB_DOC_TYPE, SUB_DOC_NO, SUB_FROM_USER, SUB_TO_USER, SUB_DATE, SUB_STATUS) values
    ('PO', 'PO-1001', 'JOHN', 'ADMIN', current_date - 3, 'P'), ('PO', 'PO-1002', 'JOHN', 'ADMIN', current_date - 1, 'P'),
    ('SINV', 'SINV-5001', 'JOHN', 'ADMIN', current_date, 'P'), ('PO', 'PO-0999', 'JOHN', 'ADMIN', current_date - 9, 'A'),
    ('LEAVE', 'LV-0007', 'ADMIN', 'JOHN', current_date - 2, 'P');
insert into DMSNOTIFYH (TH_DOC_TY, TH_DOC_NO, TH_DATETIME, TH_REMARKS, TH_FROM_USER, TH_TO_USER, TH_SUBJECT, TH_FLAG) values
    ('PO', 'PO-0999', now() - interval '2 days', 'Purchase order approved', 'JOHN', 'ADMIN', 'Approved', null),
    ('PO', 'PO-0998', now() - interval '1 day', 'Purchase order approved', 'JOHN', 'ADMIN', 'Approved', null),
    ('GRN', 'GRN-2001', now() - interval '5 hours', 'Goods received in full', 'JOHN', 'ADMIN', 'Received', null),
    ('SINV', 'SINV-4990', now() - interval '3 days', 'Payment overdue by 30 days', 'JOHN', 'ADMIN', 'Overdue', null),
    ('SINV', 'SINV-4980', now() - interval '9 days', 'Payment overdue by 60 days', 'JOHN', 'ADMIN', 'Overdue', 'Y'),
    ('SINV', 'SINV-5001', now() - interval '1 hour', 'Invoice posted', 'ADMIN', 'JOHN', 'Posted', null),
    ('LEAVE', 'LV-0007', now() - interval '2 hours', 'Leave approved', 'ADMIN', 'JOHN', 'Approved', null);
insert into DMSDOCS (ATT_CLASS, DOC_TYPE, DOC_NO, DOC_NAME, DOC_DATE, DOC_USER) values
    ('FS', 'PO', 'PO-1001', 'po-1001.pdf', current_date - 3, 'JOHN'), ('FS', 'PO', 'PO-1002', 'po-1002.pdf', current_date - 1, 'JOHN'),
    ('FS', 'SINV', 'SINV-5001', 'sinv-5001.pdf', current_date, 'JOHN'), ('DF', 'GRN', 'GRN-2001', 'grn-2001.pdf', current_date - 2, 'ADMIN'),
    ('DF', 'LEAVE', 'LV-0007', 'leave-0007.pdf', current_date - 2, 'JOHN'), ('DF', 'SINV', 'SINV-4990', 'sinv-4990.pdf', current_date - 40, 'ADMIN');
insert into JBTASKD (TD_USER, TD_DOC_TYPE, TD_TYPE, TD_DOC_NO, TD_DATE, TD_PARTICULARS, TD_TASK, TD_DUEDT, TD_DONE) values
    ('ADMIN', 'PO', 'Follow-up', 'PO-1001', current_date - 3, 'Coastal Supplies, 40 bags rice', 'Chase supplier for delivery date', current_date - 2, 0),
    ('ADMIN', 'PO', 'Review', 'PO-1002', current_date - 1, 'Desert Packaging, cartons', 'Check prices against contract', current_date, 0),
    ('ADMIN', 'SINV', 'Follow-up', 'SINV-5001', current_date, 'Harbour Stores', 'Call customer about payment terms', current_date + 1, 0),
    ('ADMIN', 'GRN', 'Inspection', 'GRN-2001', current_date - 2, 'Olive oil, 120 bottles', 'Inspect damaged bottles', current_date + 4, 0),
    ('ADMIN', 'SINV', 'Follow-up', 'SINV-4990', current_date - 40, 'Oasis Retail', 'Send statement of account', current_date + 20, 0),
    ('ADMIN', 'PO', 'Planning', 'PO-1003', current_date, 'Quarterly rice order', 'Agree quantities with the warehouse', null, 0),
    ('ADMIN', 'GRN', 'Inspection', 'GRN-1990', current_date - 30, 'Dates, 50 boxes', 'Inspect delivery', current_date - 25, 1),
    ('JOHN', 'SINV', 'Follow-up', 'SINV-5001', current_date, 'Harbour Stores', 'Confirm delivery address', current_date, 0),
    ('JOHN', 'SINV', 'Review', 'SINV-4990', current_date - 40, 'Oasis Retail', 'Agree payment plan', current_date + 3, 0);

insert into rtdbmast values
    ('DB01', 'Pending Approvals', 'select SUB_DOC_TYPE as DocType, SUB_DOC_NO as DocNo, SUB_FROM_USER as FromUser, SUB_DATE as Submitted from DMSSUBMIT where SUB_STATUS=''P''', 'Grid', 1),
    ('DB02', 'Open Tasks', 'select TD_USER as UserID, TD_DOC_NO as DocNo, TD_TASK as Task, TD_DUEDT as Due from JBTASKD where TD_DONE=0 order by TD_DUEDT', 'Grid', 0),
    ('DB03', 'Documents on File', 'select ATT_CLASS as Class, DOC_TYPE as DocType, count(*) as Documents from DMSDOCS group by ATT_CLASS, DOC_TYPE', 'Grid', 0),
    ('DB04', 'Unread Notifications', 'select TH_TO_USER as UserID, TH_SUBJECT as Subject, TH_DOC_NO as DocNo, TH_REMARKS as Remarks from DMSNOTIFYH where isnull(TH_FLAG,'''')=''''', 'Grid', 1),
    ('DB05', 'Items Below Cost', 'select ITEM_CD, ITEM_NAME, PRICE from ITEM where PRICE < 0', 'Grid', 1);
insert into rtdbuser values ('DB01', 'ADMIN'), ('DB02', 'ADMIN'), ('DB03', 'ADMIN'), ('DB04', 'ADMIN'), ('DB05', 'ADMIN'),
    ('DB01', 'JOHN'), ('DB02', 'JOHN');
insert into rtdbUsrDef values ('ADMIN', 'DB01', 'Grid', 'DB02', '', 'DB03', 'Grid', null, null), ('JOHN', 'DB02', 'Grid', null, null, null, null, null, null);
