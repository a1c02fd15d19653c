-- The database LectureTableForClass.mdb beside the exe: the tables and columns that the SQL of
-- SelectClass and CreateTable names. TimeNumber is day * 100 + period.
CREATE TABLE ClassTable (ClassID INTEGER PRIMARY KEY, ClassName TEXT, TipsForClass TEXT);
CREATE TABLE Lecture (LectureID INTEGER PRIMARY KEY, LectureName TEXT, TeacherID INTEGER, ClassID INTEGER);
CREATE TABLE Teacher (TeacherID INTEGER PRIMARY KEY, Teacher_Status INTEGER);
CREATE TABLE TeacherClass (TeacherID INTEGER, ClassID INTEGER);
CREATE TABLE StatusTeacherCondition (StatusID INTEGER, TimeNumber INTEGER, Condition TEXT);
CREATE TABLE TeacherCondition (TeacherID INTEGER, TimeNumber INTEGER, DetailCondition TEXT);
CREATE TABLE LectureTable (LectureID INTEGER, TimeNumber INTEGER, LectureStatus INTEGER);
CREATE TABLE TeacherOccupy (TeacherID INTEGER, TimeNumber INTEGER, Occupied INTEGER);
