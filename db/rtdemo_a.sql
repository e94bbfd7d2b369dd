-- Company A: Alder Trading LLC (calendar years, documents in the file stream, tasks in use).
-- Its INSTKEY is no valid registration key: the licence check asks for one.
set search_path = dbo, public;
insert into acparam values ('INSTNAME', 'Q0xMIGduaWRhclQgcmVkbEE='), ('INSTKEY', 'DEMO-0000-KEY'), ('HIDECOMPHONE', 'N'),
    ('ATTACHMODE', 'FileStream'), ('VERSION', '1.0'), ('TASKEXIST', 'Y'), ('USERTIMEPD', '5'), ('TSKMENU', 'TASKS'),
    ('ERPDLLPATH', '\\ERPSERVER\ObbeTor\'), ('TormeVanVER', '1.0.0.0'), ('ObbeTorVER', '1.0.0.0'),
    ('PRJLEDREMAIL', 'lead@alder.example'), ('PRJMNGREMAIL', 'manager@alder.example');
insert into rtyear values ('2024', '2024-01-01', '2024-12-31', 'N'), ('2025', '2025-01-01', '2025-12-31', 'O'),
    ('2026', '2026-01-01', '2026-12-31', 'O');
insert into RTCOMLOGO values ('0000', decode('89504e470d0a1a0a0000000d49484452000000080000000808020000004b6d29dc0000001149444154789c63d0885a8015310c2d0900366c4881528244950000000049454e44ae426082', 'hex'));
