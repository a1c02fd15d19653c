-- The example's sample rows: two classes, their teachers and lectures, and one row of each
-- condition kind. TimeNumber is day * 100 + period.
INSERT INTO ClassTable VALUES (1, '一年一班', '一楼东'), (2, '一年二班', '一楼西');
INSERT INTO Teacher VALUES (1, 1), (2, 2), (3, 2), (4, 2), (5, 2);
INSERT INTO TeacherClass VALUES (1, 1), (2, 1), (3, 1), (4, 2), (5, 2), (1, 2);
INSERT INTO Lecture VALUES (1, '语文', 1, 1), (2, '数学', 2, 1), (3, '英语', 3, 1),
    (4, '体育', 4, 1), (5, '语文', 1, 2), (6, '数学', 4, 2), (7, '音乐', 5, 2);
-- Teachers of status 1 are never in the first period of Monday.
INSERT INTO StatusTeacherCondition VALUES (1, 101, '不能上');
-- Teacher 2 must teach in the third period of Tuesday.
INSERT INTO TeacherCondition VALUES (2, 203, '要求一定要上');
-- English may not be in the last period of Friday.
INSERT INTO LectureTable VALUES (3, 508, -1);
-- Teacher 5 is already booked on Wednesday's second period.
INSERT INTO TeacherOccupy VALUES (5, 302, 1);
