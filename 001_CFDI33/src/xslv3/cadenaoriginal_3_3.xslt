<?xml version="1.0" encoding="UTF-8"?>
<!--
  Cadena original of a CFDI 3.3, following the SAT's Anexo 20 rules (cadenaoriginal_3_3.xslt and
  the complement stylesheets it includes), written out in one local file with no includes.
  - The chain starts with "||" and ends with "||"; each value is written as "|value".
  - Values go through normalize-space.
  - Required values are always written (an empty "|" when missing); optional values only when
    the attribute or element is present (apply-templates in mode "o").
  - The TimbreFiscalDigital and complements not listed here add nothing to the chain.
-->
<xsl:stylesheet version="1.0"
  xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
  xmlns:cfdi="http://www.sat.gob.mx/cfd/3"
  xmlns:tfd="http://www.sat.gob.mx/TimbreFiscalDigital"
  xmlns:implocal="http://www.sat.gob.mx/implocal"
  xmlns:nomina12="http://www.sat.gob.mx/nomina12"
  xmlns:pago10="http://www.sat.gob.mx/Pagos"
  xmlns:donat="http://www.sat.gob.mx/donat"
  xmlns:notariospublicos="http://www.sat.gob.mx/notariospublicos"
  xmlns:detallista="http://www.sat.gob.mx/detallista"
  xmlns:ine="http://www.sat.gob.mx/ine"
  xmlns:cce11="http://www.sat.gob.mx/ComercioExterior11"
  xmlns:iedu="http://www.sat.gob.mx/iedu"
  xmlns:aieps="http://www.sat.gob.mx/acreditamiento">

  <xsl:output method="text" version="1.0" encoding="UTF-8" indent="no"/>

  <!-- Optional value: "|value" for each selected node, nothing when absent. -->
  <xsl:template match="@*|*" mode="o">|<xsl:value-of select="normalize-space(.)"/></xsl:template>

  <!-- Elements without a template of their own add nothing. -->
  <xsl:template match="*"/>
  <xsl:template match="tfd:TimbreFiscalDigital"/>

  <xsl:template match="/">|<xsl:apply-templates select="cfdi:Comprobante"/>||</xsl:template>

  <!-- ===================== CFDI 3.3 ===================== -->
  <xsl:template match="cfdi:Comprobante">
    <xsl:value-of select="concat('|', normalize-space(@Version))"/>
    <xsl:apply-templates select="@Serie" mode="o"/>
    <xsl:apply-templates select="@Folio" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@Fecha))"/>
    <xsl:apply-templates select="@FormaPago" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@NoCertificado))"/>
    <xsl:apply-templates select="@CondicionesDePago" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@SubTotal))"/>
    <xsl:apply-templates select="@Descuento" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@Moneda))"/>
    <xsl:apply-templates select="@TipoCambio" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@Total))"/>
    <xsl:value-of select="concat('|', normalize-space(@TipoDeComprobante))"/>
    <xsl:apply-templates select="@MetodoPago" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@LugarExpedicion))"/>
    <xsl:apply-templates select="@Confirmacion" mode="o"/>

    <xsl:for-each select="cfdi:CfdiRelacionados">
      <xsl:value-of select="concat('|', normalize-space(@TipoRelacion))"/>
      <xsl:for-each select="cfdi:CfdiRelacionado">
        <xsl:value-of select="concat('|', normalize-space(@UUID))"/>
      </xsl:for-each>
    </xsl:for-each>

    <xsl:for-each select="cfdi:Emisor">
      <xsl:value-of select="concat('|', normalize-space(@Rfc))"/>
      <xsl:apply-templates select="@Nombre" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@RegimenFiscal))"/>
    </xsl:for-each>

    <xsl:for-each select="cfdi:Receptor">
      <xsl:value-of select="concat('|', normalize-space(@Rfc))"/>
      <xsl:apply-templates select="@Nombre" mode="o"/>
      <xsl:apply-templates select="@ResidenciaFiscal" mode="o"/>
      <xsl:apply-templates select="@NumRegIdTrib" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@UsoCFDI))"/>
    </xsl:for-each>

    <xsl:apply-templates select="cfdi:Conceptos/cfdi:Concepto"/>

    <!-- Global taxes: SAT order puts the retentions first. -->
    <xsl:for-each select="cfdi:Impuestos">
      <xsl:for-each select="cfdi:Retenciones/cfdi:Retencion">
        <xsl:value-of select="concat('|', normalize-space(@Impuesto))"/>
        <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
      </xsl:for-each>
      <xsl:apply-templates select="@TotalImpuestosRetenidos" mode="o"/>
      <xsl:for-each select="cfdi:Traslados/cfdi:Traslado">
        <xsl:value-of select="concat('|', normalize-space(@Impuesto))"/>
        <xsl:value-of select="concat('|', normalize-space(@TipoFactor))"/>
        <xsl:value-of select="concat('|', normalize-space(@TasaOCuota))"/>
        <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
      </xsl:for-each>
      <xsl:apply-templates select="@TotalImpuestosTrasladados" mode="o"/>
    </xsl:for-each>

    <xsl:apply-templates select="cfdi:Complemento/*"/>
  </xsl:template>

  <xsl:template match="cfdi:Concepto">
    <xsl:value-of select="concat('|', normalize-space(@ClaveProdServ))"/>
    <xsl:apply-templates select="@NoIdentificacion" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@Cantidad))"/>
    <xsl:value-of select="concat('|', normalize-space(@ClaveUnidad))"/>
    <xsl:apply-templates select="@Unidad" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@Descripcion))"/>
    <xsl:value-of select="concat('|', normalize-space(@ValorUnitario))"/>
    <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
    <xsl:apply-templates select="@Descuento" mode="o"/>
    <!-- Concept taxes: transfers first, then retentions. -->
    <xsl:for-each select="cfdi:Impuestos/cfdi:Traslados/cfdi:Traslado">
      <xsl:value-of select="concat('|', normalize-space(@Base))"/>
      <xsl:value-of select="concat('|', normalize-space(@Impuesto))"/>
      <xsl:value-of select="concat('|', normalize-space(@TipoFactor))"/>
      <xsl:apply-templates select="@TasaOCuota" mode="o"/>
      <xsl:apply-templates select="@Importe" mode="o"/>
    </xsl:for-each>
    <xsl:for-each select="cfdi:Impuestos/cfdi:Retenciones/cfdi:Retencion">
      <xsl:value-of select="concat('|', normalize-space(@Base))"/>
      <xsl:value-of select="concat('|', normalize-space(@Impuesto))"/>
      <xsl:value-of select="concat('|', normalize-space(@TipoFactor))"/>
      <xsl:value-of select="concat('|', normalize-space(@TasaOCuota))"/>
      <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
    </xsl:for-each>
    <xsl:for-each select="cfdi:InformacionAduanera">
      <xsl:value-of select="concat('|', normalize-space(@NumeroPedimento))"/>
    </xsl:for-each>
    <xsl:for-each select="cfdi:CuentaPredial">
      <xsl:value-of select="concat('|', normalize-space(@Numero))"/>
    </xsl:for-each>
    <xsl:apply-templates select="cfdi:ComplementoConcepto/*"/>
    <xsl:for-each select="cfdi:Parte">
      <xsl:value-of select="concat('|', normalize-space(@ClaveProdServ))"/>
      <xsl:apply-templates select="@NoIdentificacion" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@Cantidad))"/>
      <xsl:apply-templates select="@Unidad" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@Descripcion))"/>
      <xsl:apply-templates select="@ValorUnitario" mode="o"/>
      <xsl:apply-templates select="@Importe" mode="o"/>
      <xsl:for-each select="cfdi:InformacionAduanera">
        <xsl:value-of select="concat('|', normalize-space(@NumeroPedimento))"/>
      </xsl:for-each>
    </xsl:for-each>
  </xsl:template>

  <!-- ===================== Impuestos locales (implocal) ===================== -->
  <xsl:template match="implocal:ImpuestosLocales">
    <xsl:value-of select="concat('|', normalize-space(@version))"/>
    <xsl:value-of select="concat('|', normalize-space(@TotaldeRetenciones))"/>
    <xsl:value-of select="concat('|', normalize-space(@TotaldeTraslados))"/>
    <xsl:for-each select="implocal:RetencionesLocales">
      <xsl:value-of select="concat('|', normalize-space(@ImpLocRetenido))"/>
      <xsl:value-of select="concat('|', normalize-space(@TasadeRetencion))"/>
      <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
    </xsl:for-each>
    <xsl:for-each select="implocal:TrasladosLocales">
      <xsl:value-of select="concat('|', normalize-space(@ImpLocTrasladado))"/>
      <xsl:value-of select="concat('|', normalize-space(@TasadeTraslado))"/>
      <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
    </xsl:for-each>
  </xsl:template>

  <!-- ===================== Nómina 1.2 (nomina12) ===================== -->
  <xsl:template match="nomina12:Nomina">
    <xsl:value-of select="concat('|', normalize-space(@Version))"/>
    <xsl:value-of select="concat('|', normalize-space(@TipoNomina))"/>
    <xsl:value-of select="concat('|', normalize-space(@FechaPago))"/>
    <xsl:value-of select="concat('|', normalize-space(@FechaInicialPago))"/>
    <xsl:value-of select="concat('|', normalize-space(@FechaFinalPago))"/>
    <xsl:value-of select="concat('|', normalize-space(@NumDiasPagados))"/>
    <xsl:apply-templates select="@TotalPercepciones" mode="o"/>
    <xsl:apply-templates select="@TotalDeducciones" mode="o"/>
    <xsl:apply-templates select="@TotalOtrosPagos" mode="o"/>

    <xsl:for-each select="nomina12:Emisor">
      <xsl:apply-templates select="@Curp" mode="o"/>
      <xsl:apply-templates select="@RegistroPatronal" mode="o"/>
      <xsl:apply-templates select="@RfcPatronOrigen" mode="o"/>
      <xsl:for-each select="nomina12:EntidadSNCF">
        <xsl:value-of select="concat('|', normalize-space(@OrigenRecurso))"/>
        <xsl:apply-templates select="@MontoRecursoPropio" mode="o"/>
      </xsl:for-each>
    </xsl:for-each>

    <xsl:for-each select="nomina12:Receptor">
      <xsl:value-of select="concat('|', normalize-space(@Curp))"/>
      <xsl:apply-templates select="@NumSeguridadSocial" mode="o"/>
      <xsl:apply-templates select="@FechaInicioRelLaboral" mode="o"/>
      <xsl:apply-templates select="@Antigüedad" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@TipoContrato))"/>
      <xsl:apply-templates select="@Sindicalizado" mode="o"/>
      <xsl:apply-templates select="@TipoJornada" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@TipoRegimen))"/>
      <xsl:value-of select="concat('|', normalize-space(@NumEmpleado))"/>
      <xsl:apply-templates select="@Departamento" mode="o"/>
      <xsl:apply-templates select="@Puesto" mode="o"/>
      <xsl:apply-templates select="@RiesgoPuesto" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@PeriodicidadPago))"/>
      <xsl:apply-templates select="@Banco" mode="o"/>
      <xsl:apply-templates select="@CuentaBancaria" mode="o"/>
      <xsl:apply-templates select="@SalarioBaseCotApor" mode="o"/>
      <xsl:apply-templates select="@SalarioDiarioIntegrado" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@ClaveEntFed))"/>
      <xsl:for-each select="nomina12:SubContratacion">
        <xsl:value-of select="concat('|', normalize-space(@RfcLabora))"/>
        <xsl:value-of select="concat('|', normalize-space(@PorcentajeTiempo))"/>
      </xsl:for-each>
    </xsl:for-each>

    <xsl:for-each select="nomina12:Percepciones">
      <xsl:apply-templates select="@TotalSueldos" mode="o"/>
      <xsl:apply-templates select="@TotalSeparacionIndemnizacion" mode="o"/>
      <xsl:apply-templates select="@TotalJubilacionPensionRetiro" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@TotalGravado))"/>
      <xsl:value-of select="concat('|', normalize-space(@TotalExento))"/>
      <xsl:for-each select="nomina12:Percepcion">
        <xsl:value-of select="concat('|', normalize-space(@TipoPercepcion))"/>
        <xsl:value-of select="concat('|', normalize-space(@Clave))"/>
        <xsl:value-of select="concat('|', normalize-space(@Concepto))"/>
        <xsl:value-of select="concat('|', normalize-space(@ImporteGravado))"/>
        <xsl:value-of select="concat('|', normalize-space(@ImporteExento))"/>
        <xsl:for-each select="nomina12:AccionesOTitulos">
          <xsl:value-of select="concat('|', normalize-space(@ValorMercado))"/>
          <xsl:value-of select="concat('|', normalize-space(@PrecioAlOtorgarse))"/>
        </xsl:for-each>
        <xsl:for-each select="nomina12:HorasExtra">
          <xsl:value-of select="concat('|', normalize-space(@Dias))"/>
          <xsl:value-of select="concat('|', normalize-space(@TipoHoras))"/>
          <xsl:value-of select="concat('|', normalize-space(@HorasExtra))"/>
          <xsl:value-of select="concat('|', normalize-space(@ImportePagado))"/>
        </xsl:for-each>
      </xsl:for-each>
      <xsl:for-each select="nomina12:JubilacionPensionRetiro">
        <xsl:apply-templates select="@TotalUnaExhibicion" mode="o"/>
        <xsl:apply-templates select="@TotalParcialidad" mode="o"/>
        <xsl:apply-templates select="@MontoDiario" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(@IngresoAcumulable))"/>
        <xsl:value-of select="concat('|', normalize-space(@IngresoNoAcumulable))"/>
      </xsl:for-each>
      <xsl:for-each select="nomina12:SeparacionIndemnizacion">
        <xsl:value-of select="concat('|', normalize-space(@TotalPagado))"/>
        <xsl:value-of select="concat('|', normalize-space(@NumAñosServicio))"/>
        <xsl:value-of select="concat('|', normalize-space(@UltimoSueldoMensOrd))"/>
        <xsl:value-of select="concat('|', normalize-space(@IngresoAcumulable))"/>
        <xsl:value-of select="concat('|', normalize-space(@IngresoNoAcumulable))"/>
      </xsl:for-each>
    </xsl:for-each>

    <xsl:for-each select="nomina12:Deducciones">
      <xsl:apply-templates select="@TotalOtrasDeducciones" mode="o"/>
      <xsl:apply-templates select="@TotalImpuestosRetenidos" mode="o"/>
      <xsl:for-each select="nomina12:Deduccion">
        <xsl:value-of select="concat('|', normalize-space(@TipoDeduccion))"/>
        <xsl:value-of select="concat('|', normalize-space(@Clave))"/>
        <xsl:value-of select="concat('|', normalize-space(@Concepto))"/>
        <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
      </xsl:for-each>
    </xsl:for-each>

    <xsl:for-each select="nomina12:OtrosPagos/nomina12:OtroPago">
      <xsl:value-of select="concat('|', normalize-space(@TipoOtroPago))"/>
      <xsl:value-of select="concat('|', normalize-space(@Clave))"/>
      <xsl:value-of select="concat('|', normalize-space(@Concepto))"/>
      <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
      <xsl:for-each select="nomina12:SubsidioAlEmpleo">
        <xsl:value-of select="concat('|', normalize-space(@SubsidioCausado))"/>
      </xsl:for-each>
      <xsl:for-each select="nomina12:CompensacionSaldosAFavor">
        <xsl:value-of select="concat('|', normalize-space(@SaldoAFavor))"/>
        <xsl:value-of select="concat('|', normalize-space(@Año))"/>
        <xsl:value-of select="concat('|', normalize-space(@RemanenteSalFav))"/>
      </xsl:for-each>
    </xsl:for-each>

    <xsl:for-each select="nomina12:Incapacidades/nomina12:Incapacidad">
      <xsl:value-of select="concat('|', normalize-space(@DiasIncapacidad))"/>
      <xsl:value-of select="concat('|', normalize-space(@TipoIncapacidad))"/>
      <xsl:apply-templates select="@ImporteMonetario" mode="o"/>
    </xsl:for-each>
  </xsl:template>

  <!-- ===================== Recepción de pagos 1.0 (pago10) ===================== -->
  <xsl:template match="pago10:Pagos">
    <xsl:value-of select="concat('|', normalize-space(@Version))"/>
    <xsl:for-each select="pago10:Pago">
      <xsl:value-of select="concat('|', normalize-space(@FechaPago))"/>
      <xsl:value-of select="concat('|', normalize-space(@FormaDePagoP))"/>
      <xsl:value-of select="concat('|', normalize-space(@MonedaP))"/>
      <xsl:apply-templates select="@TipoCambioP" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@Monto))"/>
      <xsl:apply-templates select="@NumOperacion" mode="o"/>
      <xsl:apply-templates select="@RfcEmisorCtaOrd" mode="o"/>
      <xsl:apply-templates select="@NomBancoOrdExt" mode="o"/>
      <xsl:apply-templates select="@CtaOrdenante" mode="o"/>
      <xsl:apply-templates select="@RfcEmisorCtaBen" mode="o"/>
      <xsl:apply-templates select="@CtaBeneficiario" mode="o"/>
      <xsl:apply-templates select="@TipoCadPago" mode="o"/>
      <xsl:apply-templates select="@CertPago" mode="o"/>
      <xsl:apply-templates select="@CadPago" mode="o"/>
      <xsl:apply-templates select="@SelloPago" mode="o"/>
      <xsl:for-each select="pago10:DoctoRelacionado">
        <xsl:value-of select="concat('|', normalize-space(@IdDocumento))"/>
        <xsl:apply-templates select="@Serie" mode="o"/>
        <xsl:apply-templates select="@Folio" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(@MonedaDR))"/>
        <xsl:apply-templates select="@TipoCambioDR" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(@MetodoDePagoDR))"/>
        <xsl:apply-templates select="@NumParcialidad" mode="o"/>
        <xsl:apply-templates select="@ImpSaldoAnt" mode="o"/>
        <xsl:apply-templates select="@ImpPagado" mode="o"/>
        <xsl:apply-templates select="@ImpSaldoInsoluto" mode="o"/>
      </xsl:for-each>
      <!-- Pagos 1.0 writes the two totals before the tax lines. -->
      <xsl:for-each select="pago10:Impuestos">
        <xsl:apply-templates select="@TotalImpuestosRetenidos" mode="o"/>
        <xsl:apply-templates select="@TotalImpuestosTrasladados" mode="o"/>
        <xsl:for-each select="pago10:Retenciones/pago10:Retencion">
          <xsl:value-of select="concat('|', normalize-space(@Impuesto))"/>
          <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
        </xsl:for-each>
        <xsl:for-each select="pago10:Traslados/pago10:Traslado">
          <xsl:value-of select="concat('|', normalize-space(@Impuesto))"/>
          <xsl:value-of select="concat('|', normalize-space(@TipoFactor))"/>
          <xsl:value-of select="concat('|', normalize-space(@TasaOCuota))"/>
          <xsl:value-of select="concat('|', normalize-space(@Importe))"/>
        </xsl:for-each>
      </xsl:for-each>
    </xsl:for-each>
  </xsl:template>

  <!-- ===================== Donatarias 1.1 (donat) ===================== -->
  <xsl:template match="donat:Donatarias">
    <xsl:value-of select="concat('|', normalize-space(@version))"/>
    <xsl:value-of select="concat('|', normalize-space(@noAutorizacion))"/>
    <xsl:value-of select="concat('|', normalize-space(@fechaAutorizacion))"/>
    <xsl:value-of select="concat('|', normalize-space(@leyenda))"/>
  </xsl:template>

  <!-- ===================== Notarios públicos (notariospublicos) ===================== -->
  <xsl:template match="notariospublicos:NotariosPublicos">
    <xsl:value-of select="concat('|', normalize-space(@Version))"/>
    <xsl:for-each select="notariospublicos:DescInmuebles/notariospublicos:DescInmueble">
      <xsl:value-of select="concat('|', normalize-space(@TipoInmueble))"/>
      <xsl:value-of select="concat('|', normalize-space(@Calle))"/>
      <xsl:apply-templates select="@NoExterior" mode="o"/>
      <xsl:apply-templates select="@NoInterior" mode="o"/>
      <xsl:apply-templates select="@Colonia" mode="o"/>
      <xsl:apply-templates select="@Localidad" mode="o"/>
      <xsl:apply-templates select="@Referencia" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@Municipio))"/>
      <xsl:value-of select="concat('|', normalize-space(@Estado))"/>
      <xsl:value-of select="concat('|', normalize-space(@Pais))"/>
      <xsl:value-of select="concat('|', normalize-space(@CodigoPostal))"/>
    </xsl:for-each>
    <xsl:for-each select="notariospublicos:DatosOperacion">
      <xsl:value-of select="concat('|', normalize-space(@NumInstrumentoNotarial))"/>
      <xsl:value-of select="concat('|', normalize-space(@FechaInstNotarial))"/>
      <xsl:value-of select="concat('|', normalize-space(@MontoOperacion))"/>
      <xsl:value-of select="concat('|', normalize-space(@Subtotal))"/>
      <xsl:value-of select="concat('|', normalize-space(@IVA))"/>
    </xsl:for-each>
    <xsl:for-each select="notariospublicos:DatosNotario">
      <xsl:value-of select="concat('|', normalize-space(@CURP))"/>
      <xsl:value-of select="concat('|', normalize-space(@NumNotaria))"/>
      <xsl:value-of select="concat('|', normalize-space(@EntidadFederativa))"/>
      <xsl:apply-templates select="@Adscripcion" mode="o"/>
    </xsl:for-each>
    <xsl:for-each select="notariospublicos:DatosEnajenante">
      <xsl:value-of select="concat('|', normalize-space(@CoproSocConyugalE))"/>
      <xsl:for-each select="notariospublicos:DatosUnEnajenante">
        <xsl:value-of select="concat('|', normalize-space(@Nombre))"/>
        <xsl:value-of select="concat('|', normalize-space(@ApellidoPaterno))"/>
        <xsl:apply-templates select="@ApellidoMaterno" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(@RFC))"/>
        <xsl:value-of select="concat('|', normalize-space(@CURP))"/>
      </xsl:for-each>
      <xsl:for-each select="notariospublicos:DatosEnajenantesCopSC/notariospublicos:DatosEnajenanteCopSC">
        <xsl:value-of select="concat('|', normalize-space(@Nombre))"/>
        <xsl:value-of select="concat('|', normalize-space(@ApellidoPaterno))"/>
        <xsl:apply-templates select="@ApellidoMaterno" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(@RFC))"/>
        <xsl:apply-templates select="@CURP" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(@Porcentaje))"/>
      </xsl:for-each>
    </xsl:for-each>
    <xsl:for-each select="notariospublicos:DatosAdquiriente">
      <xsl:value-of select="concat('|', normalize-space(@CoproSocConyugalE))"/>
      <xsl:for-each select="notariospublicos:DatosUnAdquiriente">
        <xsl:value-of select="concat('|', normalize-space(@Nombre))"/>
        <xsl:apply-templates select="@ApellidoPaterno" mode="o"/>
        <xsl:apply-templates select="@ApellidoMaterno" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(@RFC))"/>
        <xsl:apply-templates select="@CURP" mode="o"/>
      </xsl:for-each>
      <xsl:for-each select="notariospublicos:DatosAdquirientesCopSC/notariospublicos:DatosAdquirienteCopSC">
        <xsl:value-of select="concat('|', normalize-space(@Nombre))"/>
        <xsl:apply-templates select="@ApellidoPaterno" mode="o"/>
        <xsl:apply-templates select="@ApellidoMaterno" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(@RFC))"/>
        <xsl:apply-templates select="@CURP" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(@Porcentaje))"/>
      </xsl:for-each>
    </xsl:for-each>
  </xsl:template>

  <!-- ===================== Detallista (detallista) ===================== -->
  <!-- Values of this complement are mostly element text, so paths select elements. -->
  <xsl:template match="detallista:detallista">
    <xsl:value-of select="concat('|', normalize-space(@documentStructureVersion))"/>
    <xsl:value-of select="concat('|', normalize-space(@documentStatus))"/>
    <xsl:value-of select="concat('|', normalize-space(detallista:requestForPaymentIdentification/detallista:entityType))"/>
    <xsl:for-each select="detallista:specialInstruction">
      <xsl:value-of select="concat('|', normalize-space(@code))"/>
      <xsl:for-each select="detallista:text">
        <xsl:value-of select="concat('|', normalize-space(.))"/>
      </xsl:for-each>
    </xsl:for-each>
    <xsl:for-each select="detallista:orderIdentification/detallista:referenceIdentification">
      <xsl:value-of select="concat('|', normalize-space(.))"/>
    </xsl:for-each>
    <xsl:apply-templates select="detallista:orderIdentification/detallista:ReferenceDate" mode="o"/>
    <xsl:for-each select="detallista:AdditionalInformation/detallista:referenceIdentification">
      <xsl:value-of select="concat('|', normalize-space(@type))"/>
      <xsl:value-of select="concat('|', normalize-space(.))"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:DeliveryNote">
      <xsl:for-each select="detallista:referenceIdentification">
        <xsl:value-of select="concat('|', normalize-space(.))"/>
      </xsl:for-each>
      <xsl:apply-templates select="detallista:ReferenceDate" mode="o"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:buyer">
      <xsl:value-of select="concat('|', normalize-space(detallista:gln))"/>
      <xsl:apply-templates select="detallista:contactInformation/detallista:personOrDepartmentName/detallista:text" mode="o"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:seller">
      <xsl:value-of select="concat('|', normalize-space(detallista:gln))"/>
      <xsl:value-of select="concat('|', normalize-space(detallista:alternatePartyIdentification/@type))"/>
      <xsl:value-of select="concat('|', normalize-space(detallista:alternatePartyIdentification))"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:shipTo">
      <xsl:apply-templates select="detallista:gln" mode="o"/>
      <xsl:apply-templates select="detallista:nameAndAddress/detallista:name" mode="o"/>
      <xsl:apply-templates select="detallista:nameAndAddress/detallista:streetAddressOne" mode="o"/>
      <xsl:apply-templates select="detallista:nameAndAddress/detallista:city" mode="o"/>
      <xsl:apply-templates select="detallista:nameAndAddress/detallista:postalCode" mode="o"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:InvoiceCreator">
      <xsl:apply-templates select="detallista:gln" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(detallista:alternatePartyIdentification/@type))"/>
      <xsl:value-of select="concat('|', normalize-space(detallista:alternatePartyIdentification))"/>
      <xsl:apply-templates select="detallista:nameAndAddress/detallista:name" mode="o"/>
      <xsl:apply-templates select="detallista:nameAndAddress/detallista:streetAddressOne" mode="o"/>
      <xsl:apply-templates select="detallista:nameAndAddress/detallista:city" mode="o"/>
      <xsl:apply-templates select="detallista:nameAndAddress/detallista:postalCode" mode="o"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:Customs">
      <xsl:value-of select="concat('|', normalize-space(detallista:gln))"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:currency">
      <xsl:value-of select="concat('|', normalize-space(@currencyISOCode))"/>
      <xsl:for-each select="detallista:currencyFunction">
        <xsl:value-of select="concat('|', normalize-space(.))"/>
      </xsl:for-each>
      <xsl:apply-templates select="detallista:rateOfChange" mode="o"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:paymentTerms">
      <xsl:apply-templates select="@paymentTermsEvent" mode="o"/>
      <xsl:apply-templates select="@PaymentTermsRelationTime" mode="o"/>
      <xsl:for-each select="detallista:netPayment">
        <xsl:value-of select="concat('|', normalize-space(@netPaymentTermsType))"/>
        <xsl:apply-templates select="detallista:paymentTimePeriod/detallista:timePeriodDue/@timePeriod" mode="o"/>
        <xsl:apply-templates select="detallista:paymentTimePeriod/detallista:timePeriodDue/detallista:value" mode="o"/>
      </xsl:for-each>
      <xsl:for-each select="detallista:discountPayment">
        <xsl:value-of select="concat('|', normalize-space(@discountType))"/>
        <xsl:value-of select="concat('|', normalize-space(detallista:percentage))"/>
      </xsl:for-each>
    </xsl:for-each>
    <xsl:for-each select="detallista:allowanceCharge">
      <xsl:value-of select="concat('|', normalize-space(@allowanceChargeType))"/>
      <xsl:value-of select="concat('|', normalize-space(@settlementType))"/>
      <xsl:apply-templates select="@sequenceNumber" mode="o"/>
      <xsl:apply-templates select="detallista:specialServicesType" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(detallista:monetaryAmountOrPercentage/detallista:rate/@base))"/>
      <xsl:value-of select="concat('|', normalize-space(detallista:monetaryAmountOrPercentage/detallista:rate/detallista:percentage))"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:lineItem">
      <xsl:apply-templates select="@type" mode="o"/>
      <xsl:apply-templates select="@number" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(detallista:tradeItemIdentification/detallista:gtin))"/>
      <xsl:for-each select="detallista:alternateTradeItemIdentification">
        <xsl:value-of select="concat('|', normalize-space(@type))"/>
        <xsl:value-of select="concat('|', normalize-space(.))"/>
      </xsl:for-each>
      <xsl:for-each select="detallista:tradeItemDescriptionInformation">
        <xsl:apply-templates select="@language" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(detallista:longText))"/>
      </xsl:for-each>
      <xsl:value-of select="concat('|', normalize-space(detallista:invoicedQuantity/@unitOfMeasure))"/>
      <xsl:value-of select="concat('|', normalize-space(detallista:invoicedQuantity))"/>
      <xsl:for-each select="detallista:aditionalQuantity">
        <xsl:value-of select="concat('|', normalize-space(@QuantityType))"/>
        <xsl:value-of select="concat('|', normalize-space(.))"/>
      </xsl:for-each>
      <xsl:apply-templates select="detallista:grossPrice/detallista:Amount" mode="o"/>
      <xsl:apply-templates select="detallista:netPrice/detallista:Amount" mode="o"/>
      <xsl:apply-templates select="detallista:AdditionalInformation/detallista:referenceIdentification/@type" mode="o"/>
      <xsl:apply-templates select="detallista:AdditionalInformation/detallista:referenceIdentification" mode="o"/>
      <xsl:for-each select="detallista:Customs">
        <xsl:apply-templates select="detallista:gln" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(detallista:alternatePartyIdentification/@type))"/>
        <xsl:value-of select="concat('|', normalize-space(detallista:alternatePartyIdentification))"/>
        <xsl:value-of select="concat('|', normalize-space(detallista:ReferenceDate))"/>
        <xsl:apply-templates select="detallista:nameAndAddress/detallista:name" mode="o"/>
      </xsl:for-each>
      <xsl:apply-templates select="detallista:LogisticUnits/detallista:serialShippingContainerCode/@type" mode="o"/>
      <xsl:apply-templates select="detallista:LogisticUnits/detallista:serialShippingContainerCode" mode="o"/>
      <xsl:apply-templates select="detallista:palletInformation/detallista:palletQuantity" mode="o"/>
      <xsl:apply-templates select="detallista:palletInformation/detallista:description/@type" mode="o"/>
      <xsl:apply-templates select="detallista:palletInformation/detallista:description" mode="o"/>
      <xsl:apply-templates select="detallista:palletInformation/detallista:transport/detallista:methodOfPayment" mode="o"/>
      <xsl:for-each select="detallista:extendedAttributes/detallista:lotNumber">
        <xsl:apply-templates select="@productionDate" mode="o"/>
        <xsl:apply-templates select="." mode="o"/>
      </xsl:for-each>
      <xsl:for-each select="detallista:allowanceCharge">
        <xsl:apply-templates select="@allowanceChargeType" mode="o"/>
        <xsl:apply-templates select="@settlementType" mode="o"/>
        <xsl:apply-templates select="@sequenceNumber" mode="o"/>
        <xsl:apply-templates select="detallista:specialServicesType" mode="o"/>
        <xsl:apply-templates select="detallista:monetaryAmountOrPercentage/detallista:percentagePerUnit" mode="o"/>
        <xsl:apply-templates select="detallista:monetaryAmountOrPercentage/detallista:ratePerUnit/detallista:amountPerUnit" mode="o"/>
      </xsl:for-each>
      <xsl:for-each select="detallista:tradeItemTaxInformation">
        <xsl:value-of select="concat('|', normalize-space(detallista:taxTypeDescription))"/>
        <xsl:apply-templates select="detallista:referenceNumber" mode="o"/>
        <xsl:value-of select="concat('|', normalize-space(detallista:tradeItemTaxAmount/detallista:taxPercentage))"/>
        <xsl:value-of select="concat('|', normalize-space(detallista:tradeItemTaxAmount/detallista:taxAmount))"/>
        <xsl:apply-templates select="detallista:taxCategory" mode="o"/>
      </xsl:for-each>
      <xsl:apply-templates select="detallista:totalLineAmount/detallista:grossAmount/detallista:Amount" mode="o"/>
      <xsl:apply-templates select="detallista:totalLineAmount/detallista:netAmount/detallista:Amount" mode="o"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:totalAmount">
      <xsl:value-of select="concat('|', normalize-space(detallista:Amount))"/>
    </xsl:for-each>
    <xsl:for-each select="detallista:TotalAllowanceCharge">
      <xsl:value-of select="concat('|', normalize-space(@allowanceOrChargeType))"/>
      <xsl:apply-templates select="detallista:specialServicesType" mode="o"/>
      <xsl:apply-templates select="detallista:Amount" mode="o"/>
    </xsl:for-each>
  </xsl:template>

  <!-- ===================== INE 1.1 (ine) ===================== -->
  <xsl:template match="ine:INE">
    <xsl:value-of select="concat('|', normalize-space(@Version))"/>
    <xsl:value-of select="concat('|', normalize-space(@TipoProceso))"/>
    <xsl:apply-templates select="@TipoComite" mode="o"/>
    <xsl:apply-templates select="@IdContabilidad" mode="o"/>
    <xsl:for-each select="ine:Entidad">
      <xsl:value-of select="concat('|', normalize-space(@ClaveEntidad))"/>
      <xsl:apply-templates select="@Ambito" mode="o"/>
      <xsl:for-each select="ine:Contabilidad">
        <xsl:value-of select="concat('|', normalize-space(@IdContabilidad))"/>
      </xsl:for-each>
    </xsl:for-each>
  </xsl:template>

  <!-- ===================== Comercio exterior 1.1 (cce11) ===================== -->
  <xsl:template match="cce11:ComercioExterior">
    <xsl:value-of select="concat('|', normalize-space(@Version))"/>
    <xsl:apply-templates select="@MotivoTraslado" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@TipoOperacion))"/>
    <xsl:apply-templates select="@ClaveDePedimento" mode="o"/>
    <xsl:apply-templates select="@CertificadoOrigen" mode="o"/>
    <xsl:apply-templates select="@NumCertificadoOrigen" mode="o"/>
    <xsl:apply-templates select="@NumeroExportadorConfiable" mode="o"/>
    <xsl:apply-templates select="@Incoterm" mode="o"/>
    <xsl:apply-templates select="@Subdivision" mode="o"/>
    <xsl:apply-templates select="@Observaciones" mode="o"/>
    <xsl:apply-templates select="@TipoCambioUSD" mode="o"/>
    <xsl:apply-templates select="@TotalUSD" mode="o"/>
    <xsl:for-each select="cce11:Emisor">
      <xsl:apply-templates select="@Curp" mode="o"/>
      <xsl:apply-templates select="cce11:Domicilio"/>
    </xsl:for-each>
    <xsl:for-each select="cce11:Propietario">
      <xsl:value-of select="concat('|', normalize-space(@NumRegIdTrib))"/>
      <xsl:value-of select="concat('|', normalize-space(@ResidenciaFiscal))"/>
    </xsl:for-each>
    <xsl:for-each select="cce11:Receptor">
      <xsl:apply-templates select="@NumRegIdTrib" mode="o"/>
      <xsl:apply-templates select="cce11:Domicilio"/>
    </xsl:for-each>
    <xsl:for-each select="cce11:Destinatario">
      <xsl:apply-templates select="@NumRegIdTrib" mode="o"/>
      <xsl:apply-templates select="@Nombre" mode="o"/>
      <xsl:apply-templates select="cce11:Domicilio"/>
    </xsl:for-each>
    <xsl:for-each select="cce11:Mercancias/cce11:Mercancia">
      <xsl:value-of select="concat('|', normalize-space(@NoIdentificacion))"/>
      <xsl:apply-templates select="@FraccionArancelaria" mode="o"/>
      <xsl:apply-templates select="@CantidadAduana" mode="o"/>
      <xsl:apply-templates select="@UnidadAduana" mode="o"/>
      <xsl:apply-templates select="@ValorUnitarioAduana" mode="o"/>
      <xsl:value-of select="concat('|', normalize-space(@ValorDolares))"/>
      <xsl:for-each select="cce11:DescripcionesEspecificas">
        <xsl:value-of select="concat('|', normalize-space(@Marca))"/>
        <xsl:apply-templates select="@Modelo" mode="o"/>
        <xsl:apply-templates select="@SubModelo" mode="o"/>
        <xsl:apply-templates select="@NumeroSerie" mode="o"/>
      </xsl:for-each>
    </xsl:for-each>
  </xsl:template>

  <!-- Same order for the Emisor, Receptor and Destinatario addresses. -->
  <xsl:template match="cce11:Domicilio">
    <xsl:value-of select="concat('|', normalize-space(@Calle))"/>
    <xsl:apply-templates select="@NumeroExterior" mode="o"/>
    <xsl:apply-templates select="@NumeroInterior" mode="o"/>
    <xsl:apply-templates select="@Colonia" mode="o"/>
    <xsl:apply-templates select="@Localidad" mode="o"/>
    <xsl:apply-templates select="@Referencia" mode="o"/>
    <xsl:apply-templates select="@Municipio" mode="o"/>
    <xsl:value-of select="concat('|', normalize-space(@Estado))"/>
    <xsl:value-of select="concat('|', normalize-space(@Pais))"/>
    <xsl:value-of select="concat('|', normalize-space(@CodigoPostal))"/>
  </xsl:template>

  <!-- ===================== Concept complements ===================== -->
  <!-- Instituciones educativas privadas (iedu) -->
  <xsl:template match="iedu:instEducativas">
    <xsl:value-of select="concat('|', normalize-space(@version))"/>
    <xsl:value-of select="concat('|', normalize-space(@nombreAlumno))"/>
    <xsl:value-of select="concat('|', normalize-space(@CURP))"/>
    <xsl:value-of select="concat('|', normalize-space(@nivelEducativo))"/>
    <xsl:value-of select="concat('|', normalize-space(@autRVOE))"/>
    <xsl:apply-templates select="@rfcPago" mode="o"/>
  </xsl:template>

  <!-- Acreditamiento del IEPS 1.0 (aieps) -->
  <xsl:template match="aieps:acreditamientoIEPS">
    <xsl:value-of select="concat('|', normalize-space(@Version))"/>
    <xsl:value-of select="concat('|', normalize-space(@TAR))"/>
  </xsl:template>

</xsl:stylesheet>
