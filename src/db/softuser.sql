-- Database that modMysqlCon connects to (db.softsite.example, database softuser, user softuser).
-- LoadConfig reads soft_sogousimilar_config's first row by position (columns 1 to 17);
-- GetSnLimitInfo reads soft_sogousimilar_User by position (1 UserName, 2 start date, 3 days).
-- The account table ships empty: an unknown account goes through the trial rule.
CREATE DATABASE IF NOT EXISTS softuser CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'softuser'@'localhost' IDENTIFIED BY '<DB_PASSWORD>';
CREATE USER IF NOT EXISTS 'softuser'@'127.0.0.1' IDENTIFIED BY '<DB_PASSWORD>';
GRANT ALL ON softuser.* TO 'softuser'@'localhost';
GRANT ALL ON softuser.* TO 'softuser'@'127.0.0.1';
USE softuser;
CREATE TABLE IF NOT EXISTS soft_sogousimilar_config (
  id INT PRIMARY KEY,
  SoftName VARCHAR(100), SoftNewVer VARCHAR(50), SoftNewDownUrl VARCHAR(255),
  FoceUpdate VARCHAR(10), UpdateMess TEXT, SoftOnOff VARCHAR(10), SoftOffInfo TEXT,
  SoftUrl VARCHAR(255), VideoUrl VARCHAR(255), QQ VARCHAR(20), QQGroup VARCHAR(20),
  TitleAd VARCHAR(255), RegSave VARCHAR(255), TimeLimit VARCHAR(10), LimTimeNum VARCHAR(10),
  SeoOnOff VARCHAR(10), SEOkyNum INT
) CHARACTER SET utf8mb4;
CREATE TABLE IF NOT EXISTS soft_sogousimilar_User (
  id INT AUTO_INCREMENT PRIMARY KEY,
  UserName VARCHAR(100) NOT NULL,
  StartDate DATE NOT NULL,
  LimitDays INT NOT NULL
) CHARACTER SET utf8mb4;
REPLACE INTO soft_sogousimilar_config VALUES (1,
  '红阳搜狗竞价相关词批量获取工具', 'V2012 build 09.20', 'http://www.softsite.example/SoftDown/SogouSimilar.rar',
  '0', '', '1', '',
  'http://www.softsite.example/', 'http://www.softsite.example/video.html', '12345678', '23456789',
  'www.softsite.example', 'Software\\SoftSite\\SogouSimilar', '1', '3',
  '1', 10);
