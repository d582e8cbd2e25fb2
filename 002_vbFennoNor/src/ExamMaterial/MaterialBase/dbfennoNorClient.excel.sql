-- Excel exam 301: the exam file the candidate edits and its standard answer, in ExamMaterial/MaterialExcel2003/.
INSERT INTO tbExamFiles(examAnsID, courseID, examName, examFileName, standardFileName, TestFlag) VALUES
  (301, 3, 'Excel 第一季銷售統計', 'X301.xls', 'X301_ans.xls', 0);
