-- 地区数据库：省的 AreaID 为 4 位，市为所属省的 AreaID 加 2 位，区县为所属市的 AreaID 再加 2 位。
-- MariaDB 没有 len()，frmMain.BindArea 的 SQL 用到它，这里定义为 CHAR_LENGTH。
CREATE DATABASE IF NOT EXISTS ExpressQuery DEFAULT CHARACTER SET utf8mb4;
USE ExpressQuery;
CREATE USER IF NOT EXISTS 'expressquery'@'localhost' IDENTIFIED BY 'expressquery';
GRANT SELECT, EXECUTE ON ExpressQuery.* TO 'expressquery'@'localhost';

DROP FUNCTION IF EXISTS len;
CREATE FUNCTION len(s VARCHAR(255)) RETURNS INT DETERMINISTIC RETURN CHAR_LENGTH(s);

DROP TABLE IF EXISTS Area;
CREATE TABLE Area (
    AreaID VARCHAR(8) NOT NULL PRIMARY KEY,
    Name VARCHAR(50) NOT NULL
);
INSERT INTO Area (AreaID, Name) VALUES
('1100', '北京'), ('110001', '北京市'), ('11000101', '东城区'), ('11000102', '朝阳区'), ('11000103', '海淀区'),
('110002', '北京郊县'), ('11000201', '密云县'), ('11000202', '延庆县'),
('3100', '上海'), ('310001', '上海市'), ('31000101', '黄浦区'), ('31000102', '浦东新区'),
('310002', '上海郊县'), ('31000201', '崇明县'),
('3300', '浙江'), ('330001', '杭州市'), ('33000101', '西湖区'), ('33000102', '滨江区'),
('330002', '宁波市'), ('33000201', '海曙区'), ('33000202', '鄞州区'),
('4400', '广东'), ('440001', '广州市'), ('44000101', '天河区'), ('44000102', '越秀区'),
('440002', '深圳市'), ('44000201', '福田区'), ('44000202', '南山区'),
('440003', '东莞市');
