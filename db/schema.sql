-- ObbeTor company database: the tables, functions and procedures the program names, for
-- PostgreSQL behind the SQL Server stand-in (stubs/SqlServer). Text is citext, so comparisons
-- ignore case as they do on SQL Server; T-SQL procedures are set-returning functions.
create extension if not exists citext;
create schema if not exists dbo;
set search_path = dbo, public;

create function isnull(anyelement, anyelement) returns anyelement
    language sql immutable as 'select coalesce($1, $2)';

create table acparam (PARAM_KEY citext primary key, PARAM_VALUE citext);
create table RTUSER (USER_CD citext primary key, USER_NAME citext, USER_PWD citext, USER_CAT citext, USEREMPID citext);
create table HREMPIMAGE (IMG_EMPCD citext primary key, IMG_IMAGE bytea);
create table RTCOMLOGO (ComCode citext primary key, LogoImage bytea);
create table rtyear (YR_CD citext primary key, YR_ST date, YR_END date, YR_STATUS citext);
create table INTT (TT_CD citext primary key, TT_DESC citext, TT_GROUP citext, TT_RPTSPNAME citext);
create table rtMenuMaster (MENU_CD citext primary key, MENU_Name citext, MENU_ParentMenu citext, MENU_ERPProject citext,
    MENU_FormName citext, MENU_TTGroup citext, MENU_TTType citext, MENU_CTRLKEY citext, MENU_SHCUTKEY citext,
    MENU_OPENTYPE citext, MENU_INACTIVE int default 0);
create table rtMenuUser (MENU_CD citext, MENU_USER citext, primary key (MENU_CD, MENU_USER));
create table rtMenuFavorite (MENU_CD citext, MENU_USER citext);
create table rtMenuHelp (MENU_CD citext, TT_CD citext default '', HELP_TEXT citext, primary key (MENU_CD, TT_CD));
create table rtdbmast (db_Code citext primary key, db_Caption citext, db_Query citext, db_Type citext, db_Notification int);
create table rtdbuser (db_Code citext, db_user citext, primary key (db_Code, db_user));
create table rtdbUsrDef (db_user citext primary key, db_DB1CD citext, db_DB1TY citext, db_DB2CD citext, db_DB2TY citext,
    db_DB3CD citext, db_DB3TY citext, db_DB4CD citext, db_DB4TY citext);
-- Documents submitted for approval, notifications, documents on file and job tasks.
create table DMSSUBMIT (SubmitNo serial primary key, SUB_DOC_TYPE citext, SUB_DOC_NO citext, SUB_FROM_USER citext,
    SUB_TO_USER citext, SUB_DATE date, SUB_STATUS citext default 'P');
create table DMSNOTIFYH (TH_ID serial primary key, TH_DOC_TY citext, TH_DOC_NO citext, TH_DATETIME timestamp,
    TH_REMARKS citext, TH_FROM_USER citext, TH_TO_USER citext, TH_SUBJECT citext, TH_FLAG citext);
create table DMSDOCS (DOC_ID serial primary key, ATT_CLASS citext, DOC_TYPE citext, DOC_NO citext, DOC_NAME citext,
    DOC_DATE date, DOC_USER citext);
create table JBTASKD (TD_ID serial primary key, TD_USER citext, TD_DOC_TYPE citext, TD_TYPE citext, TD_DOC_NO citext,
    TD_DATE date, TD_PARTICULARS citext, TD_TASK citext, TD_DUEDT date, TD_DONE int default 0);
-- Masters shown by the listing procedures (INTT.TT_RPTSPNAME).
create table CUSTOMER (CUST_CD citext primary key, CUST_NAME citext, CITY citext);
create table SUPPLIER (SUPP_CD citext primary key, SUPP_NAME citext, CITY citext);
create table ITEM (ITEM_CD citext primary key, ITEM_NAME citext, UNIT citext, PRICE numeric(12,2));

-- The menus a user may open: ADMIN all active ones, another user the leaves of rtMenuUser and
-- every branch (the program drops the empty ones).
create function rtfn_UserMenu(p_user citext) returns table (MENU_CD citext, MENU_Name citext, MENU_ParentMenu citext,
    MENU_ParentMenuName citext, MENU_ERPProject citext, MENU_FormName citext, MENU_TTGroup citext, MENU_TTType citext,
    MENU_CTRLKEY citext, MENU_SHCUTKEY citext, MENU_OPENTYPE citext) language sql stable as $$
    select m.MENU_CD, m.MENU_Name, m.MENU_ParentMenu, p.MENU_Name, m.MENU_ERPProject, m.MENU_FormName, m.MENU_TTGroup,
           m.MENU_TTType, m.MENU_CTRLKEY, m.MENU_SHCUTKEY, m.MENU_OPENTYPE
    from rtMenuMaster m left join rtMenuMaster p on p.MENU_CD = m.MENU_ParentMenu
    where isnull(m.MENU_INACTIVE, 0) = 0
      and (p_user = 'ADMIN' or isnull(m.MENU_FormName, '') = ''
           or exists (select 1 from rtMenuUser u where u.MENU_CD = m.MENU_CD and u.MENU_USER = p_user))
    order by m.MENU_CD $$;

