-- The tables of a new account of the SQLiteWeb stand-in, with the columns the project's code writes and reads.
CREATE TABLE clientes (ID INTEGER PRIMARY KEY, rfc TEXT, nombre TEXT, calle TEXT, colonia TEXT, localidad TEXT, municipio TEXT, estado TEXT,
  pais TEXT, codigopostal TEXT, numeroExterior TEXT, numeroInterior TEXT, accesos NUMERIC, ultimoAcceso TEXT, bloqueado NUMERIC,
  diasDeCredito NUMERIC, telefono TEXT, mailCobranza TEXT, mail TEXT);
CREATE TABLE productos (ID INTEGER PRIMARY KEY, clave TEXT, precio NUMERIC, descripcion TEXT, impuesto NUMERIC, tipoDeImpuesto TEXT,
  unidad TEXT, paraVentaEnPortal TEXT, html TEXT, bloqueado NUMERIC, ultimaModificacion TEXT, accesos NUMERIC);
CREATE TABLE facturas (ID INTEGER PRIMARY KEY, UUID TEXT, rfc TEXT, folio TEXT, serie TEXT, fechaDocumento TEXT, hora TEXT, receptor TEXT,
  nombreReceptor TEXT, impuesto NUMERIC, retenciones NUMERIC, importe NUMERIC, tipoDocumento TEXT, estado TEXT, origen TEXT,
  tipoDeCambio NUMERIC, importeEnMonedaOriginal NUMERIC, moneda TEXT, tipo TEXT, vencimiento TEXT, saldo NUMERIC, observaciones TEXT,
  nombreEmisor TEXT, sincronizado NUMERIC);
CREATE TABLE ventas (ID INTEGER PRIMARY KEY, sucursal TEXT, venta TEXT, f_emision TEXT, cierre NUMERIC, facturado NUMERIC, UUID TEXT);
