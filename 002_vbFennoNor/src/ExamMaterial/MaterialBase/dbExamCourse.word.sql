-- Word exam 201 (MaterialWord2003/W201.doc, standard answer W201_ans.doc): its grading items and answer pictures.
INSERT INTO tbCourseSummary(summaryID, examAnsID, SummaryName, NotesIndex, getGradevalue) VALUES
  (2011, 201, '版面設定', 1, 30),
  (2012, 201, '段落與字型', 2, 30),
  (2013, 201, '表格', 3, 20),
  (2014, 201, '圖片', 4, 20);
INSERT INTO tbCourseRegulate(RegulateID, summaryID, itemIndex, RegulateName, articleID, PartStart, PartEnd, row1, col1, row2, col2, findText, findText2, PictrueFlag, GradeValue) VALUES
  (20101, 2011, 1, '上、下邊界為 2.54 公分', 2, 0, 0, 0, 0, 0, 0, '', '', 0, 10),
  (20102, 2011, 2, '左、右邊界為 2.54 公分', 3, 0, 0, 0, 0, 0, 0, '', '', 0, 10),
  (20103, 2011, 3, '第二節分為兩欄', 41, 2, 0, 0, 0, 0, 0, '', '', 0, 10),
  (20104, 2012, 1, '標題置中', 16, 1, 1, 0, 0, 0, 0, '', '', 0, 10),
  (20105, 2012, 2, '標題字型大小為 18pt', 18, 1, 1, 0, 0, 0, 0, '', '', 0, 10),
  (20106, 2012, 3, '內文行距為 1.5 倍行高', 14, 2, 3, 0, 0, 0, 0, '', '', 0, 10),
  (20107, 2013, 1, '表格第一列網底為黃色', 86, 1, 0, 1, 1, 1, 2, '', '', 0, 10),
  (20108, 2013, 2, '表格置中對齊', 255, 1, 0, 0, 0, 0, 0, '', '', 0, 10),
  (20109, 2014, 1, '圖片大小為寬 6 公分、高 4 公分', 44, 1, 0, 0, 0, 0, 0, '圖片 1', '', 1, 10),
  (20110, 2014, 2, '圖片文繞圖為矩形', 46, 1, 0, 0, 0, 0, 0, '圖片 1', '', 1, 10);
INSERT INTO tbOfficeExamImage(imageID, examAnsID, imageName, imageIndex) VALUES
  (20101, 201, 'W201_1', 1),
  (20102, 201, 'W201_2', 2);
