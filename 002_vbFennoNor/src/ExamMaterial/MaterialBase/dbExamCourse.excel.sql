-- Excel exam 301 (MaterialExcel2003/X301.xls, standard answer X301_ans.xls): its grading items and answer pictures.
INSERT INTO tbCourseSummary(summaryID, examAnsID, SummaryName, NotesIndex, getGradevalue) VALUES
  (3011, 301, '工作表與公式', 1, 25),
  (3012, 301, '儲存格格式', 2, 50),
  (3013, 301, '版面設定', 3, 10),
  (3014, 301, '圖表', 4, 15);
INSERT INTO tbCourseRegulate(RegulateID, summaryID, itemIndex, RegulateName, articleID, PartStart, PartEnd, row1, col1, row2, col2, findText, findText2, PictrueFlag, GradeValue) VALUES
  (30101, 3011, 1, '工作表名稱改為「銷售表」', 146, 1, 0, 0, 0, 0, 0, '', '', 0, 10),
  (30102, 3011, 2, 'E3:E5 以 SUM 函數計算合計', 204, 1, 0, 3, 5, 5, 5, '', '', 0, 15),
  (30103, 3012, 1, 'A1:E1 合併後置中', 205, 1, 0, 1, 1, 1, 5, '', '', 0, 10),
  (30104, 3012, 2, '標題字型為標楷體', 149, 1, 0, 1, 1, 0, 0, '', '', 0, 10),
  (30105, 3012, 3, '標題字型大小為 16pt', 150, 1, 0, 1, 1, 0, 0, '', '', 0, 10),
  (30106, 3012, 4, 'B3:E5 數值格式為 #,##0', 211, 1, 0, 3, 2, 5, 5, '', '', 0, 10),
  (30107, 3012, 5, 'A2:E5 外框為粗實線', 212, 1, 0, 2, 1, 5, 5, '', '', 0, 10),
  (30108, 3013, 1, '紙張 A4、橫向列印', 208, 1, 0, 0, 0, 0, 0, '', '', 0, 10),
  (30109, 3014, 1, '圖表類型改為立體群組直條圖', 164, 2, 0, 0, 0, 0, 0, '', '', 0, 10),
  (30110, 3014, 2, '圖表標題為「第一季銷售統計」', 165, 2, 0, 0, 0, 0, 0, '', '', 0, 5);
INSERT INTO tbOfficeExamImage(imageID, examAnsID, imageName, imageIndex) VALUES
  (30101, 301, 'X301_1', 1),
  (30102, 301, 'X301_2', 2);
