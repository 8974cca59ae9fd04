CREATE TABLE IF NOT EXISTS productlevel (
    productlevelid INT NOT NULL PRIMARY KEY,
    productlevelname VARCHAR(100) NOT NULL,
    isinv TINYINT NOT NULL DEFAULT 0,
    deleted TINYINT NOT NULL DEFAULT 0
);
