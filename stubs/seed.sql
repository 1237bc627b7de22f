-- Stand-in data for the SATAssist_DB database server: two students, four topics, six SAT
-- problems of each level in each topic and a few SHSAT problems. Correct answers cycle A to E.
INSERT INTO Students VALUES (1, 'alice', 'alice123'), (2, 'bob', 'bob123');

INSERT INTO Topics VALUES (1, 'Algebra'), (2, 'Geometry'), (3, 'Arithmetic'), (4, 'Data Analysis');

-- Problems 1 to 72: topic = ((n - 1) mod 4) + 1, level by ((n - 1) div 4) mod 3.
INSERT INTO Problems
  SELECT seq, (seq - 1) % 4 + 1, ELT((seq - 1) DIV 4 % 3 + 1, 'Basic', 'Medium', 'Hard'),
         CHAR(65 + seq % 5), 'SAT'
  FROM seq_1_to_72;

-- Problems 101 to 106: SHSAT, topics 1 and 2, one of each level.
INSERT INTO Problems
  SELECT 100 + seq, (seq - 1) % 2 + 1, ELT((seq - 1) DIV 2 + 1, 'Basic', 'Medium', 'Hard'),
         CHAR(65 + seq % 5), 'SHSAT'
  FROM seq_1_to_6;
