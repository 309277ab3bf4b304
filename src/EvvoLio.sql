-- The schema that EvvoLio needs on a real SQL Server.
CREATE TABLE DATA_CHTheoDoiTyGia (
    ID int IDENTITY(1,1) PRIMARY KEY,
    NgayThang datetime NOT NULL,
    IDCurrency1 int NOT NULL,
    IDCurrency2 int NOT NULL,
    GiaTri float NOT NULL,
    NguonGoc nvarchar(50) NULL)
GO
CREATE PROCEDURE DATA_CHTheoDoiTyGia_Insert
    @NgayThang datetime, @IDCurrency1 int, @IDCurrency2 int, @GiaTri float, @NguonGoc nvarchar(50)
AS
    INSERT INTO DATA_CHTheoDoiTyGia (NgayThang, IDCurrency1, IDCurrency2, GiaTri, NguonGoc)
    VALUES (@NgayThang, @IDCurrency1, @IDCurrency2, @GiaTri, @NguonGoc)
GO
CREATE PROCEDURE DATA_CHTheoDoiTyGia_LoadLastes @IDCurrency1 int, @IDCurrency2 int
AS
    SELECT TOP 1 GiaTri FROM DATA_CHTheoDoiTyGia
    WHERE IDCurrency1 = @IDCurrency1 AND IDCurrency2 = @IDCurrency2
    ORDER BY NgayThang DESC, ID DESC
GO
