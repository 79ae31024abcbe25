-- Tables of the SQL Server catalog fuzhuang, for SQLite behind the TDS stand-in (run.sh creates
-- Data/fuzhuang.db from this). Times are stored as yyyy-mm-dd hh:mi:ss.
CREATE TABLE tiaohuo(shijian DATETIME, bianhao TEXT, shuliang NUMERIC, [money] NUMERIC, leixing TEXT, cangku TEXT, duifangcangku TEXT);
CREATE TABLE kucun(bianhao TEXT, tiaoma TEXT, xiangmu TEXT, shuliang NUMERIC, [money] NUMERIC, danwei TEXT, danjia NUMERIC, leibie TEXT, guige TEXT, yanse TEXT, pinpai TEXT, pifa NUMERIC, shoujia NUMERIC, shoujiamoney NUMERIC);
CREATE TABLE yingfu(shijian DATETIME, danwei TEXT, [money] NUMERIC);
