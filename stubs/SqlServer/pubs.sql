-- Stand-in for SQL Server's pubs database: the authors table with pubs' columns and made-up rows.
CREATE TABLE authors (
    au_id varchar(11) PRIMARY KEY,
    au_lname varchar(40) NOT NULL,
    au_fname varchar(20) NOT NULL,
    phone char(12) NOT NULL,
    address varchar(40),
    city varchar(20),
    state char(2),
    zip char(5),
    contract bit NOT NULL
);
INSERT INTO authors VALUES ('101-01-0001', 'Avery', 'Quinn', '555 010-0001', '1 Elm Street', 'Springfield', 'IL', '62701', 1);
INSERT INTO authors VALUES ('101-01-0002', 'Brook', 'Robin', '555 010-0002', '22 Oak Avenue', 'Riverton', 'WY', '82501', 0);
INSERT INTO authors VALUES ('101-01-0003', 'Carver', 'Sam', '555 010-0003', '303 Pine Road', 'Lakeside', 'CA', '92040', 1);
INSERT INTO authors VALUES ('101-01-0004', 'Dale', 'Toni', '555 010-0004', '4 Birch Lane', 'Hillsboro', 'OR', '97123', 1);
INSERT INTO authors VALUES ('101-01-0005', 'Ellis', 'Uma', '555 010-0005', NULL, 'Fairview', 'TN', '37062', 0);
