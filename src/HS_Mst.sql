-- HS_Mst in the company database: the tariff codes that FrmSetupHS saves.
CREATE TABLE IF NOT EXISTS HS_Mst (
    Code INT AUTO_INCREMENT PRIMARY KEY,
    HS_Serial_No INT,
    HS_Code VARCHAR(20),
    HS_Description VARCHAR(200),
    Sion_Number VARCHAR(50),
    Sion_Rate DECIMAL(18, 2),
    HS_Short_Desc VARCHAR(30)
);