-- Documents waiting for the user's approval.
create function rtfn_DMSMyInBox(p_user citext) returns table (SubmitNo int, DocType citext, DocNo citext,
    FromUser citext, SubmitDate date) language sql stable as $$
    select SubmitNo, SUB_DOC_TYPE, SUB_DOC_NO, SUB_FROM_USER, SUB_DATE from DMSSUBMIT
    where SUB_TO_USER = p_user and SUB_STATUS = 'P' $$;

create function rtfn_DMSMyInboxDocs(p_user citext) returns table (SubmitNo int, DocType citext, DocNo citext,
    FromUser citext, SubmitDate date) language sql stable as $$
    select * from rtfn_DMSMyInBox(p_user) $$;

-- The inbox by document type: approvals, unread notifications and job tasks.
create function rtsp_DMSMyInbox(p_user citext) returns table (tt_desc citext, th_doc_type citext, DOCFOR citext,
    docnos int) language sql stable as $$
    select t.TT_DESC, a.DocType, 'For Approval'::citext, count(*)::int
    from rtfn_DMSMyInBox(p_user) a join INTT t on t.TT_CD = a.DocType group by t.TT_DESC, a.DocType
    union all
    select t.TT_DESC, n.TH_DOC_TY, 'Notifications', count(*)::int
    from DMSNOTIFYH n join INTT t on t.TT_CD = n.TH_DOC_TY
    where n.TH_TO_USER = p_user and isnull(n.TH_FLAG, '') = '' group by t.TT_DESC, n.TH_DOC_TY
    union all
    select t.TT_DESC || case when j.TD_DONE <> 0 then ' (Completed)'
                             when j.TD_DUEDT <= current_date then ' (Pending-Due)' else ' (Pending-Not Due)' end,
           j.TD_DOC_TYPE, 'Job Tasks', count(*)::int
    from JBTASKD j join INTT t on t.TT_CD = j.TD_DOC_TYPE where j.TD_USER = p_user
    group by 1, j.TD_DOC_TYPE
    order by 3, 1 $$;

-- A task's group by its due date: OPEN (no due date), OVERDUE, TODAY, TOMORROW, THISWEEK, LATER.
create function rtfn_TaskTy(p_due date, p_date date) returns citext language sql immutable as $$
    select case when p_due is null then 'OPEN' when p_due < p_date then 'OVERDUE' when p_due = p_date then 'TODAY'
                when p_due = p_date + 1 then 'TOMORROW' when p_due <= p_date + 7 then 'THISWEEK' else 'LATER' end::citext $$;

create function rtsp_MyTasksInbox(p_user citext, p_date date) returns table (taskName citext, TT_CD citext,
    taskTy citext, taskCount int) language sql stable as $$
    select t.TT_DESC || ' (' || count(*) || ')', j.TD_DOC_TYPE, rtfn_TaskTy(j.TD_DUEDT, p_date), count(*)::int
    from JBTASKD j join INTT t on t.TT_CD = j.TD_DOC_TYPE
    where j.TD_USER = p_user and j.TD_DONE = 0 group by t.TT_DESC, j.TD_DOC_TYPE, 3 order by 3, 1 $$;

create function rtsp_MyTasks(p_user citext, p_date date) returns table (taskKey citext, taskName citext,
    TT_CD citext, taskTy citext) language sql stable as $$
    select case when taskTy = 'OPEN' then 'OPENTASKS' else 'TASKSTODO' end::citext, taskName, TT_CD, taskTy
    from rtsp_MyTasksInbox(p_user, p_date) $$;

create function rtsp_MyTaskDocuments(p_user citext, p_type citext, p_key citext, p_ty citext, p_date date)
    returns table (taskID citext, DocType citext, Type citext, "Doc No" citext, Date date, Particulars citext)
    language sql stable as $$
    select j.TD_ID::text::citext, j.TD_DOC_TYPE, j.TD_TYPE, j.TD_DOC_NO, j.TD_DATE, j.TD_PARTICULARS from JBTASKD j
    where j.TD_USER = p_user and j.TD_DOC_TYPE = p_type and j.TD_DONE = 0 and rtfn_TaskTy(j.TD_DUEDT, p_date) = p_ty
    order by j.TD_DUEDT, j.TD_ID $$;

-- Document types on file, by attachment class.
create function rtfn_DMS_List(p_user citext) returns table (AttClass citext, DocType citext, TypeDesc citext)
    language sql stable as $$
    select distinct case d.ATT_CLASS when 'FS' then 'File Stream' else 'Document Folder' end::citext, d.DOC_TYPE, t.TT_DESC
    from DMSDOCS d join INTT t on t.TT_CD = d.DOC_TYPE $$;

create function rtsp_ListCustomers() returns setof CUSTOMER language sql stable as 'select * from CUSTOMER order by CUST_CD';
create function rtsp_ListSuppliers() returns setof SUPPLIER language sql stable as 'select * from SUPPLIER order by SUPP_CD';
create function rtsp_ListItems() returns setof ITEM language sql stable as 'select * from ITEM order by ITEM_CD';
