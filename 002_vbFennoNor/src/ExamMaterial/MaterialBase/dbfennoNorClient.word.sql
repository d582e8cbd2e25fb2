-- Word exam 201: the exam file the candidate edits and its standard answer, in ExamMaterial/MaterialWord2003/.
INSERT INTO tbExamFiles(examAnsID, courseID, examName, examFileName, standardFileName, TestFlag) VALUES
  (201, 2, 'Word 電腦的發展', 'W201.doc', 'W201_ans.doc', 0);
