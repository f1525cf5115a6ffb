-- Sample rows of the join server's database (JOINPIA): the company of the external connection.
INSERT INTO CompanyInfo VALUES ('ralvatro', '127.0.0.1');
