-- Run after sample.sql for a database with no Teams table.
DROP TABLE Teams;
