-- The stored-value card table that the card window reads and writes.
create table if not exists czk_储值卡 (
    卡号 text primary key,
    金额 numeric not null default 0,
    登记日期 timestamp default now(),
    操作员 text
);
