-- Tables of the SATAssist_DB database, as the SQL in the forms names them.
CREATE TABLE Students (
  Student_ID INT PRIMARY KEY,
  Student_Name VARCHAR(50) NOT NULL UNIQUE,
  Student_Password VARCHAR(50) NOT NULL
);

CREATE TABLE Topics (
  Topic_ID INT PRIMARY KEY,
  Topic_Name VARCHAR(100) NOT NULL
);

CREATE TABLE Problems (
  Problem_ID INT PRIMARY KEY,
  Topic_ID INT NOT NULL REFERENCES Topics (Topic_ID),
  Level_Problem VARCHAR(6) NOT NULL,   -- Basic, Medium or Hard
  Correct_Answer CHAR(1) NOT NULL,     -- A to E
  Test_Type VARCHAR(5) NOT NULL        -- SAT or SHSAT
);

-- The forms insert into these two without a column list, so the columns stay in this order.
CREATE TABLE Sessions (
  Session_ID INT PRIMARY KEY,
  Student_ID INT NOT NULL REFERENCES Students (Student_ID),
  Session_DateTime DATETIME NOT NULL
);

CREATE TABLE Session_Problems (
  Session_ID INT NOT NULL REFERENCES Sessions (Session_ID),
  Problem_ID INT NOT NULL REFERENCES Problems (Problem_ID),
  Time_Spent INT NOT NULL,             -- whole seconds
  Problem_Status VARCHAR(4) NOT NULL   -- Pass or Fail
);
