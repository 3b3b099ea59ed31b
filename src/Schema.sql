-- The tables that GlobalMethods' lookups read.
CREATE TABLE Instruments (
    ID INTEGER PRIMARY KEY,
    Name VARCHAR(50) NOT NULL,
    Code VARCHAR(15),
    DeptID INTEGER
);

CREATE TABLE States (
    ID INTEGER PRIMARY KEY,
    Abbreviation VARCHAR(2) NOT NULL,
    Name VARCHAR(50) NOT NULL
);
