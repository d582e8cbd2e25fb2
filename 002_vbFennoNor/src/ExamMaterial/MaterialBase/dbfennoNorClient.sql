-- dbfennoNorClient.mdb: the client's candidates, exams taken and grades (SQLite, read through the Jet stand-in).
-- Yes/No columns hold -1/0 as Jet does.
CREATE TABLE tbOfficeCourse(courseID INTEGER PRIMARY KEY, courseName TEXT, courseIndex INTEGER);
CREATE TABLE tbExamPerson(personID INTEGER PRIMARY KEY AUTOINCREMENT, personName TEXT, ForeignName TEXT, BrithDate TEXT,
  IdentityCode TEXT, MaleFlag BOOLEAN, HomePhone TEXT, PersonEmail TEXT, PersonNotes TEXT,
  hinderFlag BOOLEAN, WriteDate DATETIME);
CREATE TABLE tbExamClient(ClientID INTEGER PRIMARY KEY AUTOINCREMENT, identityCode TEXT, ClientCallName TEXT, getTotalGradeValue INTEGER);
CREATE TABLE tbExamFiles(examAnsID INTEGER PRIMARY KEY, courseID INTEGER, examName TEXT, examFileName TEXT, standardFileName TEXT, TestFlag BOOLEAN);
CREATE TABLE tbExamServer(ServerID INTEGER PRIMARY KEY AUTOINCREMENT, ServerIp TEXT, ServerUserName TEXT, ServerCallName TEXT,
  OfficialExamIndex INTEGER, LoginDate DATETIME, LogoutDate DATETIME);
CREATE TABLE tbExamTest(TestID INTEGER PRIMARY KEY AUTOINCREMENT, ClientID INTEGER, ansFileName TEXT, ClientCallName TEXT, PersonTestName TEXT,
  starttestDate DATETIME, endTestDate DATETIME, FullGradeValue INTEGER, getGradevalue INTEGER);
CREATE TABLE tbExamOfficeGrade(GradeID INTEGER PRIMARY KEY AUTOINCREMENT, TestID INTEGER, ClientCallName TEXT, ansFileName TEXT,
  ExamItem TEXT, GradeItem TEXT, NotesIndex INTEGER, itemsIndex INTEGER, GradeValue REAL);

INSERT INTO tbOfficeCourse VALUES(2, 'Word', 1);
INSERT INTO tbOfficeCourse VALUES(3, 'Excel', 2);
-- personID 1 is reserved, so candidates get ids above 1.
INSERT INTO tbExamPerson VALUES(1, '保留', '', '2000/1/1', '', 0, '', '', '', 0, '2000-01-01 00:00:00');
