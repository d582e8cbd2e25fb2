-- dbExamCourse.mdb: each exam's grading items and standard answer pictures (SQLite, read through the Jet stand-in).
-- The exams' rows are in dbExamCourse.*.sql, run after this file.
CREATE TABLE tbCourseSummary(summaryID INTEGER PRIMARY KEY, examAnsID INTEGER, SummaryName TEXT, NotesIndex INTEGER, getGradevalue INTEGER);
CREATE TABLE tbCourseRegulate(RegulateID INTEGER PRIMARY KEY, summaryID INTEGER, itemIndex INTEGER, RegulateName TEXT, articleID INTEGER,
  PartStart INTEGER, PartEnd INTEGER, row1 INTEGER, col1 INTEGER, row2 INTEGER, col2 INTEGER,
  findText TEXT, findText2 TEXT, PictrueFlag BOOLEAN, GradeValue REAL);
CREATE TABLE tbOfficeExamImage(imageID INTEGER PRIMARY KEY, examAnsID INTEGER, imageName TEXT, imageIndex INTEGER);
