-- The web indexer's database: each URL with its title and the time it was indexed, and the words
-- of each URL with their counts, kept by the two stored procedures that DataServices calls.
CREATE DATABASE dbWebLex;
GO
USE dbWebLex;
GO
CREATE TABLE tblURLs (
    URLID INT IDENTITY(1, 1) NOT NULL PRIMARY KEY,
    URL NVARCHAR(850) NOT NULL UNIQUE,
    Title NVARCHAR(400) NULL,
    IndexedDate DATETIME NOT NULL
);
GO
CREATE TABLE tblWords (
    URLID INT NOT NULL REFERENCES tblURLs (URLID),
    Word NVARCHAR(200) NOT NULL,
    WordCount INT NOT NULL,
    PRIMARY KEY (URLID, Word)
);
GO
-- True when the URL was indexed on or after the content's date.
CREATE PROCEDURE WasIndexed @URL NVARCHAR(850), @ContentDate DATETIME
AS
    SELECT CAST(CASE WHEN EXISTS (SELECT 1 FROM tblURLs WHERE URL = @URL AND IndexedDate >= @ContentDate)
                THEN 1 ELSE 0 END AS BIT);
GO
-- Records the URL with its title and the time, then counts the words of @Words (separated by
-- spaces) for it, replacing its earlier words when @ReplaceURL is 1 and adding to them otherwise.
CREATE PROCEDURE Addwords @Title NVARCHAR(400), @URL NVARCHAR(850), @Words NVARCHAR(MAX), @ReplaceURL BIT
AS
BEGIN
    SET NOCOUNT ON;
    DECLARE @URLID INT, @Word NVARCHAR(200), @Space INT;
    SELECT @URLID = URLID FROM tblURLs WHERE URL = @URL;
    IF @URLID IS NULL
    BEGIN
        INSERT INTO tblURLs (URL, Title, IndexedDate) VALUES (@URL, @Title, GETDATE());
        SET @URLID = SCOPE_IDENTITY();
    END
    ELSE
        UPDATE tblURLs SET Title = @Title, IndexedDate = GETDATE() WHERE URLID = @URLID;
    IF @ReplaceURL = 1
        DELETE FROM tblWords WHERE URLID = @URLID;
    SET @Words = LTRIM(RTRIM(@Words)) + N' ';
    WHILE LEN(@Words) > 0
    BEGIN
        SET @Space = CHARINDEX(N' ', @Words);
        SET @Word = LEFT(@Words, @Space - 1);
        SET @Words = LTRIM(SUBSTRING(@Words, @Space + 1, LEN(@Words)));
        IF @Word <> N''
        BEGIN
            UPDATE tblWords SET WordCount = WordCount + 1 WHERE URLID = @URLID AND Word = @Word;
            IF @@ROWCOUNT = 0
                INSERT INTO tblWords (URLID, Word, WordCount) VALUES (@URLID, @Word, 1);
        END
    END
END
GO
