-- MDate is 'yyyy/MM/dd' and MTime 'HH:mm' text; SBP and DBP are mmHg, Pulse beats per minute.
CREATE TABLE IF NOT EXISTS UserProfile (UserNo INT PRIMARY KEY, UserName VARCHAR(50) NOT NULL);
INSERT IGNORE INTO UserProfile VALUES (1, 'User');
CREATE TABLE IF NOT EXISTS MResult (UserNo INT NOT NULL, PParasType INT NOT NULL, PMeterSlotType INT NOT NULL,
  MDate CHAR(10) NOT NULL, MTime CHAR(5) NOT NULL, SBP INT NOT NULL, DBP INT NOT NULL, Pulse INT NOT NULL);
-- type: 9 systolic, 10 diastolic, 11 pulse.
CREATE TABLE IF NOT EXISTS Target (UserNo INT NOT NULL, type INT NOT NULL, target FLOAT NOT NULL, lower FLOAT NOT NULL,
  PRIMARY KEY (UserNo, type));
