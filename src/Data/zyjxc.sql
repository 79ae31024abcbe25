-- Tables of the Jet file d:\Data\zyjxc.mdb, for SQLite (run.sh creates Data/zyjxc.mdb from this).
CREATE TABLE kucun(bianhao TEXT, tiaoma TEXT, xiangmu TEXT, shuliang NUMERIC, [money] NUMERIC, danwei TEXT, danjia NUMERIC, leibie TEXT, guige TEXT, yanse TEXT, pinpai TEXT, pifa NUMERIC, shoujia NUMERIC, shoujiamoney NUMERIC);
CREATE TABLE ziliao(dayin TEXT);
CREATE TABLE xiaoshou(shijian DATETIME, xiangmu TEXT, haoma TEXT, shuliang NUMERIC, danjia NUMERIC, yingshou NUMERIC, [money] NUMERIC, chengben NUMERIC, zhiban TEXT, zhuangtai TEXT, guige TEXT, cangku TEXT, leibie TEXT, danwei TEXT, youhui NUMERIC, qiantai TEXT, jinjia NUMERIC, maoli NUMERIC, yingyeyuan TEXT, yanse TEXT, kehu TEXT, fangshi TEXT, huohao TEXT, pinpai TEXT);
CREATE TABLE huizong(shijian DATETIME, guige TEXT, xiangmu TEXT, bianhao TEXT, caigoushu NUMERIC, caigoujin NUMERIC, danwei TEXT, danjia NUMERIC, xiaoshoujin NUMERIC, shoujia NUMERIC, xiaoshoushu NUMERIC, yushuliang NUMERIC, [money] NUMERIC, yumoney NUMERIC, leibie TEXT, cangku TEXT, yanse TEXT, jinjiacaigou NUMERIC, jinjiaxiaoshou NUMERIC);
CREATE TABLE huansuan(danwei TEXT, xiaodanwei TEXT, shuzhi NUMERIC, danjia NUMERIC);
CREATE TABLE huiyuanka([name] TEXT, cardkey TEXT, zhekou NUMERIC, cardmoney NUMERIC, zhengjian TEXT, dianhua TEXT, youhui NUMERIC, leixing TEXT, cardvalue NUMERIC, jifen NUMERIC, zongjifen NUMERIC, jzriqi TEXT, yhfangshi TEXT, bumen TEXT, shengri DATETIME, beizhu TEXT);
CREATE TABLE xiaofei(shijian DATETIME, fangshi TEXT, cardkey TEXT, xiangmu TEXT, [money] NUMERIC, zhiban TEXT, jifen NUMERIC, nam TEXT);
CREATE TABLE yonghu(xingming TEXT, faka INTEGER);
CREATE TABLE fanhuanjilu(shijian TEXT, kahao TEXT, xiangmu TEXT, fanhuanjifen NUMERIC);
INSERT INTO ziliao(dayin) VALUES('小票打印机');
INSERT INTO yonghu(xingming, faka) VALUES('001', 1);
