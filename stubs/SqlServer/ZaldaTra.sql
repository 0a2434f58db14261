-- The maker's database ZaldaTra on the SQL Server stand-in: the registered issuers whose mail 001's procesaCFDI reads.
CREATE TABLE registros (rfc NVARCHAR(13), correo NVARCHAR(250), correos NVARCHAR(MAX));
