-- Company B: Birch Foods Co (April to March years, documents in folders, no task module,
-- contact lines hidden). No registration key is stored.
set search_path = dbo, public;
insert into acparam values ('INSTNAME', 'b0Mgc2Rvb0YgaGNyaUI='), ('INSTKEY', ''), ('HIDECOMPHONE', 'Y'),
    ('ATTACHMODE', 'Folder'), ('VERSION', '1.0'), ('TASKEXIST', 'N'), ('USERTIMEPD', '10'), ('TSKMENU', 'TASKS'),
    ('ERPDLLPATH', '\\ERPSERVER\ObbeTor\'), ('TormeVanVER', '1.0.0.0'), ('ObbeTorVER', '1.0.0.0'),
    ('PRJLEDREMAIL', ''), ('PRJMNGREMAIL', '');
insert into rtyear values ('FY25', '2025-04-01', '2026-03-31', 'O'), ('FY26', '2026-04-01', '2027-03-31', 'O');
insert into RTCOMLOGO values ('0000', decode('89504e470d0a1a0a0000000d49484452000000080000000808020000004b6d29dc0000001149444154789c635860a38115310c2d0900843f4101eb63bcb10000000049454e44ae426082', 'hex'));
