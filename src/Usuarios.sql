-- Table Usuarios of the database Usuarios, read by Form1: column 0 is the user, column 1 the password.
CREATE TABLE Usuarios (
    usuario NVARCHAR(50) NOT NULL,
    passwd NVARCHAR(50) NOT NULL
);
